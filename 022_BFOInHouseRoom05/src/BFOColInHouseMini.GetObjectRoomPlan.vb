' Builds one in-house room-plan item from a single result row for the BFOInHouseMini collection
' class. GetObject_RoomPlan creates a fresh BFOInHouseMini, gives it the collection's data-access
' settings, then copies row values by column position into its properties. A null value in any
' column becomes a neutral default rather than an error. Columns 27 onward are read inside a
' nested Try, so a failure there leaves the later fields unset while the item is still reported as
' built.
Imports BLData60
Partial Public Class BFOColInHouseMini
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
#Region "Private lib"
    ''' <summary>
    ''' Hands the new item back through ByRef mObj and reports success as the Boolean result; mRow
    ''' is indexed by position only, so the column order of the source query must match the indexes
    ''' used here exactly.
    ''' </summary>
    Private Function GetObject_RoomPlan(ByRef mObj As BFOInHouseMini, ByRef mRow As Object) As Boolean
        Try
            ' mObj is replaced before any column is read, so if a later step throws, the caller
            ' still gets this partly filled object alongside a False result.
            mObj = New BFOInHouseMini()
            ' Copying DBWork, TableName, DataIOMethod and Title from the collection lets the item
            ' use the same data connection and settings as the collection that produced it.
            mObj.DBWork = MyBase.DBWork
            mObj.TableName = MyBase.TableName
            mObj.DataIOMethod = MyBase.DataIOMethod
            mObj.Title = MyBase.Title
            ' Each IIf maps DBNull to a default of the property's kind: 0 for numbers, an empty
            ' string for text, BNH_MIN_DATE for dates, Guid.Empty for GUIDs and False for flags.
            ' IIf evaluates both branches, but reading a DBNull cell itself does not throw.
            mObj.ID = IIf(IsDBNull(mRow(0)) = False, mRow(0), 0) 'BookingID
            mObj.Parent = IIf(IsDBNull(mRow(1)) = False, mRow(1), 0) 'RoomReservationID
            mObj.Room = IIf(IsDBNull(mRow(2)) = False, mRow(2), "") 'RoomID
            mObj.RoomType = IIf(IsDBNull(mRow(3)) = False, mRow(3), "") 'Room code
            mObj.GuestFirstName = IIf(IsDBNull(mRow(4)) = False, mRow(4), "") 'FirstName
            mObj.GuestLastName = IIf(IsDBNull(mRow(5)) = False, mRow(5), "") 'LastName
            ' Missing arrival or departure dates become BNH_MIN_DATE rather than Nothing.
            mObj.ArrivalDate = IIf(IsDBNull(mRow(6)) = False, mRow(6), BNH_MIN_DATE)
            mObj.DepartureDate = IIf(IsDBNull(mRow(7)) = False, mRow(7), BNH_MIN_DATE)
            mObj.Status = IIf(IsDBNull(mRow(8)) = False, mRow(8), 0)
            mObj.FlagType = IIf(IsDBNull(mRow(9)) = False, mRow(9), 0) 'FlagType
            mObj.Company = IIf(IsDBNull(mRow(10)) = False, mRow(10), "")
            mObj.Agent = IIf(IsDBNull(mRow(11)) = False, mRow(11), "")
            mObj.Comments = IIf(IsDBNull(mRow(12)) = False, mRow(12), "") 'RoomNotes
            mObj.CompanyID = IIf(IsDBNull(mRow(13)) = False, mRow(13), 0)
            mObj.AgentID = IIf(IsDBNull(mRow(14)) = False, mRow(14), 0)
            mObj.GuestID = IIf(IsDBNull(mRow(15)) = False, mRow(15), 0)
            mObj.ParentMe = IIf(IsDBNull(mRow(16)) = False, mRow(16), 0) 'RoomReservationID
            mObj.Rate = IIf(IsDBNull(mRow(17)) = False, mRow(17), 0)
            mObj.Floor = IIf(IsDBNull(mRow(18)) = False, mRow(18), 0) 'Floor
            mObj.RoomID = IIf(IsDBNull(mRow(19)) = False, mRow(19), 0) 'RoomID
            mObj.StatusAssign = IIf(IsDBNull(mRow(20)) = False, mRow(20), 0)
            mObj.CapDo = IIf(IsDBNull(mRow(21)) = False, mRow(21), 0)
            mObj.RateCode = IIf(IsDBNull(mRow(22)) = False, mRow(22), "")
            mObj.GroupCode = IIf(IsDBNull(mRow(23)) = False, mRow(23), "")
            mObj.GuestTitle = IIf(IsDBNull(mRow(24)) = False, mRow(24), "")
            mObj.City = IIf(IsDBNull(mRow(25)) = False, mRow(25), "")
            mObj.Passport = IIf(IsDBNull(mRow(26)) = False, mRow(26), "")
            ' Columns 27 to 70 are read under their own handler. For example, if reading mRow(40)
            ' throws, every field up to ResChanelName is set, PackageCodesText and all later
            ' fields keep their constructor values, and the method still returns True.
            Try
                mObj.GUID = IIf(IsDBNull(mRow(27)) = False, mRow(27), Guid.Empty)
                mObj.Specials = IIf(IsDBNull(mRow(28)) = False, mRow(28), "")
                mObj.PackageCode = IIf(IsDBNull(mRow(29)) = False, mRow(29), "")
                mObj.PackageName = IIf(IsDBNull(mRow(30)) = False, mRow(30), "")
                mObj.RoomTypeName = IIf(IsDBNull(mRow(31)) = False, mRow(31), "")
                mObj.Confirmed = IIf(IsDBNull(mRow(32)) = False, mRow(32), False)
                mObj.ResTypeName = IIf(IsDBNull(mRow(33)) = False, mRow(33), "")
                mObj.ResSourceCode = IIf(IsDBNull(mRow(34)) = False, mRow(34), "")
                mObj.ResSourceName = IIf(IsDBNull(mRow(35)) = False, mRow(35), "")
                mObj.ResMarketCode = IIf(IsDBNull(mRow(36)) = False, mRow(36), "")
                mObj.ResMarketName = IIf(IsDBNull(mRow(37)) = False, mRow(37), "")
                mObj.ResChanelCode = IIf(IsDBNull(mRow(38)) = False, mRow(38), "")
                mObj.ResChanelName = IIf(IsDBNull(mRow(39)) = False, mRow(39), "")
                mObj.PackageCodesText = IIf(IsDBNull(mRow(40)) = False, mRow(40), "")
                mObj.SpecialsCodesText = IIf(IsDBNull(mRow(41)) = False, mRow(41), "")
                mObj.RoomTypeFlag = IIf(IsDBNull(mRow(42)) = False, mRow(42), 0)
                mObj.HouseUse = IIf(IsDBNull(mRow(43)) = False, mRow(43), 0)
                mObj.Comp = IIf(IsDBNull(mRow(44)) = False, mRow(44), 0)
                mObj.NoPost = IIf(IsDBNull(mRow(45)) = False, mRow(45), 0)
                mObj.HotelGUID = IIf(IsDBNull(mRow(46)) = False, mRow(46), Guid.Empty)
                mObj.DockGuid = IIf(IsDBNull(mRow(47)) = False, mRow(47), Guid.Empty)
                mObj.SeriCall = IIf(IsDBNull(mRow(48)) = False, mRow(48), Guid.Empty)
                mObj.ParentMeGUID = IIf(IsDBNull(mRow(49)) = False, mRow(49), Guid.Empty)
                mObj.OriginParent = IIf(IsDBNull(mRow(50)) = False, mRow(50), 0)
                mObj.IsOTA = IIf(IsDBNull(mRow(51)) = False, mRow(51), 0)
                mObj.OTARoomTypeID = IIf(IsDBNull(mRow(52)) = False, mRow(52), "")
                mObj.AllotmentId = IIf(IsDBNull(mRow(53)) = False, mRow(53), 0)
                mObj.AllotmentGuid = IIf(IsDBNull(mRow(54)) = False, mRow(54), System.Guid.Empty)
                ' These three lines write into CompanyAgentObj, so that object must already exist
                ' after construction. If it is Nothing, the exception goes to the inner handler
                ' and all remaining fields from here on are skipped.
                mObj.CompanyAgentObj.ID = IIf(IsDBNull(mRow(55)) = False, mRow(55), 0)
                mObj.CompanyAgentObj.Ma = IIf(IsDBNull(mRow(56)) = False, mRow(56), "")
                mObj.CompanyAgentObj.Ten = IIf(IsDBNull(mRow(57)) = False, mRow(57), "")
                mObj.RateCodeName = IIf(IsDBNull(mRow(58)) = False, mRow(58), "")
                mObj.OTA_Id = IIf(IsDBNull(mRow(59)) = False, mRow(59), "")
                mObj.DoNotMove = IIf(IsDBNull(mRow(60)) = False, mRow(60), False)
                mObj.GroupMaster = IIf(IsDBNull(mRow(61)) = False, mRow(61), 0)
                mObj.guestCountryId = IIf(IsDBNull(mRow(62)) = False, mRow(62), 0)
                mObj.guestCountryCode = IIf(IsDBNull(mRow(63)) = False, mRow(63), "")
                mObj.guestProvince = IIf(IsDBNull(mRow(64)) = False, mRow(64), "")
                mObj.guestDistrict = IIf(IsDBNull(mRow(65)) = False, mRow(65), "")
                mObj.guestVillage = IIf(IsDBNull(mRow(66)) = False, mRow(66), "")
                mObj.guestAddress = IIf(IsDBNull(mRow(67)) = False, mRow(67), "")
                mObj.guestSoNhaDuong = IIf(IsDBNull(mRow(68)) = False, mRow(68), "")
                mObj.Birthday = IIf(IsDBNull(mRow(69)) = False, mRow(69), BNH_MIN_DATE)
                mObj.guestPhone = IIf(IsDBNull(mRow(70)) = False, mRow(70), "")
            Catch ex As Exception

            End Try
            ' True is reached only when the outer block finishes, even if the inner block stopped
            ' early.
            Return True
        Catch ex As Exception
            ' After the message box, no Return statement runs, so the function returns the Boolean
            ' default of False.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
End Class
