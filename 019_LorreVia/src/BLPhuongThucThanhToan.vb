' Holds one record's integer key and name, and moves them between a modal edit form, list views
' and a database through stored procedures. Show binds the form's text box, copies the name into
' it, and reads it back only when the dialog closes with OK. Load, Save and Delete each come in
' two forms: a SQL Server version over DBWork, and an OleDb version over ACCWork selected by the
' IsAccess overload. Procedure names are TableName plus a suffix. A zero key means the record is
' not stored yet, so Save inserts and picks up the new key, and Delete does nothing.
Imports System.Drawing
Imports System.Windows.Forms

Public Class BLPhuongThucThanhToan
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Shared by all instances and raised by every constructor call; nothing here ever lowers it.
    ''' </summary>
    Shared mintCount As Integer


    ''' <summary>
    ''' Stays Nothing until SetControlToObject points it at a form's box; the Handles clauses below
    ''' follow whichever box it holds.
    ''' </summary>
    Dim WithEvents txtTen As TextBox

    ''' <summary>
    ''' Zero marks a record not yet in the database; Save and Delete both branch on it.
    ''' </summary>
    Private mvarID As Integer
    Private mvarTen As String = ""

    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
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

    ''' <summary>
    ''' SetControlToObject must run before ShowObject, because ShowObject writes into txtTen. Blank
    ''' or whitespace-only arguments keep the form's own texts. Returns True only on OK, and writes
    ''' nothing to the database.
    ''' </summary>
    Public Function Show(Optional ByRef frmCaption As String = "", Optional ByRef lblTen As String = "") As Boolean

        Dim objForm As New frmPhuongThucThanhToan
        Dim nResult As Boolean
        Try
            If Trim(frmCaption) <> "" Then objForm.Text = frmCaption
            If Trim(lblTen) <> "" Then objForm.lblTen.Text = lblTen
            Me.SetControlToObject(objForm)
            Me.ShowObject()

            objForm.ShowDialog()
            If objForm.DialogResult = DialogResult.OK Then
                Me.TakeObject()
                nResult = True
            Else
                nResult = False
            End If
            objForm.Dispose()
            objForm = Nothing
        Catch E As Exception
            MessageBox.Show(E.Message)
            nResult = False
        End Try
        Return nResult

    End Function

    ''' <summary>
    ''' mForm is late-bound, so txtTen is looked up at run time; a form without that member raises,
    ''' shows the message and returns False.
    ''' </summary>
    Public Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            txtTen = mForm.txtTen
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function
    Private Function ShowObject() As Boolean
        ' Set the form's controls to the corresponding class members
        ' Truyen gia tri cua DataClass len Controls
        Try
            txtTen.Text = mvarTen
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function

    Protected Friend Function TakeObject() As Boolean
        ' Set the corresponding class members to the form's controls
        ' Lay du lieu tu control de dua vao thuoc tinh cua lop
        Try
            ' Stored trimmed, so "  Cash " is kept as "Cash".
            mvarTen = txtTen.Text.Trim()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Reads only the first row returned: column 0 is the key and column 1 the name, with nulls
    ''' becoming 0 and "". With no row it returns False and leaves both fields as they were. There
    ''' is no Try here, so errors reach the caller.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim blnLoaded As Boolean = False
        Dim strSP As String = TableName & "_Load"
        Dim Cmd As New SqlClient.SqlCommand
        Cmd.CommandText = strSP

        Cmd.Connection = DBWork
        Cmd.Parameters.Add("@mvarID", mvarID)
        Cmd.CommandType = CommandType.StoredProcedure
        Dim dr As SqlClient.SqlDataReader = Cmd.ExecuteReader
        If dr.Read Then
            mvarID = IIf(dr.IsDBNull(0), 0, dr.GetValue(0))
            mvarTen = IIf(dr.IsDBNull(1), "", dr.GetValue(1))
            blnLoaded = True
        End If
        dr.Close()
        Cmd = Nothing
        Return blnLoaded
    End Function

    ''' <summary>
    ''' Same column layout as the SQL Server Load, but errors are caught and shown with Title.
    ''' </summary>
    Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim blnLoaded As Boolean
        ' The Optional Parameter IsAccess show that this process will be call an Access class (True)
        ' or this process will be called by SQL class(False - by default)
        Try
            blnLoaded = False
            Dim strSP As String = TableName & "_Load"
            Dim Cmd As New OleDb.OleDbCommand
            Cmd.CommandText = strSP

            Cmd.Connection = ACCWork
            Cmd.Parameters.Add("@mvarID", mvarID)
            Cmd.CommandType = CommandType.StoredProcedure
            Dim dr As OleDb.OleDbDataReader = Cmd.ExecuteReader
            If dr.Read Then
                mvarID = IIf(dr.IsDBNull(0), 0, dr.GetValue(0))
                mvarTen = IIf(dr.IsDBNull(1), "", dr.GetValue(1))
                blnLoaded = True
            End If
            dr.Close()
            Cmd = Nothing
            Return blnLoaded
        Catch E As Exception
            MessageBox.Show(E.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Save() As Boolean
        Try
            Dim Cmd As New SqlClient.SqlCommand
            If mvarID = 0 Then
                ' Phuong thuc them moi
                Cmd.CommandText = TableName & "_Insert"
                Cmd.Parameters.Add("@mvarID", mvarID)
                Cmd.Parameters("@mvarID").Direction = ParameterDirection.Output
            Else
                ' Phuong thuc cap nhat
                Cmd.Parameters.Add("@mvarID", mvarID)
                Cmd.CommandText = TableName & "_Update"
            End If

            Cmd.Connection = DBWork
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Parameters.Add("@mvarTen", mvarTen)

            Cmd.ExecuteNonQuery()

            ' For example, a new object with key 0 runs _Insert; if the procedure returns 7,
            ' mvarID becomes 7 and the next Save runs _Update.
            If mvarID = 0 Then
                mvarID = Cmd.Parameters("@mvarID").Value
            End If

            Cmd = Nothing
            Return True
        Catch E As Exception
            MessageBox.Show(E.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Insert sends only the name, and the new key is fetched afterwards. OleDb binds parameters by
    ''' position, so the update passes the key first and the name second.
    ''' </summary>
    Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        ' The Optional Parameter IsAccess show that this process will be call an Access class (True)
        ' or this process will be called by SQL class(False - by default)
        Dim Cmd As New OleDb.OleDbCommand
        If mvarID = 0 Then
            ' Phuong thuc them moi
            Cmd.CommandText = TableName & "_Insert"
        Else
            ' Phuong thuc cap nhat
            Cmd.Parameters.Add("@mvarID", mvarID)
            Cmd.CommandText = TableName & "_Update"
        End If

        Cmd.Connection = ACCWork
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Parameters.Add("@mvarTen", mvarTen)

        Try
            Cmd.ExecuteNonQuery()

            If mvarID = 0 Then
                ' After inserted,
                ' Get ID value from database for your object
                Dim AccCmd As New OleDb.OleDbCommand
                AccCmd.Connection = ACCWork
                ' @@IDENTITY gives the last identity created on this connection, so it must run on
                ' ACCWork right after the insert.
                AccCmd.CommandText = "SELECT @@IDENTITY"
                Try
                    mvarID = AccCmd.ExecuteScalar
                    AccCmd = Nothing
                Catch Exp As Exception
                    AccCmd = Nothing
                    MessageBox.Show(Exp.Message.ToString & vbCr _
                        & "Can't get object's ID after inserted to database", _
                        Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Returns False here even though the row was already inserted.
                    Return False
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Save = False
        End Try
        Cmd = Nothing
    End Function
    ''' <summary>
    ''' Turns Enter into a Tab keystroke, so Enter steps through the fields.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTen.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Yellow while focused and white after, unless the box is read-only; sender is late-bound.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.GotFocus

        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub

    Public Sub New()
        MyBase.New()
        mintCount += 1
        ' TableName prefixes every procedure name, and Title captions the error boxes.
        TableName = TABLE_PTThanhToan
        Title = "Phuong th?c thanh toán"
    End Sub

    ''' <summary>
    ''' Given a ListView, appends a row and adds one subitem per column on top of the text cell
    ''' (index 0). With 2 columns, the item ends up with 3 SubItems. Given a ListViewItem, fills
    ''' that item in place. Tag keeps this object so a selected row leads back to it.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As Object) As Boolean
        Dim LvItem As ListViewItem
        Dim Lview As ListView
        Dim ncolCount As Integer

        If TypeOf Lv Is ListView Then
            Lview = CType(Lv, ListView)
            LvItem = Lview.Items.Add("")
            For ncolCount = 1 To Lview.Columns.Count
                LvItem.SubItems.Add("")
            Next
        Else
            LvItem = CType(Lv, ListViewItem)
        End If
        With LvItem
            .Tag = Me
            .Text = mvarTen
            .SubItems(1).Text = mvarTen

        End With
        Return True
    End Function
    ''' <summary>
    ''' Refreshes the existing row at zero-based index nPos, or the given item, using its own list
    ''' view for the column count. With zero columns, only Tag is set.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim LvItem As ListViewItem
        Dim Lview As ListView
        If TypeOf Lv Is ListView Then
            Lview = CType(Lv, ListView)
            LvItem = Lview.Items.Item(nPos)
        Else
            LvItem = CType(Lv, ListViewItem)
            Lview = LvItem.ListView
        End If
        With LvItem
            .Tag = Me
            ' The name goes into the text, and into the first subitem too when there are two or
            ' more columns.
            Select Case Lview.Columns.Count
                Case 1
                    .Text = mvarTen
                Case Is > 1
                    .Text = mvarTen
                    .SubItems(1).Text = mvarTen
            End Select
        End With
        Return True
    End Function
    Public Overrides Function Delete() As Boolean
        Dim Cmd As New SqlClient.SqlCommand
        ' An unsaved record has nothing to delete, so this reports success without a call.
        If mvarID = 0 Then Return True
        Cmd = New SqlClient.SqlCommand
        Cmd.CommandText = TableName & "_Delete"

        Cmd.Connection = DBWork
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Parameters.Add("@mvarID", mvarID)
        Try
            Cmd.ExecuteNonQuery()
            Delete = True
        Catch E As Exception
            MessageBox.Show(E.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        Cmd = Nothing
    End Function
    Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim Cmd As New OleDb.OleDbCommand
        ' Same shortcut as the SQL Server Delete for a key of 0.
        If mvarID = 0 Then Return True
        Cmd.CommandText = TableName & "_Delete"

        Cmd.Connection = ACCWork
        Cmd.CommandType = CommandType.StoredProcedure
        Cmd.Parameters.Add("@mvarID", mvarID)
        Try
            Cmd.ExecuteNonQuery()
            Delete = True
        Catch E As Exception
            MessageBox.Show(E.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        Cmd = Nothing
    End Function
    ''' <summary>
    ''' Lists and combo boxes that call ToString show the trimmed name; mvarTen starts as "" and
    ''' Load maps null to "".
    ''' </summary>
    Public Overrides Function ToString() As String
        ' Purpose: Return string contains information of object
        Try
            ToString = mvarTen.Trim
        Catch E As Exception
            MessageBox.Show(E.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
