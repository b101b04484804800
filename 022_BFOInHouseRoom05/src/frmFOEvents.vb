' Edits one front-office event record in a Windows form. ShowObject copies the event into the
' controls; the user edits fields, deposits and the set menu. cmdOk_Click then checks rights and
' validity, copies the controls back with TakeObject and saves. After that it creates or updates a
' linked restaurant transaction and a 'SET' sales item for the event. The caller must assign
' mObject, UserLogin, mObjUserLogIn, DBW, the combo collections and mTyGiaNgamDinh before calling
' CreateHeaderListview, PrepareControls, ShowObject and ShowCollectionPrepareData, because the
' handlers use them without checks. Set-menu links and edited deposits are written at once,
' separately from the event's Save. Option Compare Text makes every = and Like string comparison
' in the file case-insensitive.
Option Compare Text

Imports System.Data.SqlClient
Imports BNH_SECURYTY05
Imports BLData60
Imports BLKVatTu60
Imports NHTransferAccount
Imports SyviVex
Imports GiaoDichNhaHang
Friend Class frmFOEvents
    Inherits System.Windows.Forms.Form
    Private mvarCol As BFOColEvents
    Private mvarInputData As Boolean
    ''' <summary>
    ''' The event being edited, set through mObject. Nearly every handler and the Show/Take methods
    ''' use it without a Nothing check, so it has to be assigned before the form is used.
    ''' </summary>
    Private mvarObjCurrent As BFOEvents
    Private mvarIsSaveInput As Boolean
    Private mvarColNguoiDung As BSColNguoiDung
    ''' <summary>
    ''' Item group given to each 'SET' item that CreateHangHoaDichVu_Events creates.
    ''' </summary>
    Public mObjNhomHang As New DMUC_CHNhomHang_Cls
    ''' <summary>
    ''' Sales items listed in lvMenuAll and filtered by txtSearch; cmdCreateItem_Click hands the
    ''' same collection to frmTreeList.
    ''' </summary>
    Public mColHangBan As New BLColVatTu1
    Public mColLocation As New BLColMaTenParent
    Public mColResSource As New BLColMaTenParent
    ''' <summary>
    ''' Unlike the other lookup lists, mColEventType and mColEventMarket are not created here, so
    ''' the caller must set mColEventType before PrepareControls runs.
    ''' </summary>
    Public mColEventType As BLColMaTenParent
    Public mColEventMarket As BLColMaTenParent
    ''' <summary>
    ''' Connection shared by every SQL helper and business object in the form. Commands are executed
    ''' on it without opening it, so it is expected to be open already.
    ''' </summary>
    Public DBW As New SqlConnection
    ''' <summary>
    ''' User attached to deposits, restaurant transactions and norms, and checked for right 114 in
    ''' cmdCreateItem_Click. cmdOk_Click instead checks rights on UserLogin, so both need to be set.
    ''' </summary>
    Public mObjUserLogIn As New BSNguoiDung
    Public mColSystemOptional As New BLColHotelOptions
    ''' <summary>
    ''' Default exchange rate. CreateObjectGiaoDichNhaHang divides the VND deposit total by it for
    ''' TongSoThucThu and stores it as the rate of a new transaction.
    ''' </summary>
    Public mTyGiaNgamDinh As Double
    Public mColTaiKhoanTK As New BFOColTaiKhoanThongKe
    ''' <summary>
    ''' Material cache used when editing norms. GetAllVatTuMELREMEX fills it only while it is empty.
    ''' </summary>
    Public mColAllNguyenLieu As New MELREMEX_VIEW_DM_NVL_COLL
    Public mObjLocationSelected As New BLMaTenParent
    ''' <summary>
    ''' The event's 'SET' sales item. Its ID and GUID become the parent of every set-menu link that
    ''' cmdSetMenuAdd_Click creates.
    ''' </summary>
    Public mObjHangHoaEvent As New BLVatTu1
    ''' <summary>
    ''' Key passed to BSSymmCrypto by Encrypting and Decrypting. Report titles are encrypted with it
    ''' before being looked up in DATA_FOFile, so the stored titles must have been encrypted with
    ''' the same key.
    ''' </summary>
    Public Const KEY_CRYT As String = "CRYPT_KEY_PLACEHOLDER"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Userlogin"
    ''' <summary>
    ''' Set through UserLogin. ShowObject makes it both users of a new event, and cmdOk_Click checks
    ''' right 135 on it.
    ''' </summary>
    Private mvarUserLogin As BSNguoiDung
#End Region
#Region "Collection of NguoiDung"
    Public Property ColNguoiDung() As BSColNguoiDung
        Get
            ColNguoiDung = mvarColNguoiDung
        End Get
        Set(ByVal Value As BSColNguoiDung)
            mvarColNguoiDung = Value
        End Set
    End Property
#End Region
#Region "Property IsSaveInput"
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
#End Region
#Region "Property UserLogin"
    Public Property UserLogin() As BSNguoiDung
        Get
            UserLogin = mvarUserLogin
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property
#End Region
#Region "Object"
    Public Property mObject() As BFOEvents
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BFOEvents)
            mvarObjCurrent = Value
        End Set
    End Property
#End Region
#Region "CheckValid"
    ''' <summary>
    ''' Gate before TakeObject. It rejects a read-only event, then test-converts txtNgayThang with
    ''' the same implicit String-to-Date conversion that TakeObject uses, under the current culture.
    ''' An empty date passes here and is later stored as BNH_MIN_DATE.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim sMsg As String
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
                ' The assignment exists only to throw on text that cannot be read as a date; the
                ' converted value is discarded.
                Dim TestDate As Date = txtNgayThang.Text.Trim
            End If
        Catch ex As Exception
            sMsg = "Invalid NgayThang!"
            txtNgayThang.Focus()
            ' Jumps past Return True to the shared error message below.
            GoTo NotValid
        End Try
        Return True
NotValid:
        MessageBox.Show(sMsg, "Events", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function
#End Region
#Region " Events Of Object"
    Public Property Col() As BFOColEvents
        Get
            Col = mvarCol
        End Get

        Set(ByVal Value As BFOColEvents)
            mvarCol = Value
        End Set
    End Property

    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' Sizes columns as fractions of each list's width. Because width is an Integer, each division
    ''' is rounded. Example: an 800-pixel lvDeposite gives width 200 and columns of 100, 400 and
    ''' 100. Columns.Add appends, so calling this twice adds a second set of columns.
    ''' </summary>
    Friend Function CreateHeaderListview() As Boolean
        Try
            Dim width As Integer
            With lvDeposite
                width = .Width / 4
                .Columns.Add("Ngày", CInt(0.5 * width), HorizontalAlignment.Left)
                .Columns.Add("Tên khách", 2 * width, HorizontalAlignment.Left)
                .Columns.Add("Số tiền", CInt(1 * width / 2), HorizontalAlignment.Left)
            End With
            With lvMenuAll
                width = .Width / 6
                .Columns.Add("Mã", CInt(0.5 * width), HorizontalAlignment.Left)
                .Columns.Add("Tên hàng", 3 * width, HorizontalAlignment.Left)
                .Columns.Add("Đơn giá", width, HorizontalAlignment.Right)
            End With
            With lvMenuSelected
                width = .Width / 6
                .Columns.Add("Mã", CInt(0.5 * width - 10), HorizontalAlignment.Left)
                .Columns.Add("Tên hàng", 3 * width, HorizontalAlignment.Left)
                .Columns.Add("Đơn giá", width, HorizontalAlignment.Right)
            End With
            ' lvNorm is not measured itself; its columns reuse the width last computed for
            ' lvMenuSelected.
            With lvNorm
                .Columns.Add("Mã", CInt(0.5 * width), HorizontalAlignment.Left)
                .Columns.Add("Tên", 3 * width, HorizontalAlignment.Left)
                .Columns.Add("Đơn vị", width, HorizontalAlignment.Left)
                .Columns.Add("Số lượng", CInt(0.5 * width), HorizontalAlignment.Right)
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Create List Deposite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs for pax, price and title edits. It may enable OK but never disables it, and it
    ''' recomputes revenue only when pax or price changed.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPax.TextChanged, txtPrice.TextChanged, txtTitle.TextChanged
        If mvarObjCurrent Is Nothing Then Exit Sub
        If mvarObjCurrent.IsReadOnly Then Exit Sub
        ' sender is typed Object, so .text and .trim are late-bound calls. OK is enabled only when
        ' the edited box and the reference number are both non-empty.
        If sender.text.trim <> "" And txtNumberRef.Text.Trim <> "" Then
            cmdOk.Enabled = True
        End If
        ' From here on, any failing statement is skipped, so bad numeric text cannot raise an
        ' error out of the handler.
        On Error Resume Next
        If sender Is txtPax Or sender Is txtPrice Then
            ' CDbl reads grouped text such as "1,500" under the current culture, as TakeObject
            ' does. The results are rounded into Integer.
            Dim nPax As Integer = CDbl(txtPax.Text.Trim)
            Dim nPrice As Integer = CDbl(txtPrice.Text.Trim)
            Dim nRevenue As Double = Val(txtRevenue.Text.Trim)
            ' Example: 50 pax × 300,000 = 15,000,000. The product is taken in Double, so it does
            ' not overflow above 2,147,483,647.
            nRevenue = CDbl(nPax) * nPrice
            ' A pattern made only of # renders zero as an empty string, hence the IIf. When a CDbl
            ' fails under Resume Next, that Integer stays 0: pax "abc" with price 300,000 shows
            ' revenue 0.
            txtRevenue.Text = IIf(nRevenue <> 0, nRevenue.ToString("###,###,###,###"), 0)
        End If
    End Sub

    ''' <summary>
    ''' Enter behaves like Tab in these three boxes and moves focus to the next control.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCapDo.KeyDown, txtTGTN.KeyDown, txtTGTN2.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Yellow marks the focused editable box; read-only boxes keep their colour.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCapDo.GotFocus, txtTGTN.GotFocus, txtTGTN2.GotFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' Restores white when focus leaves; this is the counterpart of txt_Hilight.
    ''' </summary>
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCapDo.LostFocus, txtTGTN.LostFocus, txtTGTN2.LostFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' The order matters: rights, status 0, CheckValid, then TakeObject copies the controls into
    ''' the event before Save. The restaurant transaction and the item are built only after a
    ''' successful save, because CreateObjectGiaoDichNhaHang needs the event's GUID.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not mvarUserLogin.CheckRight(135, True) Then Exit Sub
        ' Only status 0 may be saved; any other value stops here with a message.
        If mvarObjCurrent.Status <> 0 Then
            MessageBox.Show("Object is not Activated!", "Events", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If Not CheckValid() Then Exit Sub
        If Not TakeObject() Then Exit Sub
        If mvarObjCurrent.Save Then
            CreateObjectGiaoDichNhaHang()
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmFOEvents_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' NotifyDefault(True) draws OK as the form's default button.
        cmdOk.NotifyDefault(True)
    End Sub

    ''' <summary>
    ''' Only ever disables OK for a read-only event; it never re-enables it.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Keys that BNHDataLibrary.IsNumber rejects are swallowed, so only numeric keystrokes reach
    ''' txtCapDo.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCapDo.KeyPress
        If Not BNHDataLibrary.IsNumber(e) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Fills lvDeposite and lvMenuSelected from the event's deposit and set-menu collections.
    ''' </summary>
    Friend Function ShowCollectionPrepareData() As Boolean

        With mvarObjCurrent
            DATA_FOEventDeposite_Ctrl.ShowToListView(.DepositeCol, lvDeposite, True)
            DATA_FOSetMenu_Ctrl.ShowToListView(.SetMenuCol, lvMenuSelected, False)
        End With

    End Function

    ''' <summary>
    ''' Copies the event into the controls. Setting SelectedIndex on the combos raises their
    ''' SelectedIndexChanged handlers. Those handlers write the chosen values back into the event
    ''' and can enable OK, so loading the form already runs through them.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Try
            With mvarObjCurrent
                ' A new event (ID 0) starts with the logged-in user as both NguoiDung and
                ' NguoiDung2.
                If .ID = 0 Then
                    .NguoiDung = mvarUserLogin
                    .NguoiDung2 = mvarUserLogin
                End If
                ' BNH_MIN_DATE stands for "no date" and is shown as the current time.
                txtNgayThang.Text = IIf(.NgayThang <> BNH_MIN_DATE, .NgayThang, Date.Now)
                txtDonVi.Text = .DonVi.Trim
                txtNumberRef.Text = .NumberRef.Trim
                txtTitle.Text = .Title.Trim
                txtSummaze.Text = .Summaze.Trim
                txtDiaDiem.Text = .DiaDiem.Trim
                ' FindStringExact returns -1 when the text is not in the list, which leaves the
                ' combo with no selection. The location is matched by the DiaDiem text.
                cboLocation.SelectedIndex = cboLocation.FindStringExact(txtDiaDiem.Text.Trim)
                cboResSource.SelectedIndex = cboResSource.FindStringExact(mvarObjCurrent.Source.Ten)
                cboType.SelectedIndex = cboType.FindStringExact(mvarObjCurrent.EventType.Ten)
                ' The digit-only pattern renders 0 as an empty string, hence the IIf. Example: a
                ' price of 1500000 shows as 1,500,000 when the group separator is a comma.
                txtPrice.Text = IIf(.Price <> 0, .Price.ToString("###,###,###,###"), 0)
                txtPax.Text = IIf(.Pax <> 0, .Pax.ToString("###,###,###,###"), 0)
                txtRevenue.Text = IIf(.Revenue <> 0, .Revenue.ToString("###,###,###,###"), 0)
                txtDeposit.Text = IIf(.Deposit <> 0, .Deposit.ToString("###,###,###,###"), 0)
                txtCode.Text = .BookingCode.Trim
                txtRoomNo.Text = .RoomNo.Trim
                txtContent.Text = .Content
                txtFrontOffice.Text = .FrontOffice
                txtReceptions.Text = .Receptions
                txtBellDoor.Text = .BellDoor
                txtSecuritie.Text = .Securitie
                txtRestaurant.Text = .Restaurant
                txtHSKP.Text = .HSKP
                txtAdministration.Text = .Administration
                txtIT.Text = .IT
                txtEnginering.Text = .Enginering
                txtKitchen.Text = .Kitchen
                txtStore.Text = .Store
                txtGhiChu.Text = .GhiChu
                ' User combos are matched by trimmed user name.
                cboNguoiDung.SelectedIndex = cboNguoiDung.FindStringExact(.NguoiDung.UserName.Trim)
                txtCapDo.Text = IIf(.CapDo <> 0, .CapDo.ToString(FORMAT_NUMBER), 0)
                txtTGTN.Text = IIf(.TGTN <> BNH_MIN_DATE, .TGTN, Date.Now)
                cboNguoiDung2.SelectedIndex = cboNguoiDung2.FindStringExact(.NguoiDung2.UserName.Trim)
                txtTGTN2.Text = IIf(.TGTN2 <> BNH_MIN_DATE, .TGTN2, Date.Now)
                txtAccount.Text = .Account
                txtPerson.Text = .Person
                txtContactPerson.Text = .ContactPerson
                txtContactTel.Text = .ContactTel
                txtContactMobile.Text = .ContactMobile
                txtContactFax.Text = .ContactFax
                txtTinhChat.Text = .TinhChat
                txtFOC.Text = .FOC
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Events", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Copies the controls back into the event using culture-dependent implicit conversions. A
    ''' conversion error jumps to the catch, shows the message and returns False, so cmdOk_Click
    ''' stops before Save. Fields assigned before the failing one keep their new values on the
    ''' event.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            If txtNgayThang.Text.Trim <> "" Then
                mvarObjCurrent.NgayThang = txtNgayThang.Text.Trim
            Else
                mvarObjCurrent.NgayThang = BNH_MIN_DATE
            End If
            ' CDbl accepts grouped text such as 1,500, as ShowObject writes it; the Double result
            ' is then stored into Pax.
            mvarObjCurrent.Pax = If(txtPax.Text.Trim <> "", CDbl(txtPax.Text.Trim), 0)
            mvarObjCurrent.FOC = If(txtFOC.Text.Trim <> "", CInt(txtFOC.Text.Trim), 0)
            ' Deposit is taken from the sum of DepositeCol, not from txtDeposit, so text typed
            ' into that box is not used.
            mvarObjCurrent.Deposit = mvarObjCurrent.DepositeCol.Sum
            mvarObjCurrent.Revenue = If(txtRevenue.Text.Trim <> "", CDbl(txtRevenue.Text.Trim), 0)
            mvarObjCurrent.BookingCode = txtCode.Text.Trim
            mvarObjCurrent.RoomNo = txtRoomNo.Text.Trim
            mvarObjCurrent.DonVi = txtDonVi.Text.Trim
            mvarObjCurrent.NumberRef = txtNumberRef.Text.Trim
            mvarObjCurrent.Title = txtTitle.Text.Trim
            mvarObjCurrent.Summaze = txtSummaze.Text.Trim
            mvarObjCurrent.DiaDiem = txtDiaDiem.Text.Trim
            mvarObjCurrent.Revenue = If(txtRevenue.Text.Trim <> "", CDbl(txtRevenue.Text.Trim), 0)
            mvarObjCurrent.Price = If(txtPrice.Text.Trim <> "", CDbl(txtPrice.Text.Trim), 0)
            mvarObjCurrent.Content = txtContent.Text.Trim
            mvarObjCurrent.FrontOffice = txtFrontOffice.Text.Trim
            mvarObjCurrent.Receptions = txtReceptions.Text.Trim
            mvarObjCurrent.BellDoor = txtBellDoor.Text.Trim
            mvarObjCurrent.Securitie = txtSecuritie.Text.Trim
            mvarObjCurrent.Restaurant = txtRestaurant.Text.Trim
            mvarObjCurrent.HSKP = txtHSKP.Text.Trim
            mvarObjCurrent.Administration = txtAdministration.Text.Trim
            mvarObjCurrent.IT = txtIT.Text.Trim
            mvarObjCurrent.Enginering = txtEnginering.Text.Trim
            mvarObjCurrent.Kitchen = txtKitchen.Text.Trim
            mvarObjCurrent.Store = txtStore.Text.Trim
            mvarObjCurrent.GhiChu = txtGhiChu.Text.Trim
            mvarObjCurrent.CapDo = If(txtCapDo.Text.Trim <> "", CInt(txtCapDo.Text.Trim), 0)
            ' Both timestamps are set to the moment of saving; the text in txtTGTN and txtTGTN2 is
            ' not read back.
            mvarObjCurrent.TGTN = Date.Now
            mvarObjCurrent.TGTN2 = Date.Now
            mvarObjCurrent.Account = txtAccount.Text.Trim
            mvarObjCurrent.Person = txtPerson.Text.Trim
            mvarObjCurrent.ContactPerson = txtContactPerson.Text.Trim
            mvarObjCurrent.ContactTel = txtContactTel.Text.Trim
            mvarObjCurrent.ContactMobile = txtContactMobile.Text.Trim
            mvarObjCurrent.ContactFax = txtContactFax.Text.Trim
            mvarObjCurrent.TinhChat = txtTinhChat.Text.Trim
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Fills the three lookup combos; mColEventType must already be assigned.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try
            mColLocation.ShowToComboBox(cboLocation)
            mColEventType.ShowToComboBox(cboType)
            mColResSource.ShowToComboBox(cboResSource)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Clears most fields for a new entry. txtPax, txtDeposit, txtCode, txtRoomNo and txtFOC keep
    ''' their text, and the numeric boxes are reset to 0 rather than left empty.
    ''' </summary>
    Protected Friend Function ResetControls() As Boolean
        Try
            txtNgayThang.Text = ""
            txtDonVi.Text = ""
            txtNumberRef.Text = ""
            txtTitle.Text = ""
            txtSummaze.Text = ""
            txtDiaDiem.Text = ""
            txtRevenue.Text = "0"
            txtPrice.Text = "0"
            txtContent.Text = ""
            txtFrontOffice.Text = ""
            txtReceptions.Text = ""
            txtBellDoor.Text = ""
            txtSecuritie.Text = ""
            txtRestaurant.Text = ""
            txtHSKP.Text = ""
            txtAdministration.Text = ""
            txtIT.Text = ""
            txtEnginering.Text = ""
            txtKitchen.Text = ""
            txtStore.Text = ""
            txtGhiChu.Text = ""
            cboNguoiDung.Text = ""
            txtCapDo.Text = "0"
            txtTGTN.Text = ""
            cboNguoiDung2.Text = ""
            txtTGTN2.Text = ""
            txtAccount.Text = ""
            txtPerson.Text = ""
            txtContactPerson.Text = ""
            txtContactTel.Text = ""
            txtContactMobile.Text = ""
            txtContactFax.Text = ""
            txtTinhChat.Text = ""
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Select Case True picks whichever combo raised the event and stores its selected user on the
    ''' matching field of the event. SelectedItem is Nothing when the selection is cleared.
    ''' </summary>
    Public Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNguoiDung.SelectedIndexChanged, cboNguoiDung2.SelectedIndexChanged
        Try
            Select Case True
                Case sender Is cboNguoiDung
                    mvarObjCurrent.NguoiDung = cboNguoiDung.SelectedItem
                Case sender Is cboNguoiDung2
                    mvarObjCurrent.NguoiDung2 = cboNguoiDung2.SelectedItem
            End Select
            If Not mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdTransferAccount_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtPax_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        txtRevenue.Text = Val(txtPax.Text) * Val(txtPrice.Text)
    End Sub

    Private Sub cmdRooms_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRooms.Click

    End Sub

    Private Sub txtDiaDiem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDiaDiem.TextChanged

    End Sub

    Private Sub cboLocation_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLocation.SelectedIndexChanged
        ' Choosing a location copies its name into txtDiaDiem, which is what TakeObject saves as
        ' DiaDiem. The name is read late-bound through SelectedItem.ten.
        txtDiaDiem.Text = cboLocation.SelectedItem.ten
    End Sub

    Private Sub txtCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCode.TextChanged

    End Sub

    Private Sub txtNumberRef_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumberRef.TextChanged

    End Sub
    ''' <summary>
    ''' A row whose Tag is a String opens input for new deposits; any other row is treated as an
    ''' existing deposit and edited. In both cases txtDeposit is then refreshed from
    ''' DepositeCol.Sum.
    ''' </summary>
    Private Sub lvDeposite_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvDeposite.DoubleClick
        If lvDeposite.SelectedItems(0) Is Nothing Then Exit Sub
        If TypeOf lvDeposite.SelectedItems(0).Tag Is String Then
            Dim mCol As DATA_FOEventDeposite_Coll = CreateInputDeposite()
            If mCol IsNot Nothing AndAlso mCol.Count > 0 Then
                DATA_FOEventDeposite_Ctrl.ShowToListView(mCol, lvDeposite, False)
                ' New deposits are tied to the event's ID and GUID and added to DepositeCol, but
                ' they are not saved here; cmdSetmenuSave writes them with DepositeCol.Save.
                For Each mObj As DATA_FOEventDeposite_Cls In mCol
                    mObj.Parent = mvarObjCurrent.ID
                    mObj.ParentGUID = mvarObjCurrent.GUID
                    mvarObjCurrent.DepositeCol.Add(mObj)
                Next
            End If
        Else
            Dim mObj As DATA_FOEventDeposite_Cls = lvDeposite.SelectedItems(0).Tag
            If mObj Is Nothing Then Exit Sub
            ' An edited deposit is saved at once and its row is redrawn in place.
            If DATA_FOEventDeposite_Ctrl.Show(mObj, "Edit Deposite", mObjUserLogIn) Then
                mObj.Save()
                DATA_FOEventDeposite_Ctrl.ShowToListView(mObj, lvDeposite, lvDeposite.SelectedItems(0).Index)
            End If
        End If
        txtDeposit.Text = mvarObjCurrent.DepositeCol.Sum.ToString(FORMAT_NUMBER)
    End Sub
    ''' <summary>
    ''' Opens the deposit input dialog on a fresh collection bound to DBW and returns whatever was
    ''' entered. After an error it returns Nothing, which the caller checks.
    ''' </summary>
    Public Function CreateInputDeposite() As DATA_FOEventDeposite_Coll
        Try
            Dim mCol As New DATA_FOEventDeposite_Coll
            mCol.DBWork = DBW
            DATA_FOEventDeposite_Ctrl.InputData(DBW, mCol, mObjUserLogIn, "New Deposite", True)
            Return mCol
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "New Deposite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub lvDeposite_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvDeposite.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Saves the deposit collection, then copies its VND sum into the event's restaurant
    ''' transaction and saves that on the event's connection. The transaction is the event's
    ''' mvarObjGiaoDichNhaHang, which CreateObjectGiaoDichNhaHang and GetObejctNhaHangFromEvent load
    ''' or replace.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetmenuSave.Click
        With mvarObjCurrent
            .DepositeCol.Save()
            .mvarObjGiaoDichNhaHang.DBWork = .DBWork
            .mvarObjGiaoDichNhaHang.TongSoThucThu_VND = .DepositeCol.Sum
            .mvarObjGiaoDichNhaHang.Save()

        End With
    End Sub

    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        ' Filtering happens only while chkShowAllMenu is checked; an empty search shows all of
        ' mColHangBan.
        If chkShowAllMenu.Checked Then
            lvMenuAll.Items.Clear()
            If txtSearch.Text.Trim = "" Then
                ShowObectMenuToListview(mColHangBan, lvMenuAll)
            Else
                Dim mCol As New BLColVatTu1
                For Each mObj As BLVatTu1 In mColHangBan
                    ' Under Option Compare Text, Like ignores case, so ToUpper does not change the
                    ' result. Characters such as *, ?, # and [ typed into the search act as Like
                    ' wildcards.
                    If mObj.Ten Like "*" & sender.Text.ToUpper & "*" Then
                        mCol.Add(mObj)
                    End If
                Next
                ShowObectMenuToListview(mCol, lvMenuAll)
            End If
        End If
    End Sub

#Region "Create Menu Event"
    ''' <summary>
    ''' Creates and saves a sales item whose code and unit are both 'SET', named after the event and
    ''' placed in outlet nOutLet. Its price comes from txtPrice through implicit conversion. Only a
    ''' successful Save links the item to the event GUID, which is how GetIDHangHoaDichVuFromEvent
    ''' finds it later.
    ''' </summary>
    Private Function CreateHangHoaDichVu_Events(ByVal sTen As String, ByVal sNumberRef As String, Optional ByVal nOutLet As Integer = 0) As BLVatTu1
        Dim mObj As New BLVatTu1(TABLE_HangHoaDichVu)
        mObj.DBWork = DBW
        mObj.Ma = "SET"
        mObj.Ten = sTen
        mObj.NhomHang = mObjNhomHang
        mObj.DonGia = txtPrice.Text.Trim
        mObj.DonViTinh2 = "SET"
        mObj.Outlet = nOutLet
        If mObj.Save() Then
            Update_EventGUID(mvarObjCurrent.GUID, mObj.ID)
        End If
        Return mObj
    End Function

    ''' <summary>
    ''' Returns the ID of the restaurant transaction whose ParentGUID is the event's GUID. It
    ''' returns 0 when no row matches, the ID is NULL or an error occurs, and callers treat 0 as
    ''' "create a new one". ExecuteScalar reads only the first column of the first row, so if
    ''' several rows match, one of them is used.
    ''' </summary>
    Private Function GetIDGiaoDichNhaHangFromEvent(ByVal guidEvent As Guid) As Integer
        Try
            Dim cmd As New SqlCommand
            Dim sSQL As String
            Dim objID As Object
            sSQL = "SELECT ID FROM DATA_FOGiaoDichNhaHang WHERE ParentGUID=@ParentGUID"
            cmd.CommandText = sSQL
            cmd.Connection = DBW
            cmd.CommandType = CommandType.Text
            ' The GUID is sent as its hyphenated "D" text form.
            cmd.Parameters.AddWithValue("@ParentGUID", guidEvent.ToString("D"))
            objID = cmd.ExecuteScalar
            If Not IsDBNull(objID) Then
                If Not objID Is Nothing Then
                    Return objID
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get ID GiaoDichNhaHang", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same lookup for the event's 'SET' item in DMUC_CHHangHoaDichVu, by EventGUID; it returns 0
    ''' when nothing is found or on error.
    ''' </summary>
    Public Function GetIDHangHoaDichVuFromEvent(ByVal guidEvent As Guid) As Integer
        Try
            Dim cmd As New SqlCommand
            Dim sSQL As String
            Dim objID As Object
            sSQL = "SELECT ID FROM DMUC_CHHangHoaDichVu WHERE EventGUID=@EventGUID"
            cmd.CommandText = sSQL
            cmd.Connection = DBW
            cmd.CommandType = CommandType.Text
            cmd.Parameters.AddWithValue("@EventGUID", guidEvent.ToString("D"))
            objID = cmd.ExecuteScalar
            If Not IsDBNull(objID) Then
                If Not objID Is Nothing Then
                    Return objID
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get ID GiaoDichNhaHang", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Runs after the event is saved. Step 1 updates the restaurant transaction already tied to the
    ''' event GUID, or creates one with a single detail line for the event's item. Step 2 makes sure
    ''' mObjHangHoaEvent holds the event's 'SET' item, either loaded or newly created.
    ''' </summary>
    Public Function CreateObjectGiaoDichNhaHang() As Boolean
        Try
            ' An unsaved event has an empty GUID, so nothing can be tied to it yet.
            If mvarObjCurrent.GUID = System.Guid.Empty Then
                MessageBox.Show("Hãy tạo sự kiện trước khi tiếp tục!", "Event", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            If txtTitle.Text.Trim = "" Then
                MessageBox.Show("Tên sự kiện chưa có. Hãy nhập tên sự kiện", "Event", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            Dim nIDGiaoDichNhaHang As Integer = 0
            '1. Tạo giao dịch nhà hàng
            nIDGiaoDichNhaHang = GetIDGiaoDichNhaHangFromEvent(mvarObjCurrent.GUID)
            If nIDGiaoDichNhaHang > 0 Then
                mvarObjCurrent.mvarObjGiaoDichNhaHang.ID = nIDGiaoDichNhaHang
                mvarObjCurrent.mvarObjGiaoDichNhaHang.DBWork = DBW
                mvarObjCurrent.mvarObjGiaoDichNhaHang.Load()
                With mvarObjCurrent.mvarObjGiaoDichNhaHang
                    .KhachHang = txtContactPerson.Text
                    .DienGiai = txtSummaze.Text
                    ' Foreign total = VND deposit sum / default rate, rounded to 2 decimals:
                    ' 5,000,000 at 25,000 gives 200. A zero rate gives infinity, or NaN when the
                    ' sum is also zero, because Double division does not throw.
                    .TongSoThucThu = Math.Round(mvarObjCurrent.DepositeCol.Sum / mTyGiaNgamDinh, 2)
                    .TongSoThucThu_VND = mvarObjCurrent.DepositeCol.Sum
                    .ParentGuid = mvarObjCurrent.GUID
                    .Save()
                End With
            Else
                mvarObjCurrent.mvarObjGiaoDichNhaHang = New BFOGiaoDichNhaHang
                With mvarObjCurrent.mvarObjGiaoDichNhaHang
                    .DBWork = mvarObjCurrent.DBWork
                    .NgayThang = Date.Now
                    .NhaHang.DBWork = DBW
                    ' The restaurant comes from the Parent of the event's mObjectTag, which is
                    ' also used as the item's outlet below.
                    .NhaHang.ID = mvarObjCurrent.mObjectTag.Parent
                    .NguoiDung = mObjUserLogIn
                    .TyGia = mTyGiaNgamDinh
                    .KhachHang = txtContactPerson.Text
                    .DienGiai = txtSummaze.Text
                    .TongSoThucThu = Math.Round(mvarObjCurrent.DepositeCol.Sum / mTyGiaNgamDinh, 2)
                    .TongSoThucThu_VND = mvarObjCurrent.DepositeCol.Sum
                    .ParentGuid = mvarObjCurrent.GUID
                    ' The detail line is added only after the header has saved, because the line
                    ' needs the header's ID and GUID.
                    If .Save() Then
                        Dim mobj As BLVatTu1 = CreateHangHoaDichVu_Events(txtTitle.Text.Trim, txtNumberRef.Text.Trim, mvarObjCurrent.mObjectTag.Parent)
                        '2. Add chi tiết
                        mObjHangHoaEvent = mobj
                        ' One line with quantity 1, priced at the whole VND deposit total, so the
                        ' line total equals the header total.
                        Dim mObjCTGD As New BFOChiTietGiaoDichNhaHang
                        mObjCTGD.DBWork = DBW
                        mObjCTGD.HangHoa.Ten = mobj.Ten
                        mObjCTGD.HangHoa = mobj
                        mObjCTGD.SoLuong = 1
                        mObjCTGD.DonGia = .TongSoThucThu_VND
                        mObjCTGD.ThanhTien = .TongSoThucThu_VND
                        mObjCTGD.ParentGUID = .GUID
                        mObjCTGD.Parent = .ID
                        .ColChiTiet.Add(mObjCTGD)
                        ' The second save writes the header again, now with the detail line just
                        ' added.
                        .Save()
                    End If
                End With
            End If
            '2. Tạo menu theo sự kiện
            Dim nIDHangHoaDichVu As Integer = 0
            ' If the item created above was linked to the event GUID, this lookup finds it and
            ' reloads it instead of creating another.
            nIDHangHoaDichVu = GetIDHangHoaDichVuFromEvent(mvarObjCurrent.GUID)
            If nIDHangHoaDichVu > 0 Then
                mObjHangHoaEvent = New BLVatTu1(TABLE_HangHoaDichVu)
                mObjHangHoaEvent.ID = nIDHangHoaDichVu
                mObjHangHoaEvent.DBWork = DBW
                mObjHangHoaEvent.Load()
            Else
                mObjHangHoaEvent = CreateHangHoaDichVu_Events(mvarObjCurrent.Title, _
                                                   mvarObjCurrent.NumberRef, _
                                                   mvarObjCurrent.mObjectTag.Parent)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "New POS Event", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Writes NumberRef for one item by ID; a Nothing reference is stored as an empty string.
    ''' </summary>
    Private Function Update_NumberRef(ByVal sNumberRef As String, ByVal nIDHangHoaDichVu As Integer) As Boolean
        Try
            Dim sSQL As String
            Dim cmd As New SqlCommand
            sSQL = "UPDATE DMUC_CHHangHoaDichVu SET NumberRef=@NumberRef WHERE ID=@ID"
            cmd.CommandText = sSQL
            cmd.Connection = DBW
            cmd.CommandType = CommandType.Text
            cmd.Parameters.AddWithValue("@NumberRef", If(sNumberRef, ""))
            cmd.Parameters.AddWithValue("@ID", nIDHangHoaDichVu)
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update NumberRef", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Links an item to an event through the stored procedure DMUC_CHHangHoaDichVu_Update_GUID.
    ''' Here the GUID is passed as a Guid value, while the lookups pass its text form.
    ''' </summary>
    Private Function Update_EventGUID(ByVal guidEvent As Guid, ByVal nIDHangHoaDichVu As Integer) As Boolean
        Try
            Dim cmd As New SqlCommand
            Dim sSQL As String
            sSQL = "DMUC_CHHangHoaDichVu_Update_GUID"
            cmd.CommandText = sSQL
            cmd.Connection = DBW
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarID", nIDHangHoaDichVu)
            cmd.Parameters.AddWithValue("@mvarEventGUID", guidEvent)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update GUID", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Makes sure the event's 'SET' item exists, then saves one set-menu link under it for each
    ''' selected menu row and shows each link in lvMenuSelected. Nothing checks for links that
    ''' already exist, so adding the same dish twice saves two links.
    ''' </summary>
    Private Sub cmdSetMenuAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetMenuAdd.Click
        Try
            '1. Tạo Hàng hoá dịch vụ
            Dim nIDHangHoaDichVu As Integer = 0
            nIDHangHoaDichVu = GetIDHangHoaDichVuFromEvent(mvarObjCurrent.GUID)
            If nIDHangHoaDichVu > 0 Then
                mObjHangHoaEvent = New BLVatTu1(TABLE_HangHoaDichVu)
                mObjHangHoaEvent.ID = nIDHangHoaDichVu
                mObjHangHoaEvent.DBWork = DBW
                mObjHangHoaEvent.Load()
            Else
                mObjHangHoaEvent = CreateHangHoaDichVu_Events(mvarObjCurrent.Title, _
                                                              mvarObjCurrent.NumberRef, _
                                                              mvarObjCurrent.mObjectTag.Parent)
            End If
            ' An ID of 0 or less means the item could not be loaded or saved, so the links would
            ' have no parent.
            If mObjHangHoaEvent.ID <= 0 Then
                MessageBox.Show("Chưa tạo sự kiện. Hãy tạo sự kiện trước khi tiếp tục!", "Event", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            '2. Chọn thực đơn
            If lvMenuAll.SelectedItems.Count = 0 Then
                MessageBox.Show("Hãy chọn hàng hóa cho sự kiện!", "Event", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            '3. Add Mênhu theo Event
            For Each item As ListViewItem In lvMenuAll.SelectedItems
                ' Rows in lvMenuAll carry their BLVatTu1 in Tag, set by
                ' ShowObjectVatTu1ToListview.
                Dim mobjVatTu1 As BLVatTu1 = CType(item.Tag, BLVatTu1)
                Dim mObj As New DATA_FOSetMenu_Cls
                mObj.DBWork = DBW
                With mObj
                    .Parent = mObjHangHoaEvent.ID
                    .ParentGUID = mObjHangHoaEvent.GUID
                    .IDChild = mobjVatTu1.ID
                    .GUIDChild = mobjVatTu1.GUID
                    .mvarObejctSetmenuChils = mobjVatTu1
                    ' Each link is saved immediately, separately from the event's own Save.
                    .Save()
                End With
                mObject.SetMenuCol.Add(mObj)
                DATA_FOSetMenu_Ctrl.ShowToListView(mObj, lvMenuSelected)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Add Set Menu", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Prints the contract. The title is encrypted to match the stored DATA_FOFile titles, and the
    ''' template blob is written to a temp file. That file is loaded into a Crystal Reports document
    ''' and deleted before printing.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        If MessageBox.Show("Bạn muốn in hợp đồng tổ chức sự kiện?", "Event", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.OK Then
            Try
                Dim mPrint As New clsPrintEvents
                mPrint.AdoOpen = DBW
                Dim FileName1 As String = "FOEventContract"
                Encrypting(FileName1)
                Dim sExport As String = GetFileNameReports(FileName1)
                ' = "" is also true for Nothing, so both "not found" and a failed fetch end here.
                If sExport = "" Then
                    MessageBox.Show("Contract Event Template Not Found!", "Event", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                Dim ReportObject1 As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                ReportObject1.Load(sExport)
                mPrint.ReportObject = ReportObject1
                Try
                    ' Errors from deleting are ignored; if deletion fails, the file simply stays
                    ' in the temp folder.
                    System.IO.File.Delete(sExport)
                Catch ex As Exception

                End Try

                mPrint.PrintWhat = clsPrintEvents.TypePrint.PrintContract
                mPrint.ObjectEvent = mvarObjCurrent
                mPrint.PrintReport()
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, "Print Contract", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Adds a row with one blank subitem per column. Code, name and price are filled only when the
    ''' list has 3 or more columns; otherwise the row keeps blank text and only the Tag.
    ''' </summary>
    Public Shared Function ShowObjectVatTu1ToListview(ByRef mObj As BLVatTu1, ByRef Lv As Object) As Boolean
        Dim lvItem As ListViewItem
        Dim lvList As ListView = Nothing
        Try
            If TypeOf Lv Is ListView Then
                lvList = Lv
                lvItem = lvList.Items.Add("")
                For i As Integer = 1 To lvList.Columns.Count
                    lvItem.SubItems.Add("")
                Next
            Else
                lvItem = Lv
            End If
            With lvItem
                .Tag = mObj
                Select Case lvList.Columns.Count
                    Case Is >= 3
                        .Text = mObj.Ma
                        .SubItems(1).Text = mObj.Ten
                        .SubItems(2).Text = mObj.DonGia
                End Select
            End With
            lvItem = Nothing
            lvList = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Set Menu", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the row at index nPos in place instead of adding one. That row must already have at
    ''' least three cells for the three-column case.
    ''' </summary>
    Public Shared Function ShowObjectVatTu1ToListview(ByRef mObj As BLVatTu1, ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim lvItem As ListViewItem
        Dim lvList As ListView = Nothing
        Try
            If TypeOf Lv Is ListView Then
                lvList = Lv
                lvItem = lvList.Items(nPos)
            Else
                lvItem = Lv
            End If
            With lvItem
                .Tag = mObj
                Select Case lvList.Columns.Count
                    Case Is >= 3
                        .Text = mObj.Ma
                        .SubItems(1).Text = mObj.Ten
                        .SubItems(2).Text = mObj.DonGia
                End Select
            End With
            lvItem = Nothing
            lvList = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Set Menu", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Pulls a report template blob from DATA_FOFile by title (else from the file of that title in
    ''' reports\ beside the program), trims it and writes what is left to a random file in the user's
    ''' temp folder, then returns that path. Returns "" when neither is found or the blob is empty, and
    ''' Nothing after an error. Callers test with = "", which in VB is also true for Nothing.
    ''' </summary>
    Public Function GetFileNameReports(ByRef sReportTitle As String) As String
        Try
            Dim sSQL As String
            Dim cmd As New SqlCommand
            sSQL = "SELECT Image FROM DATA_FOFile Where Title=@Title"
            cmd.CommandText = sSQL
            cmd.Connection = DBW
            cmd.CommandType = CommandType.Text
            cmd.Parameters.AddWithValue("@Title", If(sReportTitle, ""))
            ' The reader is closed before anything else runs on DBW, since the connection serves
            ' one open reader at a time.
            Dim rd As SqlDataReader = cmd.ExecuteReader
            Dim ImageBytes() As Byte = Nothing
            If rd.Read Then
                ImageBytes = rd("Image")
            End If
            rd.Close()
            ' No stored template: the placeholder shipped under the same title in reports\ beside the program.
            Dim sShipped As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(GetType(frmFOEvents).Assembly.Location), "reports", sReportTitle)
            ' The file fallback is used only when no database row matched.
            If ImageBytes Is Nothing AndAlso System.IO.File.Exists(sShipped) Then ImageBytes = System.IO.File.ReadAllBytes(sShipped)
            If ImageBytes Is Nothing OrElse ImageBytes.Length < 1 Then Return ""
            Dim sImageDirectory As String = System.IO.Path.GetTempPath()
            Dim sFileName As String = ""
            Dim sExtension As String = ""
            sExtension = System.IO.Path.GetRandomFileName
            ' GetTempPath ends with a directory separator, so plain concatenation with the random
            ' name forms a full path.
            sFileName = sImageDirectory & sExtension

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Remove Header and UserDefine Report Title from Array
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim ImageBytesPlay(ImageBytes.Length - (42 + 800) - 1) As Byte
            Dim nIndex As Integer = 0
            For i As Integer = 42 To ImageBytes.Length - 1 - 800
                ImageBytesPlay(i - 42) = ImageBytes(i)
                nIndex += 1
            Next
            System.IO.File.WriteAllBytes(sFileName, ImageBytesPlay)
            Return sFileName
        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Get Report", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Reverses Encrypting with RC2 and KEY_CRYT and replaces Value through ByRef. It has no error
    ''' handling, so a failure reaches the caller.
    ''' </summary>
    Public Function Decrypting(ByRef Value As String) As Boolean
        Dim strBuf As String
        Dim objSCEnc As New BSSymmCrypto
        objSCEnc.BSSymmCrypto(BSSymmCrypto.SymmProvEnum.RC2)
        strBuf = objSCEnc.Decrypting(Value, KEY_CRYT)
        Value = strBuf
    End Function
    ''' <summary>
    ''' Replaces Value with its RC2 encryption under KEY_CRYT. Errors are swallowed and leave Value
    ''' unchanged, so the report lookup would then search with the plain title.
    ''' </summary>
    Public Function Encrypting(ByRef Value As String) As Boolean
        Dim strBuf As String
        Try
            Dim objSCEnc As New BSSymmCrypto
            objSCEnc.BSSymmCrypto(BSSymmCrypto.SymmProvEnum.RC2)
            strBuf = objSCEnc.Encrypting(Value, KEY_CRYT)
            Value = strBuf
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Loads the event's existing restaurant transaction into mvarObjGiaoDichNhaHang when one is
    ''' tied to its GUID, and returns its ID, or 0 when there is none. Unlike
    ''' CreateObjectGiaoDichNhaHang, it never creates or saves anything.
    ''' </summary>
    Public Function GetObejctNhaHangFromEvent() As Integer
        Dim nIDGiaoDichNhaHang As Integer = 0
        Try
            '1. Tạo giao dịch nhà hàng
            nIDGiaoDichNhaHang = GetIDGiaoDichNhaHangFromEvent(mvarObjCurrent.GUID)
            If nIDGiaoDichNhaHang > 0 Then
                mvarObjCurrent.mvarObjGiaoDichNhaHang.ID = nIDGiaoDichNhaHang
                mvarObjCurrent.mvarObjGiaoDichNhaHang.DBWork = DBW
                mvarObjCurrent.mvarObjGiaoDichNhaHang.Load()
            End If
            Return nIDGiaoDichNhaHang
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Event", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Checking fills lvMenuAll with all sales items, and unchecking clears it, so switching off
    ''' and on does not duplicate rows. Any text already in txtSearch is not applied here.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowAllMenu.CheckedChanged
        Try
            If chkShowAllMenu.Checked Then
                ShowObectMenuToListview(mColHangBan, lvMenuAll)
            Else
                lvMenuAll.Items.Clear()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Event", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Appends one row per item without clearing; callers that need a fresh list clear lvMenuAll
    ''' first.
    ''' </summary>
    Public Function ShowObectMenuToListview(ByRef mCol As BLColVatTu1, ByVal lv As ListView) As Boolean
        For Each mObj As BLVatTu1 In mCol
            ShowObjectVatTu1ToListview(mObj, lv)
        Next
    End Function

    ''' <summary>
    ''' Deletes the selected set-menu link from the database first, then removes its row; only the
    ''' first selected row is handled.
    ''' </summary>
    Private Sub cmdSetmenuRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetmenuRemove.Click
        Try
            If lvMenuSelected.SelectedItems.Count = 0 Then Exit Sub
            Dim mObj As DATA_FOSetMenu_Cls = lvMenuSelected.SelectedItems(0).Tag
            mObj.Delete()
            lvMenuSelected.SelectedItems(0).Remove()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Event", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the deposit form with the deposit template title, using the same steps as
    ''' cmdPrint_Click.
    ''' </summary>
    Private Sub cmdNorm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNorm.Click
        If MessageBox.Show("Bạn muốn in phiếu đặt cọc tiệc?", "Event", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.OK Then
            Try
                Dim mPrint As New clsPrintEvents
                mPrint.AdoOpen = DBW
                Dim FileName1 As String = "FOEventDeposite"
                Encrypting(FileName1)
                Dim sExport As String = GetFileNameReports(FileName1)
                If sExport = "" Then
                    MessageBox.Show("Contract Event Template Not Found!", "Event", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                Dim ReportObject1 As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                ReportObject1.Load(sExport)
                mPrint.ReportObject = ReportObject1
                Try
                    System.IO.File.Delete(sExport)
                Catch ex As Exception

                End Try

                mPrint.PrintWhat = clsPrintEvents.TypePrint.PrintMenu
                mPrint.ObjectEvent = mvarObjCurrent
                mPrint.PrintReport()
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, "Print Contract", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the item manager after checking right 114. It loads all item groups through stored
    ''' procedures and gives the tree-list form this form's connection, user and mColHangBan.
    ''' </summary>
    Private Sub cmdCreateItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mfrm As New frmTreeList
        Try
            '1. Kiểm tra quyền truy cập
            If Not mObjUserLogIn.CheckRight(114, True) Then Exit Sub

            '2. Khởi tạo nhóm hàng
            Dim mColNhom As New DMUC_CHNhomHang_Coll(TABLE_NhomHang)
            mColNhom.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.Method_StoredProcedure
            mColNhom.DBWork = DBW
            mColNhom.Title = "Nhóm hàng"
            mColNhom.LoadAll()

            '3. Create Listview
            With mfrm
                .CreateHeaderListview()
                .Text = "Quản lý hàng hoá - " & frmTreeList.mCount
                .lvListview.MultiSelect = True
                .mObjUserLogIn = mObjUserLogIn
                .mColAllNhom = mColNhom
                .mColAllNhom.ShowFirstObjectToTreeview(.tvTree)
                .DBW = DBW
                .mColHangBan = mColHangBan
                .ShowDialog()
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Create Menu", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the chosen UI language as the UILanguage value under the per-user key that
    ''' ReadRegistryKeyLangauge opens.
    ''' </summary>
    Public Shared Sub WriteRegistryKeyLangauge(ByRef sWrite As String)
        Dim rKey As Microsoft.Win32.RegistryKey
        If Microsoft.Win32.Registry.CurrentUser.GetValue("ZennoLix\FOManagment\UILangauge") = Nothing Then
            rKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\ZennoLix\FOManagment\UILanguage")
        End If
        rKey.SetValue("UILanguage", sWrite)
        rKey.Close()
    End Sub

    ''' <summary>
    ''' Reads the UI language into the shared sPreferredUICulture. A missing key or value ends in
    ''' the catch, which sets it to Nothing and returns False.
    ''' </summary>
    Public Function ReadRegistryKeyLangauge() As Boolean
        Try
            sPreferredUICulture = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\ZennoLix\FOManagment\UILanguage").GetValue("UILanguage").ToString
            Return True
        Catch
            sPreferredUICulture = Nothing
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lists the stored norms for an item, by its ID, in lvNorm, replacing what was shown before.
    ''' </summary>
    Private Function ShowDinhMucCuaHang(ByRef mObj As BLVatTu1) As Boolean
        Try
            Dim mColMELREMEX As New BLColDinhMucSanPhamMELREMEX
            mColMELREMEX.DBWork = DBW
            mColMELREMEX.LoadByParent(mObj.ID)
            If Not mColMELREMEX Is Nothing Then
                lvNorm.Items.Clear()
                mColMELREMEX.ShowToListView(lvNorm, True)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Selecting a set-menu row shows its dish name and that dish's norms in lvNorm, which
    ''' lvNorm_DoubleClick then edits.
    ''' </summary>
    Private Sub lvMenuSelected_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvMenuSelected.SelectedIndexChanged
        Try
            If lvMenuSelected.SelectedItems Is Nothing Then Exit Sub
            If lvMenuSelected.SelectedItems.Count = 0 Then Exit Sub
            Dim mObjVatTu As BLVatTu1
            Dim mObj As DATA_FOSetMenu_Cls = lvMenuSelected.SelectedItems(0).Tag
            If mObj Is Nothing Then Exit Sub
            mObjVatTu = mObj.mvarObejctSetmenuChils
            lblSelectedName.Text = mObjVatTu.Ten
            ShowDinhMucCuaHang(mObjVatTu)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get Norm Of Meal", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Works on the dish of the first selected set-menu row. A norm row tagged with a String opens
    ''' input for new norms for that dish; any other row is edited and saved. The material cache is
    ''' loaded first because both dialogs pick from it.
    ''' </summary>
    Private Sub lvNorm_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvNorm.DoubleClick
        Try
            If lvMenuSelected.SelectedItems Is Nothing Then Exit Sub
            If lvMenuSelected.SelectedItems.Count = 0 Then Exit Sub
            Dim mObj As DATA_FOSetMenu_Cls = lvMenuSelected.SelectedItems(0).Tag
            If mObj Is Nothing Then Exit Sub
            GetAllVatTuMELREMEX(DBW)
            If TypeOf mObj.mvarObejctSetmenuChils Is BLVatTu1 Then
                ' With no norm row selected, SelectedItems(0) throws and the catch shows the
                ' message.
                Dim mObject As Object = lvNorm.SelectedItems(0).Tag
                Dim mObjVatTu As BLVatTu1 = mObj.mvarObejctSetmenuChils
                If TypeOf mObject Is String Then
                    Dim mCol As BLColDinhMucSanPhamMELREMEX = CreateInputDinhMuc(mObjVatTu)
                    If Not mCol Is Nothing AndAlso mCol.Count > 0 Then
                        ' Each new norm is appended as a row in lvNorm.
                        For Each mobj2 As BLDinhMucSanPhamMELREMEX In mCol
                            mobj2.ShowToListView(lvNorm)
                        Next
                    End If
                Else
                    Dim mObject2 As BLDinhMucSanPhamMELREMEX = lvNorm.SelectedItems(0).Tag
                    If mObject2.Show(mColAllNguyenLieu, "Cập nhật định mức", mObjUserLogIn) Then
                        If mObject2.Save Then
                            mObject2.ShowToListView(lvNorm, lvNorm.SelectedItems(0).Index)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the material list only while the cache is empty; if the database returns none, the
    ''' next call tries again.
    ''' </summary>
    Public Function GetAllVatTuMELREMEX(ByRef SQLOpen As SqlClient.SqlConnection) As Boolean
        Try
            If mColAllNguyenLieu.Count = 0 Then
                mColAllNguyenLieu = New MELREMEX_VIEW_DM_NVL_COLL
                mColAllNguyenLieu.DBWork = SQLOpen
                mColAllNguyenLieu.LoadAll()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Tạo định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Opens the norm input dialog for mObjParent and returns mCol whether or not InputData reports
    ''' success. When mColAdd is given and input succeeds, the norms are also added to it. Setting
    ''' the loop variable to Nothing removes nothing from either collection.
    ''' </summary>
    Public Function CreateInputDinhMuc(ByRef mObjParent As BLVatTu1, Optional ByRef mColAdd As BLColDinhMucSanPhamMELREMEX = Nothing) As BLColDinhMucSanPhamMELREMEX
        Try
            Dim mCol As New BLColDinhMucSanPhamMELREMEX
            mCol.Title = "Định mức"
            mCol.DBWork = DBW
            mCol.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.Method_StoredProcedure
            If mCol.InputData(mObjParent, mColAllNguyenLieu, mObjUserLogIn, mCol.Title & ": " & mObjParent.Ten, True) Then
                If Not mColAdd Is Nothing Then
                    For Each mObj As BLDinhMucSanPhamMELREMEX In mCol
                        mColAdd.Add(mObj)
                        mObj = Nothing
                    Next
                End If
            End If
            Return mCol
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Prints the banquet menu with the menu template, using the same steps as cmdPrint_Click.
    ''' </summary>
    Private Sub cmdPrintMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintMenu.Click
        If MessageBox.Show("Bạn muốn in thực đơn tiệc?", "Event", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.OK Then
            Try
                Dim mPrint As New clsPrintEvents
                mPrint.AdoOpen = DBW
                Dim FileName1 As String = "FOEventMenu"
                Encrypting(FileName1)
                Dim sExport As String = GetFileNameReports(FileName1)
                If sExport = "" Then
                    MessageBox.Show("Contract Event Template Not Found!", "Event", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                Dim ReportObject1 As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                ReportObject1.Load(sExport)
                mPrint.ReportObject = ReportObject1
                Try
                    System.IO.File.Delete(sExport)
                Catch ex As Exception

                End Try

                mPrint.PrintWhat = clsPrintEvents.TypePrint.PrintMenu
                mPrint.ObjectEvent = mvarObjCurrent
                mPrint.PrintReport()
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, "Print Contract", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub cboResSource_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboResSource.SelectedIndexChanged
        ' SelectedItem is Nothing when the selection is cleared, and then Source is cleared as
        ' well.
        mvarObjCurrent.Source = CType(cboResSource.SelectedItem, BLMaTenParent)
    End Sub

    Private Sub cboType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType.SelectedIndexChanged
        ' Keeps EventType in step with the combo; ShowObject matches it back by Ten.
        mvarObjCurrent.EventType = CType(cboType.SelectedItem, BLMaTenParent)
    End Sub

End Class
