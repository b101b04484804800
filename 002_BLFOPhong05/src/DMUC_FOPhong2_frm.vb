' Edits one record of connecting-room data in a Windows Forms dialog: a connecting room type, name
' and number, plus six room-type/room-number text pairs. The caller sets mObject, Col, InputData
' and IsSaveInput before showing the form. ShowObject copies the object's properties into the text
' boxes, and TakeObject copies trimmed text back. When OK is pressed in edit mode, the dialog
' closes. In input mode, OK optionally saves, adds the object to the collection and shows a fresh
' blank object, so entry can continue. All text boxes share handlers for enabling OK, moving on
' with Enter, and focus highlighting.
Imports BNH_SECURYTY05
Friend Class DMUC_FOPhong2_frm
    Inherits System.Windows.Forms.Form
#Region "Member Variables"
    ''' <summary>
    ''' Receives each record added in input mode; its DBWork, DataIOMethod, TableName and Title are
    ''' copied onto objects before they are saved or shown.
    ''' </summary>
    Private mvarCol As DMUC_FOPhong2_Coll
    ''' <summary>
    ''' True means input mode: OK adds the record and keeps the form open, and the None button is
    ''' shown to finish. False means OK simply closes the form.
    ''' </summary>
    Private mvarInputData As Boolean
    ''' <summary>
    ''' Replaced by a new blank object after each add in input mode, so it always refers to the
    ''' record on screen.
    ''' </summary>
    Private mvarObjCurrent As DMUC_FOPhong2_Cls
    ''' <summary>
    ''' When True, the object is saved before it joins the collection; otherwise it is only added to
    ''' the collection.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    Private mvarColNguoiDung As BSColNguoiDung
    Private mvarUserLogin As BSNguoiDung
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property ColNguoiDung() As BSColNguoiDung
        Get
            Return Me.mvarColNguoiDung
        End Get
        Set(ByVal value As BSColNguoiDung)
            Me.mvarColNguoiDung = value
        End Set
    End Property

    Public Property IsSaveInput() As Boolean
        Get
            Return Me.mvarIsSaveInput
        End Get
        Set(ByVal value As Boolean)
            Me.mvarIsSaveInput = value
        End Set
    End Property
    Public Property UserLogin() As BSNguoiDung
        Get
            Return Me.mvarUserLogin
        End Get
        Set(ByVal value As BSNguoiDung)
            Me.mvarUserLogin = value
        End Set
    End Property
    Public Property mObject() As DMUC_FOPhong2_Cls
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As DMUC_FOPhong2_Cls)
            mvarObjCurrent = Value
        End Set
    End Property
    ''' <summary>
    ''' Any exception raised while checking is shown in a message box and also yields False, so
    ''' cmdOk_Click stops before taking data.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True
    End Function
#Region "Collection Property"
    Public Property Col() As DMUC_FOPhong2_Coll
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As DMUC_FOPhong2_Coll)
            mvarCol = Value
        End Set
    End Property
#End Region
    Public Property InputData() As Boolean
        Get
            Return Me.mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            Me.mvarInputData = Value
        End Set
    End Property
#Region "Progam common use"
    ''' <summary>
    ''' OK is only ever enabled here, never disabled, so clearing a box afterwards leaves it
    ''' enabled. sender is read through late binding, so every handled control must expose Text.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHotelId.TextChanged, txtGUID.TextChanged, txtConnectRType.TextChanged, txtConnectRTypeName.TextChanged, txtConnectRoomNo.TextChanged, txtRT1.TextChanged, txtRN1.TextChanged, txtRT2.TextChanged, txtRN2.TextChanged, txtRT3.TextChanged, txtRN3.TextChanged, txtRT4.TextChanged, txtRN4.TextChanged, txtRT5.TextChanged, txtRN5.TextChanged, txtRT6.TextChanged, txtRN6.TextChanged
        If Not Me.mvarObjCurrent Is Nothing Then
            If mvarObjCurrent.IsReadOnly = False AndAlso sender.text.trim <> "" Then
                Me.cmdOk.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Pressing Enter in any field moves focus to the next control, the same as pressing Tab.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHotelId.KeyDown, txtGUID.KeyDown, txtConnectRType.KeyDown, txtConnectRTypeName.KeyDown, txtConnectRoomNo.KeyDown, txtRT1.KeyDown, txtRN1.KeyDown, txtRT2.KeyDown, txtRN2.KeyDown, txtRT3.KeyDown, txtRN3.KeyDown, txtRT4.KeyDown, txtRN4.KeyDown, txtRT5.KeyDown, txtRN5.KeyDown, txtRT6.KeyDown, txtRN6.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHotelId.GotFocus, txtGUID.GotFocus, txtConnectRType.GotFocus, txtConnectRTypeName.GotFocus, txtConnectRoomNo.GotFocus, txtRT1.GotFocus, txtRN1.GotFocus, txtRT2.GotFocus, txtRN2.GotFocus, txtRT3.GotFocus, txtRN3.GotFocus, txtRT4.GotFocus, txtRN4.GotFocus, txtRT5.GotFocus, txtRN5.GotFocus, txtRT6.GotFocus, txtRN6.GotFocus
        ' Read-only boxes are skipped so their look doesn't change when they take focus.
        If Not (sender.ReadOnly) Then
            sender.BackColor = Color.Yellow
        End If
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHotelId.LostFocus, txtGUID.LostFocus, txtConnectRType.LostFocus, txtConnectRTypeName.LostFocus, txtConnectRoomNo.LostFocus, txtRT1.LostFocus, txtRN1.LostFocus, txtRT2.LostFocus, txtRN2.LostFocus, txtRT3.LostFocus, txtRN3.LostFocus, txtRT4.LostFocus, txtRN4.LostFocus, txtRT5.LostFocus, txtRN5.LostFocus, txtRT6.LostFocus, txtRN6.LostFocus
        ' Restores the white background set on focus, again leaving read-only boxes untouched.
        If Not (sender.ReadOnly) Then
            sender.BackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Order matters: read-only check, then form-to-object copy, then either close (edit mode) or
    ''' save/add/reset (input mode).
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If CheckValid() = False Then Return
        If TakeObject() = False Then
            Exit Sub
        Else
            If mvarInputData = True Then
                ' Collection settings are copied before Save, so the save uses the collection's
                ' data access and table.
                mvarObjCurrent.DBWork = mvarCol.DBWork
                mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                mvarObjCurrent.TableName = mvarCol.TableName
                mvarObjCurrent.Title = mvarCol.Title
                mvarObjCurrent.ReportFileName = mvarCol.ReportFileName

                If mvarIsSaveInput Then mvarObjCurrent.Save()
                mvarCol.Add(mvarObjCurrent)
                ' The fresh object gets ACCWork but not ReportFileName; ReportFileName is copied
                ' just before the next save. ShowObject then refreshes every mapped box with the
                ' new object's values.
                mvarObjCurrent = New DMUC_FOPhong2_Cls(mvarCol.TableName)
                mvarObjCurrent.DBWork = mvarCol.DBWork
                mvarObjCurrent.ACCWork = mvarCol.ACCWork
                mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                mvarObjCurrent.Title = mvarCol.Title
                mvarObjCurrent.TableName = mvarCol.TableName

                ShowObject()

                ' After an add, OK stays off until the user types again, and Cancel stays
                ' disabled, so leaving the form goes through None.
                Me.cmdOk.enabled = False
                Me.cmdCancel.enabled = False
            Else
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If

    End Sub
    ''' <summary>
    ''' Closes with OK without taking the form's data; in input mode this ends entry after records
    ''' have been added.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' OK starts disabled until a text box change enables it. In edit mode, None is hidden and the
    ''' buttons shift: OK moves to Cancel's old spot, then Cancel moves to None's spot, so the
    ''' visible pair keeps its right-hand position.
    ''' </summary>
    Private Sub DMUC_FOPhong2_frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.cmdOk.NotifyDefault(True)
        Me.cmdOk.Enabled = False
        If mvarInputData Then
            Me.cmdNone.Enabled = True
            Me.cmdNone.Visible = True
        Else
            Me.cmdNone.Enabled = False
            Me.cmdNone.Visible = False
            Me.cmdOk.Location = Me.cmdCancel.Location
            Me.cmdCancel.Location = Me.cmdNone.Location
        End If
    End Sub
    ''' <summary>
    ''' Only disables buttons for a read-only object and never re-enables them, so calling it for an
    ''' editable object leaves the buttons as they were.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                Me.cmdOk.Enabled = False
                Me.cmdNone.Enabled = False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
#End Region

#Region "Program specialized"

    ''' <summary>
    ''' The HotelId and GUID boxes are not filled here. Errors use a fixed title instead of the
    ''' object's Title.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Try
            With mvarObjCurrent
                txtConnectRType.Text = .ConnectRType
                txtConnectRTypeName.Text = .ConnectRTypeName
                txtConnectRoomNo.Text = .ConnectRoomNo
                txtRT1.Text = .RT1
                txtRN1.Text = .RN1
                txtRT2.Text = .RT2
                txtRN2.Text = .RN2
                txtRT3.Text = .RT3
                txtRN3.Text = .RN3
                txtRT4.Text = .RT4
                txtRN4.Text = .RN4
                txtRT5.Text = .RT5
                txtRN5.Text = .RN5
                txtRT6.Text = .RT6
                txtRN6.Text = .RN6
                ' An ID of 0 is treated as a record without a stored row, so Print is turned off;
                ' a nonzero ID leaves Print in its current state.
                If .ID = 0 Then
                    cmdPrint.Enabled = False
                End If
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Connecting Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Trims every box before writing it back, so "  A1 " is stored as "A1". The HotelId and GUID
    ''' boxes are not read.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            mvarObjCurrent.ConnectRType = txtConnectRType.Text.Trim
            mvarObjCurrent.ConnectRTypeName = txtConnectRTypeName.Text.Trim
            mvarObjCurrent.ConnectRoomNo = txtConnectRoomNo.Text.Trim
            mvarObjCurrent.RT1 = txtRT1.Text.Trim
            mvarObjCurrent.RN1 = txtRN1.Text.Trim
            mvarObjCurrent.RT2 = txtRT2.Text.Trim
            mvarObjCurrent.RN2 = txtRN2.Text.Trim
            mvarObjCurrent.RT3 = txtRT3.Text.Trim
            mvarObjCurrent.RN3 = txtRN3.Text.Trim
            mvarObjCurrent.RT4 = txtRT4.Text.Trim
            mvarObjCurrent.RN4 = txtRN4.Text.Trim
            mvarObjCurrent.RT5 = txtRT5.Text.Trim
            mvarObjCurrent.RN5 = txtRN5.Text.Trim
            mvarObjCurrent.RT6 = txtRT6.Text.Trim
            mvarObjCurrent.RN6 = txtRN6.Text.Trim
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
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
    ''' Clears all seventeen boxes, including HotelId and GUID. Each change raises TextChanged, but
    ''' empty text never enables OK.
    ''' </summary>
    Protected Friend Function ResetControls() As Boolean
        Try
            txtHotelId.Text = ""
            txtGUID.Text = ""
            txtConnectRType.Text = ""
            txtConnectRTypeName.Text = ""
            txtConnectRoomNo.Text = ""
            txtRT1.Text = ""
            txtRN1.Text = ""
            txtRT2.Text = ""
            txtRN2.Text = ""
            txtRT3.Text = ""
            txtRN3.Text = ""
            txtRT4.Text = ""
            txtRN4.Text = ""
            txtRT5.Text = ""
            txtRN5.Text = ""
            txtRT6.Text = ""
            txtRN6.Text = ""
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

#End Region

#Region "Form global menu"

#End Region
    
End Class
