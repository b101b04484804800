' A Windows Forms dialog for editing one package detail record held in mvarObjCurrent.
' PrepareControls fills the account combo first, then ShowObject copies the record into the
' controls. On OK, CheckValid and TakeObject copy the edits back. In input mode (InputData True),
' OK optionally saves the record, adds it to Col and starts a fresh record for the next entry;
' otherwise OK closes the dialog with DialogResult.OK. Option Compare Text makes the = and <>
' string comparisons below ignore case.
Option Compare Text

Imports BLData60
Imports BNH_SECURYTY05
Imports NHTransferAccount

Friend Class DMUC_FOPackagesDetails_Frm

    ''' <summary>
    ''' Collection that receives new records in input mode; it also supplies DBWork, DataIOMethod,
    ''' TableName and Title for each record, so it must be set before OK is pressed in that mode.
    ''' </summary>
    Private mvarCol As DMUC_FOPackagesDetails_Coll

    ''' <summary>
    ''' Read at Load to show or hide cmdNone, and in cmdOk_Click to choose between repeated entry
    ''' and closing the dialog.
    ''' </summary>
    Private mvarInputData As Boolean

    Public Property ColNguoiDung() As BSColNguoiDung
        Get
            ColNguoiDung = mvarColNguoiDung
        End Get
        Set(ByVal Value As BSColNguoiDung)
            mvarColNguoiDung = Value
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
    Public Property UserLogin() As BSNguoiDung
        Get
            UserLogin = mvarUserLogin
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property
    Public Property mObject() As DMUC_FOPackagesDetails_Cls
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As DMUC_FOPackagesDetails_Cls)
            mvarObjCurrent = Value
        End Set
    End Property

    'Object Current
    Private mvarObjCurrent As DMUC_FOPackagesDetails_Cls

    Private mvarIsSaveInput As Boolean
    Private mvarColNguoiDung As BSColNguoiDung
    Private mvarUserLogin As BSNguoiDung

    ''' <summary>
    ''' Its Ma fills PackageCode whenever the current record has none, in both ShowObject and
    ''' TakeObject.
    ''' </summary>
    Public mObjPackageParent As BLMaTenParent
    ''' <summary>
    ''' Nothing here clears it, so each PrepareControls call appends to what earlier calls added.
    ''' </summary>
    Private mColAllRevenue As New DMUC_CHTaiKhoanThongKe_COLL
    ''' <summary>
    ''' Blocks OK for read-only records; if reading the record throws (for example, no current
    ''' object), it also returns False after showing the message.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True
    End Function

    Property Col() As DMUC_FOPackagesDetails_Coll
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As DMUC_FOPackagesDetails_Coll)
            mvarCol = Value
        End Set
    End Property

    Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property
    ''' <summary>
    ''' OK is enabled once any listed box holds non-blank text, and this handler never disables it.
    ''' Late-bound sender.text relies on Option Strict being off.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGuid.TextChanged,
        txtParentGuid.TextChanged, txtPackageCode.TextChanged, txtNgayThang.TextChanged, txtDonGia.TextChanged, txtSoLuong.TextChanged, txtThanhTien.TextChanged, txtGhiChu.TextChanged
        If mvarObjCurrent Is Nothing Then Return
        If mvarObjCurrent.IsReadOnly Then Return
        If sender.text.trim <> "" Then
            cmdOk.Enabled = True
        End If
        ' Any error in the total recomputation below is skipped silently.
        On Error Resume Next
        If sender Is txtDonGia Then
            ' Only a change to the unit price recomputes the total. Val reads leading digits, so
            ' quantity "2" and price "150.5" give 301, and non-numeric text counts as 0.
            txtThanhTien.Text = Val(txtSoLuong.Text) * Val(txtDonGia.Text)
        End If
    End Sub

    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGuid.KeyDown,
        txtParentGuid.KeyDown, txtPackageCode.KeyDown, txtNgayThang.KeyDown, txtDonGia.KeyDown, txtSoLuong.KeyDown, txtThanhTien.KeyDown, txtGhiChu.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter behaves like Tab, moving focus to the next control.
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Only editable boxes are highlighted, so read-only fields keep their colour.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGuid.GotFocus,
        txtParentGuid.GotFocus, txtPackageCode.GotFocus, txtNgayThang.GotFocus, txtDonGia.GotFocus, txtSoLuong.GotFocus, txtThanhTien.GotFocus, txtGhiChu.GotFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGuid.LostFocus,
        txtParentGuid.LostFocus, txtPackageCode.LostFocus, txtNgayThang.LostFocus, txtDonGia.LostFocus, txtSoLuong.LostFocus, txtThanhTien.LostFocus, txtGhiChu.LostFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' The order matters: TakeObject copies the form values into the record before the record is
    ''' stamped with the collection's settings and added.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If CheckValid() Then
            If TakeObject() Then
                If mvarInputData Then
                    mvarObjCurrent.DBWork = mvarCol.DBWork
                    mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                    mvarObjCurrent.TableName = mvarCol.TableName
                    mvarObjCurrent.Title = mvarCol.Title
                    mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
                    ' Without IsSaveInput the record only joins the collection and is not saved
                    ' here.
                    If mvarIsSaveInput Then mvarObjCurrent.Save()
                    mvarCol.Add(mvarObjCurrent)
                    ' The replacement record gets its settings from the collection; ShowObject
                    ' then displays its default values.
                    mvarObjCurrent = New DMUC_FOPackagesDetails_Cls(mvarCol.TableName)
                    mvarObjCurrent.DBWork = mvarCol.DBWork
                    mvarObjCurrent.ACCWork = mvarCol.ACCWork
                    mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                    mvarObjCurrent.Title = mvarCol.Title
                    mvarObjCurrent.TableName = mvarCol.TableName
                    ShowObject()
                    ' OK stays disabled until a text or combo change enables it again.
                    cmdOk.Enabled = False
                    cmdCancel.Enabled = False
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes with OK without running TakeObject; in input mode, records already added stay in Col.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Outside input mode cmdNone is hidden. OK moves to Cancel's old spot and Cancel to cmdNone's,
    ''' so no gap is left.
    ''' </summary>
    Private Sub DMUC_FOPackagesDetails_Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False

        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If

    End Sub

    ''' <summary>
    ''' Package code and quantity are always locked, and a read-only record also disables OK and
    ''' cmdNone. On an exception it shows a message and returns the default False.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            End If
            txtPackageCode.Enabled = False
            txtSoLuong.Enabled = False
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Keystrokes that BNHDataLibrary.IsNumber rejects are marked handled, so they never reach the
    ''' box.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDonGia.KeyPress, txtSoLuong.KeyPress, txtThanhTien.KeyPress
        If Not BNHDataLibrary.IsNumber(e) Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Setting cboMaTK.SelectedIndex here raises Combo_SelectedIndexChanged when the index changes,
    ''' which writes MaTK back and may enable OK.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Try
            With mvarObjCurrent
                If .PackageCode = "" Then
                    txtPackageCode.Text = mObjPackageParent.Ma
                Else
                    txtPackageCode.Text = .PackageCode

                End If
                txtNgayThang.Text = .NgayThang
                ' FindStringExact returns -1 when the name is not in the filtered list, which
                ' clears the selection. MaTK must not be Nothing.
                cboMaTK.SelectedIndex = cboMaTK.FindStringExact(.MaTK.Ten.Trim)
                txtDonGia.Text = IIf(.DonGia <> 0, .DonGia, 0)
                ' Quantity is always shown as 1, whatever SoLuong the record holds.
                txtSoLuong.Text = 1
                txtThanhTien.Text = IIf(.ThanhTien <> 0, .ThanhTien, 0)
                txtGhiChu.Text = .GhiChu
                ' Unsaved records (ID 0) cannot be printed.
                If .ID = 0 Then
                    cmdPrint.Enabled = False
                End If
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Blank numeric boxes become 0. Text that CDbl cannot parse throws, shows a message and
    ''' returns the default False, so cmdOk_Click stops. MaTK is not set here; the combo handler
    ''' sets it.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            If mvarObjCurrent.PackageCode = "" Then
                mvarObjCurrent.PackageCode = mObjPackageParent.Ma
            End If
            mvarObjCurrent.NgayThang = txtNgayThang.Text.Trim
            mvarObjCurrent.DonGia = If(txtDonGia.Text.Trim <> "", CDbl(txtDonGia.Text.Trim), 0)
            mvarObjCurrent.SoLuong = If(txtSoLuong.Text.Trim <> "", CDbl(txtSoLuong.Text.Trim), 0)
            mvarObjCurrent.ThanhTien = If(txtThanhTien.Text.Trim <> "", CDbl(txtThanhTien.Text.Trim), 0)
            mvarObjCurrent.GhiChu = txtGhiChu.Text.Trim
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Copies into mColAllRevenue every account whose MaTK2 is not "1" or "2", whose trimmed Ma is
    ''' none of 300–303, 204 or 207, and whose trimmed MaTK1 is not "100". It then binds the result
    ''' to cboMaTK. Call it before ShowObject so the combo lookup has items.
    ''' </summary>
    Function PrepareControls(ByRef mColTK As DMUC_CHTaiKhoanThongKe_COLL) As Boolean
        Try

            For Each mObjTK As DMUC_CHTaiKhoanThongKe_Cls In mColTK
                If mObjTK.MaTK2 <> "1" And mObjTK.MaTK2 <> "2" And mObjTK.Ma.Trim <> "300" And mObjTK.Ma.Trim <> "301" And mObjTK.Ma.Trim <> "302" And mObjTK.Ma.Trim <> "303" And mObjTK.Ma.Trim <> "204" And mObjTK.Ma.Trim <> "207" And mObjTK.MaTK1.Trim <> "100" Then
                    mColAllRevenue.Add(mObjTK)
                End If
            Next
            mColAllRevenue.ShowToComboBox(cboMaTK)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Clears only the controls and leaves the current record untouched. The numeric boxes reset to
    ''' "0" rather than blank.
    ''' </summary>
    Protected Friend Function ResetControls() As Boolean
        Try
            txtGuid.Text = ""
            txtParentGuid.Text = ""
            txtPackageCode.Text = ""
            txtNgayThang.Text = ""
            cboMaTK.Text = ""
            txtDonGia.Text = "0"
            txtSoLuong.Text = "0"
            txtThanhTien.Text = "0"
            txtGhiChu.Text = ""
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A selection is written to the record at once, before OK, so cancelling the dialog does not
    ''' undo it on mvarObjCurrent.
    ''' </summary>
    Public Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
  Handles cboMaTK.SelectedIndexChanged

        Try
            If sender Is cboMaTK Then
                mvarObjCurrent.MaTK = cboMaTK.SelectedItem
            End If
            If Not mvarObjCurrent.IsReadOnly Then cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
