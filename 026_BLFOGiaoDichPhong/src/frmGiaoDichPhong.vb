Imports System.Data.OleDb
Imports ZENLETEC_SECURYTY05.BSNguoiDung
Imports BLFOPhong05.BFOPhong
Imports BLFOGiaoDichSLGiaVatTu1
Imports BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1
Imports System.Math

Friend Class frmGiaoDichPhong
    Inherits System.Windows.Forms.Form

#Region "   Các property của class"
    Private mvarCol As BFOColGiaoDichPhong
    Private mvarColPhong As BLFOPhong05.BFOColPhong
    Private mvarColDichVu As BLKVatTu60.BLColVatTu1
    Private mvarColHangHoa As BLKVatTu60.BLColVatTu1
    Private mvarIsSaveInput As Boolean
    Private mvarObjCurrent As BFOGiaoDichPhong

    Public Property ColPhong() As BLFOPhong05.BFOColPhong
        Get
            Return mvarColPhong
        End Get
        Set(ByVal Value As BLFOPhong05.BFOColPhong)
            mvarColPhong = Value
        End Set
    End Property

    Public Property ColDichVu() As BLKVatTu60.BLColVatTu1
        Get
            Return mvarColDichVu
        End Get
        Set(ByVal Value As BLKVatTu60.BLColVatTu1)
            mvarColDichVu = Value
        End Set
    End Property

    Public Property ColHangHoa() As BLKVatTu60.BLColVatTu1
        Get
            Return mvarColHangHoa
        End Get
        Set(ByVal Value As BLKVatTu60.BLColVatTu1)
            mvarColHangHoa = Value
        End Set
    End Property

    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    Public Property mObject() As BFOGiaoDichPhong
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As BFOGiaoDichPhong)
            mvarObjCurrent = Value
        End Set
    End Property
#End Region

#Region "   Các method xử lý input"
    '------------------------------------------------------------
    'Purpose: Kiểm tra dữ liệu nhập vào
    '------------------------------------------------------------
    Private Function CheckValid() As Boolean
        Dim msgstr As String
        Try
            ' This is the only check. It needs txtTGTN to parse as a date in the current culture.
            ' That box is hidden and disabled in the designer, so the user cannot type into it.
            Dim ngaythang As Date = CType(txtTGTN.Text.Trim, Date)
        Catch ex As Exception
            msgstr = "TGTN sai"
            GoTo DataErr
        End Try
        Return True
DataErr:
        ' Col supplies the caption, so Col must be set before OK is pressed.
        MessageBox.Show(msgstr, Col.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function

    '------------------------------------------------------------
    'Purpose: Set hoặc trả về cho property đối tượng collection
    '------------------------------------------------------------
    Public Property Col() As BFOColGiaoDichPhong
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BFOColGiaoDichPhong)
            mvarCol = Value
        End Set
    End Property

    Private mvarInputData As Boolean
    Public Property InputData() As Boolean
        Get
            Return mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    '------------------------------------------------------------
    'Purpose: Them đối tượng phong vao collection
    '------------------------------------------------------------
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then Exit Sub
        ' In add mode, the object takes its settings from the collection, is saved only when
        ' IsSaveInput is set, and is added to the collection. A fresh blank object is then bound
        ' to the form for the next entry. An entry that cannot be read back stays in the dialog.
        If mvarInputData Then
            If Not mvarObjCurrent.TakeObject() Then Exit Sub
            ' A room typed in the number box is marked occupied only now that its stay is taken.
            If mvarObjCurrent.Phong.TrangThai = TypeTrangThaiPhong.Key Then mvarObjCurrent.Phong.UpdateTrangThaiPhong(TypeTrangThaiPhong.Key)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            If mvarIsSaveInput Then mvarObjCurrent.Save()
            mvarCol.Add(mvarObjCurrent)
            mObject = New BFOGiaoDichPhong(mvarCol.TableName)
            mObject.DBWork = mvarCol.DBWork
            mObject.ACCWork = mvarCol.ACCWork
            mObject.DataIOMethod = mvarCol.DataIOMethod
            mObject.Title = mvarCol.Title
            mObject.TableName = mvarCol.TableName
            mObject.SetControlToObject(Me)
            mObject.ResetControls(Me)
            mObject.ShowObject()
            ' OK stays disabled until the next combo selection enables it again.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            ' In edit mode, nothing is saved here; the dialog just closes with OK.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    '------------------------------------------------------------
    'Purpose: Dung
    '------------------------------------------------------------
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' Dừng also returns OK, so DialogResult alone does not tell it apart from an edit-mode OK.
        Me.DialogResult = DialogResult.OK
    End Sub

    '------------------------------------------------------------
    'Purpose: Bo qua
    '------------------------------------------------------------
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    '------------------------------------------------------------
    'Purpose: Dau tien vao form
    '------------------------------------------------------------
    Private Sub frmGiaoDichPhong_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' OK starts disabled; a combo selection enables it.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            Me.cmdNone.Enabled = True
            Me.cmdNone.Visible = True
        Else
            Me.cmdNone.Enabled = False
            Me.cmdNone.Visible = False
            'Toggle vi tri nut
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub

    '------------------------------------------------------------
    'Purpose: Chuan bi cac combobox cho form load
    '------------------------------------------------------------
    Public Function PrepareControls() As Boolean
        Try
            mvarColPhong.ShowToComboBox(cboPhong)
            ' This fills cboPhong from ColPhong, so ColPhong must be set first. On failure it
            ' shows the message and returns False.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return False
    End Function

    '------------------------------------------------------------
    'Purpose: Chon tu combobox
    '------------------------------------------------------------
    Public Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNguoiDung.SelectedIndexChanged, cboPhong.SelectedIndexChanged
        Try
            Select Case True
                Case sender Is cboPhong
                    mvarObjCurrent.Phong = cboPhong.SelectedItem
                    txtSoPhong.Text = mvarObjCurrent.Phong.So
                Case sender Is cboNguoiDung
                    mvarObjCurrent.NguoiDung = cboNguoiDung.SelectedItem
            End Select
            ' Any selection in either combo enables OK.
            cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "   Các method hoạt động trên form"
    '------------------------------------------------------------
    'Purpose: Xử lý nhập dữ liệu vào các listview
    '------------------------------------------------------------
    Private Sub lvCacGiaoDich_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvCacGiaoDichMiniBar.DoubleClick, lvCacGiaoDichHHDVKhac.DoubleClick
        ' Xử lý kích đúp sang sửa đổi (update, delete) trên các listview MiniBar, HHDVK
        Try
            If sender.SelectedItems.Count = 0 Then Exit Sub
            ' Lấy object figure từ vị trí item được kích đúp trên listview
            Dim objTag As Object = sender.SelectedItems(0).Tag
            If TypeOf objTag Is String Then   ' Tạo giao dịch mới
                ' Xác định giao dịch mới sẽ được kích đúp trên listview nào 
                ' Khi đó kiểu vật tư tham gia giao dịch cũng xác định theo giao dịch này
                Dim ObjColInput As BFOColGiaoDichSLGiaVatTu1
                Select Case True
                    Case sender Is lvCacGiaoDichMiniBar ' Nhập minibar của phòng
                        ' CreateInputMiniBar also adds each entered item to the current room
                        ' transaction's minibar collection, so that collection and the list view
                        ' grow together.
                        ObjColInput = CreateInputMiniBar(mvarObjCurrent.CacGiaoDichMiniBar)
                    Case sender Is lvCacGiaoDichHHDVKhac    ' Nhập giao dịch khác: hàng giặt, điện thoại
                        ObjColInput = Me.CreateInputGiaoDichKhac(mvarObjCurrent.CacGiaoDichHHDVKhac)
                End Select
                ' Rows are added to the double-clicked list view only when at least one entry came
                ' back.
                If Not ObjColInput Is Nothing AndAlso ObjColInput.Count > 0 Then ObjColInput.ShowToListView(sender, False)
            Else    ' Sửa đổi đối tượng giao dịch đã có (delete) ko được phép 
                ' Khi đó cần update trường Trangthai của bảng Giaodichphong
                Dim ObjUpdate As BFOGiaoDichSLGiaVatTu1
                ObjUpdate = sender.SelectedItems(0).Tag

                ' Xác định xem là hiệu chỉnh giao dịch nào
                Select Case True
                    Case sender Is lvCacGiaoDichMiniBar ' Hiệu chỉnh giao dịch minibar
                        If ObjUpdate.Show(mvarColHangHoa, "Cập nhật") Then
                            ' After a confirmed edit, the row is redrawn at its own index rather
                            ' than appended.
                            ObjUpdate.ShowToListView(sender, sender.SelectedItems(0).Index)
                        End If
                    Case sender Is lvCacGiaoDichHHDVKhac    ' Hiệu chỉnh giao dịch khác
                        If ObjUpdate.Show(mvarColDichVu, "Cập nhật") Then
                            ObjUpdate.ShowToListView(sender, sender.SelectedItems(0).Index)
                        End If
                End Select
                ObjUpdate = Nothing
            End If
            objTag = Nothing ' Clear object reference
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '------------------------------------------------------------
    'Purpose: Tao headers cho listview cac giao dich
    '------------------------------------------------------------
    Friend Function CreateHeaderListview()
        Dim width As Single
        Try
            ' Listview Minibar và các dịch vụ HHDV khác có kiểu giao dịch giống hệt nhau
            width = lvCacGiaoDichMiniBar.Width / 8
            lvCacGiaoDichMiniBar.Columns.Add("Ngày tháng", CType(1.5 * width, Integer), HorizontalAlignment.Left)
            lvCacGiaoDichMiniBar.Columns.Add("Tên hàng", CType(3 * width, Integer), HorizontalAlignment.Left)
            lvCacGiaoDichMiniBar.Columns.Add("Số lượng", CType(1.5 * width - 5, Integer), HorizontalAlignment.Right)
            lvCacGiaoDichMiniBar.Columns.Add("Thành tiền", CType(2 * width - 5, Integer), HorizontalAlignment.Right)

            width = lvCacGiaoDichHHDVKhac.Width / 8
            lvCacGiaoDichHHDVKhac.Columns.Add("Ngày tháng", CType(1.5 * width, Integer), HorizontalAlignment.Left)
            lvCacGiaoDichHHDVKhac.Columns.Add("Tên hàng", CType(3 * width, Integer), HorizontalAlignment.Left)
            lvCacGiaoDichHHDVKhac.Columns.Add("Số lượng", CType(1.5 * width - 5, Integer), HorizontalAlignment.Right)
            lvCacGiaoDichHHDVKhac.Columns.Add("Thành tiền", CType(2 * width - 5, Integer), HorizontalAlignment.Right)

            ' The phone columns use 11 of the 12 parts, so one part's width is left empty at the
            ' right.
            width = lvCacGiaoDichDienThoai.Width / 12
            lvCacGiaoDichDienThoai.Columns.Add("Ngày tháng", CType(2 * width, Integer), HorizontalAlignment.Left)
            lvCacGiaoDichDienThoai.Columns.Add("Số gọi", CType(2 * width, Integer), HorizontalAlignment.Left)
            lvCacGiaoDichDienThoai.Columns.Add("Giờ bắt đầu", CType(1.5 * width, Integer), HorizontalAlignment.Left)
            lvCacGiaoDichDienThoai.Columns.Add("Giờ kết thúc", CType(1.5 * width, Integer), HorizontalAlignment.Left)
            lvCacGiaoDichDienThoai.Columns.Add("Thời gian", CType(2 * width, Integer), HorizontalAlignment.Right)
            lvCacGiaoDichDienThoai.Columns.Add("Thành tiền", CType(2 * width, Integer), HorizontalAlignment.Right)

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub txtSoPhong_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSoPhong.Leave
        Try
            ' An empty box is let through without lookup, so no room is attached.
            If sender.text.trim = "" Then Exit Sub
            Dim ObjItem As BLFOPhong05.BFOPhong = mvarColPhong.TimPhongTheoSo(sender.text.trim)
            If ObjItem Is Nothing Then
                MessageBox.Show("Không tìm thấy phòng này trong danh sách phòng!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                sender.select()
                Exit Sub
            ElseIf ObjItem.TrangThai = TypeTrangThaiPhong.Key AndAlso (mvarObjCurrent.Phong Is Nothing OrElse mvarObjCurrent.Phong.So <> ObjItem.So) Then
                MessageBox.Show("Phòng này đang có khách!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                sender.select()
                Exit Sub
            End If
            ' The room is attached and marked occupied in memory as soon as the box is left. Only OK
            ' (here in add mode, in BFOGiaoDichPhong.Show in edit mode) writes the mark through
            ' UpdateTrangThaiPhong, so a room typed and then changed or cancelled is not marked in
            ' the database.
            mvarObjCurrent.Phong = ObjItem
            mvarObjCurrent.Phong.TrangThai = TypeTrangThaiPhong.Key
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' Tạo minibar giao dịch mới
    Private Function CreateInputMiniBar(Optional ByRef mColAdd As BFOColGiaoDichSLGiaVatTu1 = Nothing) As BFOColGiaoDichSLGiaVatTu1
        Dim objMiniBar As BFOColGiaoDichSLGiaVatTu1
        Dim ObjItem As BFOGiaoDichSLGiaVatTu1
        Try
            objMiniBar = New BFOColGiaoDichSLGiaVatTu1("DATA_FOGiaoDichHangHoaMiniBar")
            objMiniBar.Title = "Quản lý minibar"
            ' In add mode the connection comes from the collection; when editing, it comes from
            ' the current object.
            If mvarInputData Then
                objMiniBar.DBWork = mvarCol.DBWork
                objMiniBar.DataIOMethod = mvarCol.DataIOMethod
            Else
                objMiniBar.DBWork = mvarObjCurrent.DBWork
                objMiniBar.DataIOMethod = mvarObjCurrent.DataIOMethod
            End If
            ' Unlike the other-services path, the result of InputData is not checked. Whatever
            ' items the collection holds afterwards are copied into mColAdd.
            objMiniBar.InputData(mvarColHangHoa, objMiniBar.Title, True)  ' Nhập các dịch vụ ở đây cần chọn nhiều
            If Not mColAdd Is Nothing Then
                For Each ObjItem In objMiniBar
                    mColAdd.Add(ObjItem) ' Update mCollection
                    ObjItem = Nothing
                Next
            End If
            Return objMiniBar
        Catch ex As Exception
            ' On error the message is shown and Nothing is returned.
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ' Delete minibar objects
    Private Function DeleteHangHoaMinibar(ByRef mColDel As BFOColGiaoDichSLGiaVatTu1, Optional ByRef mColEffect As BFOColGiaoDichSLGiaVatTu1 = Nothing, Optional ByRef lvShow As ListView = Nothing) As Boolean
        Try
            Dim lstr As String = "Xoá các đối tượng này?" & vbCr & vbCr & "Nếu xoá sẽ không có cách nào khôi phục lại được!"
            ' Cancelling returns False with nothing deleted.
            If MessageBox.Show(lstr, "Xoá đối tượng", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then Exit Function
            Dim objMinibar As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1
            For Each objMinibar In mColDel
                ' Xóa 1 đối tượng 
                If objMinibar.Delete Then
                    ' An item leaves mColEffect only when its Delete reports success.
                    If Not mColEffect Is Nothing Then mColEffect.Remove(objMinibar)
                    If Not lvShow Is Nothing Then XoaDongTheoTag(lvShow, objMinibar)
                End If
                objMinibar = Nothing
            Next
            ' mColDel is always emptied, including of items whose Delete failed.
            mColDel.RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ' Xóa dòng listview có Tag là đối tượng đã cho
    Private Sub XoaDongTheoTag(ByVal lvShow As ListView, ByVal objTag As Object)
        Dim lvItem As ListViewItem
        For Each lvItem In lvShow.Items
            If lvItem.Tag Is objTag Then
                lvShow.Items.Remove(lvItem)
                Exit Sub
            End If
        Next
    End Sub
    ' Tạo mới hàng hóa minibar
    Private Function CreateNewHangHoaMinibar(Optional ByRef mColAdd As BFOColGiaoDichSLGiaVatTu1 = Nothing) As BFOGiaoDichSLGiaVatTu1
        Dim objMinibar As BFOGiaoDichSLGiaVatTu1
        Try
            objMinibar = New BFOGiaoDichSLGiaVatTu1("DATA_FOGiaoDichHangHoaMiniBar")
            If mvarInputData Then
                objMinibar.DBWork = mvarCol.DBWork
                objMinibar.DataIOMethod = mvarCol.DataIOMethod
            Else
                objMinibar.DBWork = mvarObjCurrent.DBWork
                objMinibar.DataIOMethod = mvarObjCurrent.DataIOMethod
            End If
            objMinibar.Title = "Quản lý minibar"
            ' Doc 1 đối tượng cần thêm mới
            If objMinibar.Show(mvarColHangHoa, objMinibar.Title) Then
                ' The item is saved as soon as its dialog is confirmed, before it is added to
                ' mColAdd.
                objMinibar.Save()
                If Not mColAdd Is Nothing Then
                    mColAdd.Add(objMinibar)
                End If
            End If
            ' The object is returned even when its dialog was cancelled; in that case it is
            ' unsaved and not added.
            Return objMinibar
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ' Tạo giao dịch mới dịch vụ khác
    Private Function CreateInputGiaoDichKhac(Optional ByRef mColAdd As BFOColGiaoDichSLGiaVatTu1 = Nothing) As BFOColGiaoDichSLGiaVatTu1
        Dim objGDKhac As BFOColGiaoDichSLGiaVatTu1, ObjItem As BFOGiaoDichSLGiaVatTu1
        Try
            objGDKhac = New BFOColGiaoDichSLGiaVatTu1("DATA_GiaoDichHangHoaDichVuKhac")
            objGDKhac.Title = "Dịch vụ khác"
            If mvarInputData Then
                objGDKhac.DBWork = mvarCol.DBWork
                objGDKhac.DataIOMethod = mvarCol.DataIOMethod
            Else
                objGDKhac.DBWork = mvarObjCurrent.DBWork
                objGDKhac.DataIOMethod = mvarObjCurrent.DataIOMethod
            End If
            ' Items are copied into mColAdd only when InputData reports success.
            If objGDKhac.InputData(mvarColDichVu, objGDKhac.Title, True) Then  ' Nhập các giao dịch khác
                If Not mColAdd Is Nothing Then
                    For Each ObjItem In objGDKhac
                        mColAdd.Add(ObjItem)    ' Update mCollection
                        ObjItem = Nothing
                    Next
                End If
            End If
            Return objGDKhac
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    'Function Purpose:    Delete giaodichkhac
    Private Function DeleteGiaoDichKhac(ByRef mColDel As BLKVatTu60.BLColVatTu1, Optional ByRef mColEffect As BLKVatTu60.BLColVatTu1 = Nothing, Optional ByRef lvShow As ListView = Nothing) As Boolean
        Try
            Dim lstr As String = "Xoá các dịch vụ này?" & vbCr & vbCr & "Nếu xoá sẽ không có cách nào khôi phục lại được!"
            If MessageBox.Show(lstr, "Xoá đối tượng", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then Exit Function
            Dim objGdKhac As BLKVatTu60.BLVatTu1
            For Each objGdKhac In mColDel
                ' Xóa 1 đối tượng 
                If objGdKhac.Delete Then
                    If Not mColEffect Is Nothing Then mColEffect.Remove(objGdKhac)
                    If Not lvShow Is Nothing Then XoaDongTheoTag(lvShow, objGdKhac)
                End If
                objGdKhac = Nothing
            Next
            mColDel.RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '------------------------------------------------------------
    'Purpose: Tinh toan cac thanh phan chi phi phong
    '------------------------------------------------------------
    Private Sub txtThanhTien_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayDat.TextChanged, txtNgayTra.TextChanged, txtDonGia.TextChanged, txtThanhTien.TextChanged, txtSoTienGiam.TextChanged, txtTyLeGiamTru.TextChanged
        On Error Resume Next
        ' On Error Resume Next makes a failed conversion skip only that statement, so the variable
        ' keeps its default. Unparsable dates give a zero TimeSpan and a rent of 0, and an
        ' unparsable rate gives 0. The handler never throws while the user is typing.
        Dim tsLuuTru As TimeSpan = CType(txtNgayTra.Text, Date).Subtract(CType(txtNgayDat.Text, Date))
        Dim dongia As Double = CType(txtDonGia.Text.Trim, Double)
        ' Only whole days count, because TimeSpan.Days drops the part-day. For example, 3 days 20
        ' hours at 500000 a night gives 3 * 500000 = 1500000.
        Dim thanhtien As Double = tsLuuTru.Days * dongia
        ' txtThanhTien is one of the handled boxes, so writing a changed value here runs this
        ' handler again with txtThanhTien as sender.
        txtThanhTien.Text = CType(thanhtien, String)
        Dim tyle As Double = CType(txtTyLeGiamTru.Text.Trim, Double)
        Dim tiengiam As Double = 0
        ' A discount is derived only when the rate box itself was edited. For example, a rate of
        ' 10 on 1500000 gives 150000 and a total of 1350000. Any other edit deducts the amount
        ' already in txtSoTienGiam and leaves that box as it was.
        If sender Is Me.txtTyLeGiamTru Then
            tiengiam = thanhtien * tyle / 100
        Else
            tiengiam = CType(txtSoTienGiam.Text.Trim, Double)
        End If
        ' A zero discount never overwrites txtSoTienGiam, so a value typed there stays put.
        If tiengiam <> 0 And sender Is Me.txtTyLeGiamTru Then
            txtSoTienGiam.Text = CType(tiengiam, String)
        End If
        Dim tongthanhtien As Double = thanhtien - tiengiam
        txtTongSoTien.Text = CType(tongthanhtien, String)
    End Sub
#End Region

End Class
