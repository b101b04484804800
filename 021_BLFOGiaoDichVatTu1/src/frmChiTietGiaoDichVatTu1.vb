''' <summary>
''' Dialog of one detail line: goods item, quantity, unit price, amount. With Col set it takes new
''' lines into Col until closed; otherwise it edits mObject and closes on OK.
''' </summary>
Friend Class frmChiTietGiaoDichVatTu1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The controls are created in the field initializers so the constructor can lay them out, and
    ''' WithEvents lets the Handles clauses below bind to them.
    ''' </summary>
    Friend WithEvents cboHangHoa As New ComboBox
    Friend WithEvents txtSoLuong As New TextBox
    Friend WithEvents txtDonGia As New TextBox
    ''' <summary>
    ''' Not WithEvents: the amount box is read-only output and no handler listens to it.
    ''' </summary>
    Friend txtThanhTien As New TextBox
    Friend WithEvents cmdOk As New Button
    Friend WithEvents cmdCancel As New Button

    ''' <summary>
    ''' The line on show; in Col mode it is replaced by a fresh line after each accepted one.
    ''' </summary>
    Private mvarObjCurrent As BFOChiTietGiaoDichVatTu1
    ''' <summary>
    ''' Nothing means edit mode, where OK closes the dialog; when set, OK adds the line here and
    ''' starts another.
    ''' </summary>
    Private mvarCol As BFOColChiTietGiaoDichVatTu1
    Private mvarColHangHoa As BLKVatTu60.BLColVatTu1
    Private mvarIsSaveInput As Boolean
    Private mvarIsChangePrice As Boolean

    Public Property mObject() As BFOChiTietGiaoDichVatTu1
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BFOChiTietGiaoDichVatTu1)
            mvarObjCurrent = Value
        End Set
    End Property

    Public Property Col() As BFOColChiTietGiaoDichVatTu1
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BFOColChiTietGiaoDichVatTu1)
            mvarCol = Value
        End Set
    End Property

    ''' <summary>
    ''' The goods offered in the item list.
    ''' </summary>
    Public Property ColHangHoa() As BLKVatTu60.BLColVatTu1
        Get
            ColHangHoa = mvarColHangHoa
        End Get
        Set(ByVal Value As BLKVatTu60.BLColVatTu1)
            mvarColHangHoa = Value
            ' The combo items are the goods objects themselves, so SelectedItem is a BLVatTu1 that
            ' OK hands to the line.
            cboHangHoa.Items.Clear()
            Dim mHang As BLKVatTu60.BLVatTu1
            If Value IsNot Nothing Then
                For Each mHang In Value
                    cboHangHoa.Items.Add(mHang)
                Next
            End If
        End Set
    End Property

    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    Public Property IsChangePrice() As Boolean
        Get
            IsChangePrice = mvarIsChangePrice
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangePrice = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        Dim aLabels() As String = {"Hàng hoá", "Số lượng", "Đơn giá", "Thành tiền"}
        Dim aBoxes() As Control = {cboHangHoa, txtSoLuong, txtDonGia, txtThanhTien}
        Dim i As Integer
        Text = "Chi tiết"
        FormBorderStyle = FormBorderStyle.FixedDialog
        ClientSize = New Size(380, 170)
        Dim aNames() As String = {"cboHangHoa", "txtSoLuong", "txtDonGia", "txtThanhTien"}
        ' Rows are 28 pixels apart and each label sits 3 pixels lower than its box: for i = 2 the
        ' label is at y 69 and the box at 66.
        For i = 0 To 3
            aBoxes(i).Name = aNames(i)
            Controls.Add(New Label With {.Text = aLabels(i), .Location = New Point(10, 13 + i * 28), .AutoSize = True})
            aBoxes(i).Location = New Point(100, 10 + i * 28)
            aBoxes(i).Width = 270
            Controls.Add(aBoxes(i))
        Next
        cboHangHoa.DropDownStyle = ComboBoxStyle.DropDownList
        txtThanhTien.ReadOnly = True
        cmdOk.Name = "cmdOk"
        cmdOk.Text = "OK"
        cmdOk.Location = New Point(210, 130)
        cmdCancel.Name = "cmdCancel"
        cmdCancel.Text = "Cancel"
        cmdCancel.Location = New Point(295, 130)
        ' Cancel closes the modal dialog through its DialogResult; OK has none, so in Col mode the
        ' dialog stays open after OK.
        cmdCancel.DialogResult = DialogResult.Cancel
        Controls.Add(cmdOk)
        Controls.Add(cmdCancel)
        ' Enter clicks OK only while OK is enabled; Esc acts as Cancel.
        AcceptButton = cmdOk
        CancelButton = cmdCancel
    End Sub

    ''' <summary>
    ''' Starts a new line of Col with the default quantity.
    ''' </summary>
    Friend Sub NewObject()
        ' Needs Col set: the new line copies the collection's connection, IO method, table and
        ' default quantity so that it can save itself.
        mvarObjCurrent = New BFOChiTietGiaoDichVatTu1
        mvarObjCurrent.DBWork = mvarCol.DBWork
        mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
        mvarObjCurrent.TableName = mvarCol.TableName
        mvarObjCurrent.IsChangePrice = mvarIsChangePrice
        mvarObjCurrent.SoLuong = mvarCol.SoLuongNgamDinh
        ShowObject()
        cboHangHoa.Select()
    End Sub

    Friend Sub ShowObject()
        Dim i As Integer
        ' The selection is cleared first so that a line whose goods ID is not in the list shows no
        ' item; setting the index raises SelectedIndexChanged.
        cboHangHoa.SelectedIndex = -1
        For i = 0 To cboHangHoa.Items.Count - 1
            If cboHangHoa.Items(i).ID = mvarObjCurrent.HangHoa.ID Then cboHangHoa.SelectedIndex = i
        Next
        ' A quantity of 0 leaves the box empty instead of showing 0.
        txtSoLuong.Text = IIf(mvarObjCurrent.SoLuong <> 0, mvarObjCurrent.SoLuong, "")
        txtDonGia.Text = mvarObjCurrent.DonGia
        ' The lock only stops typing; picking another goods item still writes that item's price
        ' into the box.
        txtDonGia.ReadOnly = Not mvarObjCurrent.IsChangePrice
        TinhThanhTien()
    End Sub

    Private Sub cboHangHoa_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHangHoa.SelectedIndexChanged
        If cboHangHoa.SelectedItem Is Nothing Then Exit Sub
        ' The price is taken from the goods item only when that item differs from the line's
        ' current one, so an edited line keeps its saved price: a line priced 12 for item 5 keeps
        ' 12, and picking item 7 brings item 7's price.
        If CType(cboHangHoa.SelectedItem, BLKVatTu60.BLVatTu1).ID <> mvarObjCurrent.HangHoa.ID Then
            txtDonGia.Text = CType(cboHangHoa.SelectedItem, BLKVatTu60.BLVatTu1).DonGia
        End If
        TinhThanhTien()
    End Sub

    Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSoLuong.TextChanged, txtDonGia.TextChanged
        TinhThanhTien()
    End Sub

    Private Sub TinhThanhTien()
        ' Val reads the leading number and gives 0 for an empty box, so quantity 2 and price 15000
        ' show 30000.
        txtThanhTien.Text = Val(txtSoLuong.Text) * Val(txtDonGia.Text)
        ' OK is enabled only with a goods item chosen and a nonzero quantity, which ensures
        ' cmdOk_Click always has a selected item.
        cmdOk.Enabled = (cboHangHoa.SelectedItem IsNot Nothing) And Val(txtSoLuong.Text) <> 0
    End Sub

    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSoLuong.KeyPress, txtDonGia.KeyPress
        ' Setting Handled drops the keystroke, so keys that mLib.IsNumber rejects never reach the
        ' box.
        If Not mLib.IsNumber(e) Then e.Handled = True
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        mvarObjCurrent.HangHoa = cboHangHoa.SelectedItem
        mvarObjCurrent.SoLuong = Val(txtSoLuong.Text)
        mvarObjCurrent.DonGia = Val(txtDonGia.Text)
        ' The amount is recomputed from the parsed values instead of being read from the amount
        ' box.
        mvarObjCurrent.ThanhTien = mvarObjCurrent.SoLuong * mvarObjCurrent.DonGia
        If mvarCol Is Nothing Then
            DialogResult = DialogResult.OK
            Exit Sub
        End If
        If mvarIsSaveInput Then
            ' When the save fails, the dialog stays on the same line without adding it, and Save
            ' has already shown the error.
            If Not mvarObjCurrent.Save() Then Exit Sub
        End If
        mvarCol.Add(mvarObjCurrent)
        ' A new object follows so that the next entry does not overwrite the line just added.
        NewObject()
    End Sub

End Class
