' Holds one entry with ID, Parent, Ma, Ten and GhiChu, moves it between a dialog's text boxes and
' its fields, and reads and writes it through stored procedures named TableName plus a suffix such
' as "_Load" or "_Insert". Show binds the form's boxes, fills them with ShowObject, runs the
' dialog modally, and copies the trimmed text back with TakeObject only when the dialog returns
' OK. Each overload that takes IsAccess runs the same procedure through OleDb on ACCWork instead
' of SqlClient on DBWork; the flag's value is never read and only picks the overload. An ID of 0
' marks an entry not yet stored, so Save inserts it and Delete skips the database.
Option Strict Off
Option Explicit On 

Imports BLData60
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class BLHeThongTaiKhoan
    Inherits BNHBaseDataClass
    ''' <summary>
    ''' Shared across all instances and raised by one in each constructor; the shown code never
    ''' lowers it, and objects made by Copy do not add to it.
    ''' </summary>
    Private Shared mintCount As Integer

    ''' <summary>
    ''' These stay Nothing until SetControlToObject assigns them, so ShowObject and TakeObject must
    ''' run after that call. Otherwise they fail, show the error and return False.
    ''' </summary>
    Private WithEvents txtMa As TextBox
    Private WithEvents txtTen As TextBox
    Private WithEvents txtGhiChu As TextBox
    ''' <summary>
    ''' 0 means no stored row yet. Save uses it to choose between inserting and updating, and Delete
    ''' uses it to decide whether to call the database at all.
    ''' </summary>
    Private mvarID As Integer
    Private mvarParent As Integer
    Private mvarMa As String = ""
    Private mvarTen As String = ""
    Private mvarGhiChu As String = ""
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    Public Property Ma() As String
        Get
            Ma = mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property
    Public Property Ten() As String
        Get
            Ten = mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property
    Public Property GhiChu() As String
        Get
            GhiChu = mvarGhiChu
        End Get
        Set(ByVal vNewValue As String)
            mvarGhiChu = vNewValue
        End Set
    End Property


#Region " Show "

    ''' <summary>
    ''' A caption made only of spaces counts as blank and leaves the form's own caption in place.
    ''' Any exception is shown to the user and gives False.
    ''' </summary>
    Public Function Show(Optional ByVal frmCaption As String = "") As Boolean
        Dim ocls As New frmHeThongTaiKhoan
        Try
            If Trim(frmCaption) <> "" Then
                ocls.Text = frmCaption
            End If
            ' Binding has to come before ShowObject, which writes into the bound boxes. Because
            ' those fields are WithEvents, the assignment also attaches the key and focus handlers
            ' below to this form's boxes.
            Me.SetControlToObject(ocls)
            Call ShowObject()

            ocls.ShowDialog()
            ' Cancel or any other result leaves the fields as they were before the dialog opened.
            If (ocls.DialogResult = DialogResult.OK) Then
                Call TakeObject()
                Show = True
            Else
                Show = False
            End If

            ocls.Dispose()
            ocls = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Show = False
        End Try
    End Function

#End Region


#Region " SetControlToObject "

    ''' <summary>
    ''' Option Strict Off lets these member accesses resolve at run time. Any form that has controls
    ''' named txtMa, txtTen and txtGhiChu works, and a form without one of them ends in the catch
    ''' and returns False.
    ''' </summary>
    Public Function SetControlToObject(ByRef mForm As System.Object) As Boolean
        Try
            txtMa = mForm.txtMa
            txtTen = mForm.txtTen
            txtGhiChu = mForm.txtGhiChu
            SetControlToObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            SetControlToObject = False
        End Try
    End Function

#End Region

#Region " ResetControls "

    ''' <summary>
    ''' Clears the given form's boxes directly; the bound boxes and the fields keep their values.
    ''' </summary>
    Public Function ResetControls(ByRef mForm As System.Object) As Boolean
        Try
            mForm.txtMa.text = ""
            mForm.txtTen.text = ""
            mForm.txtGhiChu.text = ""

            ResetControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ResetControls = False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Writes the fields out untrimmed, so a value loaded with spaces shows them, and TakeObject
    ''' trims them only when it reads the text back.
    ''' </summary>
    Protected Friend Function ShowObject() As Boolean
        Try
            txtMa.text = mvarMa
            txtTen.text = mvarTen
            txtGhiChu.text = mvarGhiChu

            ShowObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ShowObject = False
        End Try
    End Function

#Region " TakeObject > Occurs When Save btn clicked "

    ''' <summary>
    ''' When an exception occurs the result is never set, so the function returns the Boolean
    ''' default, False.
    ''' </summary>
    Protected Friend Function TakeObject() As Boolean
        Try
            mvarMa = txtMa.text.Trim
            mvarTen = txtTen.text.Trim
            mvarGhiChu = txtGhiChu.text.Trim

            TakeObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

#End Region

#Region " Load "
    ''' <summary>
    ''' Runs TableName_Load for the current ID and reads the first row by column position: 0 ID, 1
    ''' Parent, 2 Ma, 3 Ten, 4 GhiChu. If no row comes back, every field keeps its old value and the
    ''' result is False. Errors from ExecuteReader are not caught here and reach the caller.
    ''' </summary>
    Public Function Load() As Boolean
        Dim mstrSQLQuery As String = TableName & "_Load"
        Dim mCommand As New SqlCommand
        mCommand.CommandText = mstrSQLQuery
        mCommand.Connection = Me.DBWork
        mCommand.Parameters.Add("@mvarID", mvarID)
        mCommand.CommandType = CommandType.StoredProcedure
        Dim mDataReader As SqlDataReader = mCommand.ExecuteReader
        If mDataReader.Read Then
            ' IIf evaluates both branches, so GetValue runs even on a null column and returns
            ' DBNull there. Only the chosen branch is assigned, which turns nulls into 0 or "".
            ' Option Strict Off allows the Object result to convert to the field's type.
            mvarID = IIf(mDataReader.IsDBNull(0), 0, mDataReader.GetValue(0))
            mvarParent = IIf(mDataReader.IsDBNull(1), 0, mDataReader.GetValue(1))
            mvarMa = IIf(mDataReader.IsDBNull(2), "", mDataReader.GetValue(2))
            mvarTen = IIf(mDataReader.IsDBNull(3), "", mDataReader.GetValue(3))
            mvarGhiChu = IIf(mDataReader.IsDBNull(4), "", mDataReader.GetValue(4))
            Load = True
        End If
        mDataReader.Close()
        mCommand = Nothing
    End Function

    ''' <summary>
    ''' Same column order and null handling as the SQL Server Load, through OleDb on ACCWork.
    ''' </summary>
    Public Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim mstrSQLQuery As String = TableName & "_Load"
        Dim mCommand As New OleDbCommand
        mCommand.CommandText = mstrSQLQuery
        mCommand.Connection = Me.ACCWork
        mCommand.Parameters.Add("@mvarID", mvarID)
        mCommand.CommandType = CommandType.StoredProcedure
        Dim mDataReader As OleDbDataReader = mCommand.ExecuteReader
        If mDataReader.Read Then
            '° Load Access local variables 'Change load order match the sql stored store schema
            mvarID = IIf(mDataReader.IsDBNull(0), 0, mDataReader.GetValue(0))
            mvarParent = IIf(mDataReader.IsDBNull(1), 0, mDataReader.GetValue(1))
            mvarMa = IIf(mDataReader.IsDBNull(2), "", mDataReader.GetValue(2))
            mvarTen = IIf(mDataReader.IsDBNull(3), "", mDataReader.GetValue(3))
            mvarGhiChu = IIf(mDataReader.IsDBNull(4), "", mDataReader.GetValue(4))
            Load = True
        End If
        mDataReader.Close()
        mCommand = Nothing
    End Function

#End Region

#Region " Save "

    Public Function Save() As Boolean
        Dim mCommand As New SqlCommand
        If mvarID = 0 Then
            mCommand.CommandText = TableName & "_Insert"
            mCommand.Parameters.Add("@mvarID", mvarID)
            mCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            mCommand.Parameters.Add("@mvarID", mvarID)
            mCommand.CommandText = TableName & "_Update"
        End If

        mCommand.Connection = Me.DBWork
        mCommand.CommandType = CommandType.StoredProcedure

        mCommand.Parameters.Add("@mvarParent", mvarParent)
        mCommand.Parameters.Add("@mvarMa", mvarMa)
        mCommand.Parameters.Add("@mvarTen", mvarTen)
        mCommand.Parameters.Add("@mvarGhiChu", mvarGhiChu)

        Try
            mCommand.ExecuteNonQuery()
            ' If the procedure leaves the output empty, converting DBNull to Integer throws. The
            ' catch then shows the error and returns False, and ID stays 0.
            If mvarID = 0 Then mvarID = CType(mCommand.Parameters("@mvarID").Value, Integer)
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        mCommand = Nothing
    End Function

    ''' <summary>
    ''' OleDb binds parameters by position, not by name. For an update, ID must be added first and
    ''' then Parent, Ma, Ten and GhiChu in the order the procedure expects. An insert passes no ID
    ''' at all.
    ''' </summary>
    Public Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim mCommand As New OleDbCommand
        If mvarID = 0 Then
            mCommand.CommandText = TableName & "_Insert"
        Else
            mCommand.Parameters.Add("@mvarID", mvarID)
            mCommand.CommandText = TableName & "_Update"
        End If

        mCommand.Connection = Me.ACCWork
        mCommand.CommandType = CommandType.StoredProcedure

        mCommand.Parameters.Add("@mvarParent", mvarParent)
        mCommand.Parameters.Add("@mvarMa", mvarMa)
        mCommand.Parameters.Add("@mvarTen", mvarTen)
        mCommand.Parameters.Add("@mvarGhiChu", mvarGhiChu)


        Try
            mCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim oCmd As New OleDbCommand
                oCmd.Connection = Me.ACCWork
                ' @@IDENTITY gives the last identity created on this connection. It has to run on
                ' the same ACCWork connection, straight after the insert and before any other
                ' insert.
                oCmd.CommandText = "SELECT @@IDENTITY"
                Try
                    mvarID = CInt(oCmd.ExecuteScalar)
                    oCmd = Nothing
                Catch ex1 As Exception
                    oCmd = Nothing
                    ' At this point the row is already stored but ID is still 0, so a later Save
                    ' on this object would run the insert procedure again.
                    MessageBox.Show(ex1.Message.ToString & vbCr & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        mCommand = Nothing
    End Function
#End Region

#Region " KeyDown events handler "

    ''' <summary>
    ''' Enter moves focus to the next control by sending a Tab keystroke, so the user can step
    ''' through the three boxes with Enter.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMa.KeyDown, txtTen.KeyDown, txtGhiChu.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
#End Region
    ''' <summary>
    ''' The sender is late bound. Read-only boxes keep their colour, and editable ones turn yellow
    ''' while they have focus.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMa.GotFocus, txtTen.GotFocus, txtGhiChu.GotFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub
    ''' <summary>
    ''' Turns an editable box back to white when focus leaves it. White is set explicitly, so any
    ''' other starting colour is not restored.
    ''' </summary>
    Private Sub txt_UnHilight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMa.LostFocus, txtTen.LostFocus, txtGhiChu.LostFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' TableName sets the stored procedure names every database method builds, and Title is the
    ''' caption of their error boxes.
    ''' </summary>
    Sub New()
        MyBase.New()
        mintCount += 1
        TableName = TABLE_HeThongTaiKhoan
        Title = "Hệ thống tài khoản"
    End Sub
#Region " List View "

    ''' <summary>
    ''' Given a ListView, it appends an item and adds one empty subitem per column. SubItems(0) is
    ''' the item text itself, so three columns give indexes 0 to 3, and indexes 1 and 2 are then
    ''' safe to write. Given a ListViewItem, it rewrites that item in place. Tag holds this object
    ''' so a selected row leads back to it.
    ''' </summary>
    Public Overloads Function ShowToListView(ByVal Lv As Object) As Boolean
        Dim oLv As ListView
        Dim oLvi As ListViewItem
        If TypeOf (Lv) Is ListView Then
            oLv = CType(Lv, ListView)
            oLvi = oLv.Items.Add("")
            Dim i As Integer
            For i = 1 To oLv.Columns.Count
                oLvi.SubItems.Add("")
            Next
        Else
            oLvi = CType(Lv, ListViewItem)
            oLv = oLvi.ListView
        End If
        With oLvi
            .Tag = Me
            ' 1 or more columns are filled; no columns leave the text unchanged.
            Select Case oLv.Columns.Count
                Case 1
                    .text = mvarTen
                Case 2
                    .text = mvarMa
                    .SubItems(1).text = mvarTen
                Case Is >= 3
                    .text = mvarMa
                    .SubItems(1).text = mvarTen
                    .SubItems(2).text = mvarGhiChu
            End Select
        End With
        oLvi = Nothing
        oLv = Nothing
        ShowToListView = True
    End Function

    ''' <summary>
    ''' nPos must be a valid index into the list's items, or the Items lookup throws. That exception
    ''' is not caught. The item is assumed to already have enough subitems for the column count.
    ''' </summary>
    Public Overloads Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim oLv As ListView
        Dim oLvi As ListViewItem
        'Find the list view item
        If TypeOf (Lv) Is ListView Then
            oLv = CType(Lv, ListView)
            oLvi = oLv.Items(nPos)
        Else
            oLvi = CType(Lv, ListViewItem)
            oLv = oLvi.ListView
        End If
        With oLvi
            .Tag = Me
            Select Case oLv.Columns.Count
                Case 1
                    .text = mvarTen
                Case 2
                    .text = mvarMa
                    .SubItems(1).text = mvarTen
                Case Is >= 3
                    .text = mvarMa
                    .SubItems(1).text = mvarTen
                    .SubItems(2).text = mvarGhiChu
            End Select
        End With
        oLvi = Nothing
        oLv = Nothing
        ShowToListView = True
    End Function
#End Region

#Region " Delete "

#Region " SQLServer delete "
    ''' <summary>
    ''' With ID 0 nothing has been stored, so it reports True without a database call. After a
    ''' successful delete the fields, including ID, keep their values.
    ''' </summary>
    Public Overloads Function Delete() As Boolean
        Dim mCommand As New SqlCommand
        If mvarID = 0 Then
            Delete = True
        Else
            mCommand = New SqlCommand
            mCommand.CommandText = TableName & "_Delete"
            mCommand.Connection = Me.DBWork
            mCommand.CommandType = CommandType.StoredProcedure
            mCommand.Parameters.Add("@mvarID", mvarID)
            Try
                mCommand.ExecuteNonQuery()
                Delete = True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Delete = False
            End Try

            mCommand = Nothing
        End If
    End Function
#End Region
    ''' <summary>
    ''' Same as the SQL Server Delete, with the OleDb command run on ACCWork.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim mCommand As New OleDbCommand
        If mvarID = 0 Then
            Delete = True
        Else
            mCommand = New OleDbCommand
            mCommand.CommandText = TableName & "_Delete"
            mCommand.Connection = Me.ACCWork
            mCommand.CommandType = CommandType.StoredProcedure
            mCommand.Parameters.Add("@mvarID", mvarID)
            Try
                mCommand.ExecuteNonQuery()
                Delete = True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Delete = False
            End Try

            mCommand = Nothing
        End If
    End Function
    Public Function DeleteByParent() As Boolean
        Dim mCommand As New SqlCommand
        ' Skipped while the entry has no parent. Only mvarParent is sent, so the procedure chooses
        ' the rows by parent.
        If mvarParent = 0 Then
            DeleteByParent = True
        Else
            mCommand = New SqlCommand
            mCommand.CommandText = TableName & "_Delete_ByParent"
            mCommand.Connection = Me.DBWork
            mCommand.CommandType = CommandType.StoredProcedure
            mCommand.Parameters.Add("@mvarParent", mvarParent)
            Try
                mCommand.ExecuteNonQuery()
                DeleteByParent = True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                DeleteByParent = False
            End Try

            mCommand = Nothing
        End If
    End Function

    ''' <summary>
    ''' The OleDb counterpart of DeleteByParent, run on ACCWork. It skips the call the same way when
    ''' Parent is 0.
    ''' </summary>
    Public Function DeleteByParent(ByVal IsAccess As Boolean) As Boolean
        Dim mCommand As New OleDbCommand
        If mvarParent = 0 Then
            DeleteByParent = True
        Else
            mCommand = New OleDbCommand
            mCommand.CommandText = TableName & "_Delete_ByParent"
            mCommand.Connection = Me.ACCWork
            mCommand.CommandType = CommandType.StoredProcedure
            mCommand.Parameters.Add("@mvarParent", mvarParent)
            Try
                mCommand.ExecuteNonQuery()
                DeleteByParent = True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                DeleteByParent = False
            End Try
            mCommand = Nothing
        End If
    End Function
#End Region

#Region " ToString, utility functions "

    ''' <summary>
    ''' Gives the trimmed Ten, which is the text a list or combo box shows for this object.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarTen.Trim
    End Function
    ''' <summary>
    ''' A separate object with the same details and ID 0, so its Save inserts a new row.
    ''' </summary>
    Public Function Copy() As BLHeThongTaiKhoan
        ' MemberwiseClone copies the fields shallowly and runs no constructor. The copy therefore
        ' shares the bound text box references, keeps the same Parent, and does not raise the
        ' shared count.
        Copy = CType(Me.MemberwiseClone(), BLHeThongTaiKhoan)
        Copy.ID = 0
    End Function
#End Region

End Class
