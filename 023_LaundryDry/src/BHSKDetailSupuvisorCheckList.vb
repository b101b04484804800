' Holds one checklist record keyed by ID and Parent, with AM and PM status, check and remark text,
' a linked room and user, and copies it between a dialog, list views, grids and the database. Show
' binds a frmDetailSupuvisorCheckList: SetControlToObject copies the form's controls into this
' object's WithEvents fields, ShowObject writes the fields into them, and TakeObject reads them
' back. Load, Save and Delete each have a SQL Server form on DBWork and an Access form on ACCWork,
' and each calls a stored procedure named TableName plus a suffix. GetObject fills the fields from
' the first reader row, closes the reader, then loads the linked room and user on the same
' connection.
Imports BLData60
Imports BLFOPhong05
Imports BNH_SECURYTY05
Imports BSHotelSercurity

''' <summary>
''' Every data method builds its procedure name from TableName and runs on DBWork or ACCWork, which
''' must already be open; Load, Save and Delete override BNHBaseDataClass members.
''' </summary>
Public Class BHSKDetailSupuvisorCheckList
    Inherits BNHBaseDataClass
    ''' <summary>
    ''' The shared counter goes up once per constructor call, and mvarCountMe keeps the value it had
    ''' right then: the first object gets 1, the second 2, and so on.
    ''' </summary>
    Private Shared mvarCount As Integer
    Private mvarCountMe As Integer
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property
    ''' <summary>
    ''' While True, the SQL Server Save writes an action record after its commit; the Access Save
    ''' never reads this flag.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True
    Public Property IsSpyAction() As Boolean
        Get
            Return mvarIsSpyAction
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSpyAction = Value
        End Set
    End Property
    Public mObjAttendant As New DATA_HSKPRoomAttendant_Cls
    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True only when the dialog closes with DialogResult.OK, otherwise the function's
    ''' default False; a caption that is blank after trimming keeps the form's own text.
    ''' </summary>
    Public Overridable Overloads Function Show(Optional ByRef frmCaption As String = "", Optional ByRef mObjLogin As BNH_SECURYTY05.BSNguoiDung = Nothing) As Boolean
        Dim frmHsk As New frmDetailSupuvisorCheckList
        Try
            With frmHsk
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                ' mObject and UserLogin are set before the controls are bound and filled, so the
                ' form has both available during PrepareControls and SetStatusControls.
                .mObject = Me
                If mObjLogin IsNot Nothing Then .UserLogin = mObjLogin
                ' SetControlToObject must run before ShowObject, because ShowObject writes through
                ' the control fields it assigns; ShowObject runs after PrepareControls, so its
                ' FindStringExact lookups search whatever items the combos hold by then.
                SetControlToObject(frmHsk)
                .PrepareControls()
                ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    Show = True
                End If
                ' The form is disposed only after DialogResult has been read from it.
                .Dispose()
            End With
            frmHsk = Nothing
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try
    End Function

    ''' <summary>
    ''' The form is late-bound as Object, so any form exposing these member names works; a missing
    ''' member throws at run time and the method returns False. Assigning the WithEvents fields also
    ''' attaches the Handles handlers below to the form's controls.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            cboRoom = mForm.cboRoom
            txtAMStatus = mForm.txtAMStatus
            txtAMCheck = mForm.txtAMCheck
            txtAMRemark = mForm.txtAMRemark
            txtPMStatus = mForm.txtPMStatus
            txtPMCheck = mForm.txtPMCheck
            txtPMRemark = mForm.txtPMRemark
            cboNguoiDung = mForm.cboNguoiDung
            txtCapDo = mForm.txtCapDo
            txtTGTN = mForm.txtTGTN
            txtStatus = mForm.txtStatus
            cmdOK = mForm.cmdOK
            cmdCancel = mForm.cmdCancel
            cmdNone = mForm.cmdNone
            cmdPrint = mForm.cmdPrint
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The two numeric boxes reset to "0" rather than empty, matching how ShowObject shows a zero;
    ''' since "0" is not blank, the TextChanged handler may enable cmdOK as a side effect.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            cboRoom.Text = ""
            txtAMStatus.Text = ""
            txtAMCheck.Text = ""
            txtAMRemark.Text = ""
            txtPMStatus.Text = ""
            txtPMCheck.Text = ""
            txtPMRemark.Text = ""
            cboNguoiDung.Text = ""
            txtCapDo.Text = "0"
            txtTGTN.Text = ""
            txtStatus.Text = "0"
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
#Region "Control's Object"
    ''' <summary>
    ''' These fields stay Nothing until SetControlToObject runs; any method that touches them
    ''' earlier throws and reports it through its own message box.
    ''' </summary>
    Dim WithEvents cmdOK As Button
    Dim WithEvents cmdCancel As Button
    Dim WithEvents cmdNone As Button
    Dim WithEvents cmdPrint As Button
    Dim WithEvents cboRoom As ComboBox
    Dim WithEvents txtAMStatus As TextBox
    Dim WithEvents txtAMCheck As TextBox
    Dim WithEvents txtAMRemark As TextBox
    Dim WithEvents txtPMStatus As TextBox
    Dim WithEvents txtPMCheck As TextBox
    Dim WithEvents txtPMRemark As TextBox
    Dim WithEvents cboNguoiDung As ComboBox
    Dim WithEvents txtCapDo As TextBox
    Dim WithEvents txtTGTN As TextBox
    Dim WithEvents txtStatus As TextBox
#End Region
#Region "object's var"
    Private mvarID As Integer
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Private mvarParent As Integer
    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    ''' <summary>
    ''' Each instance starts with its own room object; GetObject sets only its ID and then has it
    ''' load the rest.
    ''' </summary>
    Private mvarRoom As New BFOPhongMini
    Public Property Room() As BFOPhongMini
        Get
            Room = mvarRoom
        End Get
        Set(ByVal Value As BFOPhongMini)
            mvarRoom = Value
        End Set
    End Property
    Private mvarAMStatus As String = ""
    Public Property AMStatus() As String
        Get
            AMStatus = mvarAMStatus
        End Get
        Set(ByVal Value As String)
            mvarAMStatus = Value
        End Set
    End Property
    Private mvarAMCheck As String = ""
    Public Property AMCheck() As String
        Get
            AMCheck = mvarAMCheck
        End Get
        Set(ByVal Value As String)
            mvarAMCheck = Value
        End Set
    End Property
    Private mvarAMRemark As String = ""
    Public Property AMRemark() As String
        Get
            AMRemark = mvarAMRemark
        End Get
        Set(ByVal Value As String)
            mvarAMRemark = Value
        End Set
    End Property
    Private mvarPMStatus As String = ""
    Public Property PMStatus() As String
        Get
            PMStatus = mvarPMStatus
        End Get
        Set(ByVal Value As String)
            mvarPMStatus = Value
        End Set
    End Property
    Private mvarPMCheck As String = ""
    Public Property PMCheck() As String
        Get
            PMCheck = mvarPMCheck
        End Get
        Set(ByVal Value As String)
            mvarPMCheck = Value
        End Set
    End Property
    Private mvarPMRemark As String = ""
    Public Property PMRemark() As String
        Get
            PMRemark = mvarPMRemark
        End Get
        Set(ByVal Value As String)
            mvarPMRemark = Value
        End Set
    End Property
    ''' <summary>
    ''' Like the room, the user object gets only its ID from the reader and is then loaded;
    ''' ShowObject selects cboNguoiDung by its trimmed UserName.
    ''' </summary>
    Private mvarNguoiDung As New BSNguoiDung
    Public Property NguoiDung() As BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property
    Private mvarCapDo As Integer
    Public Property CapDo() As Integer
        Get
            CapDo = mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property
    ''' <summary>
    ''' The minimum-date constant means no time is set: ShowObject then shows Now, TakeObject always
    ''' overwrites with Now, and the SQL Server Save sends the server date.
    ''' </summary>
    Private mvarTGTN As Date = ZENLETEC_MIN_DATE
    Public Property TGTN() As Date
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property
    Private mvarStatus As Integer
    Public Property Status() As Integer
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As Integer)
            mvarStatus = Value
        End Set
    End Property

    '//      Old db field ver upgraded
    Private mvarAMInHouseID As Integer
    ''' <summary>
    ''' These four values are read only by the SQL Server GetObject and sent only by the SQL Server
    ''' Save; the Access Save leaves them out.
    ''' </summary>
    Public Property AMInHouseID() As Integer
        Get
            AMInHouseID = mvarAMInHouseID
        End Get
        Set(ByVal Value As Integer)
            mvarAMInHouseID = Value
        End Set
    End Property
    Private mvarPMInHouseID As Integer
    Public Property PMInHouseID() As Integer
        Get
            PMInHouseID = mvarPMInHouseID
        End Get
        Set(ByVal Value As Integer)
            mvarPMInHouseID = Value
        End Set
    End Property
    Private mvarAMGuestName As String = ""
    Private mvarPMGuestName As String = ""
    Public Property PMGuestName() As String
        Get
            PMGuestName = mvarPMGuestName
        End Get
        Set(ByVal Value As String)
            mvarPMGuestName = Value
        End Set
    End Property
    Public Property AMGuestName() As String
        Get
            AMGuestName = mvarAMGuestName
        End Get
        Set(ByVal Value As String)
            mvarAMGuestName = Value
        End Set
    End Property

#End Region
#Region "Private function"
    ''' <summary>
    ''' Any of the nine text boxes receiving non-blank text enables OK; nothing here disables it
    ''' again, so clearing a box leaves OK enabled.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCapDo.TextChanged, txtAMStatus.TextChanged, txtAMCheck.TextChanged, txtAMRemark.TextChanged, txtPMStatus.TextChanged, txtPMCheck.TextChanged, txtPMRemark.TextChanged, txtTGTN.TextChanged, txtStatus.TextChanged
        If sender.text.trim <> "" Then
            cmdOK.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter is turned into Tab through SendKeys, so pressing Enter moves focus to the next control
    ''' in tab order.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCapDo.KeyDown, txtAMStatus.KeyDown, txtAMCheck.KeyDown, txtAMRemark.KeyDown, txtPMStatus.KeyDown, txtPMCheck.KeyDown, txtPMRemark.KeyDown, txtTGTN.KeyDown, txtStatus.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCapDo.GotFocus, txtAMStatus.GotFocus, txtAMCheck.GotFocus, txtAMRemark.GotFocus, txtPMStatus.GotFocus, txtPMCheck.GotFocus, txtPMRemark.GotFocus, txtTGTN.GotFocus, txtStatus.GotFocus
        ' Read-only boxes are skipped, so only editable boxes turn yellow on focus and white on
        ' leaving.
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCapDo.LostFocus, txtAMStatus.LostFocus, txtAMCheck.LostFocus, txtAMRemark.LostFocus, txtPMStatus.LostFocus, txtPMCheck.LostFocus, txtPMRemark.LostFocus, txtTGTN.LostFocus, txtStatus.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub
#End Region
#Region "Public Function"
    ''' <summary>
    ''' The table name set here selects the procedures, for example
    ''' DATA_HSKDetailSupuvisorCheckList_Load for Load.
    ''' </summary>
    Public Sub New()
        mvarCount += 1
        ' Store count for this instance
        mvarCountMe = mvarCount
        TableName = "DATA_HSKDetailSupuvisorCheckList"
    End Sub
    ''' <summary>
    ''' The second assignment wins, so New("X") makes Load call X_Load and Save call X_Insert or
    ''' X_Update.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mvarCount += 1
        mvarCountMe = mvarCount
        TableName = "DATA_HSKDetailSupuvisorCheckList"
        TableName = Table
    End Sub
#End Region
#Region "Shared function's"
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStatus.KeyPress, txtCapDo.KeyPress
        ' A key that mLib.IsNumber rejects is marked Handled and never reaches txtStatus or
        ' txtCapDo; text that gets there another way still reaches CInt in TakeObject, which
        ' reports a failure and returns False.
        If Not mLib.IsNumber(e) Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Given a ListView, appends a new item; given a ListViewItem, rewrites it in place using its
    ''' owner's columns. Any other object fails the cast to ListViewItem, and an item with no owning
    ''' list makes Columns throw; both show a message and return False.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Try
            Dim lvwHead As ListView
            Dim mItem As ListViewItem
            If TypeOf Lv Is ListView Then
                lvwHead = Lv
                mItem = lvwHead.Items.Add("")
                ' Adding one empty subitem per column gives Count plus 1 slots with the item text
                ' at index 0; with 7 columns that is 8 slots, which covers indices 1 to 6 written
                ' below.
                For nPos As Integer = 1 To lvwHead.Columns.Count
                    mItem.SubItems.Add("")
                Next
            Else
                mItem = Lv
                lvwHead = mItem.ListView
            End If
            With mItem
                ' Tag holds this object, so a caller can get the record back from a selected item.
                .Tag = Me
                ' Only 1, 2, 3, 4 and 7 or more columns are filled. A list with 5 or 6
                ' columns gets the Tag set but no text written.
                Select Case lvwHead.Columns.Count
                    Case 1
                        .Text = mvarRoom.So.Trim
                    Case 2
                        .Text = mvarRoom.So.Trim
                        .SubItems(1).Text = mvarAMStatus
                    Case 3
                        .Text = mvarRoom.So.Trim
                        .SubItems(1).Text = mvarAMStatus
                        .SubItems(2).Text = mvarAMCheck
                    Case 4
                        .Text = mvarRoom.So.Trim
                        .SubItems(1).Text = mvarAMStatus
                        .SubItems(2).Text = mvarAMCheck
                        .SubItems(3).Text = mvarAMRemark
                    ' With more than 7 columns, only the first 7 are written and the rest stay
                    ' empty.
                    Case Is >= 7
                        .Text = mvarRoom.So.Trim
                        .SubItems(1).Text = mvarAMStatus
                        .SubItems(2).Text = mvarAMCheck
                        .SubItems(3).Text = mvarAMRemark
                        .SubItems(4).Text = mvarPMStatus
                        .SubItems(5).Text = mvarPMCheck
                        .SubItems(6).Text = mvarPMRemark
                End Select
            End With
            mItem = Nothing
            lvwHead = Nothing
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the existing item at index nPos, which must be in range and already have enough
    ''' subitems for the column count, or the indexer throws and False is returned.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            Dim lvwHead As ListView
            Dim mItem As ListViewItem
            If TypeOf Lv Is ListView Then
                lvwHead = Lv
                mItem = lvwHead.Items(nPos)
            Else
                mItem = Lv
                lvwHead = mItem.ListView
            End If
            With mItem
                .Tag = Me
                Select Case lvwHead.Columns.Count
                    Case 1
                        .Text = mvarRoom.So.Trim
                    Case 2
                        .Text = mvarRoom.So.Trim
                        .SubItems(1).Text = mvarAMStatus
                    Case 3
                        .Text = mvarRoom.So.Trim
                        .SubItems(1).Text = mvarAMStatus
                        .SubItems(2).Text = mvarAMCheck
                    Case 4
                        .Text = mvarRoom.So.Trim
                        .SubItems(1).Text = mvarAMStatus
                        .SubItems(2).Text = mvarAMCheck
                        .SubItems(3).Text = mvarAMRemark
                    Case Is >= 7
                        .Text = mvarRoom.So.Trim
                        .SubItems(1).Text = mvarAMStatus
                        .SubItems(2).Text = mvarAMCheck
                        .SubItems(3).Text = mvarAMRemark
                        .SubItems(4).Text = mvarPMStatus
                        .SubItems(5).Text = mvarPMCheck
                        .SubItems(6).Text = mvarPMRemark
                End Select
            End With
            mItem = Nothing
            lvwHead = Nothing
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Friend Function ShowObject() As Boolean
        Try
            ' FindStringExact returns -1 when no item matches the trimmed value, and setting
            ' SelectedIndex to -1 leaves the combo with no selection.
            cboRoom.SelectedIndex = cboRoom.FindStringExact(mvarRoom.So.Trim)
            txtAMStatus.Text = mvarAMStatus
            txtAMCheck.Text = mvarAMCheck
            txtAMRemark.Text = mvarAMRemark
            txtPMStatus.Text = mvarPMStatus
            txtPMCheck.Text = mvarPMCheck
            txtPMRemark.Text = mvarPMRemark
            cboNguoiDung.SelectedIndex = cboNguoiDung.FindStringExact(mvarNguoiDung.UserName.Trim)
            ' IIf yields either the formatted number or the integer 0, which becomes "0" in the
            ' box; the same applies to txtStatus below.
            txtCapDo.Text = IIf(mvarCapDo <> 0, mvarCapDo.ToString(FORMAT_NUMBER), 0)
            txtTGTN.Text = IIf(mvarTGTN <> ZENLETEC_MIN_DATE, mvarTGTN, Now)
            txtStatus.Text = IIf(mvarStatus <> 0, mvarStatus.ToString(FORMAT_NUMBER), 0)
            ' A record with ID 0 has not been saved, so print is disabled; nothing here re-enables
            ' it for a nonzero ID.
            If ID = 0 Then
                cmdPrint.Enabled = False
            End If
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Blank numeric boxes become 0, and non-numeric text makes CInt throw, so the message is shown
    ''' and the function returns its default False. mvarTGTN is set to Now whatever txtTGTN holds.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            With Me
                mvarAMStatus = txtAMStatus.Text.Trim
                mvarAMCheck = txtAMCheck.Text.Trim
                mvarAMRemark = txtAMRemark.Text.Trim
                mvarPMStatus = txtPMStatus.Text.Trim
                mvarPMCheck = txtPMCheck.Text.Trim
                mvarPMRemark = txtPMRemark.Text.Trim
                mvarCapDo = If(txtCapDo.Text.Trim <> "", CInt(txtCapDo.Text.Trim), 0)
                mvarTGTN = Now
                mvarStatus = If(txtStatus.Text.Trim <> "", CInt(txtStatus.Text.Trim), 0)
                Return True
            End With
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The Access path reads only columns 0 to 12. The AM/PM in-house IDs and guest names keep
    ''' whatever values they had before, and a null TGTN becomes the 1900-01-01 marker.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        ' Only the first row is read; with no row, every field keeps its value, and the room and
        ' user are still loaded with their current IDs.
        Try
            If myReader.Read Then
                ' IIf evaluates both arguments, so GetValue runs even on a null column, where it
                ' returns DBNull without throwing; the chosen value is then converted to the
                ' field's type, for example a null column 0 gives mvarID 0.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarRoom.ID = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarAMStatus = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarAMCheck = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarAMRemark = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarPMStatus = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarPMCheck = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarPMRemark = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarCapDo = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarTGTN = IIf(myReader.IsDBNull(11), ZENLETEC_MIN_DATE, myReader.GetValue(11))
                mvarStatus = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
            End If
            ' The reader is closed before the room and user loads, which run their own commands on
            ' ACCWork.
            myReader.Close()
            With mvarRoom
                .ACCWork = ACCWork
                .DataIOMethod = DataIOMethod
                ' Load(True) is the Access overload, so the linked objects read from the same
                ' ACCWork source with the same DataIOMethod.
                .Load(True)
            End With
            With mvarNguoiDung
                .ACCWork = ACCWork
                .DataIOMethod = DataIOMethod
                .Load(True)
            End With
            Return True
        Catch exp As Exception
            ' On failure the reader is closed if still open and the function returns its default
            ' False, which makes the calling Load return False too.
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The _Load procedure must return at least 17 columns in this order; with only 13,
    ''' IsDBNull(13) throws, the message is shown and False is returned.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlClient.SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarRoom.ID = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarAMStatus = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarAMCheck = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarAMRemark = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarPMStatus = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarPMCheck = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarPMRemark = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarCapDo = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarTGTN = IIf(myReader.IsDBNull(11), ZENLETEC_MIN_DATE, myReader.GetValue(11))
                mvarStatus = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                '//      Upgrade   version
                mvarAMInHouseID = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
                mvarPMInHouseID = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarAMGuestName = IIf(myReader.IsDBNull(15), "", myReader.GetValue(15))
                mvarPMGuestName = IIf(myReader.IsDBNull(16), "", myReader.GetValue(16))
            End If
            ' SqlClient allows one open reader per connection unless multiple active result sets
            ' are enabled, so the reader must be closed before the room and user load on DBWork.
            myReader.Close()
            With mvarRoom
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            With mvarNguoiDung
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            Return True
        Catch exp As Exception
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Load() As Boolean
        Dim mmCmd As New SqlClient.SqlCommand
        Try
            'Chuan bi mtsql
            Dim mstSQl = TableName & "_Load"
            mmCmd.CommandText = mstSQl
            'Chuan bi cac tham so can thiet
            mmCmd.Connection = DBWork
            ' Parameters.Add with a name and value infers the parameter's database type from the
            ' value.
            mmCmd.Parameters.Add("@mvarID", mvarID)
            mmCmd.CommandType = CommandType.StoredProcedure
            'Thuc hien
            Dim myReader As SqlClient.SqlDataReader
            'Load vao so cat can thiet
            myReader = mmCmd.ExecuteReader
            ' Load returns False when GetObject does. GetObject reports its own errors by
            ' message box.
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            mmCmd = Nothing
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim mmCmd As New OleDb.OleDbCommand
        Dim mstSQl As String
        Try
            'Chuan bi mtsql
            mstSQl = TableName & "_Load"

            ' chuan bi cac tham so can thiet
            mmCmd.CommandText = mstSQl
            mmCmd.Connection = ACCWork
            mmCmd.Parameters.Add("@mvarID", mvarID)
            mmCmd.CommandType = CommandType.StoredProcedure
            'Thuc hien
            Dim myReader As OleDb.OleDbDataReader

            'Load vao so cat can thiet
            myReader = mmCmd.ExecuteReader
            If Not GetObject(myReader, True) Then Return False
            myReader = Nothing
            mmCmd = Nothing
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Save() As Boolean
        Dim mmCmd As New SqlClient.SqlCommand
        Dim IsEdit As Boolean
        If mvarID = 0 Then
            mmCmd.CommandText = TableName & "_Insert"
            mmCmd.Parameters.Add("@mvarID", mvarID)
            mmCmd.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            IsEdit = True
            mmCmd.Parameters.Add("@mvarID", mvarID)
            mmCmd.CommandText = TableName & "_Update"
        End If
        'Chuan bi gtao cac tham so can thiet
        With mmCmd
            .Connection = DBWork
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add("@mvarParent", mvarParent)
            .Parameters.Add("@mvarRoom", mvarRoom.ID)
            .Parameters.Add("@mvarAMStatus", mvarAMStatus)
            .Parameters.Add("@mvarAMCheck", mvarAMCheck)
            .Parameters.Add("@mvarAMRemark", mvarAMRemark)
            .Parameters.Add("@mvarPMStatus", mvarPMStatus)
            .Parameters.Add("@mvarPMCheck", mvarPMCheck)
            .Parameters.Add("@mvarPMRemark", mvarPMRemark)
            .Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
            .Parameters.Add("@mvarCapDo", mvarCapDo)
            ' GetServeDate gets mvarTGTN and DBWork just before the parameter is added, so any
            ' value it places in mvarTGTN is what gets stored.
            BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
            .Parameters.Add("@mvarTGTN", mvarTGTN)
            .Parameters.Add("@mvarStatus", mvarStatus)
            '//      Upgrade version
            .Parameters.Add("@mvarAMInHouseID", mvarAMInHouseID)
            .Parameters.Add("@mvarPMInHouseID", mvarPMInHouseID)
            .Parameters.Add("@mvarAMGuestName", mvarAMGuestName)
            .Parameters.Add("@mvarPMGuestName", mvarPMGuestName)

        End With
        'Thuc hien va xu ly
        Dim mmTrans As SqlClient.SqlTransaction
        Try
            'Thuc hien va xu ly
            mmTrans = DBWork.BeginTransaction
            mmCmd.Transaction = mmTrans
            ' The transaction wraps only this one command.
            mmCmd.ExecuteNonQuery()
            ' After an insert the output parameter holds the new key, converted to Integer here;
            ' an update leaves mvarID as it was.
            If mvarID = 0 Then mvarID = mmCmd.Parameters("@mvarID").Value
            ' The commit comes before the action record, so a failure while writing that record
            ' still shows an error and returns False even though the row is stored. After a commit
            ' the transaction's Connection becomes Nothing, so the rollback check in the handler
            ' skips it.
            mmTrans.Commit()
            If mvarIsSpyAction Then
                With New BSTheoDoiHanhDong
                    .DBWork = DBWork
                    .DataIOMethod = DataIOMethod
                    .Parent = mvarNguoiDung
                    .ObjectID = mvarID
                    ' ActionID 4 is written when the row existed before the save and 1 when it was
                    ' inserted; TableID 73 is fixed, and the user is set as the record's Parent.
                    If IsEdit Then
                        .ActionID = 4
                    Else
                        .ActionID = 1
                    End If
                    .TableID = 73
                    BSHSubFunctions.GetServeDate(.NgayThang, DBWork)
                    .Save()
                End With
            End If
            Save = True
        Catch exp As Exception
            'Xu ly ngoai le
            If mmTrans IsNot Nothing AndAlso mmTrans.Connection IsNot Nothing Then mmTrans.Rollback()
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        mmCmd = Nothing
    End Function

    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim mmCmd As New OleDb.OleDbCommand
        If mvarID = 0 Then
            mmCmd.CommandText = TableName & "_Insert"
        Else
            mmCmd.Parameters.Add("@mvarID", mvarID)
            mmCmd.CommandText = TableName & "_Update"
        End If
        'Chuan bi gtao cac tham so can thiet
        With mmCmd
            .Connection = ACCWork
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add("@mvarParent", mvarParent)
            .Parameters.Add("@mvarRoom", mvarRoom.ID)
            .Parameters.Add("@mvarAMStatus", mvarAMStatus)
            .Parameters.Add("@mvarAMCheck", mvarAMCheck)
            .Parameters.Add("@mvarAMRemark", mvarAMRemark)
            .Parameters.Add("@mvarPMStatus", mvarPMStatus)
            .Parameters.Add("@mvarPMCheck", mvarPMCheck)
            .Parameters.Add("@mvarPMRemark", mvarPMRemark)
            .Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
            .Parameters.Add("@mvarCapDo", mvarCapDo)
            .Parameters.Add("@mvarTGTN", mvarTGTN)
            .Parameters.Add("@mvarStatus", mvarStatus)
        End With
        'Thuc hien va xu ly
        Try
            'Thuc hien va xu ly
            mmCmd.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim mmCmd2 As New OleDb.OleDbCommand
                mmCmd2.Connection = ACCWork
                ' @@IDENTITY is read on the same connection straight after the insert, since the
                ' Access path has no output parameter. If this lookup fails, Save returns False
                ' and mvarID stays 0.
                mmCmd2.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = mmCmd2.ExecuteScalar
                    mmCmd2 = Nothing
                Catch exp As Exception
                    'Xu ly ngoai le
                    mmCmd2 = Nothing
                    MessageBox.Show(exp.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Save = True
        Catch exp As Exception
            'Xu ly ngoai le
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        mmCmd = Nothing
    End Function

    ''' <summary>
    ''' Copy returns a separate object with its own count. Its ID is reset to 0, so a save here
    ''' inserts a new row and the copy carries that row's ID; this object keeps its own.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BHSKDetailSupuvisorCheckList
        Try
            ' This New raises the shared counter before the clone replaces it, so the copy's count
            ' is that new value: with the counter at 5, the copy gets 6.
            Copy = New BHSKDetailSupuvisorCheckList
            Copy = CType(Me.MemberwiseClone(), BHSKDetailSupuvisorCheckList)
            Copy.mvarCountMe = mvarCount
            With Copy
                .ID = 0
                If IsSave Then
                    If Not IsAccess Then
                        .Save()
                    Else
                        .Save(True)
                    End If
                End If
            End With
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' A record with ID 0 has no stored row, so True is returned without calling the procedure; on
    ''' an execution error the message is shown and the function returns its default False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim mmCmd As New SqlClient.SqlCommand
        If mvarID = 0 Then Return True
        mmCmd = New SqlClient.SqlCommand
        mmCmd.CommandText = TableName & "_Delete"
        'Chuan bi gtao cac tham so can thiet
        With mmCmd
            .Connection = DBWork
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add("@mvarID", mvarID)
        End With
        'Thuc hien va xu ly
        Try
            'Thuc hien va xu ly
            mmCmd.ExecuteNonQuery()
            Return True
        Catch exp As Exception
            'Xu ly ngoai le
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        mmCmd = Nothing
    End Function

    ''' <summary>
    ''' Same rule as the SQL Server Delete, run on ACCWork: ID 0 skips the call and returns True.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim mmCmd As New OleDb.OleDbCommand
        If mvarID = 0 Then Return True
        mmCmd = New OleDb.OleDbCommand
        mmCmd.CommandText = TableName & "_Delete"
        'Chuan bi gtao cac tham so can thiet
        With mmCmd
            .Connection = ACCWork
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add("@mvarID", mvarID)
        End With
        'Thuc hien va xu ly
        Try
            'Thuc hien va xu ly
            mmCmd.ExecuteNonQuery()
            Return True
        Catch exp As Exception
            'Xu ly ngoai le
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        mmCmd = Nothing
    End Function

    ''' <summary>
    ''' On an execution error the message is shown and the default False is returned.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim mmCmd As New SqlClient.SqlCommand
        ' The guard tests mvarParent, and the delete itself removes every row that shares
        ' mvarParent, not just this one.
        If mvarParent = 0 Then Return True
        mmCmd = New SqlClient.SqlCommand
        mmCmd.CommandText = TableName & "_Delete_ByParent"
        'Chuan bi gtao cac tham so can thiet
        With mmCmd
            .Connection = DBWork
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add("@mvarParent", mvarParent)
        End With
        'Thuc hien va xu ly
        Try
            'Thuc hien va xu ly
            mmCmd.ExecuteNonQuery()
            Return True
        Catch exp As Exception
            'Xu ly ngoai le
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        mmCmd = Nothing
    End Function

    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim mmCmd As New OleDb.OleDbCommand
        ' The same rule as the SQL Server DeleteByParent applies: Parent 0 skips the call, and
        ' otherwise all rows with mvarParent are removed.
        If mvarParent = 0 Then Return True
        mmCmd = New OleDb.OleDbCommand
        mmCmd.CommandText = TableName & "_Delete_ByParent"
        'Chuan bi gtao cac tham so can thiet
        With mmCmd
            .Connection = ACCWork
            .CommandType = CommandType.StoredProcedure
            .Parameters.Add("@mvarParent", mvarParent)
        End With
        'Thuc hien va xu ly
        Try
            'Thuc hien va xu ly
            mmCmd.ExecuteNonQuery()
            Return True
        Catch exp As Exception
            'Xu ly ngoai le
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try
        mmCmd = Nothing
    End Function
    ''' <summary>
    ''' Adds a new row and fills it only when the grid has exactly 9 columns; any other count leaves
    ''' an empty row whose Tag still points here, and EndEdit still commits it. Cell lookups go by
    ''' column name, so the grid must have columns with these exact names.
    ''' </summary>
    Public Function ShowToXceedGrid(ByRef grid As Xceed.Grid.GridControl) As Boolean
        Try
            With grid
                Dim mRow = grid.DataRows.AddNew
                mRow.Tag = Me
                Select Case .Columns.Count
                    Case 9
                        ' The first matching case wins, checking AM or PM in the order OOO, OOS,
                        ' ED, EA: AM "ED" with PM "OOO" gives red. A row matching none keeps the
                        ' grid's default color.
                        Select Case True
                            Case mvarAMStatus.Trim = "OOO" Or mvarPMStatus.Trim = "OOO"
                                mRow.ForeColor = Color.Red
                            Case mvarAMStatus.Trim = "OOS" Or mvarPMStatus.Trim = "OOS"
                                mRow.ForeColor = Color.Magenta
                            Case mvarAMStatus.Trim = "ED" Or mvarPMStatus.Trim = "ED"
                                mRow.ForeColor = Color.Blue
                            Case mvarAMStatus.Trim = "EA" Or mvarPMStatus.Trim = "EA"
                                mRow.ForeColor = Color.DarkRed
                        End Select
                        mRow.Cells("R.No").Value = mvarRoom.So
                        mRow.Cells("AM Name").Value = mvarAMGuestName
                        mRow.Cells("AM Status").Value = mvarAMStatus
                        mRow.Cells("AM Check").Value = mvarAMCheck
                        mRow.Cells("AM Remark").Value = mvarAMRemark
                        mRow.Cells("PM Name").Value = mvarPMGuestName
                        mRow.Cells("PM Status").Value = mvarPMStatus
                        mRow.Cells("PM Check").Value = mvarPMCheck
                        mRow.Cells("PM Remark").Value = mvarPMRemark
                    Case Else

                End Select
                ' EndEdit commits the new row only after all its cells are set.
                mRow.EndEdit()
            End With
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Fills an existing row only when its parent grid has exactly 7 columns, without the guest
    ''' name cells; here EA gives LightGreen where the 9-column overload uses DarkRed. mRow must
    ''' already belong to a grid, because ParentGrid is read for the column count.
    ''' </summary>
    Public Function ShowToXceedGrid(ByRef mRow As Xceed.Grid.DataRow) As Boolean
        Try
            mRow.Tag = Me
            Select Case mRow.ParentGrid.Columns.Count
                Case 7
                    Select Case True
                        Case mvarAMStatus.Trim = "OOO" Or mvarPMStatus.Trim = "OOO"
                            mRow.ForeColor = Color.Red
                        Case mvarAMStatus.Trim = "OOS" Or mvarPMStatus.Trim = "OOS"
                            mRow.ForeColor = Color.Magenta
                        Case mvarAMStatus.Trim = "ED" Or mvarPMStatus.Trim = "ED"
                            mRow.ForeColor = Color.Blue
                        Case mvarAMStatus.Trim = "EA" Or mvarPMStatus.Trim = "EA"
                            mRow.ForeColor = Color.LightGreen
                    End Select
                    mRow.Cells("R.No").Value = mvarRoom.So
                    mRow.Cells("AM Status").Value = mvarAMStatus
                    mRow.Cells("AM Check").Value = mvarAMCheck
                    mRow.Cells("AM Remark").Value = mvarAMRemark
                    mRow.Cells("PM Status").Value = mvarPMStatus
                    mRow.Cells("PM Check").Value = mvarPMCheck
                    mRow.Cells("PM Remark").Value = mvarPMRemark
                Case Else

            End Select
            mRow.EndEdit()
            Return True
        Catch exp As Exception
            MessageBox.Show(exp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
End Class
