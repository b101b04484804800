' Copies one result row from a SqlDataReader into this stay's fields by fixed column position and
' turns each database null into a default: 0, False, an empty string, Guid.Empty or BNH_MIN_DATE.
' Columns 0 to 46 must be present. Columns 47 onward are read inside Try blocks that swallow
' errors, so a shorter row still loads. After the row is read, the reader is closed. Nine linked
' objects then receive this object's DBWork and DataIOMethod and load themselves from the IDs
' taken from the row. GetOldValues is called last, once all fields and linked objects hold their
' new values.
Imports System
Imports BLData60
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms

Partial Public Class BFOInHouseRoom
    Inherits BNHBaseDataClass

#Region " Transfer Data Methods "

    ''' <summary>
    ''' Fills this stay from the next row of myReader by fixed column positions 0 to 81, then loads
    ''' the linked records. With no row it closes the reader and returns False. It shows an error
    ''' box and returns False when anything outside the inner Try blocks throws.
    ''' </summary>
    Private Function GetObject_XuatNhapCanh(ByRef myReader As SqlDataReader) As Boolean
        Try
            ' Read moves forward one row, so each call uses only the next row the reader has.
            If myReader.Read() Then
                ' IIf evaluates both branches, so GetValue runs even for a null column and returns
                ' DBNull, which is then discarded. The Object that IIf returns is converted
                ' implicitly to the field's type when it is assigned.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                ' Only the ID of each linked object is set from the row. Its other values are
                ' filled later by its own Load call, which runs after the reader is closed.
                mvarRoom.ID = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarGuest.ID = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                ' BNH_MIN_DATE marks a missing date, so code that checks these fields should
                ' compare against it rather than Nothing.
                mvarArrivalDate = IIf(myReader.IsDBNull(4), BNH_MIN_DATE, myReader.GetValue(4))
                mvarDepartureDate = IIf(myReader.IsDBNull(5), BNH_MIN_DATE, myReader.GetValue(5))
                mvarNights = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarAudults = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarChilds = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarRate = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarRateCode.ID = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarCurrencyUnit.ID = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                mvarRoomType.ID = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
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
                ' If the row has fewer than 51 columns, IsDBNull throws for the first missing
                ' ordinal and the exception is swallowed. Fields assigned before that ordinal keep
                ' their new values, and the rest keep whatever this object held before. For
                ' example, a 48-column row sets mvarResType.ID and leaves the other three
                ' unchanged.
                Try
                    mvarResType.ID = IIf(myReader.IsDBNull(47), 0, myReader.GetValue(47))
                    mvarResSource.ID = IIf(myReader.IsDBNull(48), 0, myReader.GetValue(48))
                    mvarResMarket.ID = IIf(myReader.IsDBNull(49), 0, myReader.GetValue(49))
                    mvarResSpecial.ID = IIf(myReader.IsDBNull(50), 0, myReader.GetValue(50))
                Catch ex As Exception

                End Try
                ' This uses the same guard as the block above, for the package and specials code
                ' strings in columns 51 and 52.
                Try
                    mvarPackageCodes = IIf(myReader.IsDBNull(51), "", myReader.GetValue(51))
                    mvarSpecialsCodes = IIf(myReader.IsDBNull(52), "", myReader.GetValue(52))
                Catch ex As Exception

                End Try
            Else
                ' On this path no linked object is loaded and GetOldValues is not called, so the
                ' object's earlier state stays as it was.
                myReader.Close()
                Return False
            End If
            ' These reads sit outside the Read check; a column the row lacks throws and is
            ' swallowed, leaving these fields unchanged.
            Try
                mvarIsNet = IIf(myReader.IsDBNull(53), False, myReader.GetValue(53))
                mvarOrigin = IIf(myReader.IsDBNull(54), 0, myReader.GetValue(54))
            Catch ex As Exception

            End Try
            ' The block stops at the first ordinal that throws. For example, a 66-column row sets
            ' columns 55 to 65, then throws at 66, leaving the fields for 66 to 81 unchanged. A
            ' value that fails to convert to its field's type stops the block in the same way.
            Try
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
                mvarIsNoBKF = IIf(myReader.IsDBNull(66), 0, myReader.GetValue(66))
                mvarDoNotMove = IIf(myReader.IsDBNull(67), 0, myReader.GetValue(67))
                mvarSeriCall = IIf(myReader.IsDBNull(68), Guid.Empty, myReader.GetValue(68))
                mvarArrival = IIf(myReader.IsDBNull(69), BNH_MIN_DATE, myReader.GetValue(69))
                mvarDeparture = IIf(myReader.IsDBNull(70), BNH_MIN_DATE, myReader.GetValue(70))
                mvarParentMeGUID = IIf(myReader.IsDBNull(71), Guid.Empty, myReader.GetValue(71))
                mvarResChanel.ID = IIf(myReader.IsDBNull(72), 0, myReader.GetValue(72))
                mvarFolioNum = IIf(myReader.IsDBNull(73), 0, myReader.GetValue(73))
                mvarCarPickup = IIf(myReader.IsDBNull(74), Guid.Empty, myReader.GetValue(74))
                mvarCarPickupTime = IIf(myReader.IsDBNull(75), BNH_MIN_DATE, myReader.GetValue(75))
                mvarCompanyAgent = IIf(myReader.IsDBNull(76), 0, myReader.GetValue(76))
                mvarCompanyAgentGUID = IIf(myReader.IsDBNull(77), Guid.Empty, myReader.GetValue(77))

                mvarIsOTA = IIf(myReader.IsDBNull(78), 0, myReader.GetValue(78))
                mvarOTARoomTypeID = IIf(myReader.IsDBNull(79), "", myReader.GetValue(79))
                mvarAllotmentId = IIf(myReader.IsDBNull(80), 0, myReader.GetValue(80))
                mvarAllotmentGuid = IIf(myReader.IsDBNull(81), Guid.Empty, myReader.GetValue(81))
            Catch ex As Exception

            End Try
            Try
                ' Column 65 is read again in its own Try, so it still loads when an earlier
                ' ordinal in the block above failed.
                mvarDockGuid = IIf(myReader.IsDBNull(65), Guid.Empty, myReader.GetValue(65))
            Catch ex As Exception

            End Try
            Try
                ' This overwrites the value assigned from column 66 in the block above. Here a
                ' null becomes False rather than 0, and because this assignment runs later, it is
                ' the one that remains.
                mvarIsNoBKF = IIf(myReader.IsDBNull(66), False, myReader.GetValue(66))
            Catch ex As Exception

            End Try
            Try
                ' This does the same for column 67: it is re-read on its own, and a null becomes
                ' False.
                mvarDoNotMove = IIf(myReader.IsDBNull(67), False, myReader.GetValue(67))
            Catch ex As Exception

            End Try

            ' Closing here, before the linked loads, means no reader from this call is still open
            ' while those objects run their own data access.
            myReader.Close()

            ' Each linked object is given the same DBWork and DataIOMethod as this object before
            ' Load, so it reads through the same data settings. Its Load works from the ID set
            ' from the row above.
            mvarRoom.DBWork = MyBase.DBWork
            mvarRoom.DataIOMethod = MyBase.DataIOMethod
            ' Only nine linked objects are loaded here. The package, reservation type, source,
            ' market, special and channel objects get their IDs from the row but are not loaded by
            ' this method.
            mvarRoom.Load()

            mvarGuest.DBWork = MyBase.DBWork
            mvarGuest.DataIOMethod = MyBase.DataIOMethod
            mvarGuest.Load()

            mvarRateCode.DBWork = MyBase.DBWork
            mvarRateCode.DataIOMethod = MyBase.DataIOMethod
            mvarRateCode.Load()

            mvarCurrencyUnit.DBWork = MyBase.DBWork
            mvarCurrencyUnit.DataIOMethod = MyBase.DataIOMethod
            mvarCurrencyUnit.Load()

            mvarRoomType.DBWork = MyBase.DBWork
            mvarRoomType.DataIOMethod = MyBase.DataIOMethod
            mvarRoomType.Load()

            mvarNguoiDung.DBWork = MyBase.DBWork
            mvarNguoiDung.DataIOMethod = MyBase.DataIOMethod
            mvarNguoiDung.Load()

            mvarRoomTypeUgr.DBWork = MyBase.DBWork
            mvarRoomTypeUgr.DataIOMethod = MyBase.DataIOMethod
            mvarRoomTypeUgr.Load()

            mvarPaymentMethod.DBWork = MyBase.DBWork
            mvarPaymentMethod.DataIOMethod = MyBase.DataIOMethod
            mvarPaymentMethod.Load()

            mvarNguoiDung2.DBWork = MyBase.DBWork
            mvarNguoiDung2.DataIOMethod = MyBase.DataIOMethod
            mvarNguoiDung2.Load()

            ' This runs after all fields and linked objects are loaded, so the state it sees
            ' reflects the complete row.
            GetOldValues()
            Return True
        Catch ex As Exception
            ' Any exception not caught by an inner block ends up here, including from columns 0 to
            ' 46 or from a linked Load. Fields already assigned keep their new values. The
            ' function then ends without a Return and so yields False.
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

End Class
