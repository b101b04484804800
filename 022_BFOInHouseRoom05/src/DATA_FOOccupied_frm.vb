' A Windows Forms dialog that edits one occupancy record object and, in input mode, collects a
' series of new records into a collection. ShowObject copies the current object's values into the
' text boxes. OK runs CheckValid and then TakeObject, which writes the text back into the object.
' In input mode the record then gets the collection's settings, is optionally saved and added, and
' a blank object takes its place; otherwise the dialog closes with OK. CheckValid, ShowObject and
' TakeObject all dereference mvarObjCurrent, so mObject (and Col for input mode) must be set
' before OK is used; Option Compare Text makes the file's string comparisons case-insensitive.
Option Compare Text
Imports BLData60.BNHDataLibrary
Imports BNH_SECURYTY05
Friend Class DATA_FOOccupied_frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Collection that receives each accepted record in input mode and supplies the DBWork,
    ''' DataIOMethod, TableName and Title copied onto every record.
    ''' </summary>
    Private mvarCol As DATA_FOOccupied_Coll
    Public Property ColNguoiDung() As BSColNguoiDung
        Get
            ColNguoiDung = mvarColNguoiDung
        End Get
        Set(ByVal Value As BSColNguoiDung)
            mvarColNguoiDung = Value
        End Set
    End Property

#Region " Declaration "
    ''' <summary>
    ''' The record currently bound to the text boxes; in input mode it is replaced by a new instance
    ''' after each add, so the caller's original reference stops being the form's object.
    ''' </summary>
    Private mvarObjCurrent As DATA_FOOccupied_Cls
    ''' <summary>
    ''' Chooses between repeated entry into mvarCol (True) and a single edit that closes the dialog
    ''' (False); it also decides whether Done is shown at load.
    ''' </summary>
    Private mvarInputData As Boolean
    ''' <summary>
    ''' Read only in input mode: when True each record is saved before it is added to the
    ''' collection.
    ''' </summary>
    Private mvarIsSaveInput As Boolean

    Private mvarColNguoiDung As BSColNguoiDung
    Private mvarUserLogin As BSNguoiDung

    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    Public Property UserLogin() As BSNguoiDung
        Get
            UserLogin = mvarUserLogin
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property

#End Region

#Region " Properties "
    Public Property mObject() As DATA_FOOccupied_Cls
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As DATA_FOOccupied_Cls)
            mvarObjCurrent = Value
        End Set

    End Property
#End Region


#Region "Check Valid"
    ''' <summary>
    ''' Returns False with a message box when the object is read-only or the date text will not
    ''' convert; an empty date box passes. An exception raised while reading the read-only flag is
    ''' also reported and treated as invalid.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim l_strMessageError As String
        Dim l_dtmNgayThang As Date
        Try
            If mvarObjCurrent.IsReadOnly Then
                ' không cho tác động lên đối tượng vì chỉ đọc
                Call MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                CheckValid = False
                Exit Function
            End If
        Catch ex As Exception
            Call MessageBox.Show(ex.Message.ToString, mObject.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            CheckValid = False
            Exit Function
        End Try

        Try
            ' The parsed date is thrown away; this only tests that CDate accepts the text, and
            ' TakeObject converts it again.
            If Me.txtNgayThang.Text.Trim <> "" Then l_dtmNgayThang = CDate(Me.txtNgayThang.Text.Trim)
        Catch ex As Exception
            l_strMessageError = "Invalid  NgayThang!"
            txtNgayThang.Focus()
            GoTo NotValid
        End Try

' Reached only by falling through, when no check jumped to NotValid.
Valid:
        CheckValid = True
        Exit Function

NotValid:
        Call MessageBox.Show(l_strMessageError, mvarObjCurrent.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        CheckValid = False
    End Function

#End Region

#Region " Properties "

    Public Property Col() As DATA_FOOccupied_Coll
        Get
            Col = mvarCol

        End Get
        Set(ByVal Value As DATA_FOOccupied_Coll)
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

#Region " Events Processing "
    ''' <summary>
    ''' Enables OK as soon as any watched box holds non-blank text on a writable object; nothing
    ''' here disables it again. Property access on sender is late-bound.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGUID.TextChanged, txtHotelId.TextChanged, _
        txtTSRoomID.TextChanged, txtTSRoomGuid.TextChanged, txtNgayThang.TextChanged, txtRoomTypeID.TextChanged, _
        txtRoomTypeCode.TextChanged, txtRoomTypeName.TextChanged, txtSoLuong.TextChanged, txtRoomRate.TextChanged, _
        txtTGTN.TextChanged, txtStatus.TextChanged, txtFlagType.TextChanged, txtParentMe.TextChanged, txtParentMeGuid.TextChanged

        If Not mvarObjCurrent Is Nothing Then
            If Not mvarObjCurrent.IsReadOnly Then
                If sender.text.trim <> "" Then
                    cmdOk.Enabled = True
                End If
            End If
        End If
    End Sub

    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGUID.KeyDown, txtHotelId.KeyDown, _
        txtTSRoomID.KeyDown, txtTSRoomGuid.KeyDown, txtNgayThang.KeyDown, txtRoomTypeID.KeyDown, _
        txtRoomTypeCode.KeyDown, txtRoomTypeName.KeyDown, txtSoLuong.KeyDown, txtRoomRate.KeyDown, _
        txtTGTN.KeyDown, txtStatus.KeyDown, txtFlagType.KeyDown, txtParentMe.KeyDown, txtParentMeGuid.KeyDown
        ' Enter behaves like Tab, moving focus to the next control in tab order.
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGUID.GotFocus, txtHotelId.GotFocus, _
        txtTSRoomID.GotFocus, txtTSRoomGuid.GotFocus, txtNgayThang.GotFocus, txtRoomTypeID.GotFocus, _
        txtRoomTypeCode.GotFocus, txtRoomTypeName.GotFocus, txtSoLuong.GotFocus, txtRoomRate.GotFocus, _
        txtTGTN.GotFocus, txtStatus.GotFocus, txtFlagType.GotFocus, txtParentMe.GotFocus, txtParentMeGuid.GotFocus
        ' Read-only boxes keep their own colour; only editable boxes turn yellow while focused.
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGUID.LostFocus, txtHotelId.LostFocus, _
        txtTSRoomID.LostFocus, txtTSRoomGuid.LostFocus, txtNgayThang.LostFocus, txtRoomTypeID.LostFocus, _
        txtRoomTypeCode.LostFocus, txtRoomTypeName.LostFocus, txtSoLuong.LostFocus, txtRoomRate.LostFocus, _
        txtTGTN.LostFocus, txtStatus.LostFocus, txtFlagType.LostFocus, txtParentMe.LostFocus, txtParentMeGuid.LostFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Validation and TakeObject must both succeed before anything is copied or saved; a False from
    ''' either leaves the dialog open with the object possibly partly updated by TakeObject.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Me.CheckValid Then
            If Me.TakeObject Then
                If mvarInputData Then
                    ' These settings come from the collection so that Save and later use of the
                    ' record work against the collection's table and data access.
                    mvarObjCurrent.DBWork = mvarCol.DBWork
                    mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                    mvarObjCurrent.TableName = mvarCol.TableName
                    mvarObjCurrent.Title = mvarCol.Title
                    mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
                    If mvarIsSaveInput Then mvarObjCurrent.Save()
                    mvarCol.Add(mvarObjCurrent)
                    ' A new object replaces the one just added, so the next entry cannot overwrite
                    ' the record now held by the collection; ShowObject then fills the boxes from
                    ' its defaults.
                    mvarObjCurrent = New DATA_FOOccupied_Cls(mvarCol.TableName)
                    mvarObjCurrent.DBWork = mvarCol.DBWork
                    mvarObjCurrent.ACCWork = mvarCol.ACCWork
                    mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                    mvarObjCurrent.Title = mvarCol.Title
                    mvarObjCurrent.TableName = mvarCol.TableName
                    Me.ShowObject()
                    ' Both buttons stay off until the user types again; txt_KeyChange re-enables
                    ' only OK, so Done is the remaining way out.
                    Me.cmdOk.Enabled = False
                    Me.cmdCancel.Enabled = False
                Else
                    Me.DialogResult = DialogResult.OK
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes with OK without validating or taking the boxes' current text; records already added
    ''' in input mode remain in the collection.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub DATA_FOOccupied_frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Marks OK as the form's default button visually; it stays disabled until an edit enables
        ' it.
        Me.cmdOk.NotifyDefault(True)
        Me.cmdOk.Enabled = False

        If mvarInputData Then
            Me.cmdNone.Enabled = True
            Me.cmdNone.Visible = True
        Else
            Me.cmdNone.Enabled = False
            Me.cmdNone.Visible = False

            ' With Done hidden, OK moves to Cancel's spot (x 452) and Cancel to Done's spot (x
            ' 294).
            Me.cmdOk.Location = Me.cmdCancel.Location
            ' This must follow the move of OK: if Cancel moved first, OK would copy Cancel's new
            ' location and both would sit at Done's spot.
            Me.cmdCancel.Location = Me.cmdNone.Location
        End If

    End Sub

#End Region

#Region " Procedures"

    ''' <summary>
    ''' Disables OK and Done for read-only objects. Returns True normally and False only when an
    ''' exception is caught, since the result is otherwise left unassigned.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                Me.cmdOk.Enabled = False
                Me.cmdNone.Enabled = False
            End If

            SetStatusControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try


    End Function

    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTSRoomID.KeyPress, _
        txtRoomTypeID.KeyPress, txtSoLuong.KeyPress, txtRoomRate.KeyPress, txtStatus.KeyPress, txtFlagType.KeyPress, txtParentMe.KeyPress

        ' The library's IsNumber decides per keystroke; rejected keys are marked Handled so they
        ' never reach the box.
        If Not BLData60.BNHDataLibrary.IsNumber(e) Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Zero numeric values are shown as "0" rather than through FORMAT_NUMBER, and dates equal to
    ''' BNH_MIN_DATE are shown as the current time, e.g. TSRoomID 0 gives "0" while RoomTypeID 12
    ''' gives 12 formatted. IIf evaluates both branches, so each ToString call runs even for zero.
    ''' The GUID, hotel and parent-GUID boxes are not filled here.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Try

            With mvarObjCurrent
                txtTSRoomID.Text = IIf(.TSRoomID <> 0, .TSRoomID.ToString(FORMAT_NUMBER), 0)
                txtNgayThang.Text = IIf(.NgayThang <> BNH_MIN_DATE, .NgayThang, Date.Now)

                txtRoomTypeID.Text = IIf(.RoomTypeID <> 0, .RoomTypeID.ToString(FORMAT_NUMBER), 0)
                txtRoomTypeCode.Text = .RoomTypeCode
                txtRoomTypeName.Text = .RoomTypeName
                txtSoLuong.Text = IIf(.SoLuong <> 0, .SoLuong.ToString(FORMAT_NUMBER), 0)
                txtRoomRate.Text = IIf(.RoomRate <> 0, .RoomRate.ToString(FORMAT_NUMBER), 0)
                txtTGTN.Text = IIf(.TGTN <> BNH_MIN_DATE, .TGTN, Date.Now)
                txtStatus.Text = IIf(.Status <> 0, CInt(.Status).ToString(FORMAT_NUMBER), 0)
                txtFlagType.Text = IIf(.FlagType <> 0, .FlagType.ToString(FORMAT_NUMBER), 0)
                txtParentMe.Text = IIf(.ParentMe <> 0, .ParentMe.ToString(FORMAT_NUMBER), 0)

                ' Print is disabled for an object whose ID is 0 and is never re-enabled by this
                ' form's code.
                If .ID = 0 Then
                    cmdPrint.Enabled = False
                End If
            End With

            ShowObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DATA_FOOccupied", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            ShowObject = False
        End Try

    End Function

    ''' <summary>
    ''' Empty boxes become 0 and the rest go through CInt or CDbl; for example "3" gives 3 and ""
    ''' gives 0. Text such as "abc" throws, the message is shown and the function returns False,
    ''' leaving fields assigned before the failing one already changed. CInt rounds halves to even,
    ''' so "2.5" becomes 2.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try

            With mvarObjCurrent

                .TSRoomID = If(txtTSRoomID.Text.Trim <> "", CInt(txtTSRoomID.Text.Trim), 0)
                If txtNgayThang.Text.Trim <> "" Then
                    .NgayThang = CDate(txtNgayThang.Text.Trim)
                Else
                    ' BNH_MIN_DATE marks "no date"; ShowObject treats the same value as empty and
                    ' shows the current time instead.
                    .NgayThang = BNH_MIN_DATE
                End If

                .RoomTypeID = If(txtRoomTypeID.Text.Trim <> "", CInt(txtRoomTypeID.Text.Trim), 0)
                .RoomTypeCode = txtRoomTypeCode.Text.Trim
                .RoomTypeName = txtRoomTypeName.Text.Trim
                .SoLuong = If(txtSoLuong.Text.Trim <> "", CInt(txtSoLuong.Text.Trim), 0)
                .RoomRate = If(txtRoomRate.Text.Trim <> "", CDbl(txtRoomRate.Text.Trim), 0)
                ' TGTN is stamped from the clock on every accept, so any text typed in txtTGTN is
                ' ignored.
                .TGTN = Date.Now
                .Status = If(txtStatus.Text.Trim <> "", CInt(txtStatus.Text.Trim), 0)
                .FlagType = If(txtFlagType.Text.Trim <> "", CInt(txtFlagType.Text.Trim), 0)
                .ParentMe = If(txtParentMe.Text.Trim <> "", CInt(txtParentMe.Text.Trim), 0)

            End With
            TakeObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Contains no preparation step; it returns True.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try

            PrepareControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Numeric boxes are reset to "0" and text boxes to empty. Each assignment fires TextChanged,
    ''' so on a writable object the "0" values are non-blank and enable OK.
    ''' </summary>
    Protected Friend Function ResetControls() As Boolean
        Try
            Me.txtGUID.Text = ""
            Me.txtHotelId.Text = ""
            Me.txtTSRoomID.Text = "0"
            Me.txtTSRoomGuid.Text = ""
            Me.txtNgayThang.Text = ""
            Me.txtRoomTypeID.Text = "0"
            Me.txtRoomTypeCode.Text = ""
            Me.txtRoomTypeName.Text = ""
            Me.txtSoLuong.Text = "0"
            Me.txtRoomRate.Text = "0"
            Me.txtTGTN.Text = ""
            Me.txtStatus.Text = "0"
            Me.txtFlagType.Text = "0"
            Me.txtParentMe.Text = "0"
            Me.txtParentMeGuid.Text = ""

            ResetControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            ResetControls = False
        End Try

    End Function

#End Region

End Class
