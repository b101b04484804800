' A WinForms dialog for entering or editing laundry line items: the user picks a garment from a
' combo box, either by choosing it or by typing a code prefix, then chooses laundry, dry cleaning
' or pressing, and the matching price fills the unit price field. Quantity times unit price gives
' the line total. The form works on the object held in mObject. With InputData set, each OK press
' adds that object to Col, optionally saves it first, and starts a fresh object so entry can go
' on. Without InputData, OK just closes the dialog.
Imports IxdaLio.BNHDefineApps
Friend Class frmChiTietGiaoDichQAGL

    Private mvarCol As BFOColChiTietGiaoDichQAGL
    ''' <summary>
    ''' Chooses between repeated entry into Col (True) and single-object editing that closes on OK
    ''' (False); read at load and on every OK press.
    ''' </summary>
    Private mvarInputData As Boolean
    Private mvarColHangHoa As BHSKPColQuanAoGiatLa
    Private mvarUserLogin As BNH_SECURYTY05.BSNguoiDung
    Private mvarIsChangePrice As Boolean
    Private sPreferredUICulture As String
#Region " Windows Form Designer generated code "

    Public Property IsChangePrice() As Boolean
        Get
            Return mvarIsChangePrice
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangePrice = Value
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

    Public Property ColHangHoa() As BHSKPColQuanAoGiatLa
        Get
            Return mvarColHangHoa
        End Get
        Set(ByVal Value As BHSKPColQuanAoGiatLa)
            mvarColHangHoa = Value
        End Set
    End Property
    Public Sub New()
        MyBase.New()
        ' The UI culture is set before InitializeComponent so that localized resources load in
        ' that culture; if the name can't be turned into a culture, the invariant culture is used.
        sPreferredUICulture = ReadRegistryKeyLangauge()
        Try
            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sPreferredUICulture)
        Catch
            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call

    End Sub
    Public Sub New(ByRef sUI As String)
        MyBase.New()
        sPreferredUICulture = sUI
        Try
            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sPreferredUICulture)
        Catch
            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region
    Private mvarObjCurrent As BFOChiTietGiaoDichQAGL
    Private mvarIsSaveInput As Boolean
    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    Public Property mObject() As BFOChiTietGiaoDichQAGL
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As BFOChiTietGiaoDichQAGL)
            mvarObjCurrent = Value
        End Set
    End Property

    Private Function CheckValid() As Boolean
        Return True
    End Function
    Public Property Col() As BFOColChiTietGiaoDichQAGL
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BFOColChiTietGiaoDichQAGL)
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

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If CheckValid() = False Then Exit Sub
        ' TakeObject runs first, before the collection's settings are copied on and before any
        ' save.
        mvarObjCurrent.TakeObject()
        If mvarInputData Then
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            mvarObjCurrent.IsChangePrice = mvarIsChangePrice
            ' The save happens only when IsSaveInput is set; either way the object is then added
            ' to Col.
            If mvarIsSaveInput Then mvarObjCurrent.Save()

            mvarCol.Add(mvarObjCurrent)
            ' The next entry gets a new object with Col's settings and bound to this form, and it
            ' keeps the garment still selected in the combo box. OK and Cancel are then disabled
            ' until a service option is chosen again.
            mvarObjCurrent = New BFOChiTietGiaoDichQAGL(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.SetControlToObject(Me)
            mvarObjCurrent.HangHoa = CType(cboHangHoa.SelectedItem, BHSKPQuanAoGiatLa)
            mvarObjCurrent.ShowObject()
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
            txtMa.Select()
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmChiTietGiaoDichVatTu1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdOk.NotifyDefault(True)
        ' OK stays disabled until one of the service options raises CheckedChanged.
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' In single-edit mode the None button is hidden, so OK moves into Cancel's place and
            ' Cancel into None's, which closes the gap.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub

    ''' <summary>
    ''' The unit price and total fields can be edited only when IsChangePrice is True; otherwise
    ''' both come only from the selected garment's prices.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            If mvarIsChangePrice = True Then
                txtDonGia.Enabled = True
                txtThanhTien.Enabled = True
            Else
                txtDonGia.Enabled = False
                txtThanhTien.Enabled = False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Fills the garment combo box from ColHangHoa, so ColHangHoa must be set first; errors are
    ''' shown with mObject.Title as caption, which needs mObject set.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try
            mvarColHangHoa.ShowToComboBox(cboHangHoa)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Sub Combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHangHoa.SelectedIndexChanged
        Try
            Select Case True
                Case sender Is cboHangHoa
                    ' Also reached when txtMa_TextChanged sets SelectedItem, so a code typed there
                    ' updates the current object and its price.
                    mvarObjCurrent.HangHoa = cboHangHoa.SelectedItem
                    If mvarObjCurrent.HangHoa IsNot Nothing Then
                        optLaundry.Enabled = True
                        optPressing.Enabled = True
                        optDry.Enabled = True
                        ' The unit price comes from whichever service option is checked, so
                        ' changing the garment refreshes the price without choosing the service
                        ' again.
                        If optLaundry.Checked Then txtDonGia.Text = mvarObjCurrent.HangHoa.LaundryUSD
                        If optDry.Checked Then txtDonGia.Text = mvarObjCurrent.HangHoa.DryCleaningUSD
                        If optPressing.Checked Then txtDonGia.Text = mvarObjCurrent.HangHoa.PressingOnlyUSD
                    Else
                        optLaundry.Enabled = False
                        optPressing.Enabled = False
                        optDry.Enabled = False
                        ' With no garment selected, the service options and OK are disabled.
                        cmdOk.Enabled = False
                    End If
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub txtSoLuong_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDonGia.TextChanged, txtSoLuong.TextChanged
        ' If either field doesn't convert to a number, the assignment is skipped and the total
        ' keeps its last value.
        On Error Resume Next
        ' Runs when either quantity or unit price changes, including when a service option fills
        ' in the price; for example 3 × 2.5 gives 7.5.
        txtThanhTien.Text = CDbl(txtSoLuong.Text) * CDbl(txtDonGia.Text)
    End Sub

    Private Sub txtMa_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMa.TextChanged
        Dim REc As BHSKPQuanAoGiatLa
        Try
            For Each REc In mvarColHangHoa
                ' Matches a case-insensitive code prefix with Like, so "ab" selects a garment
                ' coded "ABC12". The first match in collection order wins, and empty text matches
                ' the first item. Characters that Like treats as pattern symbols (?, #, [) in the
                ' typed text act as wildcards.
                If REc.Ma.ToUpper Like sender.Text.ToUpper & "*" Then
                    cboHangHoa.Text = REc.Ten
                    cboHangHoa.SelectedItem = REc
                    Exit For
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Handles all three service options and picks the price by sender, without looking at Checked,
    ''' so an option being unchecked also writes its price. If HangHoa is Nothing, the property
    ''' access throws and the error is shown in the message box.
    ''' </summary>
    Private Sub optLaundry_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDry.CheckedChanged, optLaundry.CheckedChanged, optPressing.CheckedChanged
        Try
            Select Case True
                Case sender Is optLaundry
                    txtDonGia.Text = mvarObjCurrent.HangHoa.LaundryUSD
                Case sender Is optDry
                    txtDonGia.Text = mvarObjCurrent.HangHoa.DryCleaningUSD
                Case sender Is optPressing
                    txtDonGia.Text = mvarObjCurrent.HangHoa.PressingOnlyUSD
            End Select
            ' A service option must have fired before OK becomes available; this is the only place
            ' in the form that enables OK.
            cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
