' Holds one product or material group record: its ID, parent, code, name and note. It moves that
' record between the database, an edit form and list views. Load, Save, Delete and DeleteByParent
' each run a stored procedure named from TableName, either over the SQL Server connection DBWork
' or, in the overloads that take IsAccess, over the OleDb connection ACCWork. Show binds the
' form's text boxes to this object, fills them from the fields, and copies the edited text back
' only when the dialog returns OK. ID 0 marks a record that has not been inserted yet, and Save
' and Delete branch on it.
Imports BLData60
Imports System.Data.SqlClient

Public Class BLNhomHang : Inherits BNHBaseDataClass
    ''' <summary>
    ''' Shared by all instances and raised once per constructor call; no shown code lowers it.
    ''' </summary>
    Private Shared mintCount As Int32
    Public Sub New()
        MyBase.New()
        mintCount += 1
        TableName = TABLE_NhomHang
        Title = "Nhóm vật tư, sản phẩm"
    End Sub
    ''' <summary>
    ''' 0 means the row has not been inserted, so Save runs _Insert and Delete skips the database;
    ''' after a successful insert it holds the new key.
    ''' </summary>
    Dim mvarID As Integer
    ''' <summary>
    ''' 0 makes DeleteByParent return True without running any command.
    ''' </summary>
    Dim mvarParent As Integer
    Dim mvarMa As String = ""
    Dim mvarTen As String = ""
    Dim mvarGhiChu As String = ""
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Public Property Parent() As Integer
        Get
            Return mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    Public Property Ma() As String
        Get
            Return mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property
    Public Property Ten() As String
        Get
            Return mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property

    Public Property GhiChu() As String
        Get
            Return mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when the dialog closes with OK. On any other result the fields keep their
    ''' previous values.
    ''' </summary>
    Public Function Show(Optional ByVal frmCaption As String = "") As Boolean
        'Show form beforeLoad infor
        Dim tfrm As New frmNhomHang

        Try
            'Set information for form
            If Trim(frmCaption) <> "" Then tfrm.Text = frmCaption
            ' Must run before ShowObject and TakeObject. It points this object's text box fields
            ' at the form's controls, so the fields are written into the form and read back from
            ' it, and the KeyDown and focus handlers below fire for those controls.
            SetControlToObject(tfrm)

            'Show form for load infor
            ShowObject()

            tfrm.ShowDialog()

            'Take information from form
            If tfrm.DialogResult = DialogResult.OK Then
                ' Reads the text boxes after ShowDialog returns but before Dispose, while the
                ' controls still hold the user's edits.
                TakeObject()
                Show = True
            Else
                Show = False
            End If

            'Release resouce
            tfrm.Dispose()
            tfrm = Nothing

        Catch E As Exception
            MessageBox.Show(E.Message)
            Return False
            'Show = False, mean that: this show fail
        End Try
    End Function

    ''' <summary>
    ''' Late-bound on Object, so any form with txtMa, txtTen and txtGhiChu controls works. If one is
    ''' missing, the exception is shown and False is returned.
    ''' </summary>
    Public Function SetControlToObject( _
                ByRef mForm As Object) As Boolean
        Try
            txtMa = mForm.txtMa
            txtTen = mForm.txtTen
            txtGhiChu = mForm.txtGhiChu
            Return True
        Catch e As Exception
            MessageBox.Show(e.Message)
            Return False
        End Try
    End Function

    Public Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            ' Clears the form's controls directly and leaves the fields unchanged, so a later
            ' TakeObject would store empty strings.
            mForm.txtMa.text = ""
            mForm.txtTen.text = ""
            mForm.txtGhiChu.text = ""
            Return True
        Catch E As Exception
            MessageBox.Show(E.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' If SetControlToObject has not bound the text boxes, the fields are Nothing, the exception is
    ''' shown and False is returned.
    ''' </summary>
    Protected Friend Function ShowObject() As Boolean
        Try
            Me.txtMa.Text = mvarMa
            Me.txtTen.Text = mvarTen
            Me.txtGhiChu.Text = mvarGhiChu
            Return True
        Catch E As Exception
            MessageBox.Show(E.Message)
            Return False
        End Try
    End Function

    'Take informations from form
    Protected Friend Function TakeObject() As Boolean
        ' Each value is trimmed on the way in, so typing " A01 " into the code box stores "A01".
        Try
            mvarMa = Me.txtMa.Text.Trim
            mvarTen = Me.txtTen.Text.Trim
            mvarGhiChu = Me.txtGhiChu.Text.Trim
            Return True
        Catch E As Exception
            MessageBox.Show(E.Message)
        End Try
    End Function

    ''' <summary>
    ''' Looks up the row whose key is the current mvarID, so ID must be set first. It returns True
    ''' only if a row was read, and otherwise the function's default False with the fields
    ''' untouched.
    ''' </summary>
    Public Function Load() As Boolean
        Dim tstrStore As String
        Dim tsqlCMD As SqlCommand
        Dim tsqlReader As SqlDataReader

        'Thu tuc se duoc thi hanh
        tstrStore = TableName & "_Load"
        'Khai bao loai select command
        tsqlCMD = New SqlCommand
        tsqlCMD.CommandText = tstrStore
        tsqlCMD.Connection = DBWork
        tsqlCMD.Parameters.Add("@mvarID", mvarID)
        tsqlCMD.CommandType = CommandType.StoredProcedure
        tsqlReader = tsqlCMD.ExecuteReader
        'Load information from sqlReader
        If tsqlReader.Read Then
            ' Columns are read by position: 0 ID, 1 parent, 2 code, 3 name, 4 note. A NULL becomes
            ' 0 for the numbers and "" for the strings; for example, a NULL note gives mvarGhiChu
            ' = "".
            mvarID = IIf(tsqlReader.IsDBNull(0), 0, tsqlReader.GetValue(0))
            mvarParent = IIf(tsqlReader.IsDBNull(1), 0, tsqlReader.GetValue(1))
            mvarMa = IIf(tsqlReader.IsDBNull(2), "", tsqlReader.GetValue(2))
            mvarTen = IIf(tsqlReader.IsDBNull(3), "", tsqlReader.GetValue(3))
            mvarGhiChu = IIf(tsqlReader.IsDBNull(4), "", tsqlReader.GetValue(4))

            Load = True
        End If

        'Release resource
        tsqlReader.Close()
        tsqlCMD = Nothing
    End Function

    ''' <summary>
    ''' IsAccess only selects this overload; its value is never read. The same column order and NULL
    ''' defaults apply, read through ACCWork.
    ''' </summary>
    Public Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim tstrStore As String
        Dim tsqlCMD As OleDb.OleDbCommand
        Dim tsqlReader As OleDb.OleDbDataReader

        'Thu tuc se duoc thi hanh
        tstrStore = TableName & "_Load"
        'Khai bao loai select command
        tsqlCMD = New OleDb.OleDbCommand
        tsqlCMD.CommandText = tstrStore
        tsqlCMD.Connection = ACCWork
        tsqlCMD.Parameters.Add("@mvarID", mvarID)
        tsqlCMD.CommandType = CommandType.StoredProcedure
        tsqlReader = tsqlCMD.ExecuteReader
        'Load information from sqlReader
        If tsqlReader.Read Then
            mvarID = IIf(tsqlReader.IsDBNull(0), 0, tsqlReader.GetValue(0))
            mvarParent = IIf(tsqlReader.IsDBNull(1), 0, tsqlReader.GetValue(1))
            mvarMa = IIf(tsqlReader.IsDBNull(2), "", tsqlReader.GetValue(2))
            mvarTen = IIf(tsqlReader.IsDBNull(3), "", tsqlReader.GetValue(3))
            mvarGhiChu = IIf(tsqlReader.IsDBNull(4), "", tsqlReader.GetValue(4))

            Load = True
        End If

        'Release resource
        tsqlReader.Close()
        tsqlCMD = Nothing
    End Function

    Public Function Save() As Boolean
        Dim tstrStore As String
        Dim tsqlCMD As SqlCommand

        'Thu tuc duojc thi hanh
        tsqlCMD = New SqlCommand

        If mvarID = 0 Then
            tsqlCMD.CommandText = TableName & "_Insert"
            tsqlCMD.Parameters.Add("@mvarID", mvarID)
            ' Marked as output so the insert procedure can hand back the new key, which is read
            ' after ExecuteNonQuery.
            tsqlCMD.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            tsqlCMD.Parameters.Add("@mvarID", mvarID)
            tsqlCMD.CommandText = TableName & "_Update"
        End If

        tsqlCMD.Connection = DBWork
        tsqlCMD.CommandType = CommandType.StoredProcedure

        tsqlCMD.Parameters.Add("@mvarParent", mvarParent)
        tsqlCMD.Parameters.Add("@mvarMa", mvarMa)
        tsqlCMD.Parameters.Add("@mvarTen", mvarTen)
        tsqlCMD.Parameters.Add("@mvarGhiChu", mvarGhiChu)

        Try
            tsqlCMD.ExecuteNonQuery()

            ' Only for inserts. An update keeps the ID it was given.
            If mvarID = 0 Then mvarID = tsqlCMD.Parameters("@mvarID").Value

            Save = True
        Catch E As Exception
            MessageBox.Show(E.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try

        tsqlCMD = Nothing
    End Function

    Public Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim tstrStore As String
        Dim tsqlCMD As OleDb.OleDbCommand

        'Thu tuc duojc thi hanh
        tsqlCMD = New OleDb.OleDbCommand
        ' Unlike the SQL Server path, the insert gets no ID parameter at all, so the key has to be
        ' fetched separately after the insert.
        If mvarID = 0 Then
            tsqlCMD.CommandText = TableName & "_Insert"
        Else
            tsqlCMD.Parameters.Add("@mvarID", mvarID)
            tsqlCMD.CommandText = TableName & "_Update"
        End If
        tsqlCMD.Connection = ACCWork
        tsqlCMD.CommandType = CommandType.StoredProcedure
        tsqlCMD.Parameters.Add("@mvarParent", mvarParent)
        tsqlCMD.Parameters.Add("@mvarMa", mvarMa)
        tsqlCMD.Parameters.Add("@mvarTen", mvarTen)
        tsqlCMD.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        Try
            tsqlCMD.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim tsqlCMD2 As New OleDb.OleDbCommand
                tsqlCMD2.Connection = ACCWork
                ' Access inserts pass no @mvarID, so the new ID is read back with SELECT
                ' @@IDENTITY on the same ACCWork connection right after the insert. If this
                ' lookup fails, the message is shown and Save returns False with mvarID left at 0.
                tsqlCMD2.CommandText = "SELECT @@IDENTITY"
                Try
                    mvarID = tsqlCMD2.ExecuteScalar
                    tsqlCMD2 = Nothing
                Catch E As Exception
                    tsqlCMD2 = Nothing
                    MessageBox.Show(E.Message.ToString & vbCr & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Save = True
        Catch E As Exception
            MessageBox.Show(E.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try

        tsqlCMD = Nothing
    End Function
#Region " Form control handles "
    Private WithEvents txtMa As TextBox
    Private WithEvents txtTen As TextBox
    Private WithEvents txtGhiChu As TextBox

    ''' <summary>
    ''' Enter sends a Tab keystroke, moving focus to the next control in tab order.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMa.KeyDown, txtTen.KeyDown, txtGhiChu.KeyDown
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' sender is late-bound. Read-only boxes keep their colour, and editable ones turn yellow while
    ''' focused and return to white on leaving.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMa.GotFocus, txtTen.GotFocus, txtGhiChu.GotFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMa.LostFocus, txtTen.LostFocus, txtGhiChu.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub
#End Region
    ''' <summary>
    ''' Accepts either a ListView, which gets a new row, or an existing ListViewItem, which is
    ''' overwritten in place. The item's Tag is set to this object so the row can be mapped back to
    ''' it.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As Object) As Boolean
        '---------------------------------------------------------
        'Show infor to listview
        '---------------------------------------------------------
        Dim tlsv As System.Windows.Forms.ListView
        Dim tlvwItem As System.Windows.Forms.ListViewItem
        If TypeOf Lv Is System.Windows.Forms.ListView Then
            tlsv = Lv
            ' Adds one empty subitem per column on top of the item's own text cell; with 3 columns
            ' the item then has 4 subitems, so indexes 1 and 2 exist below.
            tlvwItem = tlsv.Items.Add("")
            For i As Integer = 1 To tlsv.Columns.Count
                tlvwItem.SubItems.Add("")
            Next
        Else
            ' When an item is passed, no subitems are added, so it must already have enough for
            ' its ListView's column count.
            tlvwItem = Lv
            tlsv = tlvwItem.ListView
        End If

        With tlvwItem
            .Tag = Me
            ' 1 column shows Ten; 2 show Ma and Ten; 3 or more add GhiChu. No columns set only
            ' Tag.
            Select Case tlsv.Columns.Count
                Case 1
                    .Text = mvarTen
                Case 2
                    .Text = mvarMa
                    .SubItems().Item(1).Text = mvarTen
                Case Is >= 3
                    .Text = mvarMa
                    .SubItems().Item(1).Text = mvarTen
                    .SubItems().Item(2).Text = mvarGhiChu
            End Select
        End With
        ShowToListView = True
        tlvwItem = Nothing
        tlsv = Nothing
    End Function

    ''' <summary>
    ''' Overwrites the item at index nPos instead of adding one, and adds no subitems, so that item
    ''' must already have them. An nPos outside the Items range fails at the lookup.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        '---------------------------------------------------------
        'Show infor to listview
        '---------------------------------------------------------
        Dim tlsv As System.Windows.Forms.ListView
        Dim tlvwItem As System.Windows.Forms.ListViewItem
        If TypeOf Lv Is System.Windows.Forms.ListView Then
            tlsv = Lv
            tlvwItem = tlsv.Items(nPos)
        Else
            tlvwItem = Lv
            tlsv = tlvwItem.ListView
        End If

        With tlvwItem
            .Tag = Me
            Select Case tlsv.Columns.Count
                Case 1
                    .Text = mvarTen
                Case 2
                    .Text = mvarMa
                    .SubItems().Item(1).Text = mvarTen
                Case Is >= 3
                    .Text = mvarMa
                    .SubItems().Item(1).Text = mvarTen
                    .SubItems().Item(2).Text = mvarGhiChu
            End Select
        End With
        tlvwItem = Nothing
        tlsv = Nothing
        ShowToListView = True
    End Function
    ''' <summary>
    ''' Returns True without a database call when the object was never saved, so deleting an unsaved
    ''' record counts as success.
    ''' </summary>
    Public Overloads Function Delete() As Boolean
        Dim tsqlCMD As New SqlCommand

        If mvarID = 0 Then Return True
        tsqlCMD = New SqlCommand
        tsqlCMD.CommandText = TableName & "_Delete"
        tsqlCMD.Connection = DBWork
        tsqlCMD.CommandType = CommandType.StoredProcedure
        tsqlCMD.Parameters.Add("@mvarID", mvarID)
        Try
            tsqlCMD.ExecuteNonQuery()
            Delete = True
        Catch E As Exception
            MessageBox.Show(E.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try

        tsqlCMD = Nothing
    End Function

    ''' <summary>
    ''' Overrides the base class member. IsAccess only selects this path; the same ID 0 shortcut
    ''' applies, over ACCWork.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim tsqlCMD As New OleDb.OleDbCommand

        If mvarID = 0 Then Return True
        tsqlCMD = New OleDb.OleDbCommand
        tsqlCMD.CommandText = TableName & "_Delete"
        tsqlCMD.Connection = ACCWork
        tsqlCMD.CommandType = CommandType.StoredProcedure
        tsqlCMD.Parameters.Add("@mvarID", mvarID)
        Try
            tsqlCMD.ExecuteNonQuery()
            Delete = True
        Catch E As Exception
            MessageBox.Show(E.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try

        tsqlCMD = Nothing
    End Function

    Public Function DeleteByParent() As Boolean
        Dim tsqlCMD As New SqlCommand

        ' Returns True without a call when mvarParent is 0. Otherwise it removes every row whose
        ' parent equals mvarParent.
        If mvarParent = 0 Then Return True
        tsqlCMD = New SqlCommand
        tsqlCMD.CommandText = TableName & "_Delete_ByParent"
        tsqlCMD.Connection = DBWork
        tsqlCMD.CommandType = CommandType.StoredProcedure
        tsqlCMD.Parameters.Add("@mvarParent", mvarParent)
        Try
            tsqlCMD.ExecuteNonQuery()
            DeleteByParent = True
        Catch E As Exception
            MessageBox.Show(E.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try

        tsqlCMD = Nothing
    End Function

    ''' <summary>
    ''' Same rule as the SQL Server version, run through ACCWork; the IsAccess value is not read.
    ''' </summary>
    Public Function DeleteByParent(ByVal IsAccess As Boolean) As Boolean
        Dim tsqlCMD As New OleDb.OleDbCommand

        If mvarParent = 0 Then Return True
        tsqlCMD = New OleDb.OleDbCommand
        tsqlCMD.CommandText = TableName & "_Delete_ByParent"
        tsqlCMD.Connection = ACCWork
        tsqlCMD.CommandType = CommandType.StoredProcedure
        tsqlCMD.Parameters.Add("@mvarParent", mvarParent)
        Try
            tsqlCMD.ExecuteNonQuery()
            DeleteByParent = True
        Catch E As Exception
            MessageBox.Show(E.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try

        tsqlCMD = Nothing
    End Function

    ''' <summary>
    ''' Used wherever the object is displayed as text, so list controls holding it show the trimmed
    ''' name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarTen.Trim
    End Function
    ''' <summary>
    ''' A separate object with the same details and ID 0, so its Save inserts a new row.
    ''' </summary>
    Public Function Copy() As BLNhomHang
        ' MemberwiseClone is shallow, so the copy shares the original's text box references and
        ' string values.
        Copy = CType(Me.MemberwiseClone(), BLNhomHang)
        Copy.ID = 0
    End Function
End Class
