' Edits one block record for a room, held in mvarObjCurrent, inside a dialog. ShowObject fills the
' controls from the record, using server-date defaults for unset dates. cmdOk_Click runs
' CheckValid to parse dates and find an overlapping Block on the same room, then TakeObject copies
' the controls back into the record. In InputData mode the record gets settings from Col, is
' optionally saved, is added to Col and is replaced by a fresh record so the form stays open;
' otherwise the dialog just closes with OK. Callers must set mObject, Col, ColPhong, ColTinhTrang
' and UserLogin, and call PrepareControls before ShowObject.
Option Strict Off
Option Explicit On
Friend Class frmBlockRooms
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Target collection in InputData mode and source of the connection, table, title, report and
	''' default user copied onto each new record; its Title also heads CheckValid's parse-error box.
	''' </summary>
	Private mvarCol As BHSKColBlockRooms
	''' <summary>
	''' Chooses between repeated-entry mode (add to Col and keep the form open) and single-edit mode
	''' (close with OK); Load also uses it to show or hide cmdNone.
	''' </summary>
	Private mvarInputData As Boolean
	
	''' <summary>
	''' Room lookup: CheckValid uses FindBySo and txtRoom_LostFocus uses TimPhongTheoSo, so the two
	''' may resolve a room number differently.
	''' </summary>
	Private mvarColPhong As BLFOPhong05.BFOColPhong
	''' <summary>
	''' Supplies the items of cboTinhTrang through PrepareControls.
	''' </summary>
	Private mvarColTinhTrang As BLData60.BLColIndex
    Dim sPreferredUICulture As String
	Public Property ColPhong() As BLFOPhong05.BFOColPhong
		Get
			ColPhong = mvarColPhong
		End Get
		Set(ByVal Value As BLFOPhong05.BFOColPhong)
			mvarColPhong = Value
		End Set
	End Property
	Public Property ColTinhTrang() As BLData60.BLColIndex
		Get
			ColTinhTrang = mvarColTinhTrang
		End Get
		Set(ByVal Value As BLData60.BLColIndex)
			mvarColTinhTrang = Value
		End Set
	End Property
    Public mObjPhongNgamDinh As BLFOPhong05.BFOPhongMini
    Public Sub New()
        MyBase.New()
        ' The UI culture is set before InitializeComponent so the designer's localized resources
        ' load in that culture; an invalid name throws inside CultureInfo and falls back to the
        ' culture built in the Catch.
        sPreferredUICulture = IxdaLio.BNHDefineApps.ReadRegistryKeyLangauge()

        Try
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sPreferredUICulture)
        Catch
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
    ''' <summary>
    ''' Same as the default constructor, but the culture name comes from the caller instead of the
    ''' registry; sUI is only read, despite ByRef.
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

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private mvarColNguoiDung As BNH_SECURYTY05.BSColNguoiDung
    Public Property ColNguoiDung() As BNH_SECURYTY05.BSColNguoiDung
        Get
            Return mvarColNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSColNguoiDung)
            mvarColNguoiDung = Value
        End Set
    End Property
    ''' <summary>
    ''' In InputData mode, decides whether cmdOk_Click saves the record before adding it to Col;
    ''' when False the record only enters the collection.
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

    ''' <summary>
    ''' Used as the record's user, for the right check in cmdUnBlock_Click and as the user ID in
    ''' room-status updates; when Nothing, InputData mode falls back to Col.NguoiDung.
    ''' </summary>
    Private mvarUserLogin As BNH_SECURYTY05.BSNguoiDung
    Public Property UserLogin() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarUserLogin
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property
    ''' <summary>
    ''' The record bound to the controls; in InputData mode it is replaced with a new record after
    ''' every accepted OK.
    ''' </summary>
    Private mvarObjCurrent As BHSKBlockRooms
    Public Property mObject() As BHSKBlockRooms
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BHSKBlockRooms)
            mvarObjCurrent = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns False with a message for a read-only or UnBlock record, an unparseable date box or
    ''' an overlapping Block; blank date boxes are allowed and leave the variables at Date's default
    ''' value.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Try
            ' Or evaluates both sides, so Status is read even when IsReadOnly is already True.
            If mvarObjCurrent.IsReadOnly Or (mvarObjCurrent.Status = BHSKBlockRooms.TypeStatus.UnBlock) Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                CheckValid = False
                Exit Function
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Dim sError As String
        Dim dNgayThang As Date
        Try
            If txtNgayThang.Text.Trim <> "" Then
                ' CDate parses with the thread's current culture, so the accepted text format
                ' depends on the machine settings; a failure jumps to the shared error exit.
                dNgayThang = CDate(txtNgayThang.Text.Trim)
            End If
        Catch ex As Exception
            sError = "NgayThang sai"
            GoTo Err_Renamed
        End Try

        Dim dDateFrom As Date
        Dim dDateTo As Date
        Try
            If txtDateFrom.Text.Trim <> "" Then
                dDateFrom = CDate(txtDateFrom.Text.Trim)
            End If
        Catch ex As Exception
            sError = "DateFrom sai"
            GoTo Err_Renamed
        End Try

        Try
            If txtDateTo.Text.Trim <> "" Then
                dDateTo = CDate(txtDateTo.Text.Trim)
            End If
        Catch ex As Exception
            sError = "DateTo sai"
            GoTo Err_Renamed
        End Try

        Dim objPhong As BLFOPhong05.BFOPhong
        ' If the typed number is not found, the overlap check is skipped and validation passes on
        ' the dates alone.
        objPhong = mvarColPhong.FindBySo(txtRoom.Text.Trim)

        If Not objPhong Is Nothing Then
            Dim objFindBlock As New BHSKBlockRooms
            ' The search record uses the same connection as the edited record so the lookup sees
            ' the same data.
            objFindBlock.DBWork = mvarObjCurrent.DBWork
            ' A loaded record with ID > 0, other than the one being edited, means the room already
            ' has a Block in this range.
            objFindBlock.LoadByRoomID(BHSKBlockRooms.TypeStatus.Block, dDateFrom, dDateTo, objPhong.ID)
            If Not objFindBlock Is Nothing Then
                ' Example: editing record 12, a result with ID 12 is the record itself and passes,
                ' while a result with ID 7 is a conflict; ID 0 means nothing was loaded.
                If objFindBlock.ID > 0 And objFindBlock.ID <> mvarObjCurrent.ID Then
                    MessageBox.Show("Room " & objPhong.So.Trim + " is blocked from: " + objFindBlock.DateFrom.Date & " To: " & objFindBlock.DateTo.Date & " by " & objFindBlock.NguoiDung.UserName & vbCrLf & "Please choose other room!", "Block Room", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' OK stays disabled until a text or combo change re-enables it, which forces
                    ' the user to change something first.
                    Me.cmdOk.Enabled = False
                    CheckValid = False
                    Exit Function
                End If
            End If
        End If

        CheckValid = True
        Exit Function

' Shared exit for the three date-parse failures; Col must be set or building the message throws.
Err_Renamed:
        MessageBox.Show(sError, Col.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        CheckValid = False
    End Function
    Public Property Col() As BHSKColBlockRooms
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BHSKColBlockRooms)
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
    ''' <summary>
    ''' Only enables OK when an edited box is non-empty and the record is editable; it never
    ''' disables OK, and txtRoom is not in the handled list.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStatus.TextChanged, txtTGTN.TextChanged, txtCapDo.TextChanged, txtRemark.TextChanged, txtNgayThang.TextChanged, txtFlagType.TextChanged, txtDateTo.TextChanged, txtDateFrom.TextChanged
        If mvarObjCurrent Is Nothing Then Exit Sub
        If mvarObjCurrent.IsReadOnly Then Exit Sub
        ' Late-bound access to sender.text works because Option Strict is Off.
        If sender.text.trim <> "" Then
            Me.cmdOk.Enabled = True
        End If
    End Sub

    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtStatus.KeyDown, txtTGTN.KeyDown, txtCapDo.KeyDown, txtRemark.KeyDown, txtNgayThang.KeyDown, txtFlagType.KeyDown, txtDateTo.KeyDown, txtDateFrom.KeyDown
        ' Enter is turned into Tab so the user can move through the fields with the keyboard.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStatus.GotFocus, txtTGTN.GotFocus, txtCapDo.GotFocus, txtRemark.GotFocus, txtNgayThang.GotFocus, txtFlagType.GotFocus, txtDateTo.GotFocus, txtDateFrom.GotFocus
        ' Only editable boxes are tinted; read-only boxes keep their colour.
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStatus.LostFocus, txtTGTN.LostFocus, txtCapDo.LostFocus, txtRemark.LostFocus, txtNgayThang.LostFocus, txtFlagType.LostFocus, txtDateTo.LostFocus, txtDateFrom.LostFocus
        If sender Is Nothing Then Exit Sub
        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub


    ''' <summary>
    ''' Order matters: validate, copy controls into the record, update the room status, then either
    ''' store the record in Col or close.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then Exit Sub 'there are something wrong in input data
        If Not TakeObject() Then Exit Sub
        ' For a Block whose status ID equals one of the two option IDs, the room status is written
        ' straight away, before and regardless of whether the record itself is saved.
        If mvarObjCurrent.Status = BHSKBlockRooms.TypeStatus.Block And ((mvarObjCurrent.TinhTrang.ID = mLib1.mOptIDOOO) Or (mvarObjCurrent.TinhTrang.ID = mLib1.mOptIDOOS)) Then
            BLFOPhong05.BFOPhong.UpdateTinhTrangPhong(mvarObjCurrent.DBWork, mvarObjCurrent.TinhTrang.ID, mvarObjCurrent.Room.ID, mvarUserLogin.ID)
        End If

        If mvarInputData Then
            ' Gives the record the collection's connection, I/O method, table and title before
            ' Save; the logged-in user wins over the collection's user.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            If mvarUserLogin Is Nothing Then
                mvarObjCurrent.NguoiDung = mvarCol.NguoiDung
            Else
                mvarObjCurrent.NguoiDung = mvarUserLogin
            End If

            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName

            ' The record is added to Col whether or not it was saved.
            If mvarIsSaveInput Then mvarObjCurrent.Save()
            mvarCol.Add(mvarObjCurrent)
            ' A fresh record with the collection's settings replaces the one just added, so the
            ' next ShowObject shows defaults rather than the stored entry.
            mvarObjCurrent = New BHSKBlockRooms(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            Me.ShowObject()
            Me.cmdOk.Enabled = False
            Me.cmdCancel.Enabled = False
        Else
            ' In single-edit mode nothing is saved here; the caller takes mObject after the OK
            ' result.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Closes with OK without taking the current input; in InputData mode the records already added
    ''' stay in Col.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' OK starts disabled until an edit enables it. In single-edit mode cmdNone is hidden, OK moves
    ''' to Cancel's place and Cancel to cmdNone's; OK must move first, while cmdCancel still has its
    ''' old location.
    ''' </summary>
    Private Sub frmBlockRooms_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.cmdOk.Enabled = False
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
    ''' Read-only disables OK and cmdNone; an UnBlock status disables UnBlock and OK; otherwise both
    ''' follow the read-only flag. On an exception the function shows the message and returns its
    ''' default, False.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean

        Try
            If mvarObjCurrent.IsReadOnly Then
                Me.cmdOk.Enabled = False
                Me.cmdNone.Enabled = False
            Else
            End If
            If mvarObjCurrent.Status = BHSKBlockRooms.TypeStatus.UnBlock Then
                Me.cmdUnBlock.Enabled = False
                Me.cmdOk.Enabled = False
            Else
                Me.cmdUnBlock.Enabled = Not mvarObjCurrent.IsReadOnly
                Me.cmdOk.Enabled = Not mvarObjCurrent.IsReadOnly
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Only filters typed keys through mLib.IsNumber; pasted text is not checked, so TakeObject's
    ''' CInt can still fail and report the error.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCapDo.KeyPress, txtStatus.KeyPress, txtFlagType.KeyPress
        If Not mLib.IsNumber(e) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Blank dates are stored as ZENLETEC_MIN_DATE, the marker ShowObject replaces with defaults.
    ''' TGTN is always the local time of the click, not txtTGTN. Room, TinhTrang and NguoiDung are
    ''' not read here; they are set by txtRoom_LostFocus and the combo handler.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try

            If txtNgayThang.Text.Trim <> "" Then
                mvarObjCurrent.NgayThang = CDate(txtNgayThang.Text.Trim)
            Else
                mvarObjCurrent.NgayThang = ZENLETEC_MIN_DATE
            End If
            If txtDateFrom.Text.Trim <> "" Then
                mvarObjCurrent.DateFrom = CDate(txtDateFrom.Text.Trim)
            Else
                mvarObjCurrent.DateFrom = ZENLETEC_MIN_DATE
            End If
            If txtDateTo.Text.Trim <> "" Then
                mvarObjCurrent.DateTo = CDate(txtDateTo.Text.Trim)
            Else
                mvarObjCurrent.DateTo = ZENLETEC_MIN_DATE
            End If
            mvarObjCurrent.Remark = Me.txtRemark.Text.Trim
            ' Example: "" gives 0 and "12" gives 12; text that does not convert throws and is
            ' caught below, so the function returns False.
            mvarObjCurrent.CapDo = If(Me.txtCapDo.Text.Trim <> "", CInt(Me.txtCapDo.Text.Trim), 0)
            mvarObjCurrent.TGTN = Date.Now
            mvarObjCurrent.FlagType = If(Me.txtFlagType.Text.Trim <> "", CInt(Me.txtFlagType.Text.Trim), 0)
            mvarObjCurrent.OnlyReservation = chkOnlyReservation.Checked

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Must run before ShowObject so FindStringExact can find the record's status; cboNguoiDung is
    ''' not filled here.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try
            mvarColTinhTrang.ShowToComboBox(cboTinhTrang)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Clears the controls only, not the record; assigning "0" to the numeric boxes raises
    ''' TextChanged, which can enable OK for an editable record.
    ''' </summary>
    Protected Friend Function ResetControls() As Boolean
        Try
            Me.txtRoom.Text = ""
            txtNgayThang.Text = ""
            txtDateFrom.Text = ""
            txtDateTo.Text = ""
            Me.cboTinhTrang.Text = ""
            txtRemark.Text = ""
            Me.cboNguoiDung.Text = ""
            txtCapDo.Text = "0"
            txtTGTN.Text = ""
            txtFlagType.Text = "0"
            txtStatus.Text = "0"
            Me.chkOnlyReservation.Checked = False
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Select Case True picks the branch by which combo raised the event; an empty selection stores
    ''' Nothing into the record.
    ''' </summary>
    Public Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNguoiDung.SelectedIndexChanged, cboTinhTrang.SelectedIndexChanged
        Try
            Select Case True
                Case sender Is cboTinhTrang
                    mvarObjCurrent.TinhTrang = Me.cboTinhTrang.SelectedItem
                Case sender Is cboNguoiDung
                    mvarObjCurrent.NguoiDung = Me.cboNguoiDung.SelectedItem
            End Select
            ' OK is enabled only for an editable record that is still a Block.
            If Not mvarObjCurrent.IsReadOnly And (mvarObjCurrent.Status = BHSKBlockRooms.TypeStatus.Block) Then
                Me.cmdOk.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The server date supplies defaults for unset dates: with server day D, an empty record shows
    ''' D, D+1 and D+4 as the date, start and end. It fails with a message if the record's Room,
    ''' TinhTrang or NguoiDung is Nothing.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Dim dServeDate As Date
        Try
            BSHotelSercurity.BSHSubFunctions.GetServeDate(dServeDate, mvarObjCurrent.DBWork)
            txtRoom.Text = mvarObjCurrent.Room.So
            txtNgayThang.Text = IIf(mvarObjCurrent.NgayThang <> ZENLETEC_MIN_DATE, mvarObjCurrent.NgayThang, dServeDate.Date)
            txtDateFrom.Text = IIf(mvarObjCurrent.DateFrom <> ZENLETEC_MIN_DATE, mvarObjCurrent.DateFrom, dServeDate.Date.AddDays(1))
            txtDateTo.Text = IIf(mvarObjCurrent.DateTo <> ZENLETEC_MIN_DATE, mvarObjCurrent.DateTo, dServeDate.Date.AddDays(4))
            ' FindStringExact returns -1 on no match, which clears the selection; setting
            ' SelectedIndex raises Combo_SelectedIndexChanged, which writes the item back into the
            ' record.
            Me.cboTinhTrang.SelectedIndex = cboTinhTrang.FindStringExact(mvarObjCurrent.TinhTrang.Ten.Trim)
            txtRemark.Text = mvarObjCurrent.Remark
            Me.cboNguoiDung.SelectedIndex = cboNguoiDung.FindStringExact(mvarObjCurrent.NguoiDung.UserName.Trim)
            ' A zero value is shown as 0; any other is formatted with FORMAT_NUMBER. IIf evaluates
            ' both branches.
            txtCapDo.Text = IIf(mvarObjCurrent.CapDo <> 0, mvarObjCurrent.CapDo.ToString(FORMAT_NUMBER), 0)
            txtFlagType.Text = IIf(mvarObjCurrent.FlagType <> 0, mvarObjCurrent.FlagType.ToString(FORMAT_NUMBER), 0)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Only path that changes the record's Room: blank or unchanged input (case-insensitive) is
    ''' ignored; an unknown room or one with ID 0 is rejected and focus is sent back to the box.
    ''' </summary>
    Private Sub txtRoom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRoom.LostFocus
        Try
            If txtRoom.Text.Trim = "" Then Exit Sub
            If txtRoom.Text.ToUpper.Trim = mvarObjCurrent.Room.So.ToUpper.Trim Then Exit Sub
            Dim objPhong As BLFOPhong05.BFOPhong
            objPhong = mvarColPhong.TimPhongTheoSo(txtRoom.Text.Trim, True)
            If objPhong Is Nothing Then
                MessageBox.Show("Room is not correct!" + vbCr + "Please choose other rooms!", "Choose Room", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRoom.SelectAll()
                txtRoom.Focus()
                Exit Sub
            ElseIf objPhong.ID = 0 Then
                MessageBox.Show("Room is not correct!" + vbCr + "Please choose other rooms!", "Choose Room", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRoom.SelectAll()
                txtRoom.Focus()
                Exit Sub
            End If
            mvarObjCurrent.Room = objPhong
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Checks run in order: user right, read-only, already UnBlock, then a confirmation whose
    ''' default button is Cancel. The block then ends at the server date, is saved under the
    ''' logged-in user, the room gets status mOptIDOK and the PhongBan state, and the dialog closes
    ''' with OK.
    ''' </summary>
    Private Sub cmdUnBlock_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUnBlock.Click
        Dim t As Date
        Try
            If Not mvarUserLogin.CheckRight(75, True) Then Exit Sub
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", "Un Block Room", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If (mvarObjCurrent.Status = BHSKBlockRooms.TypeStatus.UnBlock) Then
                MessageBox.Show("Room was not Blocked! Can't Un Block Room", "Un Block Room", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If MessageBox.Show("Are you sure Un Block Room?", "Confirmation", _
          MessageBoxButtons.OKCancel, MessageBoxIcon.Question, _
          MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            BSHotelSercurity.BSHSubFunctions.GetServeDate(t, mvarObjCurrent.DBWork)
            mvarObjCurrent.DateTo = t
            mvarObjCurrent.Status = BHSKBlockRooms.TypeStatus.UnBlock
            mvarObjCurrent.NguoiDung = mvarUserLogin
            ' The record is saved before the room updates, so if an update throws the saved record
            ' stays and the dialog stays open with the error shown.
            mvarObjCurrent.Save()
            Call BLFOPhong05.BFOPhong.UpdateTinhTrangPhong(mvarObjCurrent.DBWork, mLib1.mOptIDOK, mvarObjCurrent.Room.ID, mvarUserLogin.ID)
            Call BLFOPhong05.BFOPhong.UpdateTrangThaiPhongSachBan(mvarObjCurrent.DBWork, BLFOPhong05.BFOPhong.TypePhongSachBan.PhongBan, mvarObjCurrent.Room.So)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtRoom_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRoom.TextChanged

    End Sub

    Private Sub txtRoom_MouseCaptureChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRoom.MouseCaptureChanged

    End Sub
End Class
