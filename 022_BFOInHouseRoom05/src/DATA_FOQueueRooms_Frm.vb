' A Windows Forms dialog for editing one DATA_FOQueueRooms_Cls record, exposed as mObject,
' alongside its collection Col and the logged-in user. The caller sets these properties before the
' form loads. Pressing OK runs CheckValid and then TakeObject. In InputData mode it then copies
' the collection's settings onto the record, stamps the users, optionally saves, adds the record
' to Col, and swaps in a fresh record so the dialog stays open for the next entry. Otherwise OK
' just closes the dialog. The shared text-box handlers give focus highlighting, make Enter act as
' Tab, and restrict some boxes to number keys.
Option Compare Text
Imports BNH_SECURYTY05
Imports BLData60.BNHDataLibrary
Friend Class DATA_FOQueueRooms_Frm
    Inherits System.Windows.Forms.Form
    Dim mvarCol As DATA_FOQueueRooms_Coll
    ''' <summary>
    ''' When True, OK adds records to mvarCol and keeps the form open for the next one; when False,
    ''' OK only closes the dialog with the OK result.
    ''' </summary>
    Dim mvarInputData As Boolean
    Dim mvarObjCurrent As DATA_FOQueueRooms_Cls
    ''' <summary>
    ''' Checked only in InputData mode: when True the record calls Save before it is added to
    ''' mvarCol; when False it is only added.
    ''' </summary>
    Dim mvarIsSaveInput As Boolean
    Dim mvarColNguoiDung As BSColNguoiDung
    Dim mvarUserLogin As BSNguoiDung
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

    Public Property mObject() As DATA_FOQueueRooms_Cls
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As DATA_FOQueueRooms_Cls)
            mvarObjCurrent = Value
        End Set
    End Property
    Private Function CheckValid() As Boolean
        Dim strErrorMsg As String
        Try
            ' The read-only check comes first, so a locked record is rejected before any field is
            ' parsed.
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        ' Each date box is parsed only to test it, and the parsed value is discarded. Empty text
        ' counts as valid. Text such as "abc" makes CDate throw, which focuses that box and jumps
        ' to the shared error message.
        Try
            If txtNgayThang.Text.Trim <> "" Then
                Dim dtNgayThang As Date = CDate(txtNgayThang.Text.Trim)
            End If
        Catch ex As Exception
            strErrorMsg = "Invalid  NgayThang!"
            txtNgayThang.Focus()
            GoTo Error_Renamed
        End Try
        Try
            If txtNgayGioDen.Text.Trim <> "" Then
                Dim dtNgayGioDen As Date = CDate(txtNgayGioDen.Text.Trim)
            End If
        Catch ex As Exception
            strErrorMsg = "Invalid  NgayGioDen!"
            txtNgayGioDen.Focus()
            GoTo Error_Renamed
        End Try
        ' This is reached only when both date boxes are empty or parse successfully. The label
        ' below runs only through GoTo.
        Return True
Error_Renamed:
        MessageBox.Show(strErrorMsg, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function

    Public Property Col() As DATA_FOQueueRooms_Coll
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As DATA_FOQueueRooms_Coll)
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
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGUID.TextChanged, _
        txtParentGUID.TextChanged, txtNgayThang.TextChanged, txtInHouse.TextChanged, txtInHouseGUID.TextChanged, _
        txtGuestsFullName.TextChanged, txtRoomNo.TextChanged, txtRoomID.TextChanged, txtNgayGioDen.TextChanged, _
        txtSegPriority.TextChanged, txtCheckedIn.TextChanged, txtGhiChu.TextChanged, txtStatus.TextChanged, txtStatusAssign.TextChanged, _
        txtTGTN.TextChanged, txtTGTN2.TextChanged
        ' The sender is late-bound, so any of the listed text boxes works here. Whitespace-only
        ' text does not enable OK, and this handler never disables it.
        If Not mvarObjCurrent Is Nothing AndAlso Not mvarObjCurrent.IsReadOnly AndAlso sender.text.trim <> "" Then
            cmdOk.Enabled = True
        End If
    End Sub
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtGUID.KeyDown, txtParentGUID.KeyDown, txtNgayThang.KeyDown, txtInHouse.KeyDown, txtInHouseGUID.KeyDown, _
        txtGuestsFullName.KeyDown, txtRoomNo.KeyDown, txtRoomID.KeyDown, txtNgayGioDen.KeyDown, txtSegPriority.KeyDown, _
        txtCheckedIn.KeyDown, txtGhiChu.KeyDown, txtStatus.KeyDown, txtStatusAssign.KeyDown, _
        txtTGTN.KeyDown, txtTGTN2.KeyDown
        ' Enter is turned into a Tab keystroke, so it moves focus to the next control instead of
        ' triggering the default button.
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGUID.GotFocus, txtParentGUID.GotFocus, txtNgayThang.GotFocus, txtInHouse.GotFocus, txtInHouseGUID.GotFocus, txtGuestsFullName.GotFocus, txtRoomNo.GotFocus, txtRoomID.GotFocus, txtNgayGioDen.GotFocus, txtSegPriority.GotFocus, txtCheckedIn.GotFocus, txtGhiChu.GotFocus, txtStatus.GotFocus, txtStatusAssign.GotFocus, txtTGTN.GotFocus, txtTGTN2.GotFocus

        ' Read-only boxes keep their own color, so only editable fields turn yellow on focus and
        ' back to white on leaving.
        If Not sender.ReadOnly Then
            sender.BackColor = System.Drawing.Color.Yellow
        End If

    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGUID.LostFocus, txtParentGUID.LostFocus, txtNgayThang.LostFocus, txtInHouse.LostFocus, txtInHouseGUID.LostFocus, txtGuestsFullName.LostFocus, txtRoomNo.LostFocus, txtRoomID.LostFocus, txtNgayGioDen.LostFocus, txtSegPriority.LostFocus, txtCheckedIn.LostFocus, txtGhiChu.LostFocus, txtStatus.LostFocus, txtStatusAssign.LostFocus, txtTGTN.LostFocus, txtTGTN2.LostFocus

        If Not sender.ReadOnly Then
            sender.BackColor = System.Drawing.Color.White
        End If

    End Sub
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Nothing is changed unless validation passes and TakeObject returns True.
        If CheckValid() Then
            If TakeObject() Then
                If mvarInputData Then
                    mvarObjCurrent.DBWork = mvarCol.DBWork
                    mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                    mvarObjCurrent.TableName = mvarCol.TableName
                    mvarObjCurrent.Title = mvarCol.Title
                    ' NguoiDung2 is set only for a record whose ID is 0. NguoiDung is overwritten
                    ' with the current user on every entry.
                    If mvarObjCurrent.ID = 0 Then
                        mvarObjCurrent.NguoiDung2 = mvarUserLogin
                    End If
                    mvarObjCurrent.NguoiDung = mvarUserLogin
                    mvarObjCurrent.ReportFileName = Me.mvarCol.ReportFileName
                    If mvarIsSaveInput Then mvarObjCurrent.Save()
                    ' The record joins the collection whether or not it was saved. A new object is
                    ' then built from the collection's settings, including ACCWork, to take the
                    ' next entry.
                    mvarCol.Add(mvarObjCurrent)
                    mvarObjCurrent = New DATA_FOQueueRooms_Cls(mvarCol.TableName)
                    mvarObjCurrent.DBWork = mvarCol.DBWork
                    mvarObjCurrent.ACCWork = mvarCol.ACCWork
                    mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                    mvarObjCurrent.Title = mvarCol.Title
                    mvarObjCurrent.TableName = mvarCol.TableName

                    ' ShowObject stamps both user fields on the fresh record if its ID is 0. OK
                    ' and Cancel are then disabled until editing re-enables OK through the change
                    ' handlers.
                    ShowObject()
                    cmdOk.Enabled = False
                    cmdCancel.Enabled = False
                Else
                    DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If
        End If
    End Sub
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' Closes with the OK result without validating or adding anything that is currently typed
        ' in. In InputData mode this is how the user finishes after adding records.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub
    Private Sub DATA_FOQueueRooms_Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Draws OK as the default button. OK starts disabled until a field changes.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' When cmdNone is hidden, OK takes Cancel's position and Cancel takes cmdNone's. The
            ' order matters: cmdCancel.Location is read before it is overwritten.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    Friend Function SetStatusControls() As Boolean
        Try
            ' Only disables buttons and never re-enables them. On an exception the message is
            ' shown and the function returns the default value, False.
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInHouse.KeyPress, txtRoomID.KeyPress, txtSegPriority.KeyPress, txtStatus.KeyPress, txtStatusAssign.KeyPress
        ' Setting Handled discards the key press, so these boxes accept only keys that IsNumber
        ' allows.
        If Not IsNumber(e) Then
            e.Handled = True
        End If
    End Sub
    Friend Function ShowObject() As Boolean
        Try
            With mvarObjCurrent
                ' A record with ID 0 is treated as new: both user fields get the logged-in user,
                ' and printing is disabled.
                If .ID = 0 Then
                    .NguoiDung = mvarUserLogin
                    .NguoiDung2 = mvarUserLogin
                End If
                If .ID = 0 Then cmdPrint.Enabled = False
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Queue Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Friend Function TakeObject() As Boolean
        Try
            ' Returns True without reading the controls. cmdOk_Click goes on to validate and add
            ' the record based on this value.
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
    ''' Numeric boxes are reset to "0" and the rest to empty text. Each assignment raises
    ''' TextChanged, so the "0" values can enable OK through txt_KeyChange when the current record
    ''' is editable.
    ''' </summary>
    Protected Friend Function ResetControls() As Boolean
        Try
            txtGUID.Text = ""
            txtParentGUID.Text = ""
            txtNgayThang.Text = ""
            txtInHouse.Text = "0"
            txtInHouseGUID.Text = ""
            txtGuestsFullName.Text = ""
            txtRoomNo.Text = ""
            txtRoomID.Text = "0"
            txtNgayGioDen.Text = ""
            txtSegPriority.Text = "0"
            txtCheckedIn.Text = ""
            txtGhiChu.Text = ""
            txtStatus.Text = "0"
            txtStatusAssign.Text = "0"
            cboNguoiDung.Text = ""
            txtTGTN.Text = ""
            cboNguoiDung2.Text = ""
            txtTGTN2.Text = ""
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Public Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles cboNguoiDung.SelectedIndexChanged, cboNguoiDung2.SelectedIndexChanged
        Try
            ' Select Case True runs the first branch whose condition holds, which matches the
            ' sender against each combo. An item that is not a BSNguoiDung throws in CType and
            ' lands in the catch below.
            Select Case True
                Case sender Is cboNguoiDung
                    mvarObjCurrent.NguoiDung = CType(cboNguoiDung.SelectedItem, BSNguoiDung)
                Case sender Is cboNguoiDung2
                    mvarObjCurrent.NguoiDung2 = CType(cboNguoiDung2.SelectedItem, BSNguoiDung)
            End Select
            ' Any user selection on an editable record enables OK. The check runs after the
            ' assignment, so a read-only record still gets the new user value but OK stays
            ' unchanged.
            If Not mvarObjCurrent.IsReadOnly Then
                Me.cmdOk.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
