Partial Public Module Jobs

    <Job("J024.1", "Minibar catalogue: J024.1 [new <room number> | <record ID>] lists the records with their goods lines; new: enters records in frmMiniBar; a record ID: shows/edits it")> _
    Public Sub J024_1(ByVal args() As String)
        ' The goods catalogue is loaded once and handed to both the entry dialog and the record's
        ' Show, so each goods line can be chosen from it.
        Dim mColHangHoa As New BLKVatTu60.BLColVatTu1("DMUC_CHHangHoaDichVu")
        mColHangHoa.DBWork = DBWork
        mColHangHoa.LoadAll()
        Dim mCol As New MiniBar05.BFOColMiniBar
        mCol.DBWork = DBWork
        mCol.Title = "Minibar"
        ' "new" needs the room number as a second argument: "new 101" opens the entry dialog with
        ' 101 passed on, while any other first argument is read as a record ID.
        If args.Length > 1 AndAlso args(0).ToLower() = "new" Then
            Console.WriteLine("OK: " & mCol.InputData(mColHangHoa, mCol.Title, True, args(1)))
        ElseIf args.Length > 0 Then
            Dim mObj As New MiniBar05.BFOMiniBar
            mObj.DBWork = DBWork
            mObj.Title = mCol.Title
            mObj.ID = CInt(args(0))
            mObj.Load()
            If mObj.Show(mColHangHoa, mCol.Title) Then Console.WriteLine("Saved: " & mObj.Save())
        End If
        ' A fresh collection is loaded from the database after any entry or edit, so the listing
        ' shows what was stored, not the dialog's collection.
        mCol = New MiniBar05.BFOColMiniBar
        mCol.DBWork = DBWork
        mCol.LoadAll()
        For Each mObj As MiniBar05.BFOMiniBar In mCol
            Console.WriteLine(mObj.ID & " | " & mObj.So & " | " & mObj.GhiChu)
            For Each mLine As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1 In mObj.ChiTietDinhMucHangHoa
                Console.WriteLine("    " & mLine.HangHoa.Ten & " x " & mLine.SoLuong)
            Next
        Next
    End Sub

End Module
