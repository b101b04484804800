' Copies one row of an occupied in-house room record from a SqlDataReader into the fields of
' BFOInHouseRoom, then fills in related data. Columns are read by position, from 0 to 82, and each
' NULL is replaced with a neutral default: 0, an empty string, False, Guid.Empty or BNH_MIN_DATE.
' Columns from 47 upward sit in separate Try blocks. A result set that stops early still loads the
' first 47 columns and leaves later fields at their prior values. Once the row is read, the reader
' is closed and the rate details, group code and room type are loaded through the shared DBWork,
' using the GUID, parent ID and room ID just read.
Imports System.Data.SqlClient
Imports BLData60
Imports BLFOPhong
Imports BNHClientGlobal

Partial Public Class BFOInHouseRoom
    Inherits BLData60.BNHBaseDataClass
#Region "GetObject_SaveOcuupied"
    ''' <summary>
    ''' Reads at most one row. The reader is always closed on a normal exit, and the caller gets it
    ''' back closed. When no row is read, the fields keep their earlier values, the loads below
    ''' do not run, and the result is False. After an exception the message box shows and the
    ''' function returns False, the default Boolean.
    ''' </summary>
    Private Function GetObject_SaveOcuupied(ByRef myReader As SqlDataReader) As Boolean
        Try
            ' Read is called once, so only the first row is used and any further rows are ignored.
            If (myReader.Read()) Then
                ' IIf evaluates both branches, so GetValue runs even for NULL columns. That is
                ' harmless because it returns DBNull, but a column index past the end of the row
                ' throws here despite the null check. A NULL in column 0 gives mvarID = 0.
                mvarID = CInt(IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0)))
                mvarParent = CInt(IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1)))
                ' Only the ID of the related room object is set here, and Load_RoomTypeOnly below
                ' builds on that ID.
                mvarRoom.ID = CInt(IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2)))
                mvarGuest.ID = CInt(IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3)))
                ' A NULL date becomes BNH_MIN_DATE, so CDate always receives a date value.
                mvarArrivalDate = CDate(IIf(myReader.IsDBNull(4), BNH_MIN_DATE, myReader.GetValue(4)))
                mvarDepartureDate = CDate(IIf(myReader.IsDBNull(5), BNH_MIN_DATE, myReader.GetValue(5)))
                mvarNights = CInt(IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6)))
                mvarAudults = CInt(IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7)))
                mvarChilds = CInt(IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8)))
                mvarRate = CDbl(IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9)))
                mvarRateCode.ID = CInt(IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10)))
                mvarCurrencyUnit.ID = CInt(IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11)))
                mvarRoomType.ID = CInt(IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12)))
                ' Boolean columns default to False on NULL, so CBool never sees DBNull.
                mvarFixedRate = CBool(IIf(myReader.IsDBNull(13), False, myReader.GetValue(13)))
                mvarDiscount = CDbl(IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14)))
                mvarAmount = CDbl(IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15)))
                mvarDeposit = CDbl(IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16)))

                mvarComments = CStr(IIf(myReader.IsDBNull(17), "", myReader.GetValue(17)))
                mvarFlightNo = CStr(IIf(myReader.IsDBNull(18), "", myReader.GetValue(18)))
                mvarPrintRate = CBool(IIf(myReader.IsDBNull(19), False, myReader.GetValue(19)))
                mvarHouseUse = CBool(IIf(myReader.IsDBNull(20), False, myReader.GetValue(20)))
                mvarNoPost = CBool(IIf(myReader.IsDBNull(21), False, myReader.GetValue(21)))
                mvarComp = CBool(IIf(myReader.IsDBNull(22), False, myReader.GetValue(22)))
                mvarStatus = CInt(IIf(myReader.IsDBNull(23), 0, myReader.GetValue(23)))
                mvarFlagType = CInt(IIf(myReader.IsDBNull(24), 0, myReader.GetValue(24)))

                mvarNguoiDung.ID = CInt(IIf(myReader.IsDBNull(25), 0, myReader.GetValue(25)))
                mvarCapDo = CInt(IIf(myReader.IsDBNull(26), 0, myReader.GetValue(26)))
                mvarTGTN = CDate(IIf(myReader.IsDBNull(27), BNH_MIN_DATE, myReader.GetValue(27)))
                mvarGroupMaster = CInt(IIf(myReader.IsDBNull(28), 0, myReader.GetValue(28)))
                mvarBalance = CDbl(IIf(myReader.IsDBNull(29), 0, myReader.GetValue(29)))
                mvarRoomTypeUgr.ID = CInt(IIf(myReader.IsDBNull(30), 0, myReader.GetValue(30)))
                mvarParentMe = CInt(IIf(myReader.IsDBNull(31), 0, myReader.GetValue(31)))
                mvarStatusAssign = CInt(IIf(myReader.IsDBNull(32), 0, myReader.GetValue(32)))
                mvarLIN = CBool(IIf(myReader.IsDBNull(33), False, myReader.GetValue(33)))

                mvarRoomRevenue = CDbl(IIf(myReader.IsDBNull(34), 0, myReader.GetValue(34)))
                mvarFBRevenue = CDbl(IIf(myReader.IsDBNull(35), 0, myReader.GetValue(35)))
                mvarOtherRevenue = CDbl(IIf(myReader.IsDBNull(36), 0, myReader.GetValue(36)))
                mvarPaymentMethod.ID = CInt(IIf(myReader.IsDBNull(37), 0, myReader.GetValue(37)))
                mvarSpecials = CStr(IIf(myReader.IsDBNull(38), "", myReader.GetValue(38)))

                mvarNguoiDung2.ID = CInt(IIf(myReader.IsDBNull(39), 0, myReader.GetValue(39)))
                mvarTGTN2 = CDate(IIf(myReader.IsDBNull(40), BNH_MIN_DATE, myReader.GetValue(40)))

                mvarIsBlock = CInt(IIf(myReader.IsDBNull(41), 0, myReader.GetValue(41)))
                mvarCutOfDate = CDate(IIf(myReader.IsDBNull(42), BNH_MIN_DATE, myReader.GetValue(42)))

                '+++ 20200117: Find Package

                mvarPackage.ID = CInt(IIf(myReader.IsDBNull(43), 0, myReader.GetValue(43)))

                mvarArrivalPickUp = CBool(IIf(myReader.IsDBNull(44), False, myReader.GetValue(44)))
                mvarDeparturePickUp = CBool(IIf(myReader.IsDBNull(45), False, myReader.GetValue(45)))
                mvarConfirmed = CBool(IIf(myReader.IsDBNull(46), False, myReader.GetValue(46)))
                ' Columns 47 to 50 form one group, and a failure inside it is swallowed. If the
                ' row has only 47 columns, index 47 throws, and none of the four IDs is changed.
                Try
                    mvarResType.ID = CInt(IIf(myReader.IsDBNull(47), 0, myReader.GetValue(47)))
                    mvarResSource.ID = CInt(IIf(myReader.IsDBNull(48), 0, myReader.GetValue(48)))
                    mvarResMarket.ID = CInt(IIf(myReader.IsDBNull(49), 0, myReader.GetValue(49)))
                    mvarResSpecial.ID = CInt(IIf(myReader.IsDBNull(50), 0, myReader.GetValue(50)))
                Catch ex As Exception
                End Try
                Try
                    ' Columns 51 and 52 are guarded the same way, separately from the group above,
                    ' so their absence does not block the reads of 53 onward.
                    mvarPackageCodes = CStr(IIf(myReader.IsDBNull(51), "", myReader.GetValue(51)))
                    mvarSpecialsCodes = CStr(IIf(myReader.IsDBNull(52), "", myReader.GetValue(52)))
                Catch ex As Exception

                End Try

                Try

                    mvarIsNet = CBool(IIf(myReader.IsDBNull(53), False, myReader.GetValue(53)))

                    mvarOrigin = CInt(IIf(myReader.IsDBNull(54), 0, myReader.GetValue(54)))

                Catch ex As Exception

                End Try
                Try
                    ' A uniqueidentifier column comes back from GetValue as a Guid, and CType
                    ' unboxes it. A NULL becomes Guid.Empty.
                    mvarGUID = CType(IIf(myReader.IsDBNull(55), System.Guid.Empty, (myReader.GetValue(55))), Guid)

                    mvarParentGUID = CType(IIf(myReader.IsDBNull(56), System.Guid.Empty, (myReader.GetValue(56))), Guid)

                    mvarRateRef = CDbl(IIf(myReader.IsDBNull(57), 0, myReader.GetValue(57)))
                    mvarExchangeRateRef = CDbl(IIf(myReader.IsDBNull(58), 0, myReader.GetValue(58)))
                    mvarResBookBy = CStr(IIf(myReader.IsDBNull(59), "", myReader.GetValue(59)))
                    mvarResBookTel = CStr(IIf(myReader.IsDBNull(60), "", myReader.GetValue(60)))
                    mvarResBookEmail = CStr(IIf(myReader.IsDBNull(61), "", myReader.GetValue(61)))

                    mvarHotelID = CInt(IIf(myReader.IsDBNull(62), 0, myReader.GetValue(62)))

                    mvarHotelGUID = CType(IIf(myReader.IsDBNull(63), System.Guid.Empty, (myReader.GetValue(63))), Guid)

                    mvarCurrRef = CInt(IIf(myReader.IsDBNull(64), 0, myReader.GetValue(64)))

                    mvarDockGuid = CType(IIf(myReader.IsDBNull(65), System.Guid.Empty, (myReader.GetValue(65))), Guid)

                    ' Here the NULL default is the integer 0, which CBool turns into False, the
                    ' same result as the False default used further down.
                    mvarIsNoBKF = CBool(IIf(myReader.IsDBNull(66), 0, myReader.GetValue(66)))

                    mvarDoNotMove = CBool(IIf(myReader.IsDBNull(67), 0, myReader.GetValue(67)))

                    mvarSeriCall = CType(IIf(myReader.IsDBNull(68), System.Guid.Empty, (myReader.GetValue(68))), Guid)

                    mvarArrival = CDate(IIf(myReader.IsDBNull(69), BNH_MIN_DATE, myReader.GetValue(69)))
                    mvarDeparture = CDate(IIf(myReader.IsDBNull(70), BNH_MIN_DATE, myReader.GetValue(70)))

                    mvarParentMeGUID = CType(IIf(myReader.IsDBNull(71), System.Guid.Empty, (myReader.GetValue(71))), Guid)

                    mvarResChanel.ID = CInt(IIf(myReader.IsDBNull(72), 0, myReader.GetValue(72)))
                    mvarFolioNum = CInt(IIf(myReader.IsDBNull(73), 0, myReader.GetValue(73)))

                    mvarCarPickup = CType(IIf(myReader.IsDBNull(74), System.Guid.Empty, (myReader.GetValue(74))), Guid)

                    mvarCarPickupTime = CDate(IIf(myReader.IsDBNull(75), BNH_MIN_DATE, myReader.GetValue(75)))

                    mvarCompanyAgent = CInt(IIf(myReader.IsDBNull(76), 0, myReader.GetValue(76)))

                    mvarCompanyAgentGUID = CType(IIf(myReader.IsDBNull(77), System.Guid.Empty, (myReader.GetValue(77))), Guid)

                    mvarOriginParent = CInt(IIf(myReader.IsDBNull(78), 0, myReader.GetValue(78)))
                    mvarIsOTA = CBool(IIf(myReader.IsDBNull(79), 0, myReader.GetValue(79)))
                    mvarOTARoomTypeID = CStr(IIf(myReader.IsDBNull(80), "", myReader.GetValue(80)))
                    ' A failure at column 81 or 82 is caught here. The values already taken from
                    ' columns 55 to 80 stay assigned.
                    Try
                        mvarAllotmentId = CInt(IIf(myReader.IsDBNull(81), 0, myReader.GetValue(81)))
                        mvarAllotmentGuid = CType(IIf(myReader.IsDBNull(82), System.Guid.Empty, (myReader.GetValue(82))), Guid)
                    Catch ex As Exception
                    End Try
                Catch exxx As Exception
                End Try

                ' Columns 65 to 67 are read again, each on its own. If a column from 55 to 64
                ' throws in the block above, that block stops before reaching them, and these
                ' reads still assign them. For example, a bad value in column 57 skips everything
                ' after it above, but DockGuid, IsNoBKF and DoNotMove still load.
                Try
                    mvarDockGuid = CType(IIf(myReader.IsDBNull(65), System.Guid.Empty, (myReader.GetValue(65))), Guid)
                Catch ex As Exception

                End Try
                Try
                    mvarIsNoBKF = CBool(IIf(myReader.IsDBNull(66), False, myReader.GetValue(66)))
                Catch ex As Exception

                End Try
                Try
                    mvarDoNotMove = CBool(IIf(myReader.IsDBNull(67), False, myReader.GetValue(67)))
                Catch ex As Exception

                End Try
            Else
                ' With no row, the reader is closed and False is returned before any of the
                ' dependent loads run.
                myReader.Close()
                Return False
            End If
            ' The reader is released before the follow-up loads below do further work through
            ' DBWork.
            myReader.Close()
            ' The rate-detail collection takes this object's DBWork before loading, so it works in
            ' the same data context.
            mvarColRateDetails.DBWork = DBWork
            ' The details are keyed on mvarGUID from column 55. A NULL there gives Guid.Empty, and
            ' a failed read leaves the earlier GUID in place.
            mvarColRateDetails.LoadByParentGUID(mvarGUID)

            ' The group code is looked up from mvarParent, which was read from column 1.
            mvarResGroupCode = BFOReservation.GetGroupCodeByID(DBWork, mvarParent)

            mvarRoom.DBWork = DBWork
            ' The room needs both DBWork and DataIOMethod set before Load_RoomTypeOnly, which
            ' completes the room whose ID was read from column 2.
            mvarRoom.DataIOMethod = DataIOMethod
            mvarRoom.Load_RoomTypeOnly()
            ' True is reached only after a row was read and all three loads finished without
            ' throwing.
            Return True
        Catch ex As Exception
            ' Most column failures from 47 onward are swallowed above. The exceptions that land
            ' here come from columns 0 to 46, such as CInt on a non-numeric value, or from the
            ' three loads. The function then ends without an explicit Return.
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

End Class
