' Provides a Windows Forms dialog for entering or editing DATA_FOSetMenu_Cls records held in a
' DATA_FOSetMenu_Coll. The caller sets Col, mObject, InputData and IsSaveInput before showing it,
' and Load then lays out the buttons for add mode or edit mode. In add mode OK copies the
' collection's settings onto the current object, optionally saves it, adds it to the collection
' and swaps in a fresh object so further entries can follow. In edit mode OK just closes with
' DialogResult.OK. The four text boxes share handlers that enable OK, turn Enter into Tab and
' highlight the focused box, and Option Compare Text makes string comparisons here
' case-insensitive.
Option Compare Text

Friend Class DATA_FOSetMenu_frm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Target collection for added objects, and the source of the DBWork, DataIOMethod, TableName
    ''' and Title settings copied onto each object in add mode.
    ''' </summary>
    Private mvarCol As DATA_FOSetMenu_Coll
    ''' <summary>
    ''' True selects add mode, where Done is shown and OK keeps the form open for further entries;
    ''' False selects edit mode.
    ''' </summary>
    Private mvarInputData As Boolean
    Dim mvarObjCurrent As DATA_FOSetMenu_Cls
    ''' <summary>
    ''' When True, add mode calls Save on each object before adding it to the collection; otherwise
    ''' Save is not called here.
    ''' </summary>
    Dim mvarIsSaveInput As Boolean
    Private mvarColNguoiDung As BNH_SECURYTY05.BSColNguoiDung
    Private mvarUserLogin As BNH_SECURYTY05.BSNguoiDung

    Public Sub New()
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
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    Public Property UserLogin() As BNH_SECURYTY05.BSNguoiDung
        Get
            UserLogin = mvarUserLogin
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property
    Public Property mObject() As DATA_FOSetMenu_Cls
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As DATA_FOSetMenu_Cls)
            mvarObjCurrent = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns False and shows a message titled with the object's Title when the current object is
    ''' read-only; any exception also yields False.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly = True Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try
        Return True
    End Function
    Public Property Col() As DATA_FOSetMenu_Coll
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As DATA_FOSetMenu_Coll)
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
    ''' OK is enabled once any of the four boxes holds non-blank text, provided an object is set and
    ''' it is not read-only; this handler never disables OK again.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGUIDChild.TextChanged, _
        txtIDChild.TextChanged, txtParentGUID.TextChanged, txtGUID.TextChanged

        If Not (mvarObjCurrent Is Nothing) Then
            If mvarObjCurrent.IsReadOnly = False Then
                If sender.text.trim <> "" Then
                    cmdOk.Enabled = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter behaves like Tab, moving focus to the next control in tab order.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGUIDChild.KeyDown, _
        txtIDChild.KeyDown, txtParentGUID.KeyDown, txtGUID.KeyDown

        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGUIDChild.GotFocus, _
        txtIDChild.GotFocus, txtParentGUID.GotFocus, txtGUID.GotFocus

        ' Only editable boxes get the yellow focus colour, so read-only boxes keep their own look.
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGUIDChild.LostFocus, _
        txtIDChild.LostFocus, txtParentGUID.LostFocus, txtGUID.LostFocus

        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Steps run in order: read-only check, take input, then either store the object and start a
    ''' new one (add mode) or close with OK (edit mode).
    ''' </summary>
    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        If CheckValid() = False Then Exit Sub
        If TakeObject() = False Then Exit Sub
        If mvarInputData = True Then
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            ' Save runs before Add, so if Save throws, the object is not added to the collection.
            If mvarIsSaveInput = True Then mvarObjCurrent.Save()
            mvarCol.Add(mvarObjCurrent)
            ' A new instance replaces the stored one, so later typing in the form does not change
            ' the object already in the collection.
            mvarObjCurrent = New DATA_FOSetMenu_Cls(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            Me.ShowObject()
            ' Both buttons stay off until text changes again, leaving Done as the way to end an
            ' add session.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub
    Private Sub cmdNone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNone.Click
        ' Done closes with OK; objects added during the session are already in Col.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub DATA_FOSetMenu_frm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' NotifyDefault(True) draws OK as the default button, while it starts disabled until text
        ' is entered.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData = True Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' Done is hidden in edit mode. OK moves into Cancel's slot and Cancel into Done's.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    ''' <summary>
    ''' Disables OK and Done for read-only objects; if an exception occurs, the message is shown and
    ''' the function falls through, returning the default False.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly = True Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Function
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtIDChild.KeyPress
        ' Keystrokes that BLData60.BNHDataLibrary.IsNumber rejects are marked Handled, so they
        ' never reach txtIDChild.
        If Not BLData60.BNHDataLibrary.IsNumber(e) Then
            e.Handled = True
        End If
    End Sub

    Friend Function ShowObject() As Boolean
        Try
            Dim mTmp As DATA_FOSetMenu_Cls = mvarObjCurrent
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Set Menu", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try
    End Function
    Friend Function TakeObject() As Boolean
        Try
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Function
    Function PrepareControls() As Boolean
        Try
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Function

    ''' <summary>
    ''' Clears the GUID boxes and puts "0" in txtIDChild. Because that text is non-blank, its
    ''' TextChanged event enables OK when an editable object is set.
    ''' </summary>
    Protected Friend Function ResetControls() As Boolean
        Try
            txtGUID.Text = ""
            txtParentGUID.Text = ""
            txtIDChild.Text = "0"
            txtGUIDChild.Text = ""
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try
    End Function

End Class
