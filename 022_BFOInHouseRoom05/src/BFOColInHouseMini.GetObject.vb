' Builds one BFOInHouseMini from a row whose columns are read by position, for the
' BFOColInHouseMini collection. GetObject first copies the collection's data-access settings into
' the new object. It then maps ordinals 0–26 under the outer Try and ordinals 27–73 under an inner
' Try. A DBNull value becomes a typed default. Because the object comes back through a ByRef
' argument, callers must pass rows whose column order matches these ordinals exactly.
Imports System.Data.SqlClient
Imports BFOInHouseRoom05.BFOInHouseRoom
Partial Public Class BFOColInHouseMini
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable
    ''' <summary>
    ''' mRow is late-bound and indexed only by ordinal, so names and types in the source query are
    ''' never checked. For example, swapping columns 2 and 3 silently swaps Room and RoomType. The
    ''' Boolean result is True on success and the default False when the outer Catch runs.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BFOInHouseMini, ByRef mRow As Object) As Boolean
        Try
            ' Each call replaces whatever mObj referenced with a fresh instance, so no earlier
            ' object is reused.
            mObj = New BFOInHouseMini
            ' These four copies make the child object use the same DBWork, table, IO method and
            ' message caption as the collection that created it.
            mObj.DBWork = Me.DBWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            ' IIf evaluates both branches before choosing, but neither branch converts anything,
            ' so a DBNull cell is only passed through and then replaced by 0. ID is not wrapped in
            ' CInt, unlike Parent below, so its conversion happens on assignment.
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent = CInt(IIf(Not IsDBNull(mRow(1)), mRow(1), 0))
            mObj.Room = CStr(IIf(Not IsDBNull(mRow(2)), mRow(2), ""))
            mObj.RoomType = CStr(IIf(Not IsDBNull(mRow(3)), mRow(3), ""))
            mObj.GuestFirstName = CStr(IIf(Not IsDBNull(mRow(4)), mRow(4), ""))
            mObj.GuestLastName = CStr(IIf(Not IsDBNull(mRow(5)), mRow(5), ""))
            ' Missing dates fall back to BNH_MIN_DATE rather than Nothing, so date properties
            ' always hold a value.
            mObj.ArrivalDate = IIf(Not IsDBNull(mRow(6)), mRow(6), BNH_MIN_DATE)
            mObj.DepartureDate = IIf(Not IsDBNull(mRow(7)), mRow(7), BNH_MIN_DATE)
            mObj.Status = CInt(IIf(Not IsDBNull(mRow(8)), mRow(8), 0))
            mObj.FlagType = CInt(IIf(Not IsDBNull(mRow(9)), mRow(9), 0))
            mObj.Company = CStr(IIf(Not IsDBNull(mRow(10)), mRow(10), ""))
            mObj.Agent = CStr(IIf(Not IsDBNull(mRow(11)), mRow(11), ""))
            mObj.Comments = CStr(IIf(Not IsDBNull(mRow(12)), mRow(12), ""))
            mObj.CompanyID = CInt(IIf(Not IsDBNull(mRow(13)), mRow(13), 0))
            mObj.AgentID = CInt(IIf(Not IsDBNull(mRow(14)), mRow(14), 0))
            mObj.GuestID = CInt(IIf(Not IsDBNull(mRow(15)), mRow(15), 0))
            mObj.ParentMe = CInt(IIf(Not IsDBNull(mRow(16)), mRow(16), 0))
            ' CDbl widens any numeric cell; a decimal rate of 150000 becomes 150000.0, and a
            ' DBNull rate becomes 0.0.
            mObj.Rate = CDbl(IIf(Not IsDBNull(mRow(17)), mRow(17), 0))
            mObj.Floor = CInt(IIf(Not IsDBNull(mRow(18)), mRow(18), 0))
            mObj.RoomID = CInt(IIf(Not IsDBNull(mRow(19)), mRow(19), 0))
            mObj.StatusAssign = CInt(IIf(Not IsDBNull(mRow(20)), mRow(20), 0))
            mObj.CapDo = CInt(IIf(Not IsDBNull(mRow(21)), mRow(21), 0))
            mObj.RateCode = CStr(IIf(Not IsDBNull(mRow(22)), mRow(22), ""))
            mObj.GroupCode = CStr(IIf(Not IsDBNull(mRow(23)), mRow(23), ""))
            mObj.GuestTitle = CStr(IIf(Not IsDBNull(mRow(24)), mRow(24), ""))
            mObj.City = CStr(IIf(Not IsDBNull(mRow(25)), mRow(25), ""))
            mObj.Passport = CStr(IIf(Not IsDBNull(mRow(26)), mRow(26), ""))
            ' From ordinal 27 on, any exception is swallowed. An example is a row with only 27
            ' columns, which raises an index error at mRow(27). Assignments made before the
            ' failing one keep their values, the rest keep what the constructor set, and the
            ' method still returns True.
            Try
                mObj.GUID = IIf(Not IsDBNull(mRow(27)), mRow(27), Guid.Empty)
                mObj.Specials = IIf(Not IsDBNull(mRow(28)), mRow(28), "")
                mObj.PackageCode = IIf(Not IsDBNull(mRow(29)), mRow(29), "")
                mObj.PackageName = IIf(Not IsDBNull(mRow(30)), mRow(30), "")
                mObj.RoomTypeName = IIf(Not IsDBNull(mRow(31)), mRow(31), "")
                mObj.Confirmed = IIf(Not IsDBNull(mRow(32)), mRow(32), False)
                mObj.ResTypeName = IIf(Not IsDBNull(mRow(33)), mRow(33), "")
                mObj.ResSourceCode = IIf(Not IsDBNull(mRow(34)), mRow(34), "")
                mObj.ResSourceName = IIf(Not IsDBNull(mRow(35)), mRow(35), "")
                mObj.ResMarketCode = IIf(Not IsDBNull(mRow(36)), mRow(36), "")
                mObj.ResMarketName = IIf(Not IsDBNull(mRow(37)), mRow(37), "")
                mObj.ResChanelCode = IIf(Not IsDBNull(mRow(38)), mRow(38), "")
                mObj.ResChanelName = IIf(Not IsDBNull(mRow(39)), mRow(39), "")
                mObj.PackageCodesText = IIf(Not IsDBNull(mRow(40)), mRow(40), "")
                mObj.SpecialsCodesText = IIf(Not IsDBNull(mRow(41)), mRow(41), "")
                mObj.RoomTypeFlag = CInt(IIf(Not IsDBNull(mRow(42)), mRow(42), 0))
                ' These flags default to integer 0 and have no explicit cast, so conversion to
                ' each property's type happens implicitly on assignment.
                mObj.HouseUse = IIf(Not IsDBNull(mRow(43)), mRow(43), 0)
                mObj.Comp = IIf(Not IsDBNull(mRow(44)), mRow(44), 0)
                mObj.NoPost = IIf(Not IsDBNull(mRow(45)), mRow(45), 0)
                mObj.HotelGUID = IIf(Not IsDBNull(mRow(46)), mRow(46), Guid.Empty)
                mObj.DockGuid = IIf(Not IsDBNull(mRow(47)), mRow(47), Guid.Empty)
                mObj.SeriCall = IIf(Not IsDBNull(mRow(48)), mRow(48), Guid.Empty)
                mObj.ParentMeGUID = IIf(Not IsDBNull(mRow(49)), mRow(49), Guid.Empty)
                mObj.OriginParent = IIf(Not IsDBNull(mRow(50)), mRow(50), 0)
                mObj.IsOTA = IIf(Not IsDBNull(mRow(51)), mRow(51), 0)
                mObj.OTARoomTypeID = IIf(Not IsDBNull(mRow(52)), mRow(52), "")
                mObj.AllotmentId = IIf(Not IsDBNull(mRow(53)), mRow(53), 0)
                mObj.AllotmentGuid = IIf(Not IsDBNull(mRow(54)), mRow(54), Guid.Empty)
                ' This dereferences CompanyAgentObj. If the constructor left it Nothing, the inner
                ' Catch absorbs the exception and ordinals 55–73 stay unassigned.
                mObj.CompanyAgentObj.ID = IIf(Not IsDBNull(mRow(55)), mRow(55), 0)
                mObj.CompanyAgentObj.Ma = IIf(Not IsDBNull(mRow(56)), mRow(56), "")
                mObj.CompanyAgentObj.Ten = IIf(Not IsDBNull(mRow(57)), mRow(57), "")
                mObj.RateCodeName = IIf(Not IsDBNull(mRow(58)), mRow(58), "")
                mObj.OTA_Id = IIf(Not IsDBNull(mRow(59)), mRow(59), "")
                ' DoNotMove and Confirmed default to False, not 0, because their null fallback is
                ' a Boolean literal.
                mObj.DoNotMove = IIf(Not IsDBNull(mRow(60)), mRow(60), False)
                mObj.GroupMaster = IIf(Not IsDBNull(mRow(61)), mRow(61), 0)
                'countryid 62, countryCode 63, province 64, district 65 ,Village 66, Address 67, SoNhaDuong 68
                mObj.guestCountryId = IIf(Not IsDBNull(mRow(62)), mRow(62), 0)
                mObj.guestCountryCode = IIf(Not IsDBNull(mRow(63)), mRow(63), "")
                mObj.guestProvince = IIf(Not IsDBNull(mRow(64)), mRow(64), "")
                mObj.guestDistrict = IIf(Not IsDBNull(mRow(65)), mRow(65), "")
                mObj.guestVillage = IIf(Not IsDBNull(mRow(66)), mRow(66), "")
                mObj.guestAddress = IIf(Not IsDBNull(mRow(67)), mRow(67), "")
                mObj.guestSoNhaDuong = IIf(Not IsDBNull(mRow(68)), mRow(68), "")
                ' Birthday uses the same BNH_MIN_DATE fallback as the arrival and departure dates.
                mObj.Birthday = IIf(Not IsDBNull(mRow(69)), mRow(69), BNH_MIN_DATE)
                mObj.guestPhone = IIf(Not IsDBNull(mRow(70)), mRow(70), "")
                mObj.IsBlock = IIf(Not IsDBNull(mRow(71)), mRow(71), 0)
                'ticketcode 72, IsNet 73
                mObj.TicketCode = IIf(Not IsDBNull(mRow(72)), mRow(72), "")
                ' Ordinal 73 is the highest column mapped, so any extra columns in the row are
                ' ignored.
                mObj.IsNet = IIf(Not IsDBNull(mRow(73)), mRow(73), 0)
            Catch ex As Exception

            End Try

            ' This line is reached whether or not the inner block finished, so True does not
            ' guarantee that every property was filled.
            Return True
        Catch ex As Exception
            ' An outer failure shows the error with the collection's Title as caption. No Return
            ' follows, so the function yields False, while mObj may still hold the partially
            ' filled object.
            MessageBox.Show(ex.Message.ToString, Me.Title,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        End Try
    End Function

End Class
