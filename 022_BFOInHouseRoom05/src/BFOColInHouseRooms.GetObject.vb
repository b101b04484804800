' Builds one fully populated BFOInHouseRoom from a single database row. It copies the collection's
' connection, table and report settings onto a new object and maps the row's columns by position,
' substituting defaults for nulls. It then loads each referenced record and child collection
' through the same DBWork. Columns from index 47 onward are read inside separate Try blocks, so a
' row that lacks them still produces an object. Related objects are loaded only after their IDs
' come from the row, and GetOldValues runs last.
Imports System.Data.SqlClient
Partial Public Class BFOColInHouseRooms
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable

    ''' <summary>
    ''' Fills mObj from mRow and returns True on success. On any exception in the outer block it
    ''' shows an error box and falls through to End Function, so the Boolean result is False.
    ''' Because mObj is ByRef, the caller still holds the partly filled new object.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BFOInHouseRoom, ByRef mRow As Object) As Boolean
        Try
            ' The caller's reference is replaced here, before any reading, so whatever it passed
            ' in is discarded even if a later step fails.
            mObj = New BFOInHouseRoom
            mObj.DBWork = Me.DBWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            ' The report file names are copied only when the collection has them set; otherwise
            ' the new object keeps its own values.
            If ReportFileNameDraft IsNot Nothing Then
                mObj.ReportFileNameDraft = ReportFileNameDraft
            End If
            If ReportFileNameFolio IsNot Nothing Then
                mObj.ReportFileNameFolio = ReportFileNameFolio
            End If
            '[Read data from database ]
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            ' Every column is read by ordinal, so the query's select list must keep this exact
            ' order. IIf evaluates both branches, so mRow(n) is always read, and a null becomes 0,
            ' "", False, Guid.Empty or BNH_MIN_DATE as written.
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            ' Only the ID of each related object is set during mapping; the object itself is
            ' loaded further down using that ID.
            mObj.Room.ID = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            mObj.Guest.ID = IIf(Not IsDBNull(mRow(3)), mRow(3), 0)
            ' A null date becomes BNH_MIN_DATE rather than Nothing, so code comparing dates must
            ' test for that sentinel.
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
            mObj.LIN = IIf(Not IsDBNull(mRow(33)), mRow(33), False)
            mObj.RoomRevenue = IIf(Not IsDBNull(mRow(34)), mRow(34), 0)
            mObj.FBRevenue = IIf(Not IsDBNull(mRow(35)), mRow(35), 0)
            mObj.OtherRevenue = IIf(Not IsDBNull(mRow(36)), mRow(36), 0)
            mObj.PaymentMethod.ID = IIf(Not IsDBNull(mRow(37)), mRow(37), 0)
            mObj.Specials = IIf(Not IsDBNull(mRow(38)), mRow(38), "")
            mObj.NguoiDung2.ID = IIf(Not IsDBNull(mRow(39)), mRow(39), 0)
            mObj.TGTN2 = IIf(Not IsDBNull(mRow(40)), mRow(40), BNH_MIN_DATE)
            mObj.IsBlock = IIf(Not IsDBNull(mRow(41)), mRow(41), 0)
            mObj.CutOfDate = IIf(Not IsDBNull(mRow(42)), mRow(42), BNH_MIN_DATE)
            mObj.Package.ID = IIf(Not IsDBNull(mRow(43)), mRow(43), 0)
            mObj.ArrivalPickUp = IIf(Not IsDBNull(mRow(44)), mRow(44), False)
            mObj.DeparturePickUp = IIf(Not IsDBNull(mRow(45)), mRow(45), False)
            mObj.Confirmed = IIf(Not IsDBNull(mRow(46)), mRow(46), False)
            ' Columns 47–50 may be absent from the row. If reading one throws, the rest of this
            ' block is skipped, those properties keep whatever the new object holds, and the
            ' method still continues.
            Try
                mObj.ResType.ID = IIf(Not IsDBNull(mRow(47)), mRow(47), 0)
                mObj.ResSource.ID = IIf(Not IsDBNull(mRow(48)), mRow(48), 0)
                mObj.ResMarket.ID = IIf(Not IsDBNull(mRow(49)), mRow(49), 0)
                mObj.ResSpecial.ID = IIf(Not IsDBNull(mRow(50)), mRow(50), 0)
            Catch ex As Exception
            End Try
            Try
                ' Each later Try isolates a group of trailing columns. For example, a row with 54
                ' columns fills IsNet from index 53, fails at index 54, and leaves Origin and
                ' everything after it unset.
                mObj.PackageCodes = IIf(Not IsDBNull(mRow(51)), mRow(51), "")
                mObj.SpecialsCodes = IIf(Not IsDBNull(mRow(52)), mRow(52), "")
            Catch ex As Exception
            End Try
            Try
                mObj.IsNet = IIf(Not IsDBNull(mRow(53)), mRow(53), False)
            Catch ex As Exception
            End Try
            Try
                mObj.Origin = IIf(Not IsDBNull(mRow(54)), mRow(54), 0)
            Catch ex As Exception
            End Try
            Try
                ' GUID read here becomes the parent key for the guest lookup below. If the column
                ' is missing or null, it stays Guid.Empty.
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
            Catch ex As Exception
            End Try
            Try 'Co the bi thay doi
                mObj.DockGuid = IIf(Not IsDBNull(mRow(65)), mRow(65), System.Guid.Empty)
            Catch ex As Exception

            End Try
            Try
                mObj.IsNoBKF = IIf(Not IsDBNull(mRow(66)), mRow(66), False)
            Catch ex As Exception

            End Try
            ' This block holds fifteen columns, indices 67–81. The first one that fails, for
            ' example because the row ends at index 70, skips all the remaining assignments in the
            ' block.
            Try
                mObj.DoNotMove = IIf(Not IsDBNull(mRow(67)), mRow(67), False)
                mObj.SeriCall = IIf(Not IsDBNull(mRow(68)), mRow(68), System.Guid.Empty)
                mObj.Arrival = IIf(Not IsDBNull(mRow(69)), mRow(69), BNH_MIN_DATE)
                mObj.Departure = IIf(Not IsDBNull(mRow(70)), mRow(70), BNH_MIN_DATE)
                mObj.ParentMeGUID = IIf(Not IsDBNull(mRow(71)), mRow(71), System.Guid.Empty)
                'CRO change on 07/01/2012
                mObj.ResChanel.ID = IIf(Not IsDBNull(mRow(72)), mRow(72), 0)
                'add 3/9/2012
                mObj.FolioNum = IIf(Not IsDBNull(mRow(73)), mRow(73), 0)
                mObj.CarPickup = IIf(Not IsDBNull(mRow(74)), mRow(74), System.Guid.Empty)
                mObj.CarPickupTime = IIf(Not IsDBNull(mRow(75)), mRow(75), BNH_MIN_DATE)
                mObj.CompanyAgent = IIf(Not IsDBNull(mRow(76)), mRow(76), 0)
                mObj.CompanyAgentGUID = IIf(Not IsDBNull(mRow(77)), mRow(77), System.Guid.Empty)
                'OTA
                mObj.IsOTA = IIf(Not IsDBNull(mRow(78)), mRow(78), 0)
                mObj.OTARoomTypeID = IIf(Not IsDBNull(mRow(79)), mRow(79), "")
                mObj.AllotmentId = IIf(Not IsDBNull(mRow(80)), mRow(80), 0)
                mObj.AllotmentGuid = IIf(Not IsDBNull(mRow(81)), mRow(81), System.Guid.Empty)
            Catch ex As Exception

            End Try
            'Read extracharge
            mObj.ColExtraCharge.DBWork = Me.DBWork
            ' Extra charges are selected by the in-house ID. A row whose ID column was null passes
            ' 0 here.
            mObj.ColExtraCharge.LoadByInHouse(mObj.ID, Nothing)
            'Load ResType
            If mObj.ResType.ID > 0 Then
                mObj.ResType.DBWork = Me.DBWork
                mObj.ResType.Load()
            End If
            '//load resource
            If mObj.ResSource.ID > 0 Then
                mObj.ResSource.DBWork = Me.DBWork
                mObj.ResSource.Load()
            End If
            '//load resMarket
            If mObj.ResMarket.ID > 0 Then
                mObj.ResMarket.DBWork = Me.DBWork
                mObj.ResMarket.Load()
            End If
            '//load resSpecial
            If mObj.ResSpecial.ID > 0 Then
                mObj.ResSpecial.DBWork = Me.DBWork
                mObj.ResSpecial.Load()
            End If
            'load packge
            mObj.Package.DBWork = Me.DBWork
            ' Package receives DataIOMethod, but PaymentMethod below receives only DBWork.
            mObj.Package.DataIOMethod = Me.DataIOMethod
            mObj.Package.Load()
            ' List Payment
            mObj.PaymentMethod.DBWork = Me.DBWork
            mObj.PaymentMethod.Load()
            'Read room
            mObj.Room.DBWork = Me.DBWork
            mObj.Room.DataIOMethod = Me.DataIOMethod
            ' A table-name override from the collection is applied only when set, leaving the
            ' child's own table name otherwise. The same pattern repeats for guest, rate code,
            ' currency and room type.
            If TableNameRoom IsNot Nothing Then
                mObj.Room.TableName = TableNameRoom
            End If
            mObj.Room.Load()
            'Read guest v
            mObj.Guest.DBWork = Me.DBWork
            mObj.Guest.DataIOMethod = Me.DataIOMethod
            If TableNameGuest IsNot Nothing Then
                mObj.Guest.TableName = TableNameGuest
            End If
            ' The guest is first looked up by this record's GUID. If that leaves Guest.GUID empty,
            ' it falls back to Load using the Guest.ID from column 3. For example, a row with GUID
            ' null searches with Guid.Empty and then normally loads by the ID.
            mObj.Guest.ParentGUID = mObj.GUID
            mObj.Guest.LoadParentGUID()
            If mObj.Guest.GUID = Guid.Empty Then
                mObj.Guest.Load()
            End If
            'Read Ratecode
            mObj.RateCode.DBWork = Me.DBWork
            mObj.RateCode.DataIOMethod = Me.DataIOMethod
            If TableNameRateCode IsNot Nothing Then
                mObj.RateCode.TableName = TableNameRateCode
            End If
            mObj.RateCode.Load()
            'Read Currency Unit
            mObj.CurrencyUnit.DBWork = DBWork
            mObj.CurrencyUnit.DataIOMethod = DataIOMethod
            If TableNameCurrencyUnit IsNot Nothing Then
                mObj.CurrencyUnit.TableName = TableNameCurrencyUnit
            End If
            mObj.CurrencyUnit.Load()
            'Read RoomType
            mObj.RoomType.DBWork = Me.DBWork
            mObj.RoomType.DataIOMethod = Me.DataIOMethod
            If TableNameRoomType IsNot Nothing Then
                mObj.RoomType.TableName = TableNameRoomType
            End If
            mObj.RoomType.Load()
            'Read roomtype nhom
            mObj.RoomTypeUgr.DBWork = Me.DBWork
            mObj.RoomTypeUgr.DataIOMethod = Me.DataIOMethod
            ' RoomTypeUgr reads from the same TableNameRoomType override as RoomType. Its ID comes
            ' from column 30 rather than column 12.
            If TableNameRoomType IsNot Nothing Then mObj.RoomTypeUgr.TableName = TableNameRoomType
            mObj.RoomTypeUgr.Load()
            'Read NguoiDung
            mObj.NguoiDung.DBWork = Me.DBWork
            mObj.NguoiDung.DataIOMethod = Me.DataIOMethod
            If TableNameNguoiDung IsNot Nothing Then
                mObj.NguoiDung.TableName = TableNameNguoiDung
            End If
            mObj.NguoiDung.Load()
            'Read NguoiDung2
            mObj.NguoiDung2.DBWork = Me.DBWork
            mObj.NguoiDung2.DataIOMethod = Me.DataIOMethod
            ' NguoiDung2 gets no TableName override, unlike NguoiDung, so it always uses its own
            ' table name.
            mObj.NguoiDung2.Load()
            'Read ColGuestSare
            mObj.ColGuestsShared.DBWork = Me.DBWork
            mObj.ColGuestsShared.DataIOMethod = Me.DataIOMethod
            ' Shared guests are the records whose ParentMe equals this record's ID.
            mObj.ColGuestsShared.LoadByParentMe(mObj.ID)
            ' GetOldValues is called only after every field and related object has been filled,
            ' and only when no earlier step threw.
            mObj.GetOldValues()
            Return True
        Catch ex As Exception
            ' The error is shown with the collection's Title as caption. No exception reaches the
            ' caller, which sees only the False result.
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


End Class
