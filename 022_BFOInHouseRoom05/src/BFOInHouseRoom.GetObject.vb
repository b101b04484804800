' Fills one in-house room record from the first row of a SqlDataReader and then loads the objects
' it links to. Columns are read by position. Later groups of columns are each wrapped in their own
' Try, so a result set with fewer columns still loads. After the reader is closed, each linked
' object is given this instance's DBWork (and often DataIOMethod) and then loaded. The guest must
' be loaded before the company/agent fallback can use it, and GetOldValues runs after everything
' else. Any exception is shown in a message box instead of being passed to the caller.
Imports System.Windows.Forms
Imports System.Data
Imports BLData60
Imports System.Data.SqlClient
Imports System.Math
Imports BLFOPhong.ListRoomOTA

Partial Public Class BFOInHouseRoom
    Inherits BNHBaseDataClass

#Region " GetObject "

    ''' <summary>
    ''' Expects a reader positioned before its first row, and reads only that row. Returns True
    ''' after a full load and False when there is no row. On an exception the message is shown and
    ''' the function falls through to Boolean's default, False.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            ' If Read returns False, the fields keep their current values. The reader is
            ' closed and the method returns False without loading the linked objects.
            If myReader.Read() Then
                ' Fields are mapped by ordinal, so the query's column order is the contract:
                ' inserting a column shifts every later ordinal. IIf evaluates both branches, but
                ' GetValue on a NULL column returns DBNull and does not throw. The Object result
                ' is converted on assignment, and a type mismatch throws into the outer Catch.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                ' Only the ID of each linked object comes from the row; the rest of each object is
                ' loaded further down, after the reader is closed.
                mvarRoom.ID = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarGuest.ID = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                ' NULL dates become BNH_MIN_DATE rather than Nothing, so that constant is what
                ' marks a missing date on this record.
                mvarArrivalDate = IIf(myReader.IsDBNull(4), BNH_MIN_DATE, myReader.GetValue(4))
                mvarDepartureDate = IIf(myReader.IsDBNull(5), BNH_MIN_DATE, myReader.GetValue(5))
                mvarNights = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarAudults = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))

                mvarChilds = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarRate = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarRateCode.ID = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarCurrencyUnit.ID = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                mvarRoomType.ID = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                ' NULL bit columns default to False, while numeric columns default to 0 and text
                ' columns to an empty string.
                mvarFixedRate = IIf(myReader.IsDBNull(13), False, myReader.GetValue(13))
                mvarDiscount = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarAmount = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
                mvarDeposit = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
                mvarComments = IIf(myReader.IsDBNull(17), "", myReader.GetValue(17))
                mvarFlightNo = IIf(myReader.IsDBNull(18), "", myReader.GetValue(18))

                mvarPrintRate = IIf(myReader.IsDBNull(19), False, myReader.GetValue(19))
                mvarHouseUse = IIf(myReader.IsDBNull(20), False, myReader.GetValue(20))
                mvarNoPost = IIf(myReader.IsDBNull(21), False, myReader.GetValue(21))
                mvarComp = IIf(myReader.IsDBNull(22), False, myReader.GetValue(22))
                mvarStatus = IIf(myReader.IsDBNull(23), 0, myReader.GetValue(23))
                mvarFlagType = IIf(myReader.IsDBNull(24), 0, myReader.GetValue(24))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(25), 0, myReader.GetValue(25))
                mvarCapDo = IIf(myReader.IsDBNull(26), 0, myReader.GetValue(26))
                mvarTGTN = IIf(myReader.IsDBNull(27), BNH_MIN_DATE, myReader.GetValue(27))
                mvarGroupMaster = IIf(myReader.IsDBNull(28), 0, myReader.GetValue(28))
                mvarBalance = IIf(myReader.IsDBNull(29), 0, myReader.GetValue(29))
                mvarRoomTypeUgr.ID = IIf(myReader.IsDBNull(30), 0, myReader.GetValue(30))

                mvarParentMe = IIf(myReader.IsDBNull(31), 0, myReader.GetValue(31))
                mvarStatusAssign = IIf(myReader.IsDBNull(32), 0, myReader.GetValue(32))
                mvarLIN = IIf(myReader.IsDBNull(33), False, myReader.GetValue(33))

                mvarRoomRevenue = IIf(myReader.IsDBNull(34), 0, myReader.GetValue(34))
                mvarFBRevenue = IIf(myReader.IsDBNull(35), 0, myReader.GetValue(35))
                mvarOtherRevenue = IIf(myReader.IsDBNull(36), 0, myReader.GetValue(36))
                mvarPaymentMethod.ID = IIf(myReader.IsDBNull(37), 0, myReader.GetValue(37))
                mvarSpecials = IIf(myReader.IsDBNull(38), "", myReader.GetValue(38))

                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(39), 0, myReader.GetValue(39))
                mvarTGTN2 = IIf(myReader.IsDBNull(40), BNH_MIN_DATE, myReader.GetValue(40))
                mvarIsBlock = IIf(myReader.IsDBNull(41), 0, myReader.GetValue(41))
                mvarCutOfDate = IIf(myReader.IsDBNull(42), BNH_MIN_DATE, myReader.GetValue(42))
                mvarPackage.ID = IIf(myReader.IsDBNull(43), 0, myReader.GetValue(43))
                mvarArrivalPickUp = IIf(myReader.IsDBNull(44), False, myReader.GetValue(44))
                mvarDeparturePickUp = IIf(myReader.IsDBNull(45), False, myReader.GetValue(45))
                mvarConfirmed = IIf(myReader.IsDBNull(46), False, myReader.GetValue(46))
                'Marketing code
                Try 'table FOInHouse from Hotel with PHP
                    ' Ordinals from 47 onward may not exist in the result set. Reading one throws,
                    ' and the empty Catch keeps loading with whatever the fields already held. Any
                    ' assignment made before the failing ordinal in the same block stays in place.
                    mvarResType.ID = IIf(myReader.IsDBNull(47), 0, myReader.GetValue(47))
                    mvarResSource.ID = IIf(myReader.IsDBNull(48), 0, myReader.GetValue(48))
                    mvarResMarket.ID = IIf(myReader.IsDBNull(49), 0, myReader.GetValue(49))
                    mvarResSpecial.ID = IIf(myReader.IsDBNull(50), 0, myReader.GetValue(50))
                Catch ex1 As Exception
                    'do nothing
                End Try

                Try 'table FOInHouse from WebService with PHP
                    ' This is a separate block, so a missing column 51 or 52 does not stop the
                    ' reads that follow.
                    mvarPackageCodes = IIf(myReader.IsDBNull(51), "", myReader.GetValue(51))
                    mvarSpecialsCodes = IIf(myReader.IsDBNull(52), "", myReader.GetValue(52))
                Catch ex1 As Exception
                    'do nothing
                End Try

                Try 'table FOInHouse from Hotel with PHP - IsNet
                    mvarIsNet = IIf(myReader.IsDBNull(53), False, myReader.GetValue(53))
                    mvarOrigin = IIf(myReader.IsDBNull(54), 0, myReader.GetValue(54))
                Catch ex1 As Exception
                    'do nothing
                End Try

                Try 'table FOInHouse from Hotel with PHP - GUID
                    ' GUID columns map NULL to Guid.Empty.
                    mvarGUID = IIf(myReader.IsDBNull(55), Guid.Empty, myReader.GetValue(55))
                    mvarParentGUID = IIf(myReader.IsDBNull(56), Guid.Empty, myReader.GetValue(56))
                    mvarRateRef = IIf(myReader.IsDBNull(57), 0, myReader.GetValue(57))
                    mvarExchangeRateRef = IIf(myReader.IsDBNull(58), 0, myReader.GetValue(58))
                    mvarResBookBy = IIf(myReader.IsDBNull(59), "", myReader.GetValue(59))
                    mvarResBookTel = IIf(myReader.IsDBNull(60), "", myReader.GetValue(60))

                    mvarResBookEmail = IIf(myReader.IsDBNull(61), "", myReader.GetValue(61))
                    mvarHotelID = IIf(myReader.IsDBNull(62), 0, myReader.GetValue(62))
                    mvarHotelGUID = IIf(myReader.IsDBNull(63), Guid.Empty, myReader.GetValue(63))
                    mvarCurrRef = IIf(myReader.IsDBNull(64), 0, myReader.GetValue(64))
                    mvarDockGuid = IIf(myReader.IsDBNull(65), Guid.Empty, myReader.GetValue(65))

                    ' IsNoBKF, DoNotMove, SeriCall
                    mvarIsNoBKF = IIf(myReader.IsDBNull(66), 0, myReader.GetValue(66))
                    ' In this block NULL maps to 0 for IsNoBKF and DoNotMove; the separate reads
                    ' further down assign them again with False as the NULL default.
                    mvarDoNotMove = IIf(myReader.IsDBNull(67), 0, myReader.GetValue(67))
                    mvarSeriCall = IIf(myReader.IsDBNull(68), Guid.Empty, myReader.GetValue(68))

                    mvarArrival = IIf(myReader.IsDBNull(69), BNH_MIN_DATE, myReader.GetValue(69))
                    mvarDeparture = IIf(myReader.IsDBNull(70), BNH_MIN_DATE, myReader.GetValue(70))

                    mvarParentMeGUID = IIf(myReader.IsDBNull(71), Guid.Empty, myReader.GetValue(71))
                    mvarResChanel.ID = IIf(myReader.IsDBNull(72), 0, myReader.GetValue(72))
                    mvarFolioNum = IIf(myReader.IsDBNull(73), 0, myReader.GetValue(73))
                    mvarCarPickup = IIf(myReader.IsDBNull(74), Guid.Empty, myReader.GetValue(74))
                    mvarCarPickupTime = IIf(myReader.IsDBNull(75), BNH_MIN_DATE, myReader.GetValue(75))

                    ' fields for Booking.com
                    mvarCompanyAgent = IIf(myReader.IsDBNull(76), 0, myReader.GetValue(76))
                    mvarCompanyAgentGUID = IIf(myReader.IsDBNull(77), Guid.Empty, myReader.GetValue(77))
                    mvarOriginParent = IIf(myReader.IsDBNull(78), 0, myReader.GetValue(78))
                    mvarIsOTA = IIf(myReader.IsDBNull(79), 0, myReader.GetValue(79))
                    mvarOTARoomTypeID = IIf(myReader.IsDBNull(80), "", myReader.GetValue(80))
                    mvarAllotmentId = IIf(myReader.IsDBNull(81), 0, myReader.GetValue(81))
                    mvarAllotmentGuid = IIf(myReader.IsDBNull(82), Guid.Empty, myReader.GetValue(82))
                    mvarOTA_Id = IIf(myReader.IsDBNull(83), "", myReader.GetValue(83))
                    mvarExtBookingRef = IIf(myReader.IsDBNull(84), "", myReader.GetValue(84))
                    mvarSalesAgent = IIf(myReader.IsDBNull(85), 0, myReader.GetValue(85))
                    mvarSalesAgentGUID = IIf(myReader.IsDBNull(86), Guid.Empty, myReader.GetValue(86))
                    RoomTypeGUID = IIf(myReader.IsDBNull(87), Guid.Empty, myReader.GetValue(87))
                    GuestGUID = IIf(myReader.IsDBNull(88), Guid.Empty, myReader.GetValue(88))
                    TicketCode = IIf(myReader.IsDBNull(89), "", myReader.GetValue(89))
                Catch ex As Exception
                    'do nothing
                End Try

                Try ' add 1 field - 23 Nov 2017
                    ' Columns 65 to 67 are read again, each in its own Try, so they can still be
                    ' set when the larger block above stopped at an earlier column. When that
                    ' block succeeded, this read repeats the same value.
                    mvarDockGuid = IIf(myReader.IsDBNull(65), Guid.Empty, myReader.GetValue(65))
                Catch ex As Exception
                    'do nothing
                End Try

                Try ' add 3 fields- 27 Sep 2022
                    ' Here a NULL gives False, replacing the 0 the larger block assigned for the
                    ' same column.
                    mvarIsNoBKF = IIf(myReader.IsDBNull(66), False, myReader.GetValue(66))
                Catch ex As Exception
                    'do nothing
                End Try
                Try ' add 3 fields- 27 Sep 2022
                    mvarDoNotMove = IIf(myReader.IsDBNull(67), False, myReader.GetValue(67))
                Catch ex As Exception
                    'do nothing
                End Try
            Else
                ' With no row the reader is still closed, but none of the linked objects are
                ' loaded and GetOldValues is not called.
                myReader.Close()
                Return False
            End If
            ' The reader is closed before any linked object is loaded below.
            myReader.Close()
            ' The rate-detail collection only gets DBWork here. The extra charges are loaded at
            ' once for this record's ID, so they depend on mvarID having been read.
            mvarColRateDetails.DBWork = DBWork
            mvarColExtraCharge.DBWork = DBWork
            mvarColExtraCharge.LoadByInHouse(mvarID, Nothing)

            ' The group code is looked up from the parent ID read in column 1; a NULL parent has
            ' become 0 before this call.
            mvarResGroupCode = BFOReservation.GetGroupCodeByID(DBWork, mvarParent)

            ' These optional lookups, including the package, are loaded only when their ID is
            ' positive, so an ID of 0 from a NULL column leaves them unloaded. The objects from
            ' Room onward are loaded whatever their ID is.
            If mvarResType.ID > 0 Then
                mvarResType.DBWork = DBWork
                mvarResType.Load()
            End If
            If mvarResChanel.ID > 0 Then
                mvarResChanel.DBWork = DBWork
                mvarResChanel.Load()
            End If
            If mvarResSource.ID > 0 Then
                mvarResSource.DBWork = DBWork
                mvarResSource.Load()
            End If
            If mvarResMarket.ID > 0 Then
                mvarResMarket.DBWork = DBWork
                mvarResMarket.Load()
            End If
            If mvarResSpecial.ID > 0 Then
                mvarResSpecial.DBWork = DBWork
                mvarResSpecial.Load()
            End If
            ' Unlike the lookups above, Package also receives DataIOMethod before loading.
            If mvarPackage.ID > 0 Then
                mvarPackage.DBWork = DBWork
                mvarPackage.DataIOMethod = DataIOMethod
                mvarPackage.Load()
            End If
            mvarRoom.DBWork = DBWork
            mvarRoom.DataIOMethod = DataIOMethod
            mvarRoom.Load()

            ' Guest is loaded before the company/agent block because that block reads
            ' Guest.Company and Guest.Agent.
            mvarGuest.DBWork = DBWork
            mvarGuest.DataIOMethod = DataIOMethod
            mvarGuest.Load()
            'CompanyAgent
            If mvarCompanyAgent = 0 Then
                If mvarGuest.Company.ID <> 0 Then
                    mvarCompanyAgent = mvarGuest.Company.ID
                    CompanyAgentObj = mvarGuest.Company
                    mvarCompanyAgentGUID = mvarGuest.Company.GUID
                End If
                If mvarGuest.Agent.ID <> 0 Then
                    mvarCompanyAgent = mvarGuest.Agent.ID
                    CompanyAgentObj = mvarGuest.Agent
                    mvarCompanyAgentGUID = mvarGuest.Agent.GUID
                End If
            Else
                ' With a stored ID, CompanyAgentObj is loaded by that ID. It only gets DBWork, not
                ' DataIOMethod.
                CompanyAgentObj.DBWork = DBWork
                CompanyAgentObj.ID = mvarCompanyAgent
                CompanyAgentObj.Load()
            End If

            ' From here every lookup is loaded regardless of its ID, in the same pattern: DBWork,
            ' then DataIOMethod, then Load.
            mvarRateCode.DBWork = DBWork
            mvarRateCode.DataIOMethod = DataIOMethod
            mvarRateCode.Load()
            mvarCurrencyUnit.DBWork = DBWork
            mvarCurrencyUnit.DataIOMethod = DataIOMethod
            mvarCurrencyUnit.Load()
            mvarRoomType.DBWork = DBWork
            mvarRoomType.DataIOMethod = DataIOMethod
            mvarRoomType.Load()
            mvarNguoiDung.DBWork = DBWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load()
            mvarRoomTypeUgr.DBWork = DBWork
            mvarRoomTypeUgr.DataIOMethod = DataIOMethod
            mvarRoomTypeUgr.Load()
            mvarPaymentMethod.DBWork = DBWork
            mvarPaymentMethod.DataIOMethod = DataIOMethod
            mvarPaymentMethod.Load()
            mvarNguoiDung2.DBWork = DBWork
            mvarNguoiDung2.DataIOMethod = DataIOMethod
            mvarNguoiDung2.Load()

            'keep old values

            GetOldValues()
            Return True
        Catch ex As Exception
            ' The error is shown to the user and not rethrown. The caller sees only the False
            ' return, and fields assigned before the failure keep their new values.
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region
End Class
