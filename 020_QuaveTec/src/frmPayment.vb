' A payment dialog edits one BFOPayment: payment method, currency, card maker, amount, exchange
' rate and two integer fields. Card numbers are checked with a Luhn checksum. Callers set
' ColPaymentMethod, ColCCMadeBy and mObject, then call PrepareControls to fill the combos, and
' usually SetStatusControls and ShowObject, before showing the form. Combo selections write
' straight into mvarObjCurrent and switch dependent controls on or off. OK runs CheckValid and
' then TakeObject; with InputData set, the payment is added to Col and a fresh object replaces it
' for the next entry, otherwise the dialog just closes with OK.
Imports System.Globalization
Imports System.Threading
Imports BLData60
Imports BNH_SECURYTY05
Friend Class frmPayment
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Currency lookup list, built by default and replaceable through ColDonViTienTe;
    ''' PrepareControls loads it into cboDonViTienTe.
    ''' </summary>
    Private mvarColDonViTienTe As BLColIndex = New BLColIndex("DMUC_CHDonViTienTe")
    ''' <summary>
    ''' Culture name read from the registry when the form is constructed; the New(sUI) overload
    ''' overwrites it after this initializer has run.
    ''' </summary>
    Private sPreferredUICulture As String = IxdaLio.BNHDefineApps.ReadRegistryKeyLangauge
    Sub New()
        MyBase.New()

        ' The culture is set before InitializeComponent so localized form resources load in it. An
        ' unknown name throws and falls back to the invariant culture. The change applies to the
        ' whole current thread, including later CDbl/CInt parsing in TakeObject.
        Try
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sPreferredUICulture)
        Catch
            Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Takes the culture name from the caller instead of the registry; the argument is only read.
    ''' </summary>
    Sub New(ByRef sUI As String)
        MyBase.New()

        sPreferredUICulture = sUI

        Try
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sPreferredUICulture)
        Catch
            Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The payment being edited, exposed as mObject; combo handlers, ShowObject and TakeObject all
    ''' read or write it, so it must be set before the combos fire.
    ''' </summary>
    Dim mvarObjCurrent As BFOPayment
    ''' <summary>
    ''' Only matters in InputData mode: when True, cmdOk_Click saves each payment before adding it
    ''' to Col.
    ''' </summary>
    Dim mvarIsSaveInput As Boolean
    Private mvarColPaymentMethod As BLColIndex
    Private mvarColCCMadeBy As BLColIndex
    Private mvarUserLogin As BNH_SECURYTY05.BSNguoiDung
    ''' <summary>
    ''' Default currency: preselected in the currency combo, and when it is the chosen currency the
    ''' amount is shown without conversion.
    ''' </summary>
    Private mvarTienTeNgamDinh As BLIndex
    Public Property TienTeNgamDinh() As BLIndex
        Get
            Return mvarTienTeNgamDinh
        End Get
        Set(ByVal Value As BLIndex)
            mvarTienTeNgamDinh = Value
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
    Public Property ColDonViTienTe() As BLColIndex
        Get
            Return mvarColDonViTienTe
        End Get
        Set(ByVal Value As BLColIndex)
            mvarColDonViTienTe = Value
        End Set
    End Property
    Public Property ColCCMadeBy() As BLColIndex
        Get
            Return mvarColCCMadeBy
        End Get
        Set(ByVal Value As BLColIndex)
            mvarColCCMadeBy = Value
        End Set
    End Property

    Public Property ColPaymentMethod() As BLColIndex
        Get
            Return mvarColPaymentMethod
        End Get
        Set(ByVal Value As BLColIndex)
            mvarColPaymentMethod = Value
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
    Public Property mObject() As BFOPayment
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As BFOPayment)
            mvarObjCurrent = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns False after showing a message and focusing the offending control. An exception, such
    ''' as PaymentBy being Nothing, is reported and the function falls through to its default False.
    ''' Payment IDs other than cash, credit card and 0 pass the method check.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Try
            Select Case mvarObjCurrent.PaymentBy.ID
                Case mConts.mIDCash  ' Cash
                    If cboDonViTienTe.SelectedIndex < 0 Then
                        MessageBox.Show("Currency Unit is not correct!", "Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        cboDonViTienTe.Focus()
                        Return False
                    End If
                Case mConts.mIDCreditCard
                    If cboCCMadeBy.SelectedIndex < 0 Then
                        MessageBox.Show("Credit Card maker is not correct!", "Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        cboCCMadeBy.Focus()
                        Return False
                    End If
                Case 0
                    MessageBox.Show("Invali payment method!", "Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    cboPaymentBy.Focus()
                    Return False
            End Select
            ' The card number is checked whenever it is non-blank, whatever the payment method.
            If txtCCNumber.Text.Trim <> "" Then
                If Not CheckValidCard(txtCCNumber.Text.Trim) Then
                    MessageBox.Show("Invali Credit Card Number!", "Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtCCNumber.Focus()
                    txtCCNumber.SelectAll()
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#Region "Check Valid Credit Card"
    ''' <summary>
    ''' Luhn checksum. After spaces and dashes are stripped, every second digit counting leftward
    ''' from the one before the last is doubled. For example, 79927398713 has 11 digits, so parity
    ''' is 1 and indices 1,3,5,7,9 (9,2,3,8,1) are doubled, giving 9,4,6,7,2 = 28. The other digits
    ''' sum to 42, the total is 70 and the number is valid. Input that is empty after stripping sums
    ''' to 0 and returns True.
    ''' </summary>
    Function CheckValidCard(ByVal sCCNumber As String) As Boolean
        Dim mychar As Char
        Dim i, total, dig As Integer
        Try
            total = 0
            sCCNumber = sCCNumber.Replace(" ", "").Replace("-", "")
            Dim nLength As Integer = sCCNumber.Length
            ' Choosing the doubled positions by length parity anchors them to the rightmost digit,
            ' so numbers of any length are handled the same way.
            Dim nParity As Integer = nLength Mod 2
            For i = 0 To nLength - 1
                mychar = sCCNumber(i)

                ' Spaces and dashes between digit groups are removed above; any other non-digit
                ' makes the number invalid.
                If Not Char.IsDigit(mychar) Then Return False
                dig = CInt(Char.GetNumericValue(mychar))
                If i Mod 2 = nParity Then
                    dig = dig * 2
                End If
                ' Subtracting 9 from a doubled digit equals adding its two digits, e.g. 8*2=16
                ' becomes 7.
                If dig > 9 Then dig = dig - 9
                total = total + dig
            Next i
            If total Mod 10 = 0 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Target collection in InputData mode; it also supplies DBWork, DataIOMethod, TableName, Title
    ''' and the fallback user for each new payment.
    ''' </summary>
    Private mvarCol As BFOColPayment
    Public Property Col() As BFOColPayment
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BFOColPayment)
            mvarCol = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, the form takes several payments in a row instead of returning one edited object.
    ''' </summary>
    Private mvarInputData As Boolean
    Public Property InputData() As Boolean
        Get
            Return mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property


    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then Exit Sub
        If Not TakeObject() Then Exit Sub
        ' Copies the collection's data context onto the payment so Save and Add work with the same
        ' table and connection.
        If mvarInputData Then
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            'User Login
            If mvarUserLogin Is Nothing Then
                mvarObjCurrent.NguoiDung = mvarCol.NguoiDung
            Else
                mvarObjCurrent.NguoiDung = mvarUserLogin
            End If
            ' End User Login
            If mvarIsSaveInput Then
                mvarObjCurrent.Save()
            End If
            ' After Add, a new object replaces mvarObjCurrent, so later edits on the form never
            ' touch the payment already stored in Col.
            mvarCol.Add(mvarObjCurrent)


            mvarObjCurrent = New BFOPayment(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName


            ' Keeps the last chosen method for the next entry; ShowObject then refills the
            ' controls from the fresh object.
            mvarObjCurrent.PaymentBy = CType(cboPaymentBy.SelectedItem, BLIndex)
            ShowObject()
            ' OK is re-enabled by a combo selection or a non-blank edit in txtSoTien, txtFlagType
            ' or txtStatus; cmdNone, visible in this mode, closes the form with OK.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            ' Single-edit mode: the caller reads the filled object back through mObject.
            Me.DialogResult = DialogResult.OK
        End If

    End Sub

    ''' <summary>
    ''' Closes with OK without validating or taking the text-box values.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' OK starts disabled and stays so until the user changes something.
    ''' </summary>
    Private Sub frmPayment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' With cmdNone hidden, OK moves into Cancel's place and Cancel into None's place,
            ' closing the gap left by the hidden button.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If

    End Sub

    ''' <summary>
    ''' When CheckRight(49, False) is True, the exchange rate and currency are locked. Returns False
    ''' only when an exception is reported.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            'User Login
            If mvarUserLogin IsNot Nothing Then
                With mvarUserLogin
                    If .CheckRight(49, False) Then
                        txtExchangeRate.Enabled = False
                        cboDonViTienTe.Enabled = False
                    End If
                End With
            End If
            'End User Login
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the three combos; ColPaymentMethod and ColCCMadeBy have no default and must be set
    ''' first. A failure is reported and returns the default False.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try
            mvarColPaymentMethod.ShowToComboBox(Me.cboPaymentBy)
            mvarColCCMadeBy.ShowToComboBox(Me.cboCCMadeBy)
            mvarColDonViTienTe.ShowToComboBox(Me.cboDonViTienTe)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' One handler serves all three combos and branches on which one raised the event. Any branch
    ''' that completes ends by enabling OK.
    ''' </summary>
    Public Sub Combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPaymentBy.SelectedIndexChanged, cboCCMadeBy.SelectedIndexChanged, cboDonViTienTe.SelectedIndexChanged
        Try
            Select Case True
                Case sender Is cboPaymentBy
                    If cboPaymentBy.SelectedItem IsNot Nothing Then
                        mvarObjCurrent.PaymentBy = CType(cboPaymentBy.SelectedItem, BLIndex)
                    End If

                    ' IDs 4 and 7 upward are rejected: OK and the dependent combos are disabled
                    ' and the handler leaves before OK is re-enabled.
                    If mvarObjCurrent.PaymentBy.ID >= 7 Or mvarObjCurrent.PaymentBy.ID = 4 Then
                        MessageBox.Show("Invalid payment method!", "Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        cmdOk.Enabled = False
                        cboCCMadeBy.Enabled = False
                        cboDonViTienTe.Enabled = False
                        cboPaymentBy.Focus()
                        Exit Sub
                    End If

                    ' Cash uses a currency and no card maker, so the maker is cleared and replaced
                    ' with an empty lookup on the same DBWork. Credit card is the reverse.
                    Select Case mvarObjCurrent.PaymentBy.ID
                        Case mConts.mIDCash ' Cash
                            cboDonViTienTe.Enabled = True
                            cboCCMadeBy.Enabled = False
                            cboCCMadeBy.SelectedIndex = -1
                            mvarObjCurrent.CCMadeBy = New BLIndex("DMUC_CHCreditCardMadeBy")
                            mvarObjCurrent.CCMadeBy.DBWork = mvarObjCurrent.DBWork
                            If mvarTienTeNgamDinh IsNot Nothing And cboDonViTienTe.SelectedIndex = -1 Then
                                ' Setting SelectedIndex raises this handler again for
                                ' cboDonViTienTe, which updates the local-amount fields.
                                ' FindStringExact gives -1 when the default name is not listed,
                                ' leaving no selection.
                                cboDonViTienTe.SelectedIndex = cboDonViTienTe.FindStringExact(mvarTienTeNgamDinh.Ten.Trim)
                            End If
                            txtCCNumber.Enabled = False
                            txtLocalCurrency.Enabled = False

                        Case mConts.mIDCreditCard  ' Credit Card
                            cboDonViTienTe.Enabled = False
                            cboDonViTienTe.SelectedIndex = -1
                            mvarObjCurrent.DonViTienTe = New BLIndex("DMUC_CHDonViTienTe")
                            mvarObjCurrent.DonViTienTe.DBWork = mvarObjCurrent.DBWork

                            cboCCMadeBy.Enabled = True
                            txtCCNumber.Enabled = True
                            txtLocalCurrency.Enabled = False
                        ' Other methods always preselect the default currency, unlike cash, which
                        ' keeps an existing choice.
                        Case Else
                            cboDonViTienTe.Enabled = True
                            If mvarTienTeNgamDinh IsNot Nothing Then
                                cboDonViTienTe.SelectedIndex = cboDonViTienTe.FindStringExact(mvarTienTeNgamDinh.Ten.Trim)
                            End If
                            cboCCMadeBy.SelectedIndex = -1
                            mvarObjCurrent.CCMadeBy = New BLIndex("DMUC_CHCreditCardMadeBy")
                            mvarObjCurrent.CCMadeBy.DBWork = mvarObjCurrent.DBWork
                    End Select


                Case sender Is cboCCMadeBy
                    If cboCCMadeBy.SelectedItem IsNot Nothing Then
                        mvarObjCurrent.CCMadeBy = CType(cboCCMadeBy.SelectedItem, BLIndex)
                    End If

                Case sender Is cboDonViTienTe
                    If cboDonViTienTe.SelectedItem IsNot Nothing Then
                        mvarObjCurrent.DonViTienTe = CType(cboDonViTienTe.SelectedItem, BLIndex)
                    End If
                    ' The currency is compared by name: USD disables and zeroes the local fields,
                    ' while any other currency enables them and fills the converted amount.
                    If mvarObjCurrent.DonViTienTe.Ten.ToString <> "USD" Then
                        txtSoTienVND.Enabled = True
                        txtLocalCurrency.Enabled = True
                        txtCCNumber.Enabled = False
                        ' The rate converts between the default currency and the other currency.
                        ' With SoTien 100 and rate 23000, a foreign currency shows 2,300,000.00,
                        ' and the default currency shows the amount itself, 100.00.
                        If mvarTienTeNgamDinh IsNot Nothing AndAlso mvarTienTeNgamDinh.ID = mvarObjCurrent.DonViTienTe.ID Then
                            txtSoTienVND.Text = mvarObjCurrent.SoTien.ToString("###,###,###,###.00")
                        Else
                            ' ExchangeRate comes from the object, not txtExchangeRate, so edits to
                            ' the rate box count only after TakeObject or ShowObject has
                            ' synchronized them.
                            txtSoTienVND.Text = (mvarObjCurrent.SoTien * mvarObjCurrent.ExchangeRate).ToString("###,###,###,###.00")
                        End If

                    Else
                        txtLocalCurrency.Enabled = False
                        txtLocalCurrency.Text = "0"
                        txtCCNumber.Enabled = False
                        txtSoTienVND.Enabled = False
                        txtSoTienVND.Text = 0
                    End If
            End Select
            cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub


    ''' <summary>
    ''' Clears the input controls to blank or "0" without changing mvarObjCurrent.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            cboPaymentBy.Text = ""
            txtSoTien.Text = "0"
            txtFlagType.Text = "0"
            txtStatus.Text = "0"
            cboCCMadeBy.Text = ""
            cboDonViTienTe.Text = ""
            txtExchangeRate.Text = "0"

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Friend Function ShowObject() As Boolean
        Try
            With mvarObjCurrent
                ' Combos are matched by trimmed Ten text. Selecting the payment method raises
                ' Combo_SelectedIndexChanged, which rewrites related fields of the object and
                ' toggles the controls.
                cboPaymentBy.SelectedIndex = cboPaymentBy.FindStringExact(.PaymentBy.Ten.Trim)

                ' Zero shows as "0". Nonzero values show rounded to 2 places, or with the grouped
                ' ".00" format, e.g. 23000 gives "23,000.00".
                txtSoTien.Text = IIf(.SoTien <> 0, Math.Round(.SoTien, 2), 0)
                txtFlagType.Text = IIf(.FlagType <> 0, .FlagType.ToString("###,###,###,###.00"), 0)
                txtStatus.Text = IIf(.Status <> 0, .Status.ToString("###,###,###,###.00"), 0)
                txtExchangeRate.Text = IIf(.ExchangeRate <> 0, .ExchangeRate.ToString("###,###,###,###.00"), 0)
                cboDonViTienTe.SelectedIndex = cboDonViTienTe.FindStringExact(.DonViTienTe.Ten.Trim)
                cboCCMadeBy.SelectedIndex = cboCCMadeBy.FindStringExact(.CCMadeBy.Ten.Trim)

            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A blank box becomes 0; non-numeric text throws, is reported, and returns the default False
    ''' so cmdOk_Click stops before saving.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            With mvarObjCurrent
                .SoTien = If(txtSoTien.Text.Trim <> "", CDbl(txtSoTien.Text.Trim), 0)
                .FlagType = If(txtFlagType.Text.Trim <> "", CInt(txtFlagType.Text.Trim), 0)
                .Status = If(txtStatus.Text.Trim <> "", CInt(txtStatus.Text.Trim), 0)
                .ExchangeRate = If(txtExchangeRate.Text.Trim <> "", CDbl(txtExchangeRate.Text.Trim), 0)
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub txt_KeyChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSoTien.TextChanged, txtFlagType.TextChanged, txtStatus.TextChanged
        ' Late-bound access to Text; blank text does not enable OK.
        If sender.text.trim <> "" Then cmdOk.Enabled = True
    End Sub

    Private Sub txt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSoTien.KeyDown, txtStatus.KeyDown, txtFlagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves to the next control like Tab.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txt_Hilight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSoTien.GotFocus, txtFlagType.GotFocus, txtStatus.GotFocus
        ' Read-only boxes keep their colour; editable ones turn yellow while focused.
        If Not sender.ReadOnly Then
            sender.BackColor = System.Drawing.Color.Yellow
        End If
    End Sub

    Private Sub txt_UnHilight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSoTien.LostFocus, txtFlagType.LostFocus, txtStatus.LostFocus
        If Not sender.ReadOnly Then
            sender.BackColor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSoTien.KeyPress, txtFlagType.KeyPress, txtStatus.KeyPress, txtLocalCurrency.KeyPress, txtSoTienVND.KeyPress
        ' Keystrokes that IsNumber rejects are swallowed before they reach the box.
        If Not BNHDataLibrary.IsNumber(e) Then
            e.Handled = True
        End If
    End Sub       'Kiem tra du lieu nhap vao phai la kieu so

    Private Sub txtLocalCurrency_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLocalCurrency.TextChanged
        On Error Resume Next
        ' Converts the local amount back to the base amount, e.g. 2,300,000 with rate 23000 gives
        ' 100. On Error Resume Next skips a failed conversion, so the mirror line below still
        ' runs. Writing txtSoTien also raises txt_KeyChange, which enables OK.
        txtSoTien.Text = Math.Round(CDbl(sender.text) / mvarObjCurrent.ExchangeRate, 2)
        txtSoTienVND.Text = txtLocalCurrency.Text
    End Sub
End Class
