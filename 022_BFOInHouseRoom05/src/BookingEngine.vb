' Creates a complete hotel reservation in one stored-procedure call. The shared function expands a
' list of room groups into three in-memory tables: guest rows, room rows and fixed charges. It
' sends them to the database as table-valued parameters together with the reservation header
' values. Rows are not linked by database IDs, whose integer parent links are sent as 0, but by
' GUIDs generated here: one for the whole reservation, one per guest and one per room row. The
' procedure's output ReservationID is written back to the ByRef argument, and the function either
' returns True or throws an ApplicationException wrapping the original error.
Imports BLData60
Imports GiaoDichNhaHang

Public Class BookingEngine
    ''' <summary>
    ''' Placeholder written into date columns and date parameters that have no real value, so those
    ''' cells carry 1900-01-01 instead of a real date. Guest birthdays also fall back to it when
    ''' none is supplied.
    ''' </summary>
    Private Shared ReadOnly BNH_MIN_DATE As DateTime = New DateTime(1900, 1, 1)
    ''' <summary>
    ''' Builds and submits one reservation. reservationID is both input and output: a positive value
    ''' is passed to the procedure, zero or less is sent as NULL, and on success it is overwritten
    ''' with the ID the procedure returns. Optional GUIDs that are Nothing or Guid.Empty are stored
    ''' as Guid.Empty. Optional strings default to empty text, and bookedBy defaults to System.
    ''' </summary>
    Public Shared Function CreateNewBooking_Advanced(
    connectionString As String,
    hotelGuid As Guid,
    hotelID As Short,
    userID As Integer,
    ByRef reservationID As Integer,
    arrivalDate As DateTime,
    departureDate As DateTime,
    roomGroupsToBook As List(Of BookingRoomGroup),
    Optional companyID As Integer = 0,
    Optional companyGUID As Guid? = Nothing,
    Optional reservationCode As String = "",
    Optional marketID As Integer = 0,
    Optional sourceTypeID As Integer = 0,
    Optional reservationTypeID As Integer = 0,
    Optional channelID As Integer = 0,
    Optional isConfirmed As Boolean = True,
    Optional generalComments As String = "",
    Optional bookedBy As String = "System",
    Optional isOTA As Boolean = False,
    Optional otaID As String = "",
    Optional externalBookingRef As String = "",
    Optional salesAgentGUID As Guid? = Nothing
) As Boolean
        ' Every exception raised inside, including the two argument checks below, is caught at the
        ' end and rethrown as an ApplicationException. Callers therefore never see
        ' ArgumentException directly, only as the InnerException.
        Try
            ' Validation runs before any table is built or any connection is opened. The room list
            ' is checked first, so it is reported even when the connection string is also missing.
            If roomGroupsToBook Is Nothing OrElse roomGroupsToBook.Count = 0 Then
                Throw New ArgumentException("Danh sách phòng đặt (roomGroupsToBook) không được để trống.")
            End If
            If String.IsNullOrEmpty(connectionString) Then
                Throw New ArgumentNullException("Chuỗi kết nối (connectionString) không được để trống.")
            End If

            ' SqlClient sends DataTable columns of a table-valued parameter by ordinal position.
            ' The order and types of these columns must therefore line up with the server table
            ' type named TVP_Guests. The row-filling code below addresses the columns by these
            ' exact names, spellings such as FistName and Adress included, so renaming one here
            ' breaks the assignments.
            Dim dtGuests As New DataTable("TVP_Guests")
            With dtGuests.Columns
                .Add("Parent", GetType(Integer))
                .Add("GuestName", Type.GetType("System.String"))
                .Add("FistName", Type.GetType("System.String"))
                .Add("Titles", Type.GetType("System.Int16"))
                .Add("Adress", Type.GetType("System.String"))
                .Add("Zip", Type.GetType("System.String"))
                .Add("City", Type.GetType("System.String"))
                .Add("Profession", Type.GetType("System.String"))
                .Add("NoOfGuest", Type.GetType("System.Int16"))
                .Add("Phone", Type.GetType("System.String"))
                .Add("Languages", Type.GetType("System.Int16"))
                .Add("Country", Type.GetType("System.Int16"))
                .Add("Nationality", Type.GetType("System.String"))
                .Add("Agent", Type.GetType("System.Int16"))
                .Add("Company", Type.GetType("System.Int32"))
                .Add("Source", Type.GetType("System.Int16"))
                .Add("GroupsGuest", Type.GetType("System.Int32"))
                .Add("PrefLast", Type.GetType("System.String"))
                .Add("Comments", Type.GetType("System.String"))
                .Add("Passport", Type.GetType("System.String"))
                .Add("VisaNumber", Type.GetType("System.String"))
                .Add("VisaExpDate", Type.GetType("System.DateTime"))
                .Add("EntryPort", Type.GetType("System.String"))
                .Add("EntryDate", Type.GetType("System.DateTime"))
                .Add("ADNumber", Type.GetType("System.String"))
                .Add("CCNo", Type.GetType("System.String"))
                .Add("CCExpDate", Type.GetType("System.DateTime"))
                .Add("CCMadeBy", Type.GetType("System.Int16"))
                .Add("Deposit", Type.GetType("System.Double"))
                .Add("TaxCode", Type.GetType("System.String"))
                .Add("FlagType", Type.GetType("System.Int16"))
                .Add("NguoiDung", Type.GetType("System.Int16"))
                .Add("CapDo", Type.GetType("System.Int16"))
                .Add("TGTN", Type.GetType("System.DateTime"))
                .Add("GuestType", Type.GetType("System.Int16"))
                .Add("BirthDay", Type.GetType("System.DateTime"))
                .Add("Balance", Type.GetType("System.Double"))
                .Add("IDFix", Type.GetType("System.Int32"))
                .Add("GUID", Type.GetType("System.Guid"))
                .Add("ParentGUID", Type.GetType("System.Guid"))
                .Add("AccountCode", Type.GetType("System.String"))
                .Add("PassportDate", Type.GetType("System.DateTime"))
                .Add("KhachNN", Type.GetType("System.String"))
                .Add("GioiTinh", Type.GetType("System.String"))
                .Add("LoaiGiayTo", Type.GetType("System.String"))
                .Add("NgheNghiep", Type.GetType("System.String"))
                .Add("DanToc", Type.GetType("System.String"))
                .Add("TonGiao", Type.GetType("System.String"))
                .Add("MucDichLuuTru", Type.GetType("System.String"))
                .Add("QuocGia_New", Type.GetType("System.String"))
                .Add("Tinh", Type.GetType("System.String"))
                .Add("Huyen", Type.GetType("System.String"))
                .Add("Xa", Type.GetType("System.String"))
                .Add("SoNhaDuong", Type.GetType("System.String"))
                .Add("HanTamTru", Type.GetType("System.DateTime"))
                .Add("GhiChu", Type.GetType("System.String"))
                .Add("VietKieu", Type.GetType("System.String"))
                .Add("LoaiThiThuc", Type.GetType("System.String"))
                .Add("NoiCapThiThiThuc", Type.GetType("System.String"))
                .Add("LyDoHetHanTamTru", Type.GetType("System.String"))
                .Add("NoiDungLyDoHetHan", Type.GetType("System.String"))
                .Add("VisaDate", Type.GetType("System.DateTime"))
                .Add("HotelGUID", Type.GetType("System.Guid"))
            End With

            ' One row of this table is produced per guest per booked room, not per room. Each row
            ' is tied to its guest by GuestGUID, and its column order and types must match the
            ' TVP_Rooms table type.
            Dim dtRooms As New DataTable("TVP_Rooms")
            With dtRooms.Columns
                .Add("Parent", GetType(Integer))
                .Add("Room", Type.GetType("System.Int16"))
                .Add("Guest", Type.GetType("System.Int32"))
                .Add("ArrivalDate", Type.GetType("System.DateTime"))
                .Add("DepartureDate", Type.GetType("System.DateTime"))
                .Add("Nights", Type.GetType("System.Int16"))
                .Add("Audults", Type.GetType("System.Int16"))
                .Add("Childs", Type.GetType("System.Int16"))
                .Add("Rate", Type.GetType("System.Single"))
                .Add("RateCode", Type.GetType("System.Int16"))
                .Add("CurrencyUnit", Type.GetType("System.Int16"))
                .Add("RoomType", Type.GetType("System.Int16"))
                .Add("FixedRate", Type.GetType("System.Boolean"))
                .Add("Discount", Type.GetType("System.Single"))
                .Add("Amount", Type.GetType("System.Double"))
                .Add("Deposit", Type.GetType("System.Double"))
                .Add("Comments", Type.GetType("System.String"))
                .Add("FlightNo", Type.GetType("System.String"))
                .Add("PrintRate", Type.GetType("System.Boolean"))
                .Add("HouseUse", Type.GetType("System.Boolean"))
                .Add("NoPost", Type.GetType("System.Boolean"))
                .Add("Comp", Type.GetType("System.Boolean"))
                .Add("Status", Type.GetType("System.Int16"))
                .Add("FlagType", Type.GetType("System.Int16"))
                .Add("NguoiDung", Type.GetType("System.Int16"))
                .Add("CapDo", Type.GetType("System.Int32"))
                .Add("TGTN", Type.GetType("System.DateTime"))
                .Add("GroupMaster", Type.GetType("System.Int32"))
                .Add("Balance", Type.GetType("System.Double"))
                .Add("RoomTypeUgr", Type.GetType("System.Int16"))
                .Add("ParentMe", Type.GetType("System.Int32"))
                .Add("StatusAssign", Type.GetType("System.Int16"))
                .Add("LIN", Type.GetType("System.Boolean"))
                .Add("RoomRevenue", Type.GetType("System.Double"))
                .Add("FBRevenue", Type.GetType("System.Double"))
                .Add("OtherRevenue", Type.GetType("System.Double"))
                .Add("PaymentMethod", Type.GetType("System.Int16"))
                .Add("Specials", Type.GetType("System.String"))
                .Add("NguoiDung2", Type.GetType("System.Int16"))
                .Add("TGTN2", Type.GetType("System.DateTime"))
                .Add("IsBLock", Type.GetType("System.Int16"))
                .Add("CutOfDate", Type.GetType("System.DateTime"))
                .Add("Package", Type.GetType("System.Int16"))
                .Add("ArrivalPickUp", Type.GetType("System.Boolean"))
                .Add("DeparturePickUp", Type.GetType("System.Boolean"))
                .Add("Confirmed", Type.GetType("System.Boolean"))
                .Add("ResType", Type.GetType("System.Int16"))
                .Add("ResSource", Type.GetType("System.Int16"))
                .Add("ResMarket", Type.GetType("System.Int16"))
                .Add("ResSpecial", Type.GetType("System.Int16"))
                .Add("PackageCodes", Type.GetType("System.String"))
                .Add("SpecialsCodes", Type.GetType("System.String"))
                .Add("IsNet", Type.GetType("System.Boolean"))
                .Add("Origin", Type.GetType("System.Int16"))
                .Add("GUID", Type.GetType("System.Guid"))
                .Add("ParentGUID", Type.GetType("System.Guid"))
                .Add("RateRef", Type.GetType("System.Double"))
                .Add("ExchangeRateRef", Type.GetType("System.Double"))
                .Add("ResBookBy", Type.GetType("System.String"))
                .Add("ResBookTel", Type.GetType("System.String"))
                .Add("ResBookEmail", Type.GetType("System.String"))
                .Add("HotelID", Type.GetType("System.Int16"))
                .Add("HotelGUID", Type.GetType("System.Guid"))
                .Add("CurrRef", Type.GetType("System.Int16"))
                .Add("DockGuid", Type.GetType("System.Guid"))
                .Add("IsNoBKF", Type.GetType("System.Boolean"))
                .Add("DoNotMove", Type.GetType("System.Boolean"))
                .Add("SeriCall", Type.GetType("System.Guid"))
                .Add("Arrival", Type.GetType("System.DateTime"))
                .Add("Departure", Type.GetType("System.DateTime"))
                .Add("ParentMeGuid", Type.GetType("System.Guid"))
                .Add("ResChanel", Type.GetType("System.Int16"))
                .Add("FolioNum", Type.GetType("System.Int64"))
                .Add("CarPickUp", Type.GetType("System.Guid"))
                .Add("CarPickUpTime", Type.GetType("System.DateTime"))
                .Add("CompanyAgent", Type.GetType("System.Int32"))
                .Add("CompanyAgentGUID", Type.GetType("System.Guid"))
                .Add("OriginParent", Type.GetType("System.Int32"))
                .Add("IsOTA", Type.GetType("System.Boolean"))
                .Add("OTARoomTypeID", Type.GetType("System.String"))
                .Add("AllotmentId", Type.GetType("System.Int32"))
                .Add("AllotmentGuid", Type.GetType("System.Guid"))
                .Add("OTA_Id", Type.GetType("System.String"))
                .Add("ExtBookingRef", Type.GetType("System.String"))
                .Add("SalesAgent", Type.GetType("System.Int32"))
                .Add("SalesAgentGUID", Type.GetType("System.Guid"))
                .Add("RoomTypeGUID", Type.GetType("System.Guid"))
                .Add("GuestGUID", Type.GetType("System.Guid"))
            End With

            ' Fixed charges per booked room. TargetTSRoomGUID holds the GUID of the room row of
            ' that room's first guest. Rows are added positionally further down, so that call must
            ' follow this column order.
            Dim dtFixCharges As New DataTable("TVP_Booking_FixCharges")
            With dtFixCharges.Columns
                .Add("TargetTSRoomGUID", GetType(Guid))
                .Add("MaTK", GetType(String))
                .Add("TenTK", GetType(String))
                .Add("UseDate", GetType(DateTime))
                .Add("Quantity", GetType(Double))
                .Add("Price", GetType(Double))
                .Add("GhiChu", GetType(String))
                .Add("AutoPost", GetType(Boolean))
            End With

            ' Single GUID for the whole reservation. It is sent as @mvarGUID and stored as
            ' ParentGUID in every guest and room row, which is what relates all rows to the
            ' header.
            Dim parentGuid_Tham As Guid = Guid.NewGuid()
            ' Counts whole days only, because TimeSpan.Days truncates: arrival on the 10th at
            ' 14:00 and departure on the 12th at 12:00 is 1 day 22 hours, so nights = 1. A
            ' departure before the arrival gives a negative count. A span above 32767 days makes
            ' CShort throw OverflowException.
            Dim nights As Short = CShort((departureDate.Subtract(arrivalDate)).Days)
            ' Captured once so every guest row, room row and header timestamp carries the same
            ' value.
            Dim reservationDate As DateTime = DateTime.Now

            ' Each group contributes NumberOfRooms copies of its guest list. Example: a group with
            ' NumberOfRooms = 2 and three guests yields 6 guest rows and 6 room rows. A group
            ' whose NumberOfRooms is 0 or less adds nothing, because the For loop body never runs.
            For Each roomGroup As BookingRoomGroup In roomGroupsToBook
                For i As Integer = 1 To roomGroup.NumberOfRooms
                    ' Reset for each booked room, so the first guest of each room becomes that
                    ' room's main guest. If the room has no guests, both values stay Guid.Empty,
                    ' and that room's fixed charges are then sent with Guid.Empty as their target.
                    Dim mainGuestGuid As Guid = Guid.Empty
                    Dim occurrenceGuid As Guid = Guid.Empty

                    For j As Integer = 0 To roomGroup.GuestsInEachRoom.Count - 1
                        Dim guest As BookingGuestInfo = roomGroup.GuestsInEachRoom(j)

                        ' Two fresh GUIDs per guest: one identifies the guest row, the other the
                        ' room row created for the same guest. The room row carries both.
                        Dim currentGuestGuid As Guid = Guid.NewGuid()
                        Dim currentOccurrenceGuid As Guid = Guid.NewGuid()

                        Dim rowGuest As DataRow = dtGuests.NewRow()
                        With rowGuest
                            ' The integer link is sent as 0; the link to the reservation header
                            ' travels in ParentGUID instead.
                            .Item("Parent") = 0
                            .Item("GuestName") = guest.FullName
                            .Item("FistName") = guest.FirstName
                            .Item("Titles") = guest.TitleID
                            .Item("City") = guest.City
                            .Item("Passport") = guest.Passport
                            .Item("Nationality") = guest.Nationality
                            .Item("Phone") = ""
                            .Item("Languages") = 1
                            .Item("Country") = 1
                            .Item("Agent") = 0
                            .Item("Company") = companyID
                            ' Negative source IDs become 0 in the guest row only. Room rows and
                            ' the header receive sourceTypeID unchanged. The guest column is
                            ' Int16, so a value above 32767 fails when it is assigned.
                            .Item("Source") = If(sourceTypeID > 0, sourceTypeID, 0)
                            .Item("VisaExpDate") = BNH_MIN_DATE
                            .Item("EntryDate") = BNH_MIN_DATE
                            .Item("CCExpDate") = BNH_MIN_DATE
                            .Item("Deposit") = 0.0
                            ' userID is narrowed to Short here, in the room rows and in the
                            ' header. An ID above 32767 throws OverflowException, which the Catch
                            ' wraps.
                            .Item("NguoiDung") = CShort(userID)
                            .Item("CapDo") = 0
                            .Item("TGTN") = reservationDate
                            .Item("GuestType") = 3
                            ' A missing birthday is stored as BNH_MIN_DATE rather than being left
                            ' empty.
                            .Item("BirthDay") = If(guest.Birthday.HasValue, guest.Birthday.Value, BNH_MIN_DATE)
                            .Item("GUID") = currentGuestGuid
                            .Item("ParentGUID") = parentGuid_Tham
                            .Item("HotelGUID") = hotelGuid
                            .Item("Adress") = ""
                            .Item("Zip") = ""
                            .Item("Profession") = ""
                            .Item("NoOfGuest") = 1
                            .Item("GroupsGuest") = 0
                            .Item("PrefLast") = ""
                            .Item("Comments") = ""
                            .Item("VisaNumber") = ""
                            .Item("EntryPort") = ""
                            .Item("ADNumber") = ""
                            .Item("CCNo") = ""
                            .Item("CCMadeBy") = 0
                            .Item("TaxCode") = ""
                            .Item("FlagType") = 0
                            .Item("Balance") = 0.0
                            .Item("IDFix") = 0
                            .Item("AccountCode") = ""
                            .Item("PassportDate") = BNH_MIN_DATE
                            .Item("KhachNN") = ""
                            .Item("GioiTinh") = ""
                            .Item("LoaiGiayTo") = ""
                            .Item("NgheNghiep") = ""
                            .Item("DanToc") = ""
                            .Item("TonGiao") = ""
                            .Item("MucDichLuuTru") = ""
                            .Item("QuocGia_New") = ""
                            .Item("Tinh") = ""
                            .Item("Huyen") = ""
                            .Item("Xa") = ""
                            .Item("SoNhaDuong") = ""
                            .Item("HanTamTru") = BNH_MIN_DATE
                            .Item("GhiChu") = ""
                            .Item("VietKieu") = ""
                            .Item("LoaiThiThuc") = ""
                            .Item("NoiCapThiThiThuc") = ""
                            .Item("LyDoHetHanTamTru") = ""
                            .Item("NoiDungLyDoHetHan") = ""
                            .Item("VisaDate") = BNH_MIN_DATE
                        End With
                        ' The guest row and its room row are added in the same iteration. Both
                        ' tables therefore keep the same order and the same row count.
                        dtGuests.Rows.Add(rowGuest)

                        Dim row As DataRow = dtRooms.NewRow
                        With row
                            .Item("Parent") = 0
                            ' Every booked room of a group gets the same RepresentativeRoomID. The
                            ' NumberOfRooms rows of one group are not distinguished by Room, only
                            ' by their generated GUIDs.
                            .Item("Room") = CShort(roomGroup.RepresentativeRoomID)
                            .Item("Guest") = 0
                            .Item("ArrivalDate") = arrivalDate
                            .Item("DepartureDate") = departureDate
                            .Item("Nights") = nights
                            ' Rate is narrowed to Single, while Amount below is computed from the
                            ' un-narrowed DefaultRate.
                            .Item("Rate") = CSng(roomGroup.DefaultRate)
                            .Item("RateCode") = CShort(roomGroup.RateCodeID)
                            .Item("CurrencyUnit") = 0
                            .Item("RoomType") = CShort(roomGroup.RoomTypeID)
                            .Item("FixedRate") = False
                            .Item("Discount") = 0.0
                            ' Example: 3 nights at a DefaultRate of 500000 gives an Amount of
                            ' 1500000. Every guest's room row carries the full amount, so a room
                            ' with two guests shows it on both rows.
                            .Item("Amount") = nights * roomGroup.DefaultRate
                            .Item("Deposit") = 0.0
                            .Item("Comments") = generalComments
                            .Item("HouseUse") = roomGroup.IsHouseUse
                            .Item("NoPost") = roomGroup.NoPost
                            .Item("Comp") = roomGroup.IsComp
                            .Item("Status") = 0
                            .Item("FlagType") = 0
                            .Item("NguoiDung") = CShort(userID)
                            .Item("TGTN") = reservationDate
                            .Item("NguoiDung2") = CShort(userID)
                            .Item("TGTN2") = reservationDate
                            .Item("GroupMaster") = 0
                            .Item("Balance") = 0.0
                            .Item("RoomTypeUgr") = 0
                            .Item("StatusAssign") = 0
                            .Item("Confirmed") = isConfirmed
                            .Item("ResType") = CShort(reservationTypeID)
                            ' ResType, ResSource and ResMarket are narrowed to Short. Values
                            ' outside the Int16 range throw OverflowException here, even though
                            ' the header receives marketID and sourceTypeID as Integer.
                            .Item("ResSource") = CShort(sourceTypeID)
                            .Item("ResMarket") = CShort(marketID)
                            .Item("PackageCodes") = roomGroup.PackageCodes
                            .Item("SpecialsCodes") = roomGroup.SpecialsCodes
                            .Item("IsNet") = roomGroup.IsNet
                            ' Identity of this room row. For the first guest of a room it also
                            ' becomes occurrenceGuid, the target of that room's fixed charges.
                            .Item("GUID") = currentOccurrenceGuid
                            .Item("ParentGUID") = parentGuid_Tham
                            ' Pairs this room row with the guest row created just above in the
                            ' same iteration.
                            .Item("GuestGUID") = currentGuestGuid
                            .Item("HotelID") = hotelID
                            .Item("HotelGUID") = hotelGuid
                            .Item("ResChanel") = CShort(channelID)
                            .Item("CompanyAgent") = companyID
                            ' A Nothing and a Guid.Empty companyGUID both end up as Guid.Empty.
                            ' SalesAgentGUID below follows the same rule.
                            .Item("CompanyAgentGUID") = If(companyGUID.HasValue AndAlso companyGUID <> Guid.Empty, companyGUID, Guid.Empty)
                            .Item("IsOTA") = isOTA
                            .Item("OTA_Id") = otaID
                            .Item("ExtBookingRef") = externalBookingRef
                            .Item("SalesAgentGUID") = If(salesAgentGUID.HasValue AndAlso salesAgentGUID <> Guid.Empty, salesAgentGUID, Guid.Empty)
                            .Item("FlightNo") = ""
                            .Item("PrintRate") = True
                            .Item("LIN") = False
                            .Item("RoomRevenue") = 0.0
                            .Item("FBRevenue") = 0.0
                            .Item("OtherRevenue") = 0.0
                            .Item("PaymentMethod") = 0
                            .Item("Specials") = ""
                            .Item("IsBLock") = 0
                            .Item("CutOfDate") = BNH_MIN_DATE
                            .Item("Package") = 0
                            .Item("ArrivalPickUp") = False
                            .Item("DeparturePickUp") = False
                            .Item("Origin") = 0
                            .Item("RateRef") = 0.0
                            .Item("ExchangeRateRef") = 0.0
                            .Item("ResBookBy") = bookedBy
                            .Item("ResBookTel") = ""
                            .Item("ResBookEmail") = ""
                            .Item("CurrRef") = 0
                            .Item("DockGuid") = Guid.Empty
                            .Item("IsNoBKF") = False
                            .Item("DoNotMove") = False
                            .Item("SeriCall") = Guid.Empty
                            .Item("Arrival") = arrivalDate
                            .Item("Departure") = departureDate
                            .Item("FolioNum") = 0
                            .Item("CarPickUp") = Guid.Empty
                            .Item("CarPickUpTime") = BNH_MIN_DATE
                            .Item("OriginParent") = 0
                            .Item("OTARoomTypeID") = ""
                            .Item("AllotmentId") = 0
                            .Item("AllotmentGuid") = Guid.Empty
                            .Item("SalesAgent") = 0
                            .Item("RoomTypeGUID") = Guid.Empty

                            ' The first guest of each room is its main guest. That guest always
                            ' counts as one adult, whatever its AgeCategory, and has a DBNull
                            ' ParentMeGuid. Later guests point at the main guest through
                            ' ParentMeGuid.
                            If (j = 0) Then
                                mainGuestGuid = currentGuestGuid
                                occurrenceGuid = currentOccurrenceGuid
                                .Item("ParentMe") = 0
                                .Item("ParentMeGuid") = DBNull.Value
                                .Item("Audults") = 1
                                .Item("Childs") = 0
                            Else
                                .Item("ParentMe") = 0
                                .Item("ParentMeGuid") = mainGuestGuid
                                ' An Adult category adds 1 to Audults; any other category puts the
                                ' enum's numeric value into Childs. Example: a main guest, one
                                ' adult and one non-adult guest give the rows (1,0), (1,0) and (0,
                                ' CShort(category)). These per-row values are what the header
                                ' totals sum.
                                Select Case guest.AgeCategory
                                    Case GuestAgeCategory.Adult
                                        .Item("Audults") = 1
                                        .Item("Childs") = 0
                                    Case Else
                                        .Item("Audults") = 0
                                        .Item("Childs") = CShort(guest.AgeCategory)
                                End Select
                            End If
                        End With
                        dtRooms.Rows.Add(row)
                    Next
                    ' Charges are added once per booked room, after that room's guests, each set
                    ' targeting its own room's first room row. A group with NumberOfRooms = 3 and
                    ' one charge with two detail lines therefore adds 6 rows. Only FixCharges
                    ' itself is tested for Nothing; each charge's Details list is iterated
                    ' directly.
                    If roomGroup.FixCharges IsNot Nothing Then
                        For Each fixCharge As BookingFixCharge In roomGroup.FixCharges
                            For Each detailItem As FixChargeDetailItem In fixCharge.Details
                                ' The positional values must follow the dtFixCharges column order:
                                ' target GUID, MaTK, TenTK, UseDate, Quantity, Price, GhiChu,
                                ' AutoPost.
                                dtFixCharges.Rows.Add(
                                        occurrenceGuid,
                                        fixCharge.MaTK,
                                        fixCharge.TenTK,
                                        detailItem.UseDate,
                                        detailItem.Quantity,
                                        detailItem.Price,
                                        detailItem.GhiChu,
                                        detailItem.AutoPost
                                    )
                            Next
                        Next
                    End If
                Next
            Next
            ' The connection is opened only after all three tables are complete, so validation and
            ' table-building errors never reach the database.
            Using connection As New SqlClient.SqlConnection(connectionString)
                connection.Open()
                ' All the data goes to the server in this one stored-procedure call; no
                ' client-side transaction is opened here.
                Using command As New SqlClient.SqlCommand("SP_Booking_Insert_Full_v4", connection)
                    command.CommandType = CommandType.StoredProcedure

                    ' Header integer links are 0, as in the row tables; the header is identified
                    ' by the GUID passed as @mvarGUID.
                    command.Parameters.AddWithValue("@mvarParent", 0)
                    command.Parameters.AddWithValue("@mvarReservationDate", reservationDate)
                    command.Parameters.AddWithValue("@mvarGroupsMaster", 0)
                    command.Parameters.AddWithValue("@mvarReservCode", reservationCode)
                    command.Parameters.AddWithValue("@mvarGuest", 0)

                    command.Parameters.AddWithValue("@mvarArrivalDate", arrivalDate)
                    command.Parameters.AddWithValue("@mvarDepartureDate", departureDate)
                    command.Parameters.AddWithValue("@mvarNighs", nights)
                    ' The header's adult and child totals are summed from the room rows just
                    ' built. Example: two booked rooms, each with a main guest and one adult, give
                    ' 4 adults. If no room rows were produced, Compute returns DBNull and the
                    ' CShort conversion throws, which the Catch wraps.
                    command.Parameters.AddWithValue("@mvarAudults", CShort(dtRooms.Compute("SUM(Audults)", "")))
                    command.Parameters.AddWithValue("@mvarChilds", CShort(dtRooms.Compute("SUM(Childs)", "")))

                    command.Parameters.AddWithValue("@mvarMarket", marketID)
                    ' Of these header values, only reservationTypeID is narrowed to Short; market
                    ' and source are passed as Integer.
                    command.Parameters.AddWithValue("@mvarReservationType", CShort(reservationTypeID))
                    command.Parameters.AddWithValue("@mvarResevationSource", sourceTypeID)
                    command.Parameters.AddWithValue("@mvarBookedBy", bookedBy)

                    command.Parameters.AddWithValue("@mvarDiscounts", 0.0)
                    command.Parameters.AddWithValue("@mvarDiscountReason", 0)
                    command.Parameters.AddWithValue("@mvarDiscountAuthorrity", 0)
                    command.Parameters.AddWithValue("@mvarApproximateCode", "")
                    command.Parameters.AddWithValue("@mvarAmounts", 0.0)
                    command.Parameters.AddWithValue("@mvarPaymentMethod", 0)
                    command.Parameters.AddWithValue("@mvarCCNo", "")
                    command.Parameters.AddWithValue("@mvarCCExpDate", BNH_MIN_DATE)
                    command.Parameters.AddWithValue("@mvarCCMadeBy", 0)
                    command.Parameters.AddWithValue("@mvarPackages", 0)
                    command.Parameters.AddWithValue("@mvarSpecial", 0)
                    command.Parameters.AddWithValue("@mvarConf", 0)
                    command.Parameters.AddWithValue("@mvarComments", generalComments)
                    command.Parameters.AddWithValue("@mvarStatus", 0)
                    command.Parameters.AddWithValue("@mvarFlagType", 0)
                    command.Parameters.AddWithValue("@mvarNguoiDung", CShort(userID))
                    command.Parameters.AddWithValue("@mvarCapDo", 0)
                    command.Parameters.AddWithValue("@mvarTGTN", reservationDate)

                    command.Parameters.AddWithValue("@mvarConfirmed", isConfirmed)
                    command.Parameters.AddWithValue("@mvarFlight", DBNull.Value)
                    command.Parameters.AddWithValue("@mvarArrivalTime", DBNull.Value)
                    command.Parameters.AddWithValue("@mvarDepartureTime", DBNull.Value)
                    command.Parameters.AddWithValue("@mvarStatusRecord", 0)
                    command.Parameters.AddWithValue("@mvarBookByPhone", "")
                    command.Parameters.AddWithValue("@mvarBookByFax", "")
                    command.Parameters.AddWithValue("@mvarBookByEmail", "")
                    ' The same GUID is stored as ParentGUID in every guest and room row.
                    command.Parameters.AddWithValue("@mvarGUID", parentGuid_Tham)
                    command.Parameters.AddWithValue("@mvarHotelID", hotelID)
                    command.Parameters.AddWithValue("@mvarHotelGUID", hotelGuid)
                    command.Parameters.AddWithValue("@mvarConfirmNum", 0)
                    ' reservationCode is sent both as the reservation code and as the group name.
                    command.Parameters.AddWithValue("@mvarGroupName", reservationCode)

                    ' Each table is sent as a Structured parameter. Its TypeName must name an
                    ' existing server table type whose columns match the DataTable by position and
                    ' type.
                    command.Parameters.AddWithValue("@Guests", dtGuests).SqlDbType = SqlDbType.Structured
                    command.Parameters("@Guests").TypeName = "TVP_Guests"
                    command.Parameters.AddWithValue("@Rooms", dtRooms).SqlDbType = SqlDbType.Structured
                    command.Parameters("@Rooms").TypeName = "TVP_Rooms"
                    command.Parameters.AddWithValue("@FixCharges", dtFixCharges).SqlDbType = SqlDbType.Structured
                    command.Parameters("@FixCharges").TypeName = "TVP_Booking_FixCharges"

                    ' Declared InputOutput: a positive reservationID goes in, otherwise NULL does,
                    ' and after execution the procedure's value is read back from the same
                    ' parameter.
                    Dim param As New SqlClient.SqlParameter("@ReservationID", SqlDbType.Int)
                    param.Direction = ParameterDirection.InputOutput
                    param.Value = If(reservationID > 0, reservationID, DBNull.Value)
                    command.Parameters.Add(param)

                    ' Output parameter values are only available after the call completes, which
                    ' is why the check follows ExecuteNonQuery.
                    command.ExecuteNonQuery()
                    ' A NULL or missing output is treated as failure and thrown. In that case the
                    ' caller's reservationID is left unchanged, because it is assigned only in the
                    ' success branch.
                    If param.Value IsNot DBNull.Value AndAlso param.Value IsNot Nothing Then
                        reservationID = CInt(param.Value)
                    Else
                        Throw New Exception("SP không trả về ReservationID.")
                    End If
                End Using
            End Using
            ' Reached only on success; no path in this function returns False.
            Return True
        Catch ex As Exception
            ' Wraps every failure in a message prefixed with the method name and keeps the
            ' original exception as InnerException.
            Throw New ApplicationException("Lỗi khi thực thi CreateNewBooking_Advanced: " & ex.Message, ex)
        End Try
    End Function
End Class
