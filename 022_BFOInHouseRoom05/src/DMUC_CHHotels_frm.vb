' A Windows Forms dialog for editing one hotel record, covering codes, name, address, two database
' name and IP address pairs, a port number and notes. ShowObject copies the current object into
' the text boxes, and TakeObject copies the trimmed text back. The OK button runs CheckValid and
' then TakeObject. When InputData is true, each OK copies the collection's settings onto the
' object, saves it if IsSaveInput is set, adds it to Col, and then loads a fresh blank object so
' the next record can be typed. Otherwise OK just closes the dialog. The caller must set mObject,
' and must set Col when InputData is true; InputData must be set before the form loads, because
' Load uses it to arrange the buttons.
Option Compare Text
Option Explicit On

Imports System.Windows.Forms
Imports BNH_SECURYTY05
Imports BLData60.BNHDataLibrary

Friend Class DMUC_CHHotels_frm
    Inherits Form

    ''' <summary>
    ''' Collection that receives new records in input mode and supplies their DBWork, DataIOMethod,
    ''' TableName, Title and related settings.
    ''' </summary>
    Private mvarCol As DMUC_CHHotels_Col
    ''' <summary>
    ''' True selects batch entry, where OK keeps the form open; false selects single edit, where OK
    ''' closes the dialog.
    ''' </summary>
    Private mvarInputData As Boolean
    ''' <summary>
    ''' Object bound to the text boxes; in input mode it is replaced by a new instance after each
    ''' accepted record.
    ''' </summary>
    Private mvarObjCurrent As DMUC_CHHotels_Cls
    ''' <summary>
    ''' When true, each record accepted in input mode is saved before it is added to Col; otherwise
    ''' it is only added.
    ''' </summary>
    Private mvarIsSaveInput As Boolean

    Private mvarColNguoiDung As BSColNguoiDung
    Private mvarUserLogin As BSNguoiDung

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Property ColNguoiDung() As BNH_SECURYTY05.BSColNguoiDung
        Get
            ColNguoiDung = mvarColNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSColNguoiDung)
            mvarColNguoiDung = Value
        End Set
    End Property

    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal value As Boolean)
            mvarIsSaveInput = value
        End Set
    End Property
    Public Property UserLogin() As BNH_SECURYTY05.BSNguoiDung
        Get
            UserLogin = mvarUserLogin
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarUserLogin = Value

        End Set
    End Property

    Public Property mObject() As DMUC_CHHotels_Cls
        Get
            mObject = mvarObjCurrent
        End Get
        Set(value As DMUC_CHHotels_Cls)
            mvarObjCurrent = value
        End Set
    End Property


    Private Function CheckValid() As Boolean
        Try
            ' Read-only objects are refused. If mvarObjCurrent is Nothing, the property access
            ' throws and the Catch returns False.
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                CheckValid = False
                Exit Function
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CheckValid = False
            Exit Function
        End Try

        Return True
    End Function

    Public Property Col() As DMUC_CHHotels_Col
        Get
            Col = mvarCol
        End Get
        Set(ByVal value As DMUC_CHHotels_Col)
            mvarCol = value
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

    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHotelGUID.TextChanged, txtHotelCode.TextChanged, txtHotelName.TextChanged, txtAddress.TextChanged, txtAddressGUID.TextChanged, txtDBName.TextChanged, txtIPAddress.TextChanged, txtDBNameMELREMEX.TextChanged, txtIPAddressMELREMEX.TextChanged, txtHotelNotes.TextChanged, txtPortNo.TextChanged, txtHotelCode1.TextChanged, txtHotelCode2.TextChanged, txtHotelCode3.TextChanged
        ' Only a non-blank change enables OK; blank text leaves the button as it was, and this
        ' handler never disables it.
        If (Not mvarObjCurrent Is Nothing) AndAlso (Not mvarObjCurrent.IsReadOnly) Then
            If sender.text.trim = "" Then
            Else
                cmdOk.Enabled = True
            End If
        End If
    End Sub

    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHotelGUID.KeyDown, txtHotelCode.KeyDown, txtHotelName.KeyDown, txtAddress.KeyDown, txtAddressGUID.KeyDown, txtDBName.KeyDown, txtIPAddress.KeyDown, txtDBNameMELREMEX.KeyDown, txtIPAddressMELREMEX.KeyDown, txtHotelNotes.KeyDown, txtPortNo.KeyDown, txtHotelCode1.KeyDown, txtHotelCode2.KeyDown, txtHotelCode3.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            ' Enter acts like Tab, moving focus to the next control.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHotelGUID.GotFocus, txtHotelCode.GotFocus, txtHotelName.GotFocus, txtAddress.GotFocus, txtAddressGUID.GotFocus, txtDBName.GotFocus, txtIPAddress.GotFocus, txtDBNameMELREMEX.GotFocus, txtIPAddressMELREMEX.GotFocus, txtHotelNotes.GotFocus, txtPortNo.GotFocus, txtHotelCode1.GotFocus, txtHotelCode2.GotFocus, txtHotelCode3.GotFocus
        ' Read-only boxes keep their own colour; only editable ones turn yellow while focused.
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHotelGUID.LostFocus, txtHotelCode.LostFocus, txtHotelName.LostFocus, txtAddress.LostFocus, txtAddressGUID.LostFocus, txtDBName.LostFocus, txtIPAddress.LostFocus, txtDBNameMELREMEX.LostFocus, txtIPAddressMELREMEX.LostFocus, txtHotelNotes.LostFocus, txtPortNo.LostFocus, txtHotelCode1.LostFocus, txtHotelCode2.LostFocus, txtHotelCode3.LostFocus

        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' OrElse skips TakeObject when the object is read-only, so the form's values are never
        ' written into it.
        If (Not CheckValid()) OrElse (Not TakeObject()) Then
            Exit Sub
        End If

        If mvarInputData Then
            ' Settings are copied from the collection before saving, so Save works against the
            ' collection's table and data access.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName

            If mvarIsSaveInput Then mvarObjCurrent.Save()

            mvarCol.Add(mvarObjCurrent)

            ' A fresh object takes the collection's settings, and ShowObject then refreshes the
            ' boxes for the next entry.
            mvarObjCurrent = New DMUC_CHHotels_Cls(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            ShowObject()

            ' OK is enabled again by txt_KeyChange once a field gets non-blank text. Cancel is not
            ' re-enabled anywhere in this form.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub


    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click

        ' Closes with OK without calling TakeObject; in input mode, records already added to Col
        ' stay there.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub DMUC_CHHotels_frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Draws OK as the default button, although it starts disabled until the user types.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False

        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' In edit mode, OK takes Cancel's place and Cancel takes the hidden None button's
            ' place. Cancel's old position is read before it is overwritten, so the visible
            ' buttons close the gap.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub

    Friend Function SetStatusControls() As Boolean
        Try
            ' This only disables buttons for read-only objects; it never enables them for writable
            ' ones.
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPortNo.KeyPress
        ' Keystrokes that IsNumber rejects are marked Handled, so they never reach the port box.
        If IsNumber(e) = False Then
            e.Handled = True
        End If
    End Sub


    Friend Function ShowObject() As Boolean
        Try
            With mvarObjCurrent
                txtHotelCode.Text = .HotelCode
                txtHotelName.Text = .HotelName
                txtAddress.Text = .Address
                txtDBName.Text = .DBName
                txtIPAddress.Text = .IPAddress
                txtDBNameMELREMEX.Text = .DBNameMELREMEX
                txtIPAddressMELREMEX.Text = .IPAddressMELREMEX
                txtHotelNotes.Text = .HotelNotes
                ' IIf evaluates both branches and returns Object. For example, a PortNo of 0 shows
                ' "0" and any other value is formatted with FORMAT_NUMBER, which matches the "0"
                ' that ResetControls writes.
                txtPortNo.Text = IIf(.PortNo <> 0, .PortNo.ToString(FORMAT_NUMBER), 0)

                txtHotelCode1.Text = .HotelCode1
                txtHotelCode2.Text = .HotelCode2
                txtHotelCode3.Text = .HotelCode3

                ' Print is disabled when ID is 0, and nothing here enables it again, even after
                ' later records.
                If .ID = 0 Then
                    cmdPrint.Enabled = False
                End If
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Show Object", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Friend Function TakeObject() As Boolean
        Try
            With mvarObjCurrent
                .HotelCode = txtHotelCode.Text.Trim
                .HotelName = txtHotelName.Text.Trim
                .Address = txtAddress.Text.Trim
                .DBName = txtDBName.Text.Trim
                .IPAddress = txtIPAddress.Text.Trim
                .DBNameMELREMEX = txtDBNameMELREMEX.Text.Trim
                .IPAddressMELREMEX = txtIPAddressMELREMEX.Text.Trim
                .HotelNotes = txtHotelNotes.Text.Trim
                ' A blank box gives port 0. Text that CInt cannot convert throws; the Catch shows
                ' the message and the function falls through to return False, the Boolean default,
                ' so cmdOk_Click stops before anything is saved.
                .PortNo = If(txtPortNo.Text.Trim <> "", CInt(txtPortNo.Text.Trim), 0)

                .HotelCode1 = txtHotelCode1.Text.Trim
                .HotelCode2 = txtHotelCode2.Text.Trim
                .HotelCode3 = txtHotelCode3.Text.Trim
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

    Protected Friend Function ResetControls() As Boolean
        Try
            ' The two GUID boxes are cleared here, but ShowObject does not fill them and
            ' TakeObject does not read them.
            txtHotelGUID.Text = ""
            txtHotelCode.Text = ""
            txtHotelName.Text = ""
            txtAddress.Text = ""
            txtAddressGUID.Text = ""
            txtDBName.Text = ""
            txtIPAddress.Text = ""
            txtDBNameMELREMEX.Text = ""
            txtIPAddressMELREMEX.Text = ""
            txtHotelNotes.Text = ""
            txtPortNo.Text = "0"

            txtHotelCode1.Text = ""
            txtHotelCode2.Text = ""
            txtHotelCode3.Text = ""

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Class
