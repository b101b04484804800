' A Windows Forms dialog edits one occupied-rooms record held in mvarObjCurrent. ShowObject copies
' the record's date and count fields into text boxes, and TakeObject copies them back. The OK
' button runs CheckValid and then TakeObject; it either closes with DialogResult.OK or, when
' InputData is set, stamps the collection's settings onto the record, optionally saves it, adds it
' to Col and starts a blank record for the next entry. Callers set mObject, Col and InputData
' before the form loads, because Load and the button handlers read them without null checks.
' Option Compare Text makes the string comparisons here case-insensitive.
Option Compare Text
Imports System.Windows.Forms
Imports BLData60
Imports BNH_SECURYTY05
Friend Class DATA_FOOccupied_Rooms_Frm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Target collection in input mode; it supplies DBWork, DataIOMethod, TableName, Title and the
    ''' other settings copied onto each record before it is added.
    ''' </summary>
    Private mvarCol As DATA_FOOccupied_Rooms_Coll

    ''' <summary>
    ''' When True, OK keeps the form open for repeated entry and Load shows cmdNone; when False, OK
    ''' simply closes the dialog.
    ''' </summary>
    Private mvarInputData As Boolean

    '*****************************************************************
    Private mvarObjCurrent As DATA_FOOccupied_Rooms_Cls
    Public Property ColNguoiDung As BSColNguoiDung
        Get
            Return mvarColNguoiDung
        End Get
        Set(value As BSColNguoiDung)
            mvarColNguoiDung = value
        End Set
    End Property
    ''' <summary>
    ''' Only read in input mode; when False the record is added to the collection without calling
    ''' Save.
    ''' </summary>
    Public Property IsSaveInput As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(value As Boolean)
            mvarIsSaveInput = value
        End Set
    End Property
    Private mvarIsSaveInput As Boolean
    Private mvarColNguoiDung As BSColNguoiDung
    Public Property UserLogin As BSNguoiDung
        Get
            Return mvarUserLogin
        End Get
        Set(value As BSNguoiDung)
            mvarUserLogin = value
        End Set
    End Property
    Private mvarUserLogin As BSNguoiDung
    Public Property mObject() As DATA_FOOccupied_Rooms_Cls
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As DATA_FOOccupied_Rooms_Cls)

            mvarObjCurrent = Value

        End Set
    End Property

    ''' <summary>
    ''' Fails with a message if the record is read-only or the date text cannot be converted by
    ''' CDate; a blank date passes, and TakeObject then stores BNH_MIN_DATE.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim Messagestr As String
        'Check readonly
        Try
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!",
                    mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title _
                , MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False

        End Try
        Try
            If txtNgayThang.Text.Trim <> "" Then
                ' The parsed value is discarded; this only proves the text converts, and
                ' TakeObject parses it again.
                Dim myDate As Date = CDate(txtNgayThang.Text.Trim)
            End If
        Catch ex As Exception
            Messagestr = "Invalid  NgayThang!"
            txtNgayThang.Focus()
            GoTo InvalidData
        End Try


        ' Returning here keeps the valid path from falling into the shared InvalidData message
        ' block below.
        Return True
InvalidData:
        MessageBox.Show(Messagestr, mvarObjCurrent.Title _
            , MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function
    Public Property Col() As DATA_FOOccupied_Rooms_Coll
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As DATA_FOOccupied_Rooms_Coll)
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
    ''' OK is enabled only by non-blank text in a writable record and is never disabled here, so
    ''' clearing a box leaves OK enabled; sender is used late-bound, so every handled control must
    ''' expose Text.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As EventArgs) _
        Handles txtGUID.TextChanged _
            , txtHotelId.TextChanged _
            , txtTSRoomID.TextChanged _
            , txtTSRoomGuid.TextChanged _
            , txtNgayThang.TextChanged _
            , txtArrivals.TextChanged _
            , txtDepartures.TextChanged _
            , txtDefinites.TextChanged _
            , txtTentatives.TextChanged _
            , txtParentMe.TextChanged _
            , txtParentMeGuid.TextChanged
        If mvarObjCurrent IsNot Nothing Then
            If Not mvarObjCurrent.IsReadOnly Then
                If sender.text.trim <> "" Then
                    cmdOk.Enabled = True
                End If
            End If
        End If

    End Sub

    ' In the KeyDown handler
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) _
        Handles txtGUID.KeyDown _
            , txtHotelId.KeyDown _
            , txtTSRoomID.KeyDown _
            , txtTSRoomGuid.KeyDown _
            , txtNgayThang.KeyDown _
            , txtArrivals.KeyDown _
            , txtDepartures.KeyDown _
            , txtDefinites.KeyDown _
            , txtTentatives.KeyDown _
            , txtParentMe.KeyDown _
            , txtParentMeGuid.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus to the next control in tab order, letting the user step through
            ' the fields with Enter.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As EventArgs) _
        Handles txtGUID.GotFocus _
            , txtHotelId.GotFocus _
            , txtTSRoomID.GotFocus _
            , txtTSRoomGuid.GotFocus _
            , txtNgayThang.GotFocus _
            , txtArrivals.GotFocus _
            , txtDepartures.GotFocus _
            , txtDefinites.GotFocus _
            , txtTentatives.GotFocus _
            , txtParentMe.GotFocus _
            , txtParentMeGuid.GotFocus
        ' Read-only boxes keep their colour, so only editable fields turn yellow while focused.
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As EventArgs) _
        Handles txtGUID.LostFocus _
            , txtHotelId.LostFocus _
            , txtTSRoomID.LostFocus _
            , txtTSRoomGuid.LostFocus _
            , txtNgayThang.LostFocus _
            , txtArrivals.LostFocus _
            , txtDepartures.LostFocus _
            , txtDefinites.LostFocus _
            , txtTentatives.LostFocus _
            , txtParentMe.LostFocus _
            , txtParentMeGuid.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        If CheckValid() Then
            If TakeObject() Then
                If mvarInputData Then
                    ' Copying these settings first makes Save write to the same table and
                    ' connection the collection uses.
                    mvarObjCurrent.DBWork = mvarCol.DBWork
                    mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                    mvarObjCurrent.TableName = mvarCol.TableName
                    mvarObjCurrent.Title = mvarCol.Title
                    mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
                    If mvarIsSaveInput = True Then
                        mvarObjCurrent.Save()
                    End If
                    mvarCol.Add(mvarObjCurrent)
                    ' The fresh record gets ACCWork but not ReportFileName, unlike the settings
                    ' copied before saving.
                    mvarObjCurrent = New DATA_FOOccupied_Rooms_Cls(mvarCol.TableName)
                    mvarObjCurrent.DBWork = mvarCol.DBWork
                    mvarObjCurrent.ACCWork = mvarCol.ACCWork
                    mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                    mvarObjCurrent.Title = mvarCol.Title
                    mvarObjCurrent.TableName = mvarCol.TableName

                    ShowObject()
                    ' Both buttons stay off until an edit re-enables OK through txt_KeyChange;
                    ' Cancel is not re-enabled, so after the first add the user leaves through
                    ' cmdNone.
                    cmdOk.Enabled = False
                    cmdCancel.Enabled = False

                Else
                    DialogResult = DialogResult.OK
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Closes with OK without validating or taking the form's values; in input mode, records
    ''' already added stay in the collection.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNone.Click
        DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub DATA_FOOccupied_Rooms_Frm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
        Handles MyBase.Load
        ' Draws cmdOk as the default button, but it starts disabled until a text box changes.
        cmdOk.[NotifyDefault](True)
        cmdOk.Enabled = False

        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' The order matters: OK takes Cancel's old spot before Cancel moves into the hidden
            ' None spot, closing the gap left by cmdNone.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    ''' <summary>
    ''' Only disables buttons for a read-only record and never re-enables them; on an exception it
    ''' shows the message and returns the default False.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title _
                , MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtTSRoomID.KeyPress, txtArrivals.KeyPress, txtDepartures.KeyPress, txtDefinites.KeyPress, txtTentatives.KeyPress, txtParentMe.KeyPress
        ' Keys rejected by BNHDataLibrary.IsNumber are swallowed by marking the event handled, so
        ' they never reach the box.
        If BNHDataLibrary.IsNumber(e) = False Then
            e.Handled = True
        End If
    End Sub
    ' Display the object content on the form
    Friend Function ShowObject() As Boolean
        Try
            With mvarObjCurrent
                ' IIf evaluates both branches and returns Object; an unset date (BNH_MIN_DATE)
                ' displays as the current date and time. Zero counts show "0", and others are
                ' formatted with FORMAT_NUMBER, which TakeObject must be able to read back with
                ' CInt.
                Me.txtNgayThang.Text = IIf(.NgayThang <> BNH_MIN_DATE, .NgayThang, Date.Now)
                Me.txtArrivals.Text = IIf(.Arrivals <> 0, .Arrivals.ToString(FORMAT_NUMBER), 0)
                Me.txtDepartures.Text = IIf(.Departures <> 0, .Departures.ToString(FORMAT_NUMBER), 0)
                Me.txtDefinites.Text = IIf(.Definites <> 0, .Definites.ToString(FORMAT_NUMBER), 0)
                Me.txtTentatives.Text = IIf(.Tentatives <> 0, .Tentatives.ToString(FORMAT_NUMBER), 0)
                Me.txtParentMe.Text = IIf(.ParentMe <> 0, .ParentMe.ToString(FORMAT_NUMBER), 0)
                ' A record with ID 0 has no print button; nothing in this form re-enables it.
                If .ID = 0 Then
                    Me.cmdPrint.Enabled = False
                End If
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DATA_FOOccupied_Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function


    ' Display the control content on the object
    Friend Function TakeObject() As Boolean
        Try

            ' A blank date is stored as BNH_MIN_DATE, which ShowObject later displays as the
            ' current date.
            If txtNgayThang.Text.Trim <> "" Then
                mvarObjCurrent.NgayThang = CDate(txtNgayThang.Text.Trim)
            Else
                mvarObjCurrent.NgayThang = BNH_MIN_DATE
            End If

            ' CInt rounds fractions to even, so "2.5" becomes 2 and "3.5" becomes 4; text beyond
            ' the Integer range throws. The Catch then shows the message and returns the default
            ' False, but fields assigned before the failing line keep their new values.
            mvarObjCurrent.Arrivals = If(txtArrivals.Text.Trim <> "", CInt(txtArrivals.Text.Trim), 0)
            mvarObjCurrent.Departures = If(txtDepartures.Text.Trim <> "", CInt(txtDepartures.Text.Trim), 0)
            mvarObjCurrent.Definites = If(txtDefinites.Text.Trim <> "", CInt(txtDefinites.Text.Trim), 0)
            mvarObjCurrent.Tentatives = If(txtTentatives.Text.Trim <> "", CInt(txtTentatives.Text.Trim), 0)
            mvarObjCurrent.ParentMe = If(txtParentMe.Text.Trim <> "", CInt(txtParentMe.Text.Trim), 0)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function PrepareControls() As Boolean
        Try


            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title _
                , MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Setting Text raises txt_KeyChange, so the "0" defaults can enable OK when a writable record
    ''' is already set.
    ''' </summary>
    Protected Friend Function ResetControls() As Boolean
        Try
            Me.txtGUID.Text = ""
            Me.txtHotelId.Text = ""
            Me.txtTSRoomID.Text = "0"
            Me.txtTSRoomGuid.Text = ""
            Me.txtNgayThang.Text = ""
            Me.txtArrivals.Text = "0"
            Me.txtDepartures.Text = "0"
            Me.txtDefinites.Text = "0"
            Me.txtTentatives.Text = "0"
            Me.txtParentMe.Text = "0"
            Me.txtParentMeGuid.Text = ""
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title _
                , MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try


    End Function
End Class
