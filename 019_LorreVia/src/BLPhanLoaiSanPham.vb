' Holds one product classification record (ID, parent, code, name and notes) and moves it between
' its private fields, the text boxes of a dialog form, a database table and ListView rows. Show
' creates the form, binds its text boxes with SetControlToObject, fills them with ShowObject, and
' copies the edited text back with TakeObject only when the dialog returns OK. Load, Save, Delete
' and DeleteByParent each come as a SqlClient version on DBWork and an OleDb version on ACCWork;
' passing the Boolean argument only selects the OleDb overload, because its value is never read.
' Every stored procedure name is TableName plus a suffix such as "_Load" or "_Insert". An ID of 0
' marks a record that is not yet in the database: Save inserts it and reads back the new key, and
' Delete then does nothing.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class BLPhanLoaiSanPham
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' These fields stay Nothing until SetControlToObject assigns the form's boxes, and the Handles
    ''' clauses below attach the key and focus handlers to whichever boxes are assigned. ShowObject
    ''' and TakeObject fail, showing a message, if they run before that binding.
    ''' </summary>
    Private WithEvents txtMa As System.Windows.Forms.TextBox
    Private WithEvents txtTen As System.Windows.Forms.TextBox
    Private WithEvents txtGhiChu As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Shared by all instances. New adds one for each object created, and nothing shown ever
    ''' subtracts from it.
    ''' </summary>
    Private Shared mintCount As Integer

#Region "Bien cuc bo de chua cac gia tri cua cot trong bang"
    '===============================================================================
    Private mvarID As Integer   'local copy
    ''' <summary>
    ''' Passed to every Save and used by DeleteByParent as the key for deleting a whole group. 0
    ''' means no parent, and DeleteByParent then skips the database.
    ''' </summary>
    Private mvarParent As Integer       'local copy
    Private mvarMa As String = ""    'local copy
    Private mvarTen As String = ""    'local copy
    Private mvarGhiChu As String = ""    'local copy
#End Region

#Region "Cac thuoc tinh public de su lieu cho cac bien cuc bo"
    '===============================================================================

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
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when the user closes with OK, and only then are the fields overwritten.
    ''' Cancel or closing the window leaves them as they were.
    ''' </summary>
    Public Function Show(Optional ByVal frmCaption As String = "") As Boolean
        Dim frm As New frmPhanLoaiSanPham()
        Try
            If Trim(frmCaption) <> "" Then frm.Text = frmCaption
            ' Must run before ShowObject, because ShowObject writes through the text box fields
            ' that this call assigns.
            SetControlToObject(frm)
            ShowObject()
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.OK Then
                TakeObject()
                Show = True
            Else
                Show = False
            End If
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' mForm is late bound, so the form only needs members named txtMa, txtTen and txtGhiChu. If
    ''' one is missing, the exception is shown and the function returns False.
    ''' </summary>
    Public Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            txtMa = CType(mForm.txtMa, TextBox)
            txtTen = CType(mForm.txtTen, TextBox)
            txtGhiChu = CType(mForm.txtGhiChu, TextBox)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Blanks the form's boxes directly. Neither the object's fields nor the bound text box fields
    ''' are changed.
    ''' </summary>
    Public Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            mForm.txtMa.text = ""
            mForm.txtTen.text = ""
            mForm.txtGhiChu.text = ""

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function

    Protected Friend Function ShowObject() As Boolean
        Try
            txtMa.Text = mvarMa
            txtTen.Text = mvarTen
            txtGhiChu.Text = mvarGhiChu

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Trims each value before storing it, so "  A01 " is saved as "A01". If this throws, a message
    ''' is shown and the function returns its default, False, because it has no Return in the Catch.
    ''' </summary>
    Protected Friend Function TakeObject() As Boolean
        Try
            mvarMa = txtMa.Text.Trim
            mvarTen = txtTen.Text.Trim
            mvarGhiChu = txtGhiChu.Text.Trim

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function
#End Region

#Region "Phuong thuc load cac gia tri cua object"
    ''' <summary>
    ''' Looks up the row by the current mvarID and reads columns by position 0 to 4 in the order ID,
    ''' Parent, code, name, notes, with nulls replaced by 0 or "". If no row comes back, the fields
    ''' keep their values and the result is False. Database exceptions are not caught here, so they
    ''' reach the caller. DBWork must already be open, as ExecuteReader requires.
    ''' </summary>
    Public Function Load() As Boolean
        Dim sp As String = TableName & "_Load"
        Dim cmd As New SqlCommand
        cmd.CommandText = sp
        cmd.Connection = DBWork
        cmd.Parameters.Add("@mvarID", mvarID)

        cmd.CommandType = CommandType.StoredProcedure
        Dim reader As SqlDataReader = cmd.ExecuteReader()
        If reader.Read Then
            ' IIf evaluates both branches, so GetValue runs even for a null column. Only the
            ' branch that IIf picks is assigned, and the conversion to the field's type is
            ' implicit under Option Strict Off.
            mvarID = IIf(reader.IsDBNull(0), 0, reader.GetValue(0))
            mvarParent = IIf(reader.IsDBNull(1), 0, reader.GetValue(1))
            mvarMa = IIf(reader.IsDBNull(2), "", reader.GetValue(2))
            mvarTen = IIf(reader.IsDBNull(3), "", reader.GetValue(3))
            mvarGhiChu = IIf(reader.IsDBNull(4), "", reader.GetValue(4))
            Load = True
        End If
        reader.Close()
        cmd = Nothing
    End Function

    ''' <summary>
    ''' Same column mapping as the SqlClient Load, but it runs against ACCWork through OleDb.
    ''' </summary>
    Public Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim sp As String = TableName & "_Load"
        Dim cmd As New OleDbCommand
        cmd.CommandText = sp
        cmd.Connection = ACCWork
        cmd.Parameters.Add("@mvarID", mvarID)

        cmd.CommandType = CommandType.StoredProcedure
        Dim reader As OleDbDataReader
        reader = cmd.ExecuteReader()
        If reader.Read Then
            mvarID = IIf(reader.IsDBNull(0), 0, reader.GetValue(0))
            mvarParent = IIf(reader.IsDBNull(1), 0, reader.GetValue(1))
            mvarMa = IIf(reader.IsDBNull(2), "", reader.GetValue(2))
            mvarTen = IIf(reader.IsDBNull(3), "", reader.GetValue(3))
            mvarGhiChu = IIf(reader.IsDBNull(4), "", reader.GetValue(4))
            Load = True
        End If
        reader.Close()
        cmd = Nothing
    End Function
#End Region

#Region "Phuong thuc update cac gia tri cua object"
    Public Function Save() As Boolean
        Dim cmd As New SqlCommand
        If mvarID = 0 Then
            cmd.CommandText = TableName & "_Insert"
            cmd.Parameters.Add("@mvarID", mvarID)
            cmd.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            cmd.Parameters.Add("@mvarID", mvarID)
            cmd.CommandText = TableName & "_Update"
        End If
        cmd.Connection = DBWork
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("@mvarParent", mvarParent)
        cmd.Parameters.Add("@mvarMa", mvarMa)
        cmd.Parameters.Add("@mvarTen", mvarTen)
        cmd.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        Try
            cmd.ExecuteNonQuery()
            If mvarID = 0 Then
                ' Copies the key produced by the insert into mvarID, so a second Save on the same
                ' object calls "_Update". For example, a new object with ID 0 that the procedure
                ' stores as 15 has mvarID = 15 after the first Save.
                mvarID = cmd.Parameters("@mvarID").Value
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        cmd = Nothing
    End Function

    ''' <summary>
    ''' OleDb binds stored procedure parameters by position, not by name. For an update the ID
    ''' therefore goes first, followed by parent, code, name and notes, and for an insert the ID is
    ''' left out.
    ''' </summary>
    Public Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDbCommand
        If mvarID = 0 Then
            cmd.CommandText = TableName & "_Insert"
        Else
            cmd.Parameters.Add("@mvarID", mvarID)
            cmd.CommandText = TableName & "_Update"
        End If
        cmd.Connection = ACCWork
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("@mvarParent", mvarParent)
        cmd.Parameters.Add("@mvarMa", mvarMa)
        cmd.Parameters.Add("@mvarTen", mvarTen)
        cmd.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        Try
            cmd.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim scmd As New OleDbCommand
                scmd.Connection = ACCWork
                ' The insert procedure gets no ID parameter here, so the new key is read back with
                ' @@IDENTITY on the same ACCWork connection. If this read throws, a message is
                ' shown, mvarID stays 0 and Save returns False.
                scmd.CommandText = "SELECT @@IDENTITY"
                Try
                    mvarID = scmd.ExecuteScalar()
                    scmd = Nothing
                Catch ex As Exception
                    scmd = Nothing
                    MessageBox.Show(ex.Message.ToString & vbCr & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        cmd = Nothing
    End Function
#End Region

#Region "Phuong thuc truyen tin du lieu vao cac control tren form"
    ''' <summary>
    ''' Pressing Enter in any bound box is turned into a Tab, which moves focus to the next control.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMa.KeyDown, txtTen.KeyDown, txtGhiChu.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' sender is late bound. Read-only boxes keep their colour, and only editable ones turn yellow
    ''' while they have focus.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMa.GotFocus, txtTen.GotFocus, txtGhiChu.GotFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub

    ''' <summary>
    ''' Puts the colour back to white on leaving the box. It does not restore any other colour the
    ''' box had before.
    ''' </summary>
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMa.LostFocus, txtTen.LostFocus, txtGhiChu.LostFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub


#End Region

#Region "Khoi phuong thuc tao lop |"
    ''' <summary>
    ''' TableName sets the prefix of every stored procedure name used above, and Title is the
    ''' caption of the error message boxes.
    ''' </summary>
    Public Sub New()
        mintCount += 1
        TableName = TABLE_PhanLoaiThanhPham
        Title = "Phân loại chất lượng sản phẩm"
    End Sub
#End Region

#Region "Phuong thuc them thong tin vao listview"
    ''' <summary>
    ''' Given a ListView, appends a new row; given a ListViewItem, rewrites that row in its own
    ''' list. Tag holds this object so a row can be traced back to its record. One column shows the
    ''' name, two show code and name, three or more add the notes; no columns leave the texts blank.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As Object) As Boolean
        Dim ListV As ListView
        Dim _ItemAdd As ListViewItem
        If TypeOf (Lv) Is ListView Then
            ListV = CType(Lv, ListView)
            _ItemAdd = ListV.Items.Add("")
            ' Adds as many empty subitems as there are columns, so SubItems(1) and SubItems(2)
            ' already exist when the Select below writes them.
            For I As Integer = 1 To ListV.Columns.Count
                _ItemAdd.SubItems.Add("")
            Next
        Else
            _ItemAdd = CType(Lv, ListViewItem)
            ListV = _ItemAdd.ListView
        End If
        With _ItemAdd
            .Tag = Me
            ' A ListView with no columns matches no case, so the new row keeps blank text and only
            ' Tag is set.
            Select Case ListV.Columns.Count
                Case 1
                    .Text = mvarTen
                Case 2
                    .Text = mvarMa
                    .SubItems(1).Text = mvarTen
                Case Is >= 3
                    .Text = mvarMa
                    .SubItems(1).Text = mvarTen
                    .SubItems(2).Text = mvarGhiChu
            End Select
        End With
        _ItemAdd = Nothing
        ListV = Nothing
        ShowToListView = True
    End Function

    ''' <summary>
    ''' Rewrites the existing row at index nPos instead of adding one. No subitems are added here,
    ''' so that row must already have enough of them for the column count. An out-of-range nPos
    ''' throws, and the exception is not caught.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim ListV As ListView
        Dim _ItemAdd As ListViewItem
        If TypeOf (Lv) Is ListView Then
            ListV = CType(Lv, ListView)
            _ItemAdd = ListV.Items(nPos)
        Else
            _ItemAdd = CType(Lv, ListViewItem)
            ListV = _ItemAdd.ListView
        End If
        With _ItemAdd
            .Tag = Me
            Select Case ListV.Columns.Count
                Case 1
                    .Text = mvarTen
                Case 2
                    .Text = mvarMa
                    .SubItems(1).Text = mvarTen
                Case Is >= 3
                    .Text = mvarMa
                    .SubItems(1).Text = mvarTen
                    .SubItems(2).Text = mvarGhiChu
            End Select
        End With
        _ItemAdd = Nothing
        ListV = Nothing
        ShowToListView = True
    End Function

#End Region

#Region "Khoi phuong thuc xoa bo mot dong trong danh muc"
    ''' <summary>
    ''' For an object that was never saved (ID 0), this returns True without calling the database.
    ''' </summary>
    Public Overloads Function Delete() As Boolean
        Dim cmd As New SqlCommand
        If mvarID = 0 Then Return True
        cmd = New SqlCommand
        cmd.CommandText = TableName & "_Delete"
        cmd.Connection = DBWork
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("@mvarID", mvarID)
        Try
            cmd.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        cmd = Nothing
    End Function

    ''' <summary>
    ''' Same as Delete but through OleDb on ACCWork. It is declared Overrides, so the base class
    ''' declares a matching overridable Delete.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDbCommand
        If mvarID = 0 Then Return True
        cmd = New OleDbCommand
        cmd.CommandText = TableName & "_Delete"
        cmd.Connection = ACCWork
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("@mvarID", mvarID)
        Try
            cmd.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        cmd = Nothing
    End Function
#End Region

#Region "Xoa cac san pham co cung phan loai cha"
    Public Function DeleteByParent() As Boolean
        Dim cmd As New SqlCommand
        ' Nothing is deleted while mvarParent is 0. The procedure receives only mvarParent, so it
        ' acts on rows by parent, not on this record's ID.
        If mvarParent = 0 Then Return True
        cmd = New SqlCommand
        cmd.CommandText = TableName & "_Delete_ByParent"
        cmd.Connection = DBWork
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("@mvarParent", mvarParent)
        Try
            cmd.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try
        cmd = Nothing
    End Function

    ''' <summary>
    ''' OleDb version of DeleteByParent with the same rule: parent 0 returns True without touching
    ''' ACCWork.
    ''' </summary>
    Public Function DeleteByParent(ByVal IsAccess As Boolean) As Boolean
        Dim cmd As New OleDbCommand
        If mvarParent = 0 Then Return True
        cmd = New OleDbCommand
        cmd.CommandText = TableName & "_Delete_ByParent"
        cmd.Connection = ACCWork
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("@mvarParent", mvarParent)
        Try
            cmd.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try
        cmd = Nothing
    End Function
#End Region

    ''' <summary>
    ''' Returns the name without leading or trailing spaces, so anything that shows the object as
    ''' text displays its name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarTen.Trim
    End Function
    ''' <summary>
    ''' A separate object with the same details and ID 0, so its Save inserts a new row.
    ''' </summary>
    Public Function Copy() As BLPhanLoaiSanPham
        ' MemberwiseClone copies the fields one by one, so the copy has the same text box
        ' references as this object. The record values are separate afterwards, because changing a
        ' field on one object does not affect the other.
        Copy = CType(Me.MemberwiseClone(), BLPhanLoaiSanPham)
        Copy.ID = 0
    End Function

End Class
