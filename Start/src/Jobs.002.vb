''' <summary>
''' 002_BLFOPhong05, the rooms: the room status cache, the room types, the connecting-room entry and
''' the room classes the other parts call.
''' </summary>
Partial Public Module Jobs

    ''' <summary>
    ''' The cache is filled with every room's status before any lookup. If that load returns False,
    ''' the job prints nothing. A status other than Sach or Ban prints as unknown, and the condition
    ''' is printed through its ToString.
    ''' </summary>
    <Job("J002.1", "Room status cache: J002.1 <room number> loads every room's status (BFOColPhongSachBan) and prints the room's clean/dirty state and condition")> _
    Public Sub J002_1(ByVal args() As String)
        Dim mCache As New BLFOPhong05.BFOColPhongSachBan
        mCache.DBWork = DBWork
        If Not mCache.GetData_Status_All_Roooms() Then Return
        Dim nSachBan As BLFOPhong05.BFOPhongMini.TypePhongSachBan = mCache.GetTrangThaiPhong_SachBan(args(0))
        Console.WriteLine(args(0) & ": " & If(nSachBan = BLFOPhong05.BFOPhongMini.TypePhongSachBan.Sach, "clean", If(nSachBan = BLFOPhong05.BFOPhongMini.TypePhongSachBan.Ban, "dirty", "unknown")) _
                          & ", " & mCache.GetTrangThaiPhong_OOO_OOS(args(0)).ToString())
    End Sub

    ''' <summary>
    ''' With no code, only the list is printed. With a code, the loaded list is searched for a
    ''' case-sensitive exact match on Ma. If none matches, a new room type carrying that code is
    ''' built, so one dialog serves both edit and entry.
    ''' </summary>
    <Job("J002.2", "Room types: J002.2 [<code>] lists them (BFORoomType_Ctrl.ShowToListView); a code: edits that type, or enters a new one with that code, in frmBFORoomType (BFORoomType_Ctrl.Show) and saves it")> _
    Public Sub J002_2(ByVal args() As String)
        Dim mCol As New BLFOPhong05.BFOColRoomType
        mCol.DBWork = DBWork
        mCol.Title = "Loại phòng"
        mCol.LoadAll()
        If args.Length > 0 Then
            Dim mObj As BLFOPhong05.BFORoomType = mCol.Cast(Of BLFOPhong05.BFORoomType)().FirstOrDefault(Function(x) x.Ma = args(0))
            If mObj Is Nothing Then mObj = New BLFOPhong05.BFORoomType With {.DBWork = DBWork, .Title = mCol.Title, .Ma = args(0)}
            ' Save runs only when the dialog returns True. The collection is then rebuilt and
            ' reloaded, so the printed list shows what the database now holds rather than the
            ' earlier in-memory items.
            If BLFOPhong05.BFORoomType_Ctrl.Show(mObj, mCol.Title) Then Console.WriteLine("Saved: " & mObj.Save())
            mCol = New BLFOPhong05.BFOColRoomType
            mCol.DBWork = DBWork
            mCol.LoadAll()
        End If
        ' The ListView is never shown; it only gives ShowToListView three columns to fill. Only
        ' the first three sub-items of each row are printed.
        Dim lv As New ListView
        For Each c As String In New String() {"Mã", "Tên", "Đơn giá"}
            lv.Columns.Add(c)
        Next
        BLFOPhong05.BFORoomType_Ctrl.ShowToListView(mCol, lv)
        For Each r As ListViewItem In lv.Items
            Console.WriteLine(String.Join(" | ", r.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Take(3).Select(Function(s) s.Text)))
        Next
    End Sub

    <Job("J002.3", "Connecting rooms: J002.3 [<ID>] enters connecting-room records one after another in DMUC_FOPhong2_frm (input mode, each saved on OK; Done closes); with the ID of a saved record edits that one in the same dialog and saves it; then lists the saved records")> _
    Public Sub J002_3(ByVal args() As String)
        Dim mCol As New BLFOPhong05.DMUC_FOPhong2_Coll
        mCol.DBWork = DBWork
        mCol.Title = "Connecting Rooms"
        ' With no argument, InputData runs with True as its second argument and its result is
        ' printed. With an argument, records are matched on their ID as text: "7" matches ID 7,
        ' but "07" does not.
        If args.Length = 0 Then
            Console.WriteLine("OK: " & mCol.InputData(mCol.Title, True))
        Else
            mCol.LoadAll()
            Dim mObj As BLFOPhong05.DMUC_FOPhong2_Cls = mCol.Cast(Of BLFOPhong05.DMUC_FOPhong2_Cls)().FirstOrDefault(Function(x) x.ID.ToString() = args(0))
            If mObj Is Nothing Then
                Console.WriteLine("No connecting-room record " & args(0))
                Return
            End If
            ' Save is called only when the dialog returns True.
            If mCol.Show(mObj, mCol.Title) Then Console.WriteLine("Saved: " & mObj.Save())
        End If
        ' A fresh collection is loaded for the listing, so records saved in either branch appear.
        ' Each line holds the ID, the three connect fields and the six RT/RN pairs.
        mCol = New BLFOPhong05.DMUC_FOPhong2_Coll
        mCol.DBWork = DBWork
        mCol.LoadAll()
        For Each mObj As BLFOPhong05.DMUC_FOPhong2_Cls In mCol
            Console.WriteLine(String.Join(" | ", New String() {mObj.ID.ToString(), mObj.ConnectRType, mObj.ConnectRTypeName, mObj.ConnectRoomNo,
                mObj.RT1, mObj.RN1, mObj.RT2, mObj.RN2, mObj.RT3, mObj.RN3, mObj.RT4, mObj.RN4, mObj.RT5, mObj.RN5, mObj.RT6, mObj.RN6}))
        Next
    End Sub

    <Job("J002.4", "Rooms: J002.4 [<room number> <trangthai|sachban|tinhtrang> <value>] sets the room's guest state (1 has a guest), clean/dirty (1 dirty) or condition (3 out of order), then lists the real rooms (BFOPhong, BFOColPhongMini)")> _
    Public Sub J002_4(ByVal args() As String)
        ' With fewer than three arguments, nothing is updated and the rooms are only listed. The
        ' action word is case-insensitive, and an unknown word updates nothing. Each update gets
        ' the value through CInt before the room number; tinhtrang also passes the logged-in
        ' user's ID.
        If args.Length > 2 Then
            Select Case args(1).ToLower()
                Case "trangthai" : BLFOPhong05.BFOPhong.UpdateTrangThaiPhong(DBWork, CInt(args(2)), args(0))
                Case "sachban" : BLFOPhong05.BFOPhong.UpdateTrangThaiPhongSachBan(DBWork, CInt(args(2)), args(0))
                Case "tinhtrang" : BLFOPhong05.BFOPhong.UpdateTinhTrangPhong(DBWork, CInt(args(2)), args(0), UserLogin.ID)
            End Select
        End If
        Dim mCol As New BLFOPhong05.BFOColPhongMini
        mCol.DBWork = DBWork
        ' The rooms listed are those that LoadByParent(0) returns. Unlike J002.1, any SachBan
        ' value other than Sach prints as dirty, and any TrangThai other than CoKhach prints as
        ' vacant.
        mCol.LoadByParent(0)
        For Each mPhong As BLFOPhong05.BFOPhongMini In mCol
            Console.WriteLine(mPhong.So & " | " & mPhong.Floor & " | " & If(mPhong.TrangThai = BLFOPhong05.BFOPhongMini.TypeTrangThaiCoKhongKhach.CoKhach, "occupied", "vacant") _
                              & " | " & If(mPhong.SachBan = BLFOPhong05.BFOPhongMini.TypePhongSachBan.Sach, "clean", "dirty") & " | " & mPhong.TinhTrang.Ten)
        Next
    End Sub

End Module
