' Edit dialog for one package-detail record. ShowObject copies the current object's fields into
' the text boxes and user combos, TakeObject parses them back, and cmdOk_Click runs CheckValid and
' then TakeObject before acting. The caller sets mObject, Col, UserLogin and the two flags before
' showing the form, because the handlers read them directly. With InputData set, each OK adds the
' record to Col, saving it first when IsSaveInput is set, and starts a fresh object so several
' records can be entered until Done; otherwise OK closes the dialog with DialogResult.OK.
Option Compare Text
Friend Class DMUC_FOPackageDetails_Frm
    Dim mvarCol As DMUC_FOPackageDetails_COL
    ''' <summary>
    ''' Chooses the mode: True keeps the form open for repeated entry into mvarCol, False makes OK
    ''' close the dialog.
    ''' </summary>
    Dim mvarInputData As Boolean
    Dim mvarObjCurrent As DMUC_FOPackageDetails_Cls
    ''' <summary>
    ''' Only consulted in input mode; when False, records are added to the collection without
    ''' calling Save.
    ''' </summary>
    Dim mvarIsSaveInput As Boolean
    Dim mvarColNguoiDung As BNH_SECURYTY05.BSColNguoiDung
    Dim mvarUserLogin As BNH_SECURYTY05.BSNguoiDung

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Property ColNguoiDung() As BNH_SECURYTY05.BSColNguoiDung
        Get
            Return mvarColNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSColNguoiDung)
            mvarColNguoiDung = Value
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

    Public Property UserLogin() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarUserLogin
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property

    Public Property mObject() As DMUC_FOPackageDetails_Cls
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As DMUC_FOPackageDetails_Cls)
            mvarObjCurrent = Value
        End Set
    End Property


    ''' <summary>
    ''' Blocks OK for read-only objects; any exception while checking is reported and treated as
    ''' invalid.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly = True Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True
    End Function


    Public Property Col() As DMUC_FOPackageDetails_COL
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As DMUC_FOPackageDetails_COL)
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
    ''' Enables OK only when the changed box is non-blank and the object is editable; it never
    ''' disables OK, so clearing a box leaves the button as it was.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTypeCharge.TextChanged, txtThanhTien.TextChanged, txtGuid.TextChanged, txtParentGuid.TextChanged, txtSoLuong.TextChanged, txtDonGia.TextChanged, txtStatus.TextChanged, txtTGTN.TextChanged, txtGhiChu.TextChanged, txtMaTK.TextChanged, txtFlagType.TextChanged, txtTGTN2.TextChanged, txtActive.TextChanged
        If mvarObjCurrent Is Nothing Then
            Exit Sub
        End If
        If mvarObjCurrent.IsReadOnly = True Then
            Exit Sub
        End If
        If sender.text.trim <> "" Then
            cmdOk.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the next control in tab order, as Tab would.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTypeCharge.KeyDown, txtThanhTien.KeyDown, txtGuid.KeyDown, txtParentGuid.KeyDown, txtSoLuong.KeyDown, txtDonGia.KeyDown, txtStatus.KeyDown, txtTGTN.KeyDown, txtGhiChu.KeyDown, txtMaTK.KeyDown, txtFlagType.KeyDown, txtTGTN2.KeyDown, txtActive.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Only editable boxes are tinted, so read-only boxes keep their own colour; UnHilight restores
    ''' white on leaving.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTypeCharge.GotFocus, txtThanhTien.GotFocus, txtGuid.GotFocus, txtParentGuid.GotFocus, txtSoLuong.GotFocus, txtDonGia.GotFocus, txtStatus.GotFocus, txtTGTN.GotFocus, txtGhiChu.GotFocus, txtMaTK.GotFocus, txtFlagType.GotFocus, txtTGTN2.GotFocus, txtActive.GotFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub

    Private Sub txt_UnHilight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTypeCharge.LostFocus, txtThanhTien.LostFocus, txtGuid.LostFocus, txtParentGuid.LostFocus, txtSoLuong.LostFocus, txtDonGia.LostFocus, txtStatus.LostFocus, txtTGTN.LostFocus, txtGhiChu.LostFocus, txtMaTK.LostFocus, txtFlagType.LostFocus, txtTGTN2.LostFocus, txtActive.LostFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' CheckValid must run first so a read-only object is never overwritten by TakeObject.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then
            Exit Sub
        End If
        If Not TakeObject() Then
            Exit Sub
        End If

        If mvarInputData Then

            ' Settings are copied from the collection just before saving, so an object handed in
            ' without them still saves to the collection's table.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            ' A record with ID 0 is new, so its second user is stamped with the logged-in user;
            ' the first user is restamped on every save.
            If mvarObjCurrent.ID = 0 Then
                mvarObjCurrent.NguoiDung2 = mvarUserLogin
            End If
            mvarObjCurrent.NguoiDung = mvarUserLogin

            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName

            If mvarIsSaveInput Then
                mvarObjCurrent.Save()
            End If
            ' The same instance is added to the collection and then replaced, so later edits on
            ' the form cannot alter the stored record.
            mvarCol.Add(mvarObjCurrent)
            mvarObjCurrent = New DMUC_FOPackageDetails_Cls(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            ' ACCWork is copied only onto the fresh object, not onto the one just saved.
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            ShowObject()
            ' Disabling comes after ShowObject because filling the boxes and combos fires the
            ' change handlers, which turn OK back on.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            Me.DialogResult = DialogResult.OK
        End If

    End Sub

    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' Done closes the input session as OK; records already added stay in Col.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub DMUC_FOPackageDetails_Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Draws OK as the default button while keeping it disabled until something is edited.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' With Done hidden, OK moves into Cancel's place (373 to 452) and Cancel moves into
            ' Done's (452 to 294). Cancel's position must be read before it is moved.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub

    ''' <summary>
    ''' Only disables buttons; it never re-enables them. On an exception the message is shown and
    ''' the function returns False by default.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Keystrokes that BNHDataLibrary.IsNumber rejects are swallowed, so only the numeric boxes
    ''' filter input.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTypeCharge.KeyPress, txtThanhTien.KeyPress, txtSoLuong.KeyPress, txtDonGia.KeyPress, txtStatus.KeyPress, txtFlagType.KeyPress
        If BLData60.BNHDataLibrary.IsNumber(e) = False Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A new record (ID 0) gets the logged-in user as both users before the combos are positioned.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Try
            With mvarObjCurrent
                If .ID = 0 Then
                    .NguoiDung = mvarUserLogin
                    .NguoiDung2 = mvarUserLogin
                End If
                txtMaTK.Text = .MaTK
                ' Zero is shown as plain 0, not through FORMAT_NUMBER; a quantity of 0 appears as
                ' "0" whatever the format is.
                txtSoLuong.Text = IIf(.SoLuong <> 0, .SoLuong.ToString(FORMAT_NUMBER), 0)
                txtDonGia.Text = IIf(.DonGia <> 0, .DonGia.ToString(FORMAT_NUMBER), 0)
                txtThanhTien.Text = IIf(.ThanhTien <> 0, .ThanhTien.ToString(FORMAT_NUMBER), 0)
                txtTypeCharge.Text = IIf(.TypeCharge <> 0, CInt(.TypeCharge).ToString(FORMAT_NUMBER), 0)
                txtGhiChu.Text = .GhiChu
                ' FindStringExact matches the trimmed user name against the combo text; no match
                ' yields index -1, which clears the selection.
                cboNguoiDung.SelectedIndex = cboNguoiDung.FindStringExact(.NguoiDung.UserName.Trim)
                ' A date equal to BNH_MIN_DATE means unset and is displayed as the current time.
                txtTGTN.Text = IIf(.TGTN <> BNH_MIN_DATE, .TGTN, Date.Now)
                cboNguoiDung2.SelectedIndex = cboNguoiDung2.FindStringExact(.NguoiDung2.UserName.Trim)
                txtTGTN2.Text = IIf(.TGTN2 <> BNH_MIN_DATE, .TGTN2, Date.Now)
                txtFlagType.Text = IIf(.FlagType <> 0, .FlagType.ToString(FORMAT_NUMBER), 0)
                txtStatus.Text = IIf(.Status <> 0, CInt(.Status).ToString(FORMAT_NUMBER), 0)
                ' Print stays disabled for unsaved records; nothing here re-enables it for saved
                ' ones.
                If .ID = 0 Then
                    cmdPrint.Enabled = False
                End If
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Package Details", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Returns True only when every field parses; a conversion error shows a message and the
    ''' function returns False by default, so cmdOk_Click stops before saving.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try

            mvarObjCurrent.MaTK = txtMaTK.Text.Trim
            ' Blank boxes become 0; text such as "abc" that got past the key filter by pasting
            ' makes CDbl throw.
            mvarObjCurrent.SoLuong = If(txtSoLuong.Text.Trim <> "", CDbl(txtSoLuong.Text.Trim), 0)
            mvarObjCurrent.DonGia = If(txtDonGia.Text.Trim <> "", CDbl(txtDonGia.Text.Trim), 0)
            mvarObjCurrent.ThanhTien = If(txtThanhTien.Text.Trim <> "", CDbl(txtThanhTien.Text.Trim), 0)
            ' The trimmed text is converted to the enum and then to Integer; blank gives 0.
            mvarObjCurrent.TypeCharge = CInt(If(txtTypeCharge.Text.Trim <> "", CType(txtTypeCharge.Text.Trim, DMUC_FOPackageDetails_Cls.Enum_TypeCharge), 0))
            mvarObjCurrent.GhiChu = txtGhiChu.Text.Trim
            ' Both timestamps are set to the current time on every take, ignoring what the date
            ' boxes show.
            mvarObjCurrent.TGTN = Date.Now
            mvarObjCurrent.TGTN2 = Date.Now
            mvarObjCurrent.FlagType = If(txtFlagType.Text.Trim <> "", CInt(txtFlagType.Text.Trim), 0)
            mvarObjCurrent.Status = CType(If(txtStatus.Text.Trim <> "", CType(txtStatus.Text.Trim, DMUC_FOPackageDetails_Cls.TypeStatus), 0), DMUC_FOPackageDetails_Cls.TypeStatus)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function PrepareControls() As Boolean
        Try
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Numeric boxes reset to "0" and the rest to blank; each change fires txt_KeyChange, so a "0"
    ''' can enable OK for an editable object.
    ''' </summary>
    Protected Friend Function ResetControls() As Boolean
        Try
            txtGuid.Text = ""
            txtParentGuid.Text = ""
            txtMaTK.Text = ""
            txtSoLuong.Text = "0"
            txtDonGia.Text = "0"
            txtThanhTien.Text = "0"
            txtTypeCharge.Text = "0"
            txtGhiChu.Text = ""
            cboNguoiDung.Text = ""
            txtTGTN.Text = ""
            cboNguoiDung2.Text = ""
            txtTGTN2.Text = ""
            txtFlagType.Text = "0"
            txtStatus.Text = "0"
            txtActive.Text = ""
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the picked user straight into the current object, so a selection takes effect even if
    ''' OK is never pressed.
    ''' </summary>
    Public Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNguoiDung2.SelectedIndexChanged, cboNguoiDung.SelectedIndexChanged

        Try
            Select Case True
                Case sender Is cboNguoiDung
                    mvarObjCurrent.NguoiDung = CType(cboNguoiDung.SelectedItem, BNH_SECURYTY05.BSNguoiDung)
                Case sender Is cboNguoiDung2
                    mvarObjCurrent.NguoiDung2 = CType(cboNguoiDung2.SelectedItem, BNH_SECURYTY05.BSNguoiDung)
            End Select
            ' Any selection change, including the ones ShowObject makes, enables OK for an
            ' editable object.
            If Not mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
