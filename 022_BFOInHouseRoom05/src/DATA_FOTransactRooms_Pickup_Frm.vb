' A dialog for editing one pickup record: pickup point code, name, phone, note, drop-off point,
' coordinates, pickup time, and an arrival vehicle and a departure vehicle. It works in one of two
' modes. In plain mode it closes with OK so the caller can read mObject. In input mode (InputData)
' each confirmed record is stamped, optionally saved, added to Col, and replaced by a blank record
' for the next entry. The caller must set Col, mObject, UserLogin and mObjColCarsPickup, and call
' PrepareControls before ShowObject, because most handlers use these without checking for Nothing.
' Option Compare Text makes the string = and <> tests in this file ignore case.
Option Compare Text
Imports System.Data.SqlClient
Imports IxdaLio.BHMRunMode
Imports IxdaLio.BHMVietNamese
Imports BLData60.BNHDataLibrary
Imports BNH_SECURYTY05
Friend Class DATA_FOTransactRooms_Pickup_Frm
    Inherits System.Windows.Forms.Form
    '------------------------------------------------------------------
    'Purpose: default collection
    '------------------------------------------------------------------
    Private mvarCol As DATA_FOTransactRooms_Pickup_Coll
    '------------------------------------------------------------------
    'Purpose: show/save input events
    '------------------------------------------------------------------
    Private mvarInputData As Boolean

    '------------------------------------------------------------------
    'Purpose: current object
    '------------------------------------------------------------------
    Private mvarObjCurrent As DATA_FOTransactRooms_Pickup_Cls
    ''' <summary>
    ''' Read only in input mode: when True, cmdOk calls Save on each record before adding it to Col;
    ''' when False the record is only added to Col.
    ''' </summary>
    Private mvarIsSaveInput As Boolean


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub


    '------------------------------------------------------------------
    'Purpose: flag to save input data
    '------------------------------------------------------------------
    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property


    '------------------------------------------------------------------
    'Purpose: ColNguoiDung property
    '------------------------------------------------------------------
    Private mvarColNguoiDung As BSColNguoiDung
    Public Property ColNguoiDung() As BSColNguoiDung
        Get
            Return mvarColNguoiDung
        End Get
        Set(ByVal Value As BSColNguoiDung)
            mvarColNguoiDung = Value 'update by ref
        End Set
    End Property

    ''' <summary>
    ''' The shared vehicle list that fills both vehicle combos; cmdNew appends newly created
    ''' vehicles to it.
    ''' </summary>
    Public mObjColCarsPickup As DMUC_CHCarPickup_Coll

    '------------------------------------------------------------------
    'Purpose: SqlConnection object
    '------------------------------------------------------------------
    Public DBW As SqlConnection
    '------------------------------------------------------------------
    'Purpose: UserLogin property
    '------------------------------------------------------------------
    Private mvarUserLogin As BSNguoiDung
    ''' <summary>
    ''' A separate public field from the UserLogin backing field; every rights check and user stamp
    ''' in this form reads mvarUserLogin.
    ''' </summary>
    Public mObjUserLogIn As BSNguoiDung
    Private mvarObjVehiclesSelected As DMUC_CHCarPickup_Cls
    Public Property UserLogin() As BSNguoiDung
        Get
            Return mvarUserLogin
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property

    '------------------------------------------------------------------
    'Purpose: object property
    '------------------------------------------------------------------
    Public Property mObject() As DATA_FOTransactRooms_Pickup_Cls
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As DATA_FOTransactRooms_Pickup_Cls)
            mvarObjCurrent = Value
        End Set
    End Property

    '------------------------------------------------------------------
    'Purpose: Check Valid
    '------------------------------------------------------------------
    Private Function CheckValid() As Boolean
        Try
            ' Returns False for read-only records so cmdOk stops before TakeObject overwrites
            ' them; any exception also yields False after showing its message.
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                CheckValid = False
                Exit Function
            End If
            CheckValid = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CheckValid = False
        End Try
    End Function


    '------------------------------------------------------------------
    'Purpose: collection property
    '------------------------------------------------------------------
    Public Property Col() As DATA_FOTransactRooms_Pickup_Coll
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As DATA_FOTransactRooms_Pickup_Coll)
            mvarCol = Value
        End Set
    End Property


    '------------------------------------------------------------------
    'Purpose: InputData property
    '------------------------------------------------------------------
    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    '------------------------------------------------------------------
    'Purpose: events for all controls
    '------------------------------------------------------------------
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As EventArgs) _
        Handles txtMaDiemDon.TextChanged, txtTenDiemDon.TextChanged, txtDienThoai.TextChanged, txtGhiChu.TextChanged, txtDiemTraKhach.TextChanged, txtLongtitude.TextChanged, txtLatitude.TextChanged, txtMaDiemDon.TextChanged
        ' OK is enabled by the first non-blank edit on an editable record and is never disabled
        ' here, so clearing a box afterwards leaves OK enabled. The call sender.text is late-bound
        ' and works because this file does not turn on Option Strict.
        If Not mvarObjCurrent Is Nothing Then
            If Not mvarObjCurrent.IsReadOnly Then
                If sender.text.trim <> "" Then
                    cmdOk.Enabled = True
                End If
            End If
        End If
    End Sub
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtMaDiemDon.KeyDown, txtTenDiemDon.KeyDown, txtDienThoai.KeyDown, txtGhiChu.KeyDown, txtDiemTraKhach.KeyDown, txtLongtitude.KeyDown, txtLatitude.KeyDown
        ' Enter is turned into Tab, so pressing Enter moves focus to the next control in tab
        ' order.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As EventArgs) Handles txtDiemTraKhach.GotFocus, txtLongtitude.GotFocus, txtLatitude.GotFocus, txtMaDiemDon.GotFocus, txtTenDiemDon.GotFocus, txtDienThoai.GotFocus, txtGhiChu.GotFocus
        ' Only editable boxes turn yellow while focused; the LostFocus handler sets them back to
        ' white, and read-only boxes keep their own color.
        If Not sender.ReadOnly Then sender.BackColor = Drawing.Color.Yellow
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As EventArgs) Handles txtDiemTraKhach.LostFocus, txtMaDiemDon.LostFocus, txtLongtitude.LostFocus, txtLatitude.LostFocus, txtTenDiemDon.LostFocus, txtDienThoai.LostFocus, txtGhiChu.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = Drawing.Color.White
    End Sub


    '------------------------------------------------------------------
    'Purpose: Ok Click
    '------------------------------------------------------------------
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' The checks run in this order: user right, then the read-only check, then copying the
        ' controls into the record. If any step fails, the handler exits and nothing is added to
        ' Col.
        If Not mvarUserLogin.CheckRight(BusinessValidate.ConCarPickup_Add, True) Then Exit Sub
        If Not CheckValid() Then Exit Sub
        If Not TakeObject() Then Exit Sub
        ' The record takes its connection, IO method, table, title and report file from the
        ' collection so that Save writes to the same place. NguoiDung2 is stamped only on new
        ' records (ID 0); NguoiDung is stamped on every save.
        If mvarInputData Then 'just add info to the collection
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            If mvarObjCurrent.ID = 0 Then mvarObjCurrent.NguoiDung2 = mvarUserLogin
            mvarObjCurrent.NguoiDung = mvarUserLogin
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName

            If mvarIsSaveInput Then mvarObjCurrent.Save()
            mvarCol.Add(mvarObjCurrent)
            'create new object cho nhap tiep
            mvarObjCurrent = New DATA_FOTransactRooms_Pickup_Cls(mvarCol.TableName)
            ' The blank record gets the same collection settings, so the next entry is saved and
            ' added in the same way; ShowObject then stamps both users because its ID is 0.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            ShowObject()
            ' This has to come after ShowObject. Filling the boxes and combos fires their change
            ' handlers, which can enable OK again.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            ' Plain mode: the controls have already been copied into mvarObjCurrent, so the caller
            ' reads the result through mObject.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' Closes with OK without reading the controls. In input mode this ends the entry loop, and
        ' Col keeps only the records already added.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub DATA_FOTransactRooms_Pickup_Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdOk.NotifyDefault(True)
        ' OK stays disabled until a text edit or a vehicle selection enables it.
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' With None hidden, OK takes Cancel's position and Cancel takes None's.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    '------------------------------------------------------------------
    'Purpose: set edit mode
    '------------------------------------------------------------------
    Friend Function SetStatusControls() As Boolean
        Try
            ' A read-only record turns off both OK and None. The function still returns True; it
            ' returns False, by default, only when an exception occurs.
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            End If
            SetStatusControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As KeyPressEventArgs) _
        Handles txtLongtitude.KeyPress, txtLatitude.KeyPress
        ' The KeyPress handler discards keystrokes that IsNumber rejects. Pasted text does not
        ' raise KeyPress, so TakeObject's CDbl can still meet text that is not a number.
        If Not IsNumber(e) Then e.Handled = True
    End Sub


    '------------------------------------------------------------------
    'Purpose: show members to controls
    '------------------------------------------------------------------
    Friend Function ShowObject() As Boolean
        Try
            With mvarObjCurrent
                ' In this single-line If, both statements after Then depend on the condition, so
                ' the users are stamped only on new records.
                If .ID = 0 Then .NguoiDung = mvarUserLogin : .NguoiDung2 = mvarUserLogin
                ' IIf evaluates both branches, and a zero value shows as "0". The round-trip
                ' format keeps every digit, so TakeObject reads back the same value.
                Me.txtLongtitude.Text = IIf(.Longtitude <> 0, _
                    .Longtitude.ToString("R"), 0)
                Me.txtLatitude.Text = IIf(.Latitude <> 0, _
                    .Latitude.ToString("R"), 0)
                ' Setting these texts fires txt_KeyChange, so loading a record with non-blank
                ' fields enables OK.
                Me.txtMaDiemDon.Text = .MaDiemDon
                Me.txtTenDiemDon.Text = .TenDiemDon
                Me.txtDienThoai.Text = .DienThoai
                Me.txtGhiChu.Text = .GhiChu
                ' If PickUpTime falls outside the picker's MinDate to MaxDate range, an exception
                ' is raised, shown under the title "Show Pickup", and the function returns False.
                Me.dtpPickupTime.Value = .PickUpTime
                ' FindStringExact ignores case and returns -1 when the plate is not listed, which
                ' clears the selection. A match fires SelectedIndexChanged, which writes the
                ' vehicle back into the record and enables OK. A record with no vehicle object
                ' fails here with an exception.
                Me.cboPickupVehiclesDep.SelectedIndex = Me.cboPickupVehiclesDep.FindStringExact(.PickUpVehicleDepartureObj.BienSo.Trim)
                Me.cboPickupVehicles.SelectedIndex = Me.cboPickupVehicles.FindStringExact(.PickUpVehicleObj.BienSo.Trim)

                ' Only the drop-off point is trimmed on display.
                Me.txtDiemTraKhach.Text = .DiemTraKhach.Trim
            End With
            ShowObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Show Pickup", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ShowObject = False
        End Try
    End Function

    '------------------------------------------------------------------
    'Purpose: take members from controls to member
    '------------------------------------------------------------------
    Friend Function TakeObject() As Boolean
        Try
            ' An empty box gives 0; otherwise CDbl parses the text using the current culture. If
            ' parsing fails, the exception is shown and the function returns False. A bad latitude
            ' leaves the longitude already assigned. Example: "" gives 0, and "x" stops at the
            ' catch.
            mvarObjCurrent.Longtitude = If(Me.txtLongtitude.Text.Trim <> "", CDbl(Me.txtLongtitude.Text.Trim), 0)
            mvarObjCurrent.Latitude = If(Me.txtLatitude.Text.Trim <> "", CDbl(Me.txtLatitude.Text.Trim), 0)
            mvarObjCurrent.MaDiemDon = Me.txtMaDiemDon.Text.Trim
            mvarObjCurrent.TenDiemDon = Me.txtTenDiemDon.Text.Trim
            mvarObjCurrent.DienThoai = Me.txtDienThoai.Text.Trim
            mvarObjCurrent.GhiChu = Me.txtGhiChu.Text.Trim

            'them kieu
            mvarObjCurrent.DiemTraKhach = Me.txtDiemTraKhach.Text.Trim

            ' The vehicles are not read here because the two combo handlers write them into the
            ' record as soon as a selection is made.
            mvarObjCurrent.PickUpTime = Me.dtpPickupTime.Value

            ' The False result on failure comes from the function's default return value.
            TakeObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '------------------------------------------------------------------
    'Purpose: prepare some combos
    '------------------------------------------------------------------
    Public Function PrepareControls() As Boolean
        Try
            ' Both combos are filled from the same list. This must run before ShowObject, because
            ' ShowObject selects vehicles by matching text against the combo items.
            mObjColCarsPickup.ShowToComboBox(Me.cboPickupVehicles)
            mObjColCarsPickup.ShowToComboBox(Me.cboPickupVehiclesDep)

            PrepareControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '------------------------------------------------------------------
    'Purpose: reset member
    '------------------------------------------------------------------
    Protected Friend Function ResetControls() As Boolean
        Try
            ' Coordinates reset to "0", matching how ShowObject displays a zero value. The
            ' drop-off point, pickup time and vehicle selections are left as they are.
            Me.txtLongtitude.Text = "0"
            Me.txtLatitude.Text = "0"
            Me.txtMaDiemDon.Text = ""
            Me.txtTenDiemDon.Text = ""
            Me.txtDienThoai.Text = ""
            Me.txtGhiChu.Text = ""
            ResetControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ResetControls = False
        End Try
    End Function

    Private Sub cboPickupVehicles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPickupVehicles.SelectedIndexChanged
        ' Clearing Items or selecting index -1 raises this event with no selected item; the
        ' handler ignores that case, so the record keeps its previous vehicle.
        If Me.cboPickupVehicles.SelectedItem Is Nothing Then Exit Sub
        ' Combo items must be DMUC_CHCarPickup_Cls instances. The GUID is copied so that the key
        ' field matches the vehicle object.
        mvarObjCurrent.PickUpVehicleObj = CType(Me.cboPickupVehicles.SelectedItem, DMUC_CHCarPickup_Cls)
        mvarObjCurrent.PickUpVehicle = mvarObjCurrent.PickUpVehicleObj.GUID
        Me.cmdOk.Enabled = True
    End Sub


    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        Try
            ' The new vehicle uses the current record's connection for its Save.
            Dim objTempNew As New DMUC_CHCarPickup_Cls
            objTempNew.DBWork = mvarObjCurrent.DBWork
            ' Show is given no user here, unlike cmdEdit. The creator and editor are stamped
            ' afterwards, with the creator set only while ID is 0.
            If DMUC_CHCarPickup_Ctrl.Show(objTempNew, "New Car Pickup", Nothing) Then
                objTempNew.NguoiDung = Me.mvarUserLogin
                If objTempNew.ID = 0 Then objTempNew.NguoiDung2 = Me.mvarUserLogin
                objTempNew.Save()
                mObjColCarsPickup.Add(objTempNew)

                Dim sPickupVehicle As String = ""
                Dim sPickupVehicleDep As String = ""
                ' Clearing Items drops each combo's selection, so the displayed plates are
                ' captured first and used to restore the selection after the refill.
                sPickupVehicle = cboPickupVehicles.Text
                sPickupVehicleDep = cboPickupVehiclesDep.Text

                cboPickupVehicles.Items.Clear()
                cboPickupVehiclesDep.Items.Clear()
                mObjColCarsPickup.ShowToComboBox(Me.cboPickupVehicles)
                mObjColCarsPickup.ShowToComboBox(Me.cboPickupVehiclesDep)

                ' An empty arrival combo selects the vehicle just created; otherwise the previous
                ' plate is selected again. Example: arrival empty and departure showing "X" makes
                ' arrival show the new plate and keeps departure at "X".
                If sPickupVehicle = "" Then
                    cboPickupVehicles.SelectedIndex = cboPickupVehicles.FindStringExact(objTempNew.BienSo.Trim)
                Else
                    cboPickupVehicles.SelectedIndex = cboPickupVehicles.FindStringExact(sPickupVehicle.Trim)
                End If

                If sPickupVehicleDep = "" Then
                    cboPickupVehiclesDep.SelectedIndex = cboPickupVehiclesDep.FindStringExact(objTempNew.BienSo.Trim)
                Else
                    cboPickupVehiclesDep.SelectedIndex = cboPickupVehiclesDep.FindStringExact(sPickupVehicleDep.Trim)
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Errror", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        Try
            ' Does nothing when no arrival vehicle has been chosen, since its GUID is still empty.
            If mvarObjCurrent.PickUpVehicleObj.GUID = Guid.Empty Then Exit Sub
            If Not DMUC_CHCarPickup_Ctrl.Show(mvarObjCurrent.PickUpVehicleObj, "Edit Car Pickup", mvarUserLogin) Then Exit Sub
            ' The edited vehicle is saved through the current record's connection after the edit
            ' dialog confirms.
            mvarObjCurrent.PickUpVehicleObj.DBWork = mvarObjCurrent.DBWork
            mvarObjCurrent.PickUpVehicleObj.Save()

            ' Only the arrival combo is cleared, refilled and reselected by the edited plate; the
            ' departure combo keeps its current items.
            cboPickupVehicles.Items.Clear()
            mObjColCarsPickup.ShowToComboBox(Me.cboPickupVehicles)
            cboPickupVehicles.SelectedIndex = cboPickupVehicles.FindStringExact(mvarObjCurrent.PickUpVehicleObj.BienSo.Trim)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Errror", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub cboPickupVehiclesDep_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPickupVehiclesDep.SelectedIndexChanged
        ' Mirrors the arrival handler for the departure vehicle: it ignores a cleared selection,
        ' then copies the vehicle object and its GUID into the record and enables OK.
        If Me.cboPickupVehiclesDep.SelectedItem Is Nothing Then Exit Sub
        mvarObjCurrent.PickUpVehicleDepartureObj = CType(Me.cboPickupVehiclesDep.SelectedItem, DMUC_CHCarPickup_Cls)
        mvarObjCurrent.PickUpVehicleDeparture = mvarObjCurrent.PickUpVehicleDepartureObj.GUID
        Me.cmdOk.Enabled = True
    End Sub
End Class
