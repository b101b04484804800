' Binds a ZENNOLIX_DATA_KhachHang_Cls object to the form's text boxes in both directions:
' ShowObject copies the object's fields into the boxes, and TakeObject writes the trimmed box text
' back. An OK click runs CheckValid, then TakeObject, and stops at the first one that returns
' False. The caller must set mObject before the user types or presses OK, because the change
' handler, CheckValid and TakeObject all read it. In input mode Col must also be set, since its
' settings are copied onto every object the form creates. Option Compare Text makes string
' comparisons in this file case-insensitive.
Option Compare Text
Imports BNH_SECURYTY05
Imports BLData60.BNHDataLibrary


''' <summary>
''' Dialog that edits one ZENNOLIX_DATA_KhachHang_Cls. In input mode each OK adds the record to Col and
''' starts a fresh one; otherwise OK just closes the dialog.
''' </summary>
Friend Class ZENNOLIX_DATA_KhachHang_frm

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Used only as the message box caption when ShowObject fails, because that path does not read
    ''' the object's Title.
    ''' </summary>
    Private sTitle As String = "TelviBex Config Hotel"

    Private mvarCol As ZENNOLIX_DATA_KhachHang_Coll
    ''' <summary>
    ''' Selects input mode. It decides whether cmdNone is shown at load and whether OK adds records
    ''' to Col or closes the dialog.
    ''' </summary>
    Private mvarInputData As Boolean
    Private mvarObjCurrent As ZENNOLIX_DATA_KhachHang_Cls
    ''' <summary>
    ''' Read only in input mode, where it makes OK call Save on the object before adding it to Col.
    ''' </summary>
    Private mvarIsSaveInput As Boolean

    Private mvarColNguoiDung As BSColNguoiDung
    Private mvarUserLogin As BSNguoiDung

    Public Property ColNguoiDung() As BSColNguoiDung
        Set(ByVal Value As BSColNguoiDung)
            mvarColNguoiDung = Value
        End Set
        Get
            ColNguoiDung = mvarColNguoiDung
        End Get
    End Property

    Public Property IsSaveInput() As Boolean
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
    End Property

    Public Property UserLogin() As BSNguoiDung
        Set(ByVal Value As BSNguoiDung)
            mvarUserLogin = Value
        End Set
        Get
            UserLogin = mvarUserLogin
        End Get
    End Property
    Public Property mObject() As ZENNOLIX_DATA_KhachHang_Cls
        Set(ByVal Value As ZENNOLIX_DATA_KhachHang_Cls)
            mvarObjCurrent = Value
        End Set
        Get
            mObject = mvarObjCurrent
        End Get
    End Property

    ''' <summary>
    ''' Returns False after showing a message if the object is read-only or a non-blank date box
    ''' cannot be converted. Checks stop at the first bad date, which gets focus, so later boxes are
    ''' not examined. Blank date boxes pass here, and TakeObject turns them into BNH_MIN_DATE.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim sMessage As String
        Try
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                CheckValid = False
                Exit Function
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CheckValid = False
            Exit Function
        End Try
        Try
            If txtCreateDate.Text.Trim <> "" Then
                ' The value is discarded. The assignment exists only so the implicit
                ' String-to-Date conversion throws on unparseable text such as "abc", which lands
                ' in the Catch below.
                Dim TestDate As Date = txtCreateDate.Text.Trim
            End If
        Catch ex As Exception
            sMessage = "Invalid  CreateDate!"
            txtCreateDate.Focus()
            GoTo ErrP
        End Try
        Try
            If txtNgayBatDau.Text.Trim <> "" Then
                Dim TestDate As Date = txtNgayBatDau.Text.Trim
            End If
        Catch ex As Exception
            sMessage = "Invalid  NgayBatDau!"
            txtNgayBatDau.Focus()
            GoTo ErrP
        End Try
        Try
            If txtNgayKetThuc.Text.Trim <> "" Then
                Dim TestDate As Date = txtNgayKetThuc.Text.Trim
            End If
        Catch ex As Exception
            sMessage = "Invalid  NgayKetThuc!"
            txtNgayKetThuc.Focus()
            GoTo ErrP
        End Try

        CheckValid = True
        Exit Function
' Shared exit for the three date checks, each of which set sMessage and focus before jumping here.
ErrP:
        MessageBox.Show(sMessage, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        CheckValid = False
    End Function

    Public Property Col() As ZENNOLIX_DATA_KhachHang_Coll
        Set(ByVal Value As ZENNOLIX_DATA_KhachHang_Coll)
            mvarCol = Value
        End Set
        Get
            Col = mvarCol
        End Get
    End Property

    Public Property InputData() As Boolean
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
        Get
            InputData = mvarInputData
        End Get
    End Property
    ''' <summary>
    ''' Enables OK as soon as any watched box holds non-blank text while the object is writable.
    ''' Nothing here disables it again, so clearing the box afterwards leaves OK enabled.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGUID.TextChanged, txtMa.TextChanged, txtTen.TextChanged, txtTenNN.TextChanged, txtGhiChu.TextChanged, txtIsDeleted.TextChanged, txtCreateDate.TextChanged, txtUserID.TextChanged, txtAutoID.TextChanged, txtNgayBatDau.TextChanged, txtNgayKetThuc.TextChanged
        If Not mvarObjCurrent Is Nothing Then
            If Not mvarObjCurrent.IsReadOnly Then
                If sender.text.trim <> "" Then
                    cmdOk.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter sends a simulated Tab, so it moves focus to the next control instead of submitting the
    ''' form.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGUID.KeyDown, txtMa.KeyDown, txtTen.KeyDown, txtTenNN.KeyDown, txtGhiChu.KeyDown, txtIsDeleted.KeyDown, txtCreateDate.KeyDown, txtUserID.KeyDown, txtAutoID.KeyDown, txtNgayBatDau.KeyDown, txtNgayKetThuc.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                SendKeys.Send("{TAB}")
        End Select
    End Sub
    ''' <summary>
    ''' Read-only boxes keep their own colour. Only editable ones turn yellow while focused and
    ''' return to white in txt_UnHilight.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGUID.GotFocus, txtMa.GotFocus, txtTen.GotFocus, txtTenNN.GotFocus, txtGhiChu.GotFocus, txtIsDeleted.GotFocus, txtCreateDate.GotFocus, txtUserID.GotFocus, txtAutoID.GotFocus, txtNgayBatDau.GotFocus, txtNgayKetThuc.GotFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGUID.LostFocus, txtMa.LostFocus, txtTen.LostFocus, txtTenNN.LostFocus, txtGhiChu.LostFocus, txtIsDeleted.LostFocus, txtCreateDate.LostFocus, txtUserID.LostFocus, txtAutoID.LostFocus, txtNgayBatDau.LostFocus, txtNgayKetThuc.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub

    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        If CheckValid = False Then Exit Sub
        If TakeObject() = False Then Exit Sub
        If mvarInputData Then
            ' Copies Col's settings onto the object before the optional Save, so the save uses the
            ' collection's data access settings and table.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            If mvarIsSaveInput Then mvarObjCurrent.Save()
            mvarCol.Add(mvarObjCurrent)
            ' The replacement object gets the same settings from Col, including ACCWork, so the
            ' next OK can save and add it the same way.
            mvarObjCurrent = New ZENNOLIX_DATA_KhachHang_Cls(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            ShowObject()
            ' OK waits for new typing. Cancel is disabled once a record has been added, so the
            ' dialog can then only be closed through cmdNone, which returns OK.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub
    ''' <summary>
    ''' Closes with OK without running CheckValid or TakeObject, so the current box contents are not
    ''' taken into the object.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' OK starts disabled and is enabled by txt_KeyChange. In edit mode cmdNone is hidden, and the
    ''' order of the two moves matters: OK takes Cancel's old spot before Cancel moves into
    ''' cmdNone's spot.
    ''' </summary>
    Private Sub ZENNOLIX_DATA_KhachHang_frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
    ''' Disables OK and None for a read-only object. Because txt_KeyChange also checks IsReadOnly,
    ''' they stay disabled while the user types. Returns False only when an exception is caught.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            End If
            SetStatusControls = True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Only txtAutoID is filtered. Keystrokes that IsNumber rejects are marked handled, so they
    ''' never reach the box.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAutoID.KeyPress
        If IsNumber(e) = False Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' txtGUID, txtIsDeleted and txtUserID are not written here and keep their previous text. A
    ''' date equal to BNH_MIN_DATE shows as the current time, so a later OK stores that time rather
    ''' than the marker.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Try
            With mvarObjCurrent
                txtMa.Text = .Ma
                txtTen.Text = .Ten
                txtTenNN.Text = .TenNN
                txtGhiChu.Text = .GhiChu
                ' BNH_MIN_DATE marks "no date" and is shown as the current time. TakeObject writes
                ' the same marker back for an empty box.
                txtCreateDate.Text = IIf(.CreateDate <> BNH_MIN_DATE, .CreateDate, Date.Now)
                ' A zero AutoID shows as 0, which matches ResetControls; other values are
                ' formatted with FORMAT_NUMBER.
                txtAutoID.Text = IIf(.AutoID <> 0, .AutoID.ToString(FORMAT_NUMBER), 0)
                txtNgayBatDau.Text = IIf(.NgayBatDau <> BNH_MIN_DATE, .NgayBatDau, Date.Now)
                txtNgayKetThuc.Text = IIf(.NgayKetThuc <> BNH_MIN_DATE, .NgayKetThuc, Date.Now)
                ' An ID of 0 disables Print. A nonzero ID does not re-enable it here.
                If .ID = 0 Then
                    cmdPrint.Enabled = False
                End If
            End With
            ShowObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ShowObject = False
        End Try
    End Function

    ''' <summary>
    ''' Writes fields in order. If a conversion throws, the fields already assigned stay changed,
    ''' the error is shown, and the function returns its default False.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            With mvarObjCurrent
                .Ma = txtMa.Text.Trim
                .Ten = txtTen.Text.Trim
                .TenNN = txtTenNN.Text.Trim
                .GhiChu = txtGhiChu.Text.Trim
                If txtCreateDate.Text.Trim <> "" Then
                    .CreateDate = txtCreateDate.Text.Trim
                Else
                    .CreateDate = BNH_MIN_DATE
                End If
                ' A blank box gives 0. Any other text goes through CInt, which throws for
                ' non-numeric text and sends control to the Catch.
                .AutoID = If(txtAutoID.Text.Trim <> "", CInt(txtAutoID.Text.Trim), 0)
                If txtNgayBatDau.Text.Trim <> "" Then
                    .NgayBatDau = txtNgayBatDau.Text.Trim
                Else
                    .NgayBatDau = BNH_MIN_DATE
                End If
                If txtNgayKetThuc.Text.Trim <> "" Then
                    .NgayKetThuc = txtNgayKetThuc.Text.Trim
                Else
                    .NgayKetThuc = BNH_MIN_DATE
                End If
            End With
            TakeObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Returns True without touching any control.
    ''' </summary>
    Function PrepareControls() As Boolean
        Try
            PrepareControls = True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Blanks all eleven boxes that the text events handle. AutoID is set to "0" so it matches
    ''' ShowObject's display for a zero AutoID.
    ''' </summary>
    Protected Friend Function ResetControls() As Boolean
        Try
            txtGUID.Text = ""
            txtMa.Text = ""
            txtTen.Text = ""
            txtTenNN.Text = ""
            txtGhiChu.Text = ""
            txtIsDeleted.Text = ""
            txtCreateDate.Text = ""
            txtUserID.Text = ""
            txtAutoID.Text = "0"
            txtNgayBatDau.Text = ""
            txtNgayKetThuc.Text = ""
            ResetControls = True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ResetControls = False
        End Try
    End Function
End Class
