' Fills one in-house room record from the current row of a SqlDataReader, reading columns by
' number and turning every database NULL into a default value (0, empty string, BNH_MIN_DATE,
' False or Guid.Empty). Columns 0–26 are read under the outer handler. Columns 27–73 sit inside an
' inner handler that ignores exceptions, so a result set with fewer columns still loads the
' leading fields. The reader is closed on every exit, and a failure in the outer part is shown to
' the user in a Windows Forms message box.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Partial Public Class BFOInHouseMini
    Inherits BLData60.BNHBaseDataClass



    ''' <summary>
    ''' Returns True after any attempt that reaches the close, whether or not a row existed, and
    ''' False when the outer handler catches. Either way the caller's reader is closed afterwards
    ''' and cannot be read again.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            ' Only the first row is consumed. If the query yields no rows, every field keeps its
            ' previous value and the method still returns True.
            If myReader.Read Then
                ' thêm #IIf(myReader.IsDBNull(0),0,myReader.GetValue(0))# trước .# vì bị lỗi null
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarRoom = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarRoomType = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))

                mvarGuestFirstName = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarGuestLastName = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                ' For example, a NULL arrival date in column 6 becomes BNH_MIN_DATE instead of
                ' failing the conversion to a date.
                mvarArrivalDate = IIf(myReader.IsDBNull(6), BNH_MIN_DATE, myReader.GetValue(6))
                mvarDepartureDate = IIf(myReader.IsDBNull(7), BNH_MIN_DATE, myReader.GetValue(7))

                mvarStatus = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarFlagType = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))

                mvarCompany = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarAgent = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                mvarComments = IIf(myReader.IsDBNull(12), "", myReader.GetValue(12))

                mvarCompanyID = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
                mvarAgentID = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarGuestID = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
                mvarParentMe = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
                mvarRate = IIf(myReader.IsDBNull(17), 0, myReader.GetValue(17))

                mvarFloor = IIf(myReader.IsDBNull(18), 0, myReader.GetValue(18))
                mvarRoomID = IIf(myReader.IsDBNull(19), 0, myReader.GetValue(19))
                mvarStatusAssign = IIf(myReader.IsDBNull(20), 0, myReader.GetValue(20))
                mvarCapDo = IIf(myReader.IsDBNull(21), 0, myReader.GetValue(21))
                mvarRateCode = IIf(myReader.IsDBNull(22), "", myReader.GetValue(22))
                mvarGroupCode = IIf(myReader.IsDBNull(23), "", myReader.GetValue(23))
                mvarGuestTitle = IIf(myReader.IsDBNull(24), "", myReader.GetValue(24))
                mvarCity = IIf(myReader.IsDBNull(25), "", myReader.GetValue(25))
                mvarPassport = IIf(myReader.IsDBNull(26), "", myReader.GetValue(26))


                ' Any exception from here down is swallowed, such as an out-of-range column number
                ' when the result set has fewer than 74 columns. Fields assigned before the
                ' failing column keep their new values, later fields keep their old ones, and the
                ' method still returns True.
                Try
                    mvarGUID = IIf(myReader.IsDBNull(27), System.Guid.Empty, myReader.GetValue(27))

                    mvarSpecials = IIf(myReader.IsDBNull(28), "", myReader.GetValue(28))
                    mvarPackageCode = IIf(myReader.IsDBNull(29), "", myReader.GetValue(29))

                    mvarPackageName = IIf(myReader.IsDBNull(30), "", myReader.GetValue(30))
                    mvarRoomTypeName = IIf(myReader.IsDBNull(31), "", myReader.GetValue(31))

                    ' A NULL in column 32 reads as False.
                    mvarConfirmed = IIf(myReader.IsDBNull(32), False, myReader.GetValue(32))
                    mvarResTypeName = IIf(myReader.IsDBNull(33), "", myReader.GetValue(33))

                    mvarResSourceCode = IIf(myReader.IsDBNull(34), "", myReader.GetValue(34))
                    mvarResSourceName = IIf(myReader.IsDBNull(35), "", myReader.GetValue(35))

                    mvarResMarketCode = IIf(myReader.IsDBNull(36), "", myReader.GetValue(36))
                    mvarResMarketName = IIf(myReader.IsDBNull(37), "", myReader.GetValue(37))

                    mvarResChanelCode = IIf(myReader.IsDBNull(38), "", myReader.GetValue(38))
                    mvarResChanelName = IIf(myReader.IsDBNull(39), "", myReader.GetValue(39))

                    mvarPackageCodesText = IIf(myReader.IsDBNull(40), "", myReader.GetValue(40))
                    mvarSpecialsCodesText = IIf(myReader.IsDBNull(41), "", myReader.GetValue(41))

                    mvarRoomTypeFlag = IIf(myReader.IsDBNull(42), 0, myReader.GetValue(42))
                    mvarHouseUse = IIf(myReader.IsDBNull(43), 0, myReader.GetValue(43))
                    mvarComp = IIf(myReader.IsDBNull(44), 0, myReader.GetValue(44))
                    mvarNoPost = IIf(myReader.IsDBNull(45), 0, myReader.GetValue(45))


                    mvarHotelGUID = IIf(myReader.IsDBNull(46), System.Guid.Empty, myReader.GetValue(46))
                    mvarDockGuid = IIf(myReader.IsDBNull(47), System.Guid.Empty, myReader.GetValue(47))
                    mvarSeriCall = IIf(myReader.IsDBNull(48), System.Guid.Empty, myReader.GetValue(48))
                    mvarParentMeGUID = IIf(myReader.IsDBNull(49), System.Guid.Empty, myReader.GetValue(49))

                    mvarOriginParent = IIf(myReader.IsDBNull(50), 0, myReader.GetValue(50))

                    mvarIsOTA = IIf(myReader.IsDBNull(51), 0, myReader.GetValue(51))
                    mvarOTARoomTypeID = IIf(myReader.IsDBNull(52), "", myReader.GetValue(52))

                    mvarAllotmentId = IIf(myReader.IsDBNull(53), 0, myReader.GetValue(53))
                    mvarAllotmentGuid = IIf(myReader.IsDBNull(54), System.Guid.Empty, myReader.GetValue(54))


                    ' Columns 55–57 are written into CompanyAgentObj, which must already exist. If
                    ' it is Nothing, the resulting exception is swallowed by the inner handler and
                    ' columns 58–73 are skipped.
                    CompanyAgentObj.ID = IIf(myReader.IsDBNull(55), 0, myReader.GetValue(55))
                    CompanyAgentObj.Ma = IIf(myReader.IsDBNull(56), "", myReader.GetValue(56))
                    CompanyAgentObj.Ten = IIf(myReader.IsDBNull(57), "", myReader.GetValue(57))

                    RateCodeName = IIf(myReader.IsDBNull(58), "", myReader.GetValue(58))

                    OTA_Id = IIf(myReader.IsDBNull(59), "", myReader.GetValue(59))


                    'V3.0
                    DoNotMove = IIf(myReader.IsDBNull(60), False, myReader.GetValue(60))

                    GroupMaster = IIf(myReader.IsDBNull(61), 0, myReader.GetValue(61))
                    guestCountryId = IIf(myReader.IsDBNull(62), 0, myReader.GetValue(62))
                    guestCountryCode = IIf(myReader.IsDBNull(63), "", myReader.GetValue(63))
                    guestProvince = IIf(myReader.IsDBNull(64), "", myReader.GetValue(64))
                    guestDistrict = IIf(myReader.IsDBNull(65), "", myReader.GetValue(65))
                    guestVillage = IIf(myReader.IsDBNull(66), "", myReader.GetValue(66))
                    guestAddress = IIf(myReader.IsDBNull(67), "", myReader.GetValue(67))
                    guestSoNhaDuong = IIf(myReader.IsDBNull(68), "", myReader.GetValue(68))
                    'Birthday
                    Birthday = IIf(myReader.IsDBNull(69), BNH_MIN_DATE, myReader.GetValue(69))

                    guestPhone = IIf(myReader.IsDBNull(70), "", myReader.GetValue(70))
                    IsBlock = IIf(myReader.IsDBNull(71), 0, myReader.GetValue(71))
                    ' Ticket
                    TicketCode = IIf(myReader.IsDBNull(72), "", myReader.GetValue(72))

                    ' Column 73 is the last one read, so the query must supply at least 74 columns
                    ' for every field to load.
                    IsNet = IIf(myReader.IsDBNull(73), 0, myReader.GetValue(73))
                Catch ex As Exception

                End Try

            End If
            ' Closing here covers both the row and the no-row path and releases the connection's
            ' open reader before the caller's next command.
            myReader.Close()
            Return True
        Catch ex As Exception
            ' The reader is closed before the modal message box so the dialog does not keep it
            ' open.
            myReader.Close()
            ' No value is returned after this, so the function yields the Boolean default False to
            ' signal the failure.
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
