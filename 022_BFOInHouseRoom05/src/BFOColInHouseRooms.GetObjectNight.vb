' Turns one positional data row into an in-house room object for the collection and loads that
' object's extra charges. The new object takes its database context and report settings from the
' collection. Each column is read by index, and a database null becomes a default: 0, an empty
' string, False, BNH_MIN_DATE or Guid.Empty. Columns 0 to 46 are read without protection, so an
' error there reaches the outer handler. Later column groups sit in their own silent Try blocks,
' so a short row or a bad value just leaves those fields at their defaults.
Imports BLData60
Imports System.Data.SqlClient
Imports BSHotelSercurity
Imports BLFOPhong05
Imports BLKhachHang160
Imports TransferAccount
Imports DATA_FOExtraCharge
Imports IxdaLio
Imports BNH_SECURYTY05
Imports System.Windows.Forms
Imports System.Transactions
Imports GiaoDichNhaHang
Imports Guest05

Partial Public Class BFOColInHouseRooms
    Inherits BNHBaseDataClass
    Implements IEnumerable

    ''' <summary>
    ''' mObj is always replaced by a fresh instance, and the caller keeps it even when the result is
    ''' False. mRow is indexed late-bound by column position, so the query's column order must match
    ''' the indexes used below. The function returns True only once the extra charges have loaded.
    ''' </summary>
    Private Function GetObjectNight(ByRef mObj As BFOInHouseRoom, ByRef mRow As Object) As Boolean
        Try
            mObj = New BFOInHouseRoom
            ' The new object shares the collection's DBWork, table name, I/O method and title. The
            ' extra-charge load further down relies on DBWork having been set.
            mObj.DBWork = Me.DBWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            ' Report file names are copied only when the collection has them set; otherwise the
            ' new object keeps whatever value it already holds.
            If Not Me.ReportFileNameDraft Is Nothing Then
                mObj.ReportFileNameDraft = Me.ReportFileNameDraft
            End If
            If Not Me.ReportFileNameFolio Is Nothing Then
                mObj.ReportFileNameFolio = Me.ReportFileNameFolio
            End If
            ' IIf evaluates both branches before choosing, then the chosen Object is converted to
            ' the property's type. For example, a DBNull in column 0 gives ID 0, and that 0 is
            ' later used for the extra-charge lookup.
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.Room.ID = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            ' Column 94 sets Guest.ID again further down, so when that later block reaches it,
            ' column 94's value replaces this one.
            mObj.Guest.ID = IIf(Not IsDBNull(mRow(3)), mRow(3), 0)
            ' BNH_MIN_DATE serves as the "no date" value for every date column here.
            mObj.ArrivalDate = IIf(Not IsDBNull(mRow(4)), mRow(4), BNH_MIN_DATE)
            mObj.DepartureDate = IIf(Not IsDBNull(mRow(5)), mRow(5), BNH_MIN_DATE)
            mObj.Nights = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            mObj.Audults = IIf(Not IsDBNull(mRow(7)), mRow(7), 0)
            mObj.Childs = IIf(Not IsDBNull(mRow(8)), mRow(8), 0)
            mObj.Rate = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)
            mObj.RateCode.ID = IIf(Not IsDBNull(mRow(10)), mRow(10), 0)
            mObj.CurrencyUnit.ID = IIf(Not IsDBNull(mRow(11)), mRow(11), 0)
            mObj.RoomType.ID = IIf(Not IsDBNull(mRow(12)), mRow(12), 0)
            mObj.FixedRate = IIf(Not IsDBNull(mRow(13)), mRow(13), 0)
            mObj.Discount = IIf(Not IsDBNull(mRow(14)), mRow(14), 0)
            mObj.Amount = IIf(Not IsDBNull(mRow(15)), mRow(15), 0)
            mObj.Deposit = IIf(Not IsDBNull(mRow(16)), mRow(16), 0)
            mObj.Comments = IIf(Not IsDBNull(mRow(17)), mRow(17), "")
            mObj.FlightNo = IIf(Not IsDBNull(mRow(18)), mRow(18), "")
            mObj.PrintRate = IIf(Not IsDBNull(mRow(19)), mRow(19), 0)
            mObj.HouseUse = IIf(Not IsDBNull(mRow(20)), mRow(20), 0)
            mObj.NoPost = IIf(Not IsDBNull(mRow(21)), mRow(21), 0)
            mObj.Comp = IIf(Not IsDBNull(mRow(22)), mRow(22), 0)
            mObj.Status = IIf(Not IsDBNull(mRow(23)), mRow(23), 0)
            mObj.FlagType = IIf(Not IsDBNull(mRow(24)), mRow(24), 0)
            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(25)), mRow(25), 0)
            mObj.CapDo = IIf(Not IsDBNull(mRow(26)), mRow(26), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(27)), mRow(27), BNH_MIN_DATE)
            mObj.GroupMaster = IIf(Not IsDBNull(mRow(28)), mRow(28), 0)

            mObj.Balance = IIf(Not IsDBNull(mRow(29)), mRow(29), 0)
            mObj.RoomTypeUgr.ID = IIf(Not IsDBNull(mRow(30)), mRow(30), 0)
            mObj.ParentMe = IIf(Not IsDBNull(mRow(31)), mRow(31), 0)
            mObj.StatusAssign = IIf(Not IsDBNull(mRow(32)), mRow(32), 0)
            ' Boolean flags fall back to False when the column is null.
            mObj.LIN = IIf(Not IsDBNull(mRow(33)), mRow(33), False)
            mObj.RoomRevenue = IIf(Not IsDBNull(mRow(34)), mRow(34), 0)
            mObj.FBRevenue = IIf(Not IsDBNull(mRow(35)), mRow(35), 0)
            mObj.OtherRevenue = IIf(Not IsDBNull(mRow(36)), mRow(36), 0)
            mObj.PaymentMethod.ID = IIf(Not IsDBNull(mRow(37)), mRow(37), 0)
            mObj.Specials = IIf(Not IsDBNull(mRow(38)), mRow(38), "")
            mObj.NguoiDung2.ID = IIf(Not IsDBNull(mRow(39)), mRow(39), 0)
            mObj.TGTN2 = IIf(Not IsDBNull(mRow(40)), mRow(40), BNH_MIN_DATE)
            mObj.IsBlock = IIf(Not IsDBNull(mRow(41)), mRow(41), False)
            mObj.CutOfDate = IIf(Not IsDBNull(mRow(42)), mRow(42), BNH_MIN_DATE)
            mObj.Package.ID = IIf(Not IsDBNull(mRow(43)), mRow(43), 0)

            mObj.ArrivalPickUp = IIf(Not IsDBNull(mRow(44)), mRow(44), False)
            mObj.DeparturePickUp = IIf(Not IsDBNull(mRow(45)), mRow(45), False)
            mObj.Confirmed = IIf(Not IsDBNull(mRow(46)), mRow(46), False)
            ' Each optional group has its own Try with an empty Catch. A missing column or a
            ' failed conversion stops only that group, and any fields already assigned in it stay
            ' set. Loading then moves on to the next group.
            Try
                mObj.ResType.ID = IIf(Not IsDBNull(mRow(47)), mRow(47), 0)
                mObj.ResSource.ID = IIf(Not IsDBNull(mRow(48)), mRow(48), 0)
                mObj.ResMarket.ID = IIf(Not IsDBNull(mRow(49)), mRow(49), 0)
                mObj.ResSpecial.ID = IIf(Not IsDBNull(mRow(50)), mRow(50), 0)
            Catch
            End Try

            ' A failure reading column 51 also skips column 52, because both sit in the same
            ' block.
            Try
                mObj.PackageCodes = IIf(Not IsDBNull(mRow(51)), mRow(51), "")
                mObj.SpecialsCodes = IIf(Not IsDBNull(mRow(52)), mRow(52), "")
            Catch ex As Exception
            End Try

            ' Kept in a separate block so that a problem in column 53 cannot affect column 54.
            Try
                mObj.IsNet = IIf(Not IsDBNull(mRow(53)), mRow(53), False)
            Catch ex As Exception
            End Try

            Try
                mObj.Origin = IIf(Not IsDBNull(mRow(54)), mRow(54), 0)
            Catch ex As Exception
            End Try

            ' In this block, one failure silently skips every later assignment in it. For example,
            ' if a row has only 70 columns, columns 55 to 69 are set, while Arrival and everything
            ' after it keep their defaults.
            Try
                mObj.GUID = IIf(Not IsDBNull(mRow(55)), mRow(55), System.Guid.Empty)
                mObj.ParentGUID = IIf(Not IsDBNull(mRow(56)), mRow(56), System.Guid.Empty)

                mObj.RateRef = IIf(Not IsDBNull(mRow(57)), mRow(57), 0)
                mObj.ExchangeRateRef = IIf(Not IsDBNull(mRow(58)), mRow(58), 0)

                mObj.ResBookBy = IIf(Not IsDBNull(mRow(59)), mRow(59), "")
                mObj.ResBookTel = IIf(Not IsDBNull(mRow(60)), mRow(60), "")
                mObj.ResBookEmail = IIf(Not IsDBNull(mRow(61)), mRow(61), "")

                mObj.HotelID = IIf(Not IsDBNull(mRow(62)), mRow(62), 0)
                mObj.HotelGUID = IIf(Not IsDBNull(mRow(63)), mRow(63), System.Guid.Empty)
                mObj.CurrRef = IIf(Not IsDBNull(mRow(64)), mRow(64), 0)
                mObj.DockGuid = IIf(Not IsDBNull(mRow(65)), mRow(65), System.Guid.Empty)
                mObj.IsNoBKF = IIf(Not IsDBNull(mRow(66)), mRow(66), False)
                mObj.DoNotMove = IIf(Not IsDBNull(mRow(67)), mRow(67), False)
                mObj.SeriCall = IIf(Not IsDBNull(mRow(68)), mRow(68), System.Guid.Empty)

                mObj.Arrival = IIf(Not IsDBNull(mRow(69)), mRow(69), BNH_MIN_DATE)
                mObj.Departure = IIf(Not IsDBNull(mRow(70)), mRow(70), BNH_MIN_DATE)

                mObj.ParentMeGUID = IIf(Not IsDBNull(mRow(71)), mRow(71), System.Guid.Empty)
                mObj.ResChanel.ID = IIf(Not IsDBNull(mRow(72)), mRow(72), 0)
                mObj.FolioNum = IIf(Not IsDBNull(mRow(73)), mRow(73), 0)
                mObj.CarPickup = IIf(Not IsDBNull(mRow(74)), mRow(74), System.Guid.Empty)
                mObj.CarPickupTime = IIf(Not IsDBNull(mRow(75)), mRow(75), BNH_MIN_DATE)
                mObj.CompanyAgent = IIf(Not IsDBNull(mRow(76)), mRow(76), 0)

                mObj.CompanyAgentGUID = IIf(Not IsDBNull(mRow(77)), mRow(77), System.Guid.Empty)
                mObj.OriginParent = IIf(Not IsDBNull(mRow(78)), mRow(78), 0)
                mObj.IsOTA = IIf(Not IsDBNull(mRow(79)), mRow(79), 0)
                mObj.OTARoomTypeID = IIf(Not IsDBNull(mRow(80)), mRow(80), "")

                mObj.AllotmentId = IIf(Not IsDBNull(mRow(81)), mRow(81), 0)
                mObj.AllotmentGuid = IIf(Not IsDBNull(mRow(82)), mRow(82), System.Guid.Empty)
                mObj.OTA_Id = IIf(Not IsDBNull(mRow(83)), mRow(83), "")
                mObj.ExtBookingRef = IIf(Not IsDBNull(mRow(84)), mRow(84), "")

                mObj.SalesAgent = IIf(Not IsDBNull(mRow(85)), mRow(85), 0)
                mObj.SalesAgentGUID = IIf(Not IsDBNull(mRow(86)), mRow(86), System.Guid.Empty)

                mObj.RoomTypeGUID = IIf(Not IsDBNull(mRow(87)), mRow(87), System.Guid.Empty)
                mObj.GuestGUID = IIf(Not IsDBNull(mRow(88)), mRow(88), System.Guid.Empty)

                ' Columns 89 to 100 fill nested objects (room, room type, guest, rate code, guest
                ' country), not just their IDs. The related entities therefore arrive already
                ' populated from the same row.
                mObj.Room.Parent = IIf(Not IsDBNull(mRow(89)), mRow(89), 0)
                mObj.Room.So = IIf(Not IsDBNull(mRow(90)), mRow(90), "")
                mObj.Room.Loai.ID = IIf(Not IsDBNull(mRow(91)), mRow(91), "")

                mObj.Room.Loai.Ma = IIf(Not IsDBNull(mRow(92)), mRow(92), "")
                mObj.Room.Loai.Ten = IIf(Not IsDBNull(mRow(93)), mRow(93), "")
                ' This replaces the guest ID read from column 3.
                mObj.Guest.ID = IIf(Not IsDBNull(mRow(94)), mRow(94), 0)
                mObj.Guest.GuestName = IIf(Not IsDBNull(mRow(95)), mRow(95), "")
                mObj.Guest.FistName = IIf(Not IsDBNull(mRow(96)), mRow(96), "")
                mObj.Guest.GUID = IIf(Not IsDBNull(mRow(97)), mRow(97), System.Guid.Empty)

                mObj.RateCode.Ma = IIf(Not IsDBNull(mRow(98)), mRow(98), "")
                mObj.RateCode.Ten = IIf(Not IsDBNull(mRow(99)), mRow(99), "")
                mObj.Guest.Country.ID = IIf(Not IsDBNull(mRow(100)), mRow(100), 0)
            Catch
            End Try

            Try
                ' DBWork has to be assigned before LoadByInHouse, so the charges are loaded
                ' through the same context as the collection. The lookup key is the ID from column
                ' 0.
                mObj.ColExtraCharge.DBWork = Me.DBWork
                ' A False from the load, or any exception it throws, makes the function return
                ' False with no message shown. mObj still refers to the partly loaded object in
                ' that case.
                If mObj.ColExtraCharge.LoadByInHouse(mObj.ID, Nothing) = False Then
                    GetObjectNight = False
                    Exit Function
                End If
            Catch ex As Exception
                GetObjectNight = False
                Exit Function
            End Try
            ' Reached only after every required column and the extra charges have been processed.
            GetObjectNight = True
        Catch ex As Exception
            ' Any unhandled error is shown in full in a dialog titled with the collection's Title.
            ' A new Exception is then thrown carrying only the message text, so the caller loses
            ' the original exception type and stack trace.
            MessageBox.Show(ex.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw New Exception(ex.Message.ToString())
        End Try
    End Function

End Class
