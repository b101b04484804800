' Windows form that edits one BLDinhMucSanPham line: the user picks a BLVatTu1 item by code, by
' name search in a group-filtered list or from a combo box, then enters quantity, unit price and a
' note, and the total is kept as quantity times price. Every way of picking an item ends in
' Combo_SelectedIndexChanged, which stores the item on the current object and copies its price.
' ColHangHoa must be set before PrepareControls and the name search run, and Col before OK is
' pressed. With InputData set, OK stamps the line, adds it to Col and starts a fresh object;
' otherwise OK only closes the dialog so the caller can read mObject.
Imports BLData60.BNHBaseDataClass
Imports BLKVatTu60
Imports BNH_SECURYTY05.BSNguoiDung
Imports BSHotelSercurity.BSHSubFunctions
Friend Class frmChiTietDinhMuc
    Inherits System.Windows.Forms.Form

    Private mvarCol As BLColDinhMucSanPham
    Private mvarInputData As Boolean
    Private mvarColHangHoa As BLKVatTu60.BLColVatTu1
    Private mvarUserLogin As BNH_SECURYTY05.BSNguoiDung
    ''' <summary>
    ''' Set by SetStatusControls from the user's price right and read when a list row is chosen to
    ''' decide whether the price box is editable.
    ''' </summary>
    Private mvarChangePrice As Boolean
    Private mvarColNhomHang As BLKVatTu60.DMUC_CHNhomHang_Coll
    Private mvarObjectParent As BLKVatTu60.BLVatTu1
    ''' <summary>
    ''' The line being edited; in input mode it is replaced by a new object after each line is
    ''' added, so later edits never touch a line already in Col.
    ''' </summary>
    Private mvarObjCurrent As BLDinhMucSanPham
    ''' <summary>
    ''' When True, input mode saves each line to the database before adding it to Col; when False
    ''' the line is only added to the collection.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    Public Property ObjectParent() As BLKVatTu60.BLVatTu1
        Get
            Return mvarObjectParent
        End Get
        Set(ByVal value As BLKVatTu60.BLVatTu1)
            mvarObjectParent = value
        End Set
    End Property
    Public Property ColNhomHang() As BLKVatTu60.DMUC_CHNhomHang_Coll
        Get
            Return mvarColNhomHang
        End Get

        Set(ByVal value As BLKVatTu60.DMUC_CHNhomHang_Coll)
            mvarColNhomHang = value
        End Set
    End Property
    Public Property UserLogin() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarUserLogin
        End Get

        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarUserLogin = Value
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
    Public Property mObject() As BLDinhMucSanPham
        Get
            Return mvarObjCurrent
        End Get

        Set(ByVal Value As BLDinhMucSanPham)
            mvarObjCurrent = Value
        End Set
    End Property
    ''' <summary>
    ''' An item whose code is "-" passes without any check. Otherwise the quantity must parse and be
    ''' above zero, and an item must be chosen (a nonzero ID counts as True). A non-numeric quantity
    ''' moves focus to the quantity box, and a missing item moves it to the name box. A zero or
    ''' negative quantity only shows the message. Col.Title is read for the message caption, so Col
    ''' must be set.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim mQuantity As Double
        Dim mMsg As String
        If mvarObjCurrent.HangHoa.Ma = "-" Then Return True
        Try
            mQuantity = CDbl(txtSoLuong.Text.Trim)
            mMsg = "Chưa nhập số lượng!"
            If mQuantity > 0 Then
            Else
                GoTo InvalidInput
            End If
        Catch ex As Exception
            mMsg = "Invalid Quantity!"
            txtSoLuong.Select()
            GoTo InvalidInput
        End Try

        If mvarObjCurrent.HangHoa.ID Then
            Return True
        End If
        mMsg = "Chưa chọn nguyên liệu!"
        txtTen.Select()

InvalidInput:
        MessageBox.Show(mMsg, Col.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function

    Public Property Col() As BLColDinhMucSanPham
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BLColDinhMucSanPham)
            mvarCol = Value
        End Set
    End Property

    Public Property InputData() As Boolean
        Get
            Return mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    ''' <summary>
    ''' Both checks must pass before anything changes. TakeObject copies the boxes into the object,
    ''' so a parse failure there leaves the record unstamped.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then Exit Sub
        If Not TakeObject() Then Exit Sub
        If Me.mvarInputData Then
            With Me.mvarObjCurrent
                .DBWork = mvarCol.DBWork
                .DataIOMethod = mvarCol.DataIOMethod
                .TableName = mvarCol.TableName
                .Title = mvarCol.Title
                .ReportFileName = mvarCol.ReportFileName
                ' The NguoiDung2 user is stamped only on a new record (ID 0), while NguoiDung is
                ' overwritten on every OK. ObjectParent must be set, or reading its ID fails.
                If .ID = 0 Then .NguoiDung2 = mvarUserLogin
                .NguoiDung = mvarUserLogin
                .Parent = mvarObjectParent.ID
                If mvarIsSaveInput Then .Save()
            End With
            ' The line is added to Col whether or not it was saved, because IsSaveInput only
            ' controls the Save call.
            mvarCol.Add(mvarObjCurrent)

            ' A fresh object takes the collection's connection settings so the next line can be
            ' filled in without reopening the form.
            mvarObjCurrent = New BLDinhMucSanPham(mvarCol.TableName)
            With mvarObjCurrent
                .DBWork = mvarCol.DBWork
                .ACCWork = mvarCol.ACCWork
                .DataIOMethod = mvarCol.DataIOMethod
                .Title = mvarCol.Title
                .TableName = mvarCol.TableName
            End With
            ' Both buttons stay disabled until an edit event (quantity, price, note or item
            ' choice) turns OK back on.
            Me.cmdOk.Enabled = False
            Me.cmdCancel.Enabled = False
            Me.txtTen.Select()
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNone.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmChiTietDinhMuc_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' NotifyDefault makes OK look like the default button. It starts disabled, so an untouched
        ' form cannot be confirmed.
        Me.cmdOk.NotifyDefault(True)
        Me.cmdOk.Enabled = False
        If mvarInputData Then
            Me.cmdNone.Enabled = True
            Me.cmdNone.Visible = True
        Else
            Me.cmdNone.Enabled = False
            Me.cmdNone.Visible = False
            ' Without input mode the none button is hidden and the two visible buttons shift
            ' right, so no gap is left. OK must take Cancel's old spot before Cancel moves onto
            ' the hidden button's spot.
            Me.cmdOk.Location = Me.cmdCancel.Location
            Me.cmdCancel.Location = Me.cmdNone.Location
        End If
    End Sub

    ''' <summary>
    ''' Returns True on success. If filling fails it shows the error and returns False, the
    ''' function's default value. The first group is selected so the name search in txtTen filters
    ''' by it from the start.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try
            mvarColHangHoa.ShowToComboBox(Me.cboHangHoa)
            If Not IsNothing(mvarColNhomHang) Then BLKVatTu60.DMUC_CHNhomHang_Ctrl.ShowToListView(mvarColNhomHang, Me.lvNhom, False)
            If Me.lvNhom.Items.Count > 0 Then Me.lvNhom.Items(0).Selected = True
            PrepareControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Reached directly from the combo and also when txtMa or a list row sets the combo's
    ''' selection. Writing the price box fires the total recalculation, and OK is then enabled.
    ''' </summary>
    Public Sub Combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHangHoa.SelectedIndexChanged
        Try
            Select Case True
                Case sender Is Me.cboHangHoa
                    mvarObjCurrent.HangHoa = Me.cboHangHoa.SelectedItem
                    Me.txtDonGia.Text = mvarObjCurrent.HangHoa.DonGia
            End Select
            Me.cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the quantity and price boxes. For example, 2.5 and 40000 give 100000. If either
    ''' box is empty or not numeric, CDbl raises, Resume Next skips the assignment, and the old
    ''' total stays while OK is still enabled.
    ''' </summary>
    Private Sub txtSoLuong_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSoLuong.TextChanged, txtDonGia.TextChanged
        On Error Resume Next
        Me.txtThanhTien.Text = CDbl(Me.txtSoLuong.Text) * CDbl(Me.txtDonGia.Text)
        Me.cmdOk.Enabled = True
    End Sub

    ''' <summary>
    ''' Finds the first item, in collection order, whose code starts with the typed text, ignoring
    ''' case, and selects it in the combo by its trimmed name, which fires
    ''' Combo_SelectedIndexChanged. An empty box matches the first item. Like treats typed
    ''' characters such as *, ?, # and [ as pattern characters.
    ''' </summary>
    Private Sub txtMa_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMa.TextChanged
        Dim objHangHoa As BLKVatTu60.BLVatTu1
        Try
            For Each objHangHoa In mvarColHangHoa
                If objHangHoa.Ma.ToUpper Like sender.Text.ToUpper & "*" Then
                    Me.cboHangHoa.Text = objHangHoa.Ten
                    Me.cboHangHoa.SelectedIndex = Me.cboHangHoa.FindStringExact(objHangHoa.Ten.Trim)
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Lỗi", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' If no user is set, the controls keep their designer state and mvarChangePrice stays False.
    ''' With the change-price right only the price box is enabled; without it both price and total
    ''' boxes are disabled.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            If Not IsNothing(mvarUserLogin) Then
                If mvarUserLogin.CheckRight(bnhActionEnumVatTu.enumChangePrice, False) Then
                    Me.txtDonGia.Enabled = True
                    mvarChangePrice = True
                Else
                    Me.txtDonGia.Enabled = False
                    Me.txtThanhTien.Enabled = False
                    mvarChangePrice = False
                End If
            End If
            SetStatusControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Lỗi", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Widths are fractions of the list width. For 800 pixels the columns get 130, 400, 80, 80 and
    ''' 80. The group list has a single column 20 pixels narrower than the list.
    ''' </summary>
    Friend Function CreateHeaderListview() As Boolean
        Try
            Dim nWidth As Single
            Me.lvChiTiet.Columns.Clear()
            nWidth = Me.lvChiTiet.Width
            Me.lvChiTiet.Columns.Add("Mã", CInt(1.3 * nWidth / 8), HorizontalAlignment.Left)
            Me.lvChiTiet.Columns.Add("Tên", CInt(4 * nWidth / 8), HorizontalAlignment.Left)
            Me.lvChiTiet.Columns.Add("S.L.", CInt(nWidth / 10), HorizontalAlignment.Left)
            Me.lvChiTiet.Columns.Add("Đ.V", CInt(nWidth / 10), HorizontalAlignment.Right)
            Me.lvChiTiet.Columns.Add("Đ.G", CInt(nWidth / 10), HorizontalAlignment.Right)

            Me.lvNhom.Columns.Clear()
            nWidth = Me.lvNhom.Width
            Me.lvNhom.Columns.Add("Nhóm", CInt(nWidth - 20), HorizontalAlignment.Left)

            CreateHeaderListview = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Runs when the name box loses focus, despite its name. An empty box returns before the result
    ''' list is cleared. A selected group whose Tag is set limits results to that group's ID, and 0
    ''' means no group filter. chkLike switches between contains matching ("*CA*") and starts-with
    ''' matching ("CA*"), ignoring case and surrounding spaces.
    ''' </summary>
    Private Sub txtTen_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTen.Leave
        Dim objHangHoa As BLKVatTu60.BLVatTu1
        Dim mNhomHang As Integer
        Try

            If Me.txtTen.Text.Trim = "" Then Exit Sub
            Me.lvChiTiet.Items.Clear()
            mNhomHang = 0
            If Me.lvNhom.SelectedItems.Count > 0 AndAlso Not IsNothing(Me.lvNhom.SelectedItems(0).Tag) Then mNhomHang = Me.lvNhom.SelectedItems(0).Tag.ID
            For Each objHangHoa In mvarColHangHoa
                If Me.chkLike.Checked Then
                    If mNhomHang Then
                        If objHangHoa.NhomHang.ID = mNhomHang And objHangHoa.Ten.Trim.ToUpper Like "*" & sender.Text.trim.ToUpper & "*" Then
                            objHangHoa.ShowToListView(Me.lvChiTiet)
                        End If
                    Else
                        If objHangHoa.Ten.Trim.ToUpper Like "*" & sender.Text.trim.ToUpper & "*" Then
                            objHangHoa.ShowToListView(Me.lvChiTiet)
                        End If
                    End If
                Else
                    If mNhomHang Then
                        If objHangHoa.NhomHang.ID = mNhomHang And objHangHoa.Ten.Trim.ToUpper Like sender.Text.trim.ToUpper & "*" Then
                            objHangHoa.ShowToListView(Me.lvChiTiet)
                        End If
                    Else
                        If objHangHoa.Ten.Trim.ToUpper Like sender.Text.trim.ToUpper & "*" Then
                            objHangHoa.ShowToListView(Me.lvChiTiet)
                        End If
                    End If

                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Lỗi", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Selecting the first row on entry fires the selection handler, so tabbing into the list picks
    ''' its first item right away.
    ''' </summary>
    Private Sub lvChiTiet_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvChiTiet.Enter
        Try
            If lvChiTiet.Items.Count > 0 Then lvChiTiet.Items(0).Selected = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Lỗi", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The row's Tag is used as a BLVatTu1. Setting it as the combo's selection runs
    ''' Combo_SelectedIndexChanged, which stores the item and its price. Items in the OF, OB and OM
    ''' groups always allow price editing; other items follow the user's change-price right.
    ''' </summary>
    Private Sub lvChiTiet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvChiTiet.SelectedIndexChanged
        Try
            If lvChiTiet.SelectedItems Is Nothing Then Exit Sub
            If lvChiTiet.SelectedItems.Count = 0 Then Exit Sub
            If lvChiTiet.SelectedItems(0) Is Nothing Then Exit Sub
            Dim objHangHoa As BLKVatTu60.BLVatTu1 = lvChiTiet.SelectedItems(0).Tag
            Me.cboHangHoa.SelectedItem = objHangHoa

            If objHangHoa.NhomHang.Ma.ToUpper = "OF" Or _
               objHangHoa.NhomHang.Ma.ToUpper = "OB" Or objHangHoa.NhomHang.Ma.ToUpper = "OM" Then
                Me.txtDonGia.Enabled = True
            Else
                If mvarChangePrice Then
                    Me.txtDonGia.Enabled = True
                Else
                    Me.txtDonGia.Enabled = False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Lỗi", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the name and code boxes, so typing replaces the old text; SelectAll is called
    ''' late-bound on the sender.
    ''' </summary>
    Private Sub txtTen_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.GotFocus, txtMa.GotFocus
        Try
            sender.SelectAll()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Lỗi", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdOpenFood_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub cmdOpenBeve_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOpenBeve.Click
    End Sub

    ''' <summary>
    ''' Stops if the user lacks the create right. If an item is already chosen, it must belong to
    ''' group M or OM. Cancel is the default answer in the confirmation box. The new item uses the
    ''' collection's connection in input mode and the current line's connection otherwise.
    ''' </summary>
    Private Sub cmdOpenMisc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOpenMisc.Click
        Try
            If mvarUserLogin.CheckRight(bnhActionEnumVatTu.enumCreate, True) = False Then Exit Sub
            If mvarObjCurrent.HangHoa.ID Then
                If mvarObjCurrent.HangHoa.NhomHang.Ma.ToUpper <> "M" And mvarObjCurrent.HangHoa.NhomHang.Ma.ToUpper <> "OM" Then
                    MessageBox.Show("Can not create OPEN MISCELLANEOUS!", "Open Miscellaneous", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
            If MessageBox.Show("Do you want to create OPEN MISCELLANEOUS?", "Open Miscellaneous", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then Exit Sub

            Dim objHangHoa As New BLKVatTu60.BLVatTu1("DMUC_CHHangHoaDichVu")
            If Me.mvarInputData Then
                objHangHoa.DBWork = Me.mvarCol.DBWork
            Else
                objHangHoa.DBWork = Me.mvarObjCurrent.DBWork
            End If
            objHangHoa.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.enumADO


            ' The OM group is loaded by code, and a zero ID after loading means it does not exist,
            ' so creation stops.
            Dim mNhomHang As New BLKVatTu60.DMUC_CHNhomHang_Cls("DMUC_CHNhomHang")
            mNhomHang.DBWork = objHangHoa.DBWork
            mNhomHang.Ma = "OM"
            mNhomHang.LoadByMa()
            If mNhomHang.ID Then
                objHangHoa.NhomHang = mNhomHang
            Else
                MessageBox.Show("Group OPEN MISCELLANEOUS not Found!", "Open Miscellaneous", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            objHangHoa.Ma = "OM"
            ' The new item starts with the current item's name and code "OM" before its edit
            ' dialog opens.
            objHangHoa.Ten = mvarObjCurrent.HangHoa.Ten

            If objHangHoa.Show(mNhomHang, "New Open Miscellaneous", "", "") Then
                ' Only after a successful save is the item added to the collection, combo and
                ' list. Selecting the new last row fires the selection handler, which makes it the
                ' line's item, and focus then goes to quantity.
                If objHangHoa.Save() Then
                    mvarColHangHoa.Add(objHangHoa)
                    Me.cboHangHoa.Items.Add(objHangHoa)
                    objHangHoa.ShowToListView(Me.lvChiTiet)
                    Me.lvChiTiet.Items(lvChiTiet.Items.Count - 1).EnsureVisible()
                    Me.lvChiTiet.Items(lvChiTiet.Items.Count - 1).Selected = True
                    Me.txtSoLuong.Select()

                    ' The creation is logged against the user, the new item's ID and its table,
                    ' with the date taken from the server through GetServeDate.
                    Dim mAction As New BSHotelSercurity.BSTheoDoiHanhDong
                    mAction.DBWork = objHangHoa.DBWork
                    mAction.DataIOMethod = objHangHoa.DataIOMethod
                    mAction.Parent = mvarUserLogin
                    mAction.ObjectID = objHangHoa.ID
                    mAction.ActionID = BSHotelSercurity.BSHSubFunctions.bnhActionEnumVatTu.enumCreate
                    mAction.TableID = BSHotelSercurity.BSHSubFunctions.bnhReferenceCRUD.enumDMuc_CHHangHoaDichVu
                    With mAction
                        BSHotelSercurity.BSHSubFunctions.GetServeDate(.NgayThang, objHangHoa.DBWork)
                        .Save()
                    End With
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Lỗi", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' cmdOk_Click calls this only after CheckValid passes and stops if it returns False, the
    ''' default when an error is caught.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            With mvarObjCurrent
                ' A blank box counts as 0. Text that is not numeric raises an error, and the
                ' function then returns False after a message. The stored total is whatever
                ' txtThanhTien shows; it is not recomputed here.
                .SoLuong = If(Me.txtSoLuong.Text.Trim <> "", CDbl(Me.txtSoLuong.Text.Trim), 0)
                .DonGia = If(Me.txtDonGia.Text.Trim <> "", CDbl(Me.txtDonGia.Text.Trim), 0)
                .ThanhTien = If(Me.txtThanhTien.Text.Trim <> "", CDbl(Me.txtThanhTien.Text.Trim), 0)
                .GhiChu = Me.txtGhiChu.Text
            End With
            TakeObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Editing only the note is enough to enable OK, so a line can be confirmed after a note
    ''' change.
    ''' </summary>
    Private Sub txtGhiChu_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGhiChu.TextChanged
        Me.cmdOk.Enabled = True
    End Sub
End Class
