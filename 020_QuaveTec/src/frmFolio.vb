' Shows a dialog for entering or editing one BFOFolio record that belongs to a BFOColFolio
' collection. The caller sets Col, mObject and the mode flags, and ShowObject fills the fields. On
' OK, CheckValid parses the date boxes and TakeObject copies the amounts back. The dialog then
' either closes with OK or, in input mode, adds the record to the collection and shows a fresh
' one. The text boxes share one set of handlers for enabling OK, moving focus on Enter, focus
' highlighting and filtering numeric keystrokes.
Imports BSHotelSercurity.BSHSubFunctions
Imports IxdaLio.BNHDefineApps
Imports BLData60
Imports System.Threading

Friend Class frmFolio
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Culture name applied to the current thread by both constructors, taken from the registry
    ''' helper or from the caller.
    ''' </summary>
    Dim sPreferredUICulture As String
    Public Sub New()
        sPreferredUICulture = ReadRegistryKeyLangauge() ' Lay Ngon ngu len
        ' The CultureInfo constructor throws for a name it does not recognise, and the Catch falls
        ' back to a culture built from an empty name. This runs before InitializeComponent so that
        ' localized resources load in the chosen UI culture.
        Try
            Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sPreferredUICulture)
        Catch
            Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try

        InitializeComponent()
    End Sub
    ''' <summary>
    ''' sUI is only read, even though it is passed ByRef.
    ''' </summary>
    Public Sub New(ByRef sUI As String)
        sPreferredUICulture = sUI
        Try
            Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sPreferredUICulture)
        Catch
            Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Correction mode; PrepareControls reads it to show cmdCorrect and make the description
    ''' editable.
    ''' </summary>
    Private mvarIsCorrection As Boolean
    Public Property IsCorrection() As Boolean
        Get
            Return mvarIsCorrection
        End Get
        Set(ByVal Value As Boolean)
            mvarIsCorrection = Value
        End Set
    End Property
    ''' <summary>
    ''' Used only in input mode, where it decides whether each entry is saved before it is added to
    ''' the collection.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    Private mvarObjCurrent As BFOFolio
    Public Property mObject() As BFOFolio
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As BFOFolio)
            mvarObjCurrent = Value
        End Set
    End Property

    ''' <summary>
    ''' Each non-empty date box goes through VB's implicit String-to-Date conversion, which throws
    ''' on text that is not a date in the current culture. The first failure picks the message and
    ''' jumps to NotValid. Empty boxes pass, and the parsed value is thrown away.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim aDate As Date
        Dim sALert As String
        Try
            If txtNgayThang.Text.Trim <> "" Then aDate = txtNgayThang.Text.Trim
        Catch ex As Exception
            sALert = "NgayThang sai"
            GoTo NotValid
        End Try
        Try
            If txtDateCreate.Text.Trim <> "" Then aDate = txtDateCreate.Text.Trim
        Catch ex As Exception
            sALert = "DateCreate sai"
            GoTo NotValid
        End Try
        Try
            If txtTGTN.Text.Trim <> "" Then aDate = txtTGTN.Text.Trim
        Catch ex As Exception
            sALert = "TGTN sai"
            GoTo NotValid
        End Try
        Return True
NotValid:
        ' Uses mvarCol.Title, so Col must be set before OK is pressed.
        MessageBox.Show(sALert, mvarCol.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function
    Private mvarCol As BFOColFolio
    Public Property Col() As BFOColFolio
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BFOColFolio)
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
    ''' <summary>
    ''' Empty amount boxes become 0. CDbl accepts the current culture's group separators, so text
    ''' formatted by ShowObject, such as "1,234,567.50" under en-US, reads back as 1234567.5. On an
    ''' exception it shows the message and returns the default False, which stops cmdOk_Click.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            With mvarObjCurrent
                .ThanhTien = If(txtThanhTien.Text.Trim <> "", CDbl(txtThanhTien.Text.Trim), 0)
                .ThanhTien1 = If(txtThanhTien1.Text.Trim <> "", CDbl(txtThanhTien1.Text.Trim), 0)

                GetServeDate(.TGTN, .DBWork)
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' A read-only object disables OK for the rest of the session, so the user can only leave
        ' by cancelling.
        If mvarObjCurrent.IsReadOnly Then
            MessageBox.Show("Object is Read Only!", "Edit Folio Detail", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cmdOk.Enabled = False
            Exit Sub
        End If
        If Not CheckValid() Then Exit Sub
        If Not TakeObject() Then Exit Sub
        ' In input mode the object takes the collection's database, IO method, table and report
        ' settings, so that Save and later use match the collection.
        If mvarInputData Then
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileNameDraft = mvarCol.ReportFileNameDraft
            mvarObjCurrent.ReportFileNameFolio = mvarCol.ReportFileNameFolio
            If mvarIsSaveInput Then mvarObjCurrent.Save()
            mvarCol.Add(mvarObjCurrent)
            ' The collection keeps the reference just added, and a new object replaces it in the
            ' form. This new object receives ACCWork but not the report file names.
            mvarObjCurrent = New BFOFolio(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            ' ShowObject sets text boxes, and their TextChanged events enable OK. OK and Cancel
            ' must therefore be disabled after this call, not before it.
            ShowObject()
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Closes with OK without running CheckValid or TakeObject.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmFolio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdOk.NotifyDefault(True)
        ' Starts disabled, and txt_KeyChange turns it on once a watched box holds text.
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' With cmdNone hidden, OK moves into Cancel's slot and Cancel into None's. OK must
            ' move first, because it reads Cancel's original location.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub

    ''' <summary>
    ''' Reads the controls of another form through late binding. These fields are WithEvents, as
    ''' their Handles clauses show, so assigning them moves this form's handlers onto the other
    ''' form's controls. A missing member throws, shows the message and returns False.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            Me.txtNgayThang = mForm.txtNgayThang()
            Me.txtInHouse = mForm.txtInHouse()
            Me.txtInHouseFrom = mForm.txtInHouseFrom()
            Me.txtParentRoot = mForm.txtParentRoot()
            Me.txtFlagParent = mForm.txtFlagParent()
            Me.chkAudited = mForm.chkAudited()
            Me.txtDateCreate = mForm.txtDateCreate()
            Me.txtDienGiai = mForm.txtDienGiai()
            Me.txtDonVi = mForm.txtDonVi()
            Me.txtDonGia = mForm.txtDonGia()
            Me.txtSoLuong = mForm.txtSoLuong()
            Me.txtThanhTien = mForm.txtThanhTien()
            Me.txtStatus = mForm.txtStatus()
            Me.txtNguoiDung = mForm.txtNguoiDung()
            Me.txtTGTN = mForm.txtTGTN()
            Me.txtCapDo = mForm.txtCapDo()

            Me.cmdOk = mForm.cmdOK
            Me.cmdCancel = mForm.cmdCancel
            Me.cmdNone = mForm.cmdNone
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.GetType.ToString, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Numeric boxes get "0" and text boxes get "". Setting "0" fires TextChanged, and that enables
    ''' OK.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            Me.txtNgayThang.Text = ""
            Me.txtInHouse.Text = ""
            Me.txtInHouseFrom.Text = ""
            Me.txtParentRoot.Text = "0"
            Me.txtFlagParent.Text = "0"
            Me.chkAudited.Text = ""
            Me.txtDateCreate.Text = ""
            Me.txtDienGiai.Text = ""
            Me.txtDonVi.Text = ""
            Me.txtDonGia.Text = "0"
            Me.txtSoLuong.Text = "0"
            Me.txtThanhTien.Text = "0"
            Me.txtStatus.Text = "0"
            Me.txtNguoiDung.Text = ""
            Me.txtTGTN.Text = ""
            Me.txtCapDo.Text = "0"

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.GetType.ToString, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.TextChanged, _
                txtParentRoot.TextChanged, txtFlagParent.TextChanged, txtDateCreate.TextChanged, _
                txtDienGiai.TextChanged, txtDonVi.TextChanged, txtDonGia.TextChanged, txtSoLuong.TextChanged, txtThanhTien.TextChanged, _
                txtStatus.TextChanged, txtTGTN.TextChanged, txtCapDo.TextChanged, chkAudited.TextChanged, _
                txtThanhTien1.TextChanged, txtCode.TextChanged
        ' The sender is read through late binding. This handler only ever enables OK and never
        ' disables it again.
        If sender.text.trim <> "" Then
            cmdOk.Enabled = True
        End If
    End Sub
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles txtNgayThang.KeyDown, txtParentRoot.KeyDown, txtFlagParent.KeyDown, txtDateCreate.KeyDown, _
                txtDienGiai.KeyDown, txtDonVi.KeyDown, txtDonGia.KeyDown, txtSoLuong.KeyDown, txtThanhTien.KeyDown, _
                txtStatus.KeyDown, txtTGTN.KeyDown, txtCapDo.KeyDown, chkAudited.KeyDown, txtCode.KeyDown
        If e.KeyCode = Keys.Enter Then 'if you pressed enter key
            ' Turns Enter into Tab, so focus moves to the next control in tab order.
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles txtNgayThang.GotFocus, txtParentRoot.GotFocus, txtFlagParent.GotFocus, txtDateCreate.GotFocus, _
                txtDienGiai.GotFocus, txtDonVi.GotFocus, txtDonGia.GotFocus, txtSoLuong.GotFocus, txtThanhTien.GotFocus, _
                txtStatus.GotFocus, txtTGTN.GotFocus, txtCapDo.GotFocus, chkAudited.GotFocus, txtCode.GotFocus
        ' ReadOnly is read through late binding, so read-only boxes keep their colour.
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles txtNgayThang.LostFocus, txtParentRoot.LostFocus, txtFlagParent.LostFocus, txtDateCreate.LostFocus, _
                txtDienGiai.LostFocus, txtDonVi.LostFocus, txtDonGia.LostFocus, txtSoLuong.LostFocus, txtThanhTien.LostFocus, _
                txtStatus.LostFocus, txtTGTN.LostFocus, txtCapDo.LostFocus, chkAudited.LostFocus, txtCode.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub

    Friend Function ShowObject() As Boolean
        Try
            With mvarObjCurrent
                ' The date 1/1/1900 means no date, so today's date is shown instead. The stored
                ' date is written in the current culture's short date format.
                txtNgayThang.Text = IIf(.NgayThang <> #1/1/1900#, .NgayThang.ToShortDateString(), Date.Today)
                txtCode.Text = .Ma
                txtDienGiai.Text = .DienGiai
                ' The "#" digits drop leading zeros. Under en-US, 1234.5 becomes "1,234.50", 0.5
                ' becomes ".50", and zero is shown as "0".
                txtThanhTien.Text = IIf(.ThanhTien <> 0, .ThanhTien.ToString("###,###,###,###.00"), 0)
                txtThanhTien1.Text = IIf(.ThanhTien1 <> 0, .ThanhTien1.ToString("###,###,###,###.00"), 0)
            End With

            ' Date, code and description are shown but locked. PrepareControls re-enables the
            ' description only if it runs after this method.
            txtNgayThang.Enabled = False
            txtCode.Enabled = False
            txtDienGiai.Enabled = False

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.GetType.ToString, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                Handles txtDonGia.KeyPress, txtParentRoot.KeyPress, txtFlagParent.KeyPress, txtStatus.KeyPress, _
                txtSoLuong.KeyPress, txtThanhTien.KeyPress, txtCapDo.KeyPress
        ' Setting Handled stops any character that IsNumber rejects from being inserted.
        If Not BNHDataLibrary.IsNumber(e) Then
            e.Handled = True
        End If
    End Sub

    Friend Function SetStatusControls() As Boolean

        Try

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function PrepareControls() As Boolean
        Try
            ' Typing in the now-enabled description fires TextChanged, which can enable OK again.
            If mvarIsCorrection Then
                cmdCorrect.Enabled = True
                cmdCorrect.Visible = True
                cmdOk.Enabled = False
                txtDienGiai.Enabled = True
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Asks for confirmation with Cancel as the default button. On OK the dialog closes with OK, as
    ''' cmdOk does in edit mode, but without validation or TakeObject.
    ''' </summary>
    Private Sub cmdCorrect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCorrect.Click
        Try
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Sorry! Object Is Read Only!", "Correction", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If MessageBox.Show("Do you wan to CORRECT FOLIO?", "Correction", _
                    MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel _
            Then
                Exit Sub
            End If
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
