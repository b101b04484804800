' Edits one DATA_FOEventDeposite_Cls record in a Windows Forms dialog. ShowObject copies the
' record's fields into the text boxes. On OK, CheckValid checks the input, TakeObject copies the
' text back, and then the path depends on InputData. In input mode the record takes its settings
' from Col, is saved if IsSaveInput is set, is added to Col, and is replaced by a fresh blank
' record so several can be entered in turn. Otherwise the dialog simply closes with OK. Option
' Compare Text makes the string comparisons in this file case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports BLData60.BNHDataLibrary
Imports BNH_SECURYTY05

Friend Class DATA_FOEventDeposite_frm
    Inherits Form

    ''' <summary>
    ''' Collection used in input mode: it supplies DBWork, DataIOMethod, TableName, Title,
    ''' ReportFileName and ACCWork to each record and receives each accepted one.
    ''' </summary>
    Private mvarCol As DATA_FOEventDeposite_Coll
    ''' <summary>
    ''' When True, OK keeps the dialog open for the next entry; when False, OK only closes it with
    ''' DialogResult.OK.
    ''' </summary>
    Private mvarInputData As Boolean

    ''' <summary>
    ''' Record being edited, replaced by a new instance after each accepted entry in input mode.
    ''' CheckValid, ShowObject, TakeObject and the combo handler use it without a Nothing check, so
    ''' it must be set before the form is used.
    ''' </summary>
    Private mvarObjCurrent As DATA_FOEventDeposite_Cls
    ''' <summary>
    ''' Checked only in input mode, where it decides whether Save() runs before the record is added
    ''' to Col.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    Private mvarColNguoiDung As BSColNguoiDung

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Property ColNguoiDung() As BSColNguoiDung
        Get
            Return mvarColNguoiDung
        End Get
        Set(ByVal Value As BSColNguoiDung)
            mvarColNguoiDung = Value
        End Set
    End Property

    Private mvarUserLogin As BSNguoiDung
    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    Public Property UserLogin() As BSNguoiDung
        Get
            Return mvarUserLogin
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property
    Public Property mObject() As DATA_FOEventDeposite_Cls
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As DATA_FOEventDeposite_Cls)
            mvarObjCurrent = Value
        End Set
    End Property
    ''' <summary>
    ''' First rejects a read-only record, then only checks that non-blank date text converts with
    ''' CDate under the current culture. A blank date passes and becomes BNH_MIN_DATE in TakeObject.
    ''' On a bad date, focus moves to that box and the message is shown once at ErrorHandler.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim retStr As String

        Try
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Try
            If txtNgayThang.Text.Trim <> "" Then
                ' The parsed value is discarded; only whether CDate throws matters.
                Dim ngay As Date = CDate(txtNgayThang.Text.Trim)
            End If
        Catch ex As Exception
            retStr = "Invalid  NgayThang!"
            txtNgayThang.Focus()
            GoTo ErrorHandler
        End Try

        Return True

ErrorHandler:

        MessageBox.Show(retStr, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False

    End Function
    Public Property Col() As DATA_FOEventDeposite_Coll
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As DATA_FOEventDeposite_Coll)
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
    ''' Enables OK on any edit that leaves the box non-blank, but only when an editable record is
    ''' loaded. Clearing a box never disables OK again.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStore1.TextChanged, txtStore2.TextChanged, txtNgayThang.TextChanged, txtNguoiDat.TextChanged, txtCMT.TextChanged, txtSoTien.TextChanged, txtPaymentBy.TextChanged, txtGhiChu.TextChanged, txtGhiChu2.TextChanged, txtFlagType.TextChanged, txtStatus.TextChanged, txtTGTN.TextChanged, txtCapDo.TextChanged, txtTGTN2.TextChanged, txtParentGUID.TextChanged, txtGUID.TextChanged
        If Not mvarObjCurrent Is Nothing Then
            If Not mvarObjCurrent.IsReadOnly Then
                ' sender is typed Object, so .text.trim is resolved late-bound at run time.
                If sender.text.trim <> "" Then
                    cmdOk.Enabled = True
                End If
            End If
        End If
    End Sub
    Private Sub txt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtStore1.KeyDown, txtStore2.KeyDown, txtNgayThang.KeyDown, txtNguoiDat.KeyDown, txtCMT.KeyDown, txtSoTien.KeyDown, txtPaymentBy.KeyDown, txtGhiChu.KeyDown, txtGhiChu2.KeyDown, txtFlagType.KeyDown, txtStatus.KeyDown, txtTGTN.KeyDown, txtCapDo.KeyDown, txtTGTN2.KeyDown, txtParentGUID.KeyDown, txtGUID.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter behaves like Tab and moves focus to the next control in tab order.
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txt_Hilight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStore1.GotFocus, txtStore2.GotFocus, txtNgayThang.GotFocus, txtNguoiDat.GotFocus, txtCMT.GotFocus, txtSoTien.GotFocus, txtPaymentBy.GotFocus, txtGhiChu.GotFocus, txtGhiChu2.GotFocus, txtFlagType.GotFocus, txtStatus.GotFocus, txtTGTN.GotFocus, txtCapDo.GotFocus, txtTGTN2.GotFocus, txtParentGUID.GotFocus, txtGUID.GotFocus
        ' Read-only boxes keep their colour, while editable ones are yellow only while they have
        ' focus.
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub
    Private Sub txt_UnHilight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStore1.LostFocus, txtStore2.LostFocus, txtNgayThang.LostFocus, txtNguoiDat.LostFocus, txtCMT.LostFocus, txtSoTien.LostFocus, txtPaymentBy.LostFocus, txtGhiChu.LostFocus, txtGhiChu2.LostFocus, txtFlagType.LostFocus, txtStatus.LostFocus, txtTGTN.LostFocus, txtCapDo.LostFocus, txtTGTN2.LostFocus, txtParentGUID.LostFocus, txtGUID.LostFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Order matters: CheckValid must pass before TakeObject converts text with CDate, CDbl and
    ''' CInt, and TakeObject must succeed before the record is wired, saved or added.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then Return
        If Not TakeObject() Then Return
        If mvarInputData Then
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            ' ID 0 marks a record not yet stored, so NguoiDung2 is set only then, while NguoiDung
            ' is overwritten with the current user on every accept.
            If mvarObjCurrent.ID = 0 Then
                mvarObjCurrent.NguoiDung2 = mvarUserLogin
            End If
            mvarObjCurrent.NguoiDung = mvarUserLogin
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName

            If mvarIsSaveInput Then
                mvarObjCurrent.Save()
            End If
            ' The record is added to Col whether or not Save() ran.
            mvarCol.Add(mvarObjCurrent)

            ' The fresh record gets the collection's settings, including ACCWork, so the next
            ' entry starts blank. OK and Cancel are disabled, and a later edit re-enables only OK.
            mvarObjCurrent = New DATA_FOEventDeposite_Cls(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork

            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            Call ShowObject()
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
    ''' <summary>
    ''' Closes with OK without taking the form's values, which ends the entry loop in input mode.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' OK stays disabled until an edit. Outside input mode, cmdNone is hidden, and OK and Cancel
    ''' shift into the former places of Cancel and cmdNone.
    ''' </summary>
    Private Sub DATA_FOEventDeposite_frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
    ''' Only disables buttons for a read-only record and never re-enables them. The catch path ends
    ''' without Return, so the function yields False.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean

        Try
            If (mvarObjCurrent.IsReadOnly) Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' For the numeric boxes, swallows any key press that IsNumber rejects.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStore1.KeyPress, txtStore2.KeyPress, txtSoTien.KeyPress, txtFlagType.KeyPress, txtStatus.KeyPress, txtCapDo.KeyPress
        If Not IsNumber(e) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' For a new record (ID 0), stamps both user fields with the login user and disables printing.
    ''' An unset date (BNH_MIN_DATE) is shown as today, and a zero amount or flag type is shown as
    ''' 0.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Try
            With mvarObjCurrent
                If .ID = 0 Then
                    .NguoiDung = mvarUserLogin
                    .NguoiDung2 = mvarUserLogin
                End If
                txtNgayThang.Text = IIf(.NgayThang <> BNH_MIN_DATE, .NgayThang, Date.Now.Date)
                txtNguoiDat.Text = .NguoiDat
                txtCMT.Text = .CMT
                ' IIf evaluates both branches and returns Object, which is converted to text: 0
                ' appears as "0", and other values use FORMAT_NUMBER.
                txtSoTien.Text = IIf(.SoTien <> 0, .SoTien.ToString(FORMAT_NUMBER), 0)
                txtPaymentBy.Text = .PaymentBy
                txtGhiChu.Text = .GhiChu
                txtGhiChu2.Text = .GhiChu2
                txtFlagType.Text = IIf(.FlagType <> 0, .FlagType.ToString(FORMAT_NUMBER), 0)
                If .ID = 0 Then cmdPrint.Enabled = False
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Deposite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reverses ShowObject: trimmed text goes back into the record, and a blank date, amount or
    ''' flag type becomes BNH_MIN_DATE, 0 or 0. A conversion error from CDate, CDbl or CInt reaches
    ''' the catch, which ends without Return, so the function yields False and cmdOk_Click stops.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            With mvarObjCurrent
                If txtNgayThang.Text.Trim <> "" Then
                    .NgayThang = CDate(txtNgayThang.Text.Trim)
                Else
                    .NgayThang = BNH_MIN_DATE
                End If
                .NguoiDat = txtNguoiDat.Text.Trim
                .CMT = txtCMT.Text.Trim
                .SoTien = If(txtSoTien.Text.Trim <> "", CDbl(txtSoTien.Text.Trim), 0)
                .PaymentBy = txtPaymentBy.Text.Trim
                .GhiChu = txtGhiChu.Text.Trim
                .GhiChu2 = txtGhiChu2.Text.Trim

                .FlagType = If(txtFlagType.Text.Trim <> "", CInt(txtFlagType.Text.Trim), 0)

                ' Both timestamps take the time of taking, for new and existing records alike.
                .TGTN = Date.Now
                .TGTN2 = Date.Now

            End With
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
    ''' Blanks every box, with the numeric ones set to "0", and leaves mvarObjCurrent untouched.
    ''' </summary>
    Protected Friend Function ResetControls() As Boolean
        Try
            txtGUID.Text = ""
            txtParentGUID.Text = ""
            txtNgayThang.Text = ""
            txtNguoiDat.Text = ""
            txtCMT.Text = ""
            txtSoTien.Text = "0"
            txtPaymentBy.Text = ""
            txtGhiChu.Text = ""
            txtGhiChu2.Text = ""
            txtFlagType.Text = "0"
            txtStatus.Text = "0"
            txtStore1.Text = "0"
            txtStore2.Text = "0"
            cboNguoiDung.Text = ""
            txtTGTN.Text = ""
            txtCapDo.Text = "0"
            cboNguoiDung2.Text = ""
            txtTGTN2.Text = ""

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unlike the text boxes, a combo choice is written into the current record at once rather than
    ''' in TakeObject. The record is shared by reference through mObject, so the choice remains even
    ''' if the dialog is cancelled.
    ''' </summary>
    Public Sub Combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNguoiDung.SelectedIndexChanged, cboNguoiDung2.SelectedIndexChanged
        Try
            Select Case True
                ' Select Case True with Is picks the branch by the reference identity of the
                ' sender.
                Case sender Is (cboNguoiDung)
                    mvarObjCurrent.NguoiDung = CType(cboNguoiDung.SelectedItem, BSNguoiDung)
                Case sender Is (cboNguoiDung2)
                    mvarObjCurrent.NguoiDung2 = CType(cboNguoiDung2.SelectedItem, BSNguoiDung)
            End Select
            If mvarObjCurrent.IsReadOnly = False Then
                cmdOk.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If MessageBox.Show("Bạn muốn in phiếu thu đặt cọc?", "Event", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.OK Then
            MessageBox.Show("Không tìm thấy mẫu phiếu thu đặt cọc!", "Event", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Class
