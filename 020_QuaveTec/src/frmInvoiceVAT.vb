' Provides a Windows Forms dialog for entering or editing one BFOInvoiceVAT record that belongs to
' a BFOColInvoiceVAT collection. Before showing the form, the caller sets Col, mObject, InputData
' and IsSaveInput, and optionally UserLogin; the constructors only choose the UI culture and build
' the controls. Text-box events enable OK after an edit, turn Enter into Tab, highlight the
' focused box and filter keys on numeric fields. On OK, CheckValid runs first and TakeObject
' second. After that the dialog either closes with OK, or, in input mode, stores the record in the
' collection and starts a fresh object so entry can continue.
Imports BLData60.ZENLETECDataLibrary
Imports IxdaLio.ZENLETECDefineApps
Imports ZENLETEC_SECURYTY05

Friend Class frmInvoiceVAT
    Inherits System.Windows.Forms.Form
    Public Sub New()
        MyBase.New()
        ' The culture name comes from ReadRegistryKeyLangauge. If CultureInfo rejects it, the
        ' catch falls back to the invariant culture, so the form still opens. The culture is set
        ' before InitializeComponent so that anything read there uses it.
        sPreferredUICulture = ReadRegistryKeyLangauge()
        Try
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sPreferredUICulture)
        Catch
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' The caller supplies the culture name directly instead of it being read from the registry;
    ''' the ByRef argument is only read, never written back.
    ''' </summary>
    Public Sub New(ByRef sUI As String)
        MyBase.New()
        sPreferredUICulture = sUI
        Try
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sPreferredUICulture)
        Catch
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
    End Sub
    'Members variable
#Region " Member Variables "
    ''' <summary>
    ''' Collection that receives new records in input mode; it also supplies DBWork, DataIOMethod,
    ''' TableName, Title and the fallback user for each object.
    ''' </summary>
    Dim mvarCol As BFOColInvoiceVAT
    ''' <summary>
    ''' True selects repeated-entry mode, where OK adds the record to mvarCol and starts a new one.
    ''' False selects edit mode, where OK just closes the dialog.
    ''' </summary>
    Dim mvarInputData As Boolean
    ''' <summary>
    ''' The record the controls are copied into; in input mode it is replaced by a new instance
    ''' after each successful OK.
    ''' </summary>
    Dim mvarObjCurrent As BFOInvoiceVAT
    ''' <summary>
    ''' Used only in input mode: when True, Save is called on the record before it is added to the
    ''' collection.
    ''' </summary>
    Dim mvarIsSaveInput As Boolean
    Dim mvarColNguoiDung As BSColNguoiDung
    Dim sPreferredUICulture As String
    ''' <summary>
    ''' When set, this user is stamped on new records instead of mvarCol.NguoiDung.
    ''' </summary>
    Dim mvarUserLogin As BSNguoiDung
#End Region
#Region " Properties "
    Public Property ColNguoiDung() As BSColNguoiDung
        Get
            Return mvarColNguoiDung
        End Get
        Set(ByVal Value As BSColNguoiDung)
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
    Public Property UserLogin() As BSNguoiDung
        Get
            Return mvarUserLogin
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property
    Public Property mObject() As BFOInvoiceVAT
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As BFOInvoiceVAT)
            mvarObjCurrent = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns False when the current record is read-only or when reading its state throws; either
    ''' way the message is shown here. It then checks only the two date boxes.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim sError As String
        Try
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch excpt As Exception
            MessageBox.Show(excpt.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Try
            ' An empty box passes. A non-empty one must convert with CDate under the current
            ' culture; the parsed value is thrown away, because only whether the conversion
            ' succeeds matters.
            If txtNgayThang.Text.Trim <> "" Then
                Dim dtNgayThang As Date = CDate(txtNgayThang.Text.Trim)
            End If
        Catch excpt As Exception
            sError = "NgayThang sai"
            GoTo CatchError
        End Try
        ' txtTGTN is only tested for convertibility here; TakeObject ignores its text and stores
        ' Now in TGTN.
        Try
            If txtTGTN.Text.Trim <> "" Then
                Dim dtTGTN As Date = CDate(txtTGTN.Text.Trim)
            End If
        Catch excpt As Exception
            sError = "TGTN sai"
            GoTo CatchError
        End Try
        Return True
' Both date failures jump here, so each shows its own text under the collection's title and
' returns False.
CatchError:
        MessageBox.Show(sError, Col.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function
#End Region
    'Return  :Property information       
    'Argument:None
    'Note    :Data property
    Public Property Col() As BFOColInvoiceVAT
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BFOColInvoiceVAT)
            mvarCol = Value
        End Set
    End Property
    'Return  :Property information       
    'Argument:None
    'Note    :Data property
    Public Property InputData() As Boolean
        Get
            Return mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property
    'On InitControls contents changed.
    'Action  :Enable OK button
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParentRoot.TextChanged, _
                                                                        txtNgayThang.TextChanged, _
                                                                        txtSo.TextChanged, _
                                                                        txtSoTien.TextChanged, _
                                                                        txtPTThanhToan.TextChanged, _
                                                                        txtDVTienTe.TextChanged, _
                                                                        txtCapDo.TextChanged, _
                                                                        txtTGTN.TextChanged, _
                                                                        txtStatus.TextChanged, _
                                                                        txtFlagType.TextChanged, _
                                                                        txtGroupMe.TextChanged, _
                                                                        txtFolio.TextChanged, _
                                                                        txtGuestName.TextChanged, _
                                                                        txtCompany.TextChanged, _
                                                                        txtAddress.TextChanged, _
                                                                        txtVATCode.TextChanged, _
                                                                        txtInHouse.TextChanged
        ' OK is enabled only for an editable record and only when the changed box is non-empty.
        ' Clearing a box never disables OK again.
        If mvarObjCurrent Is Nothing Then Exit Sub
        If mvarObjCurrent.IsReadOnly Then Exit Sub
        If sender.text.trim <> "" Then
            cmdOk.Enabled = True
        End If
    End Sub
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtParentRoot.KeyDown, _
                                                                        txtNgayThang.KeyDown, _
                                                                        txtSo.KeyDown, _
                                                                        txtSoTien.KeyDown, _
                                                                        txtPTThanhToan.KeyDown, _
                                                                        txtDVTienTe.KeyDown, _
                                                                        txtCapDo.KeyDown, _
                                                                        txtTGTN.KeyDown, _
                                                                        txtStatus.KeyDown, _
                                                                        txtFlagType.KeyDown, _
                                                                        txtGroupMe.KeyDown, _
                                                                        txtFolio.KeyDown, _
                                                                        txtGuestName.KeyDown, _
                                                                        txtCompany.KeyDown, _
                                                                        txtAddress.KeyDown, _
                                                                        txtVATCode.KeyDown, _
                                                                        txtInHouse.KeyDown
        ' Enter acts like Tab, moving focus to the next control in tab order.
        If e.keyCode = System.Windows.Forms.Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    'Hilight text controls
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParentRoot.GotFocus, _
                                                                    txtNgayThang.GotFocus, _
                                                                    txtSo.GotFocus, _
                                                                    txtSoTien.GotFocus, _
                                                                    txtPTThanhToan.GotFocus, _
                                                                    txtDVTienTe.GotFocus, _
                                                                    txtCapDo.GotFocus, _
                                                                    txtTGTN.GotFocus, _
                                                                    txtStatus.GotFocus, _
                                                                    txtFlagType.GotFocus, _
                                                                    txtGroupMe.GotFocus, _
                                                                    txtFolio.GotFocus, _
                                                                    txtGuestName.GotFocus, _
                                                                    txtCompany.GotFocus, _
                                                                    txtAddress.GotFocus, _
                                                                    txtVATCode.GotFocus, _
                                                                    txtInHouse.GotFocus
        ' sender is late-bound, so this depends on every wired control having ReadOnly and
        ' BackColor; read-only boxes keep their colour.
        If Not sender.ReadOnly Then sender.BackColor = System.Drawing.Color.Yellow
    End Sub
    'UnHilight text controls
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParentRoot.LostFocus, _
                                                                    txtNgayThang.LostFocus, _
                                                                    txtSo.LostFocus, _
                                                                    txtSoTien.LostFocus, _
                                                                    txtPTThanhToan.LostFocus, _
                                                                    txtDVTienTe.LostFocus, _
                                                                    txtCapDo.LostFocus, _
                                                                    txtTGTN.LostFocus, _
                                                                    txtStatus.LostFocus, _
                                                                    txtFlagType.LostFocus, _
                                                                    txtGroupMe.LostFocus, _
                                                                    txtFolio.LostFocus, _
                                                                    txtGuestName.LostFocus, _
                                                                    txtCompany.LostFocus, _
                                                                    txtAddress.LostFocus, _
                                                                    txtVATCode.LostFocus, _
                                                                    txtInHouse.LostFocus
        ' Restores plain white rather than whatever colour the box had before it gained focus.
        If Not sender.ReadOnly Then sender.BackColor = System.Drawing.Color.White
    End Sub
    'User Clicks OK, apply changes
    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        ' Order matters: validation runs before any control value is copied. A failure in either
        ' step leaves the form open with the record partly or not at all updated.
        If Not CheckValid() Then Exit Sub
        If Not TakeObject() Then Exit Sub
        If mvarInputData Then
            ' Carries the collection's data-access settings and title onto the record before it is
            ' saved or added.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            ' The explicit login wins; the collection's user is the fallback.
            If mvarUserLogin Is Nothing Then
                mvarObjCurrent.NguoiDung = mvarCol.NguoiDung
            Else
                mvarObjCurrent.NguoiDung = mvarUserLogin
            End If
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            If mvarIsSaveInput Then mvarObjCurrent.Save()

            ' The record is added whether or not Save ran, so with IsSaveInput False it exists
            ' only in memory.
            mvarCol.Add(mvarObjCurrent, "")

            ' Builds a fresh record with the same table and settings, then passes this form to
            ' ShowObject so the next entry starts from that object.
            mvarObjCurrent = New BFOInvoiceVAT(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.ShowObject(Me)
            ' Both buttons stay disabled until a later edit re-enables OK through txt_KeyChange or
            ' the combo handler.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            ' Edit mode: the caller reads the changes from mObject after the dialog returns OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    'User clicks NULL
    Private Sub cmdNone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNone.Click

        ' Returns OK without calling CheckValid or TakeObject, so the record keeps its previous
        ' values.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
    'User Clicks cancel, restore prior values and Exit
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    'On Form Initialize
    'Action  :Setup default action
    Private Sub frmInvoiceVAT_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' OK is the default button but starts disabled until the user edits something.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' In edit mode the hidden None button's slot is reused: OK moves to Cancel's spot,
            ' then Cancel moves to None's. OK has to read Cancel's location before Cancel is
            ' moved.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    'return status of form options according to Object Status
    'Argument:None
    'Return  :True/False complete
    'Note    :Used after setting a new current object
    ' and when loading form
    Friend Function SetStatusControls() As Boolean
        ' A read-only record disables OK and None. For an editable record the buttons are left
        ' exactly as they are.
        Try
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            Else
            End If
            Return True
        Catch excpt As Exception
            MessageBox.Show(excpt.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtParentRoot.KeyPress, txtSoTien.KeyPress, txtPTThanhToan.KeyPress, txtDVTienTe.KeyPress, _
        txtCapDo.KeyPress, txtStatus.KeyPress, txtFlagType.KeyPress, txtGroupMe.KeyPress, txtFolio.KeyPress, txtInHouse.KeyPress
        ' Applies only to the integer and amount boxes; any key IsNumber rejects is swallowed.
        ' Date, number-text and name fields accept any key.
        If IsNumber(e) = False Then e.Handled = True
    End Sub
    'Convert object to controls
    'Arguments:None
    'Return   :True/False
    'Note  :This function may be called by the container
    '       during an Update Event
    Friend Function TakeObject() As Boolean
        ' Each numeric box maps an empty value to 0 and converts anything else with CInt or CDbl.
        ' Any failed conversion lands in the catch, which shows the message and returns False as
        ' the function default. CInt rounds half to even, so "2.5" in txtCapDo becomes 2 and "3.5"
        ' becomes 4. NguoiDung is not taken here; it comes from the combo or from the OK handler.
        Try
            'Take object properties
            mvarObjCurrent.ParentRoot = If(txtParentRoot.Text.Trim <> "", CInt(txtParentRoot.Text.Trim), 0)
            If txtNgayThang.Text.Trim <> "" Then
                mvarObjCurrent.NgayThang = CDate(txtNgayThang.Text.Trim)
            Else
                ' An empty date box stores the fixed placeholder date from the literal rather than
                ' leaving the previous value.
                mvarObjCurrent.NgayThang = #1/1/1900#
            End If
            mvarObjCurrent.So = txtSo.Text.Trim
            mvarObjCurrent.SoTien = If(txtSoTien.Text.Trim <> "", CDbl(txtSoTien.Text.Trim), 0)
            mvarObjCurrent.PTThanhToan = If(txtPTThanhToan.Text.Trim <> "", CInt(txtPTThanhToan.Text.Trim), 0)
            mvarObjCurrent.DVTienTe = If(txtDVTienTe.Text.Trim <> "", CInt(txtDVTienTe.Text.Trim), 0)
            'NguoiDung: ComBox :mvarObjCurrent.NguoiDung
            mvarObjCurrent.CapDo = If(txtCapDo.Text.Trim <> "", CInt(txtCapDo.Text.Trim), 0)
            'TGTN: User/App :mvarObjCurrent.TGTN
            mvarObjCurrent.TGTN = Now
            ' CType from Integer to an enum does not check that the value is defined, so any typed
            ' number is stored as is.
            mvarObjCurrent.Status = CType(If(txtStatus.Text.Trim <> "", CInt(txtStatus.Text.Trim), 0), BFOInvoiceVAT.TypeStatusInvoice)
            mvarObjCurrent.FlagType = CType(If(txtFlagType.Text.Trim <> "", CInt(txtFlagType.Text.Trim), 0), TypeOutetCode)
            ' The checkbox value is stored directly, with no text conversion.
            mvarObjCurrent.IsContinue = chkIsContinue.Checked
            mvarObjCurrent.GroupMe = If(txtGroupMe.Text.Trim <> "", CInt(txtGroupMe.Text.Trim), 0)
            mvarObjCurrent.Folio = If(txtFolio.Text.Trim <> "", CInt(txtFolio.Text.Trim), 0)
            mvarObjCurrent.GuestName = txtGuestName.Text.Trim
            mvarObjCurrent.Company = txtCompany.Text.Trim
            mvarObjCurrent.Address = txtAddress.Text.Trim
            mvarObjCurrent.VATCode = txtVATCode.Text.Trim
            mvarObjCurrent.InHouse = If(txtInHouse.Text.Trim <> "", CInt(txtInHouse.Text.Trim), 0)
            Return True
        Catch excpt As Exception
            MessageBox.Show(excpt.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    'Use object data to set visual control values
    'No Argument
    'Return  :True/False, true if completed
    Public Function PrepareControls() As Boolean
        ' Returns True without reading the record or changing any control.
        Try
            Return True
        Catch excpt As Exception
            MessageBox.Show(excpt.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    'Reset
    Protected Friend Function ResetControls() As Boolean
        ' Numeric boxes are reset to "0" and text, date and combo text to empty. Each assignment
        ' raises TextChanged, so with an editable record the "0" values re-enable OK through
        ' txt_KeyChange.
        Try
            txtParentRoot.Text = "0"
            txtNgayThang.Text = ""
            txtSo.Text = ""
            txtSoTien.Text = "0"
            txtPTThanhToan.Text = "0"
            txtDVTienTe.Text = "0"
            cboNguoiDung.Text = ""
            txtCapDo.Text = "0"
            txtTGTN.Text = ""
            txtStatus.Text = "0"
            txtFlagType.Text = "0"
            chkIsContinue.Checked = False
            txtGroupMe.Text = "0"
            txtFolio.Text = "0"
            txtGuestName.Text = ""
            txtCompany.Text = ""
            txtAddress.Text = ""
            txtVATCode.Text = ""
            txtInHouse.Text = "0"
            Return True
        Catch excpt As Exception
            MessageBox.Show(excpt.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Selecting a user writes it straight into the current record, before OK is pressed. If the
    ''' selected item is not a BSNguoiDung, CType throws and the message is shown; a cleared
    ''' selection assigns Nothing.
    ''' </summary>
    Public Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNguoiDung.SelectedIndexChanged
        Try

            If sender Is cboNguoiDung Then
                mvarObjCurrent.NguoiDung = CType(cboNguoiDung.SelectedItem, BSNguoiDung)
            End If

            ' Any selection change counts as an edit and enables OK unless the record is
            ' read-only.
            If Not mvarObjCurrent.IsReadOnly Then cmdOk.Enabled = True

        Catch excpt As Exception
            MessageBox.Show(excpt.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
End Class
