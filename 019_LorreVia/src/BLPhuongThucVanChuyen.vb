Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class BLPhuongThucVanChuyen
	Inherits BLData60.BNHBaseDataClass
	Private WithEvents txtTen As System.Windows.Forms.TextBox 
    'Vung khai bao thanh vien cua class

    Private Shared mintCount As Integer

    Private mvarID As Integer
    'Local copy 

    Private mvarTen As String = ""
    'Local copy 


    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property

    Public Property Ten() As String
        Get
            Ten = mvarTen
        End Get

        Set(ByVal value As String)
            mvarTen = value
        End Set
    End Property


    Public Function Show(Optional ByRef frmCaption As String = "", Optional ByRef lblTen As String = "") As Boolean
        'Man hinh nay cho phep sua, them, xoa
        Dim mForm As New frmPhuongThucVanChuyen
        Try
            If Trim(frmCaption) <> "" Then
                mForm.Text = frmCaption
            End If
            If Trim(lblTen) <> "" Then
                mForm.lblTen.Text = lblTen
            End If

            ' txtTen must be bound to the form's box before ShowObject writes into it. Binding the
            ' WithEvents field also attaches the Enter and highlight handlers to that box.
            SetControlToObject(mForm)
            ShowObject()
            mForm.ShowDialog()
            ' The name is taken back only on OK, so a cancelled dialog leaves mvarTen as it was.
            If mForm.DialogResult = System.Windows.Forms.DialogResult.OK Then
                TakeObject()
                Show = True
            Else
                Show = False
            End If
            mForm.Dispose()
            mForm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Show = False
        End Try
    End Function

    Function SetControlToObject(ByRef mForm) As Boolean
        'Gan cac Control trong Form cho Object
        Try
            txtTen = mForm.txtTen
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function

    Private Function ShowObject() As Boolean
        'Show mvarTen len cac Control nhap
        Try
            txtTen.Text = mvarTen
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function


    Protected Friend Function TakeObject() As Boolean
        'Lay cac gia tri nhap tu Form nhap vao tung Object
        Try
            ' The name is stored trimmed, e.g. "  Air " becomes "Air".
            mvarTen = txtTen.Text.Trim()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function


    Public Overrides Function Load() As Boolean
        'Get object tu cac dong node Current cua Table
        Dim strSQL As String, sqlCmd As SqlCommand, sqlRs As SqlDataReader
        Load = False
        strSQL = TableName & "_Load"
        sqlCmd = New SqlCommand
        sqlCmd.CommandText = strSQL
        sqlCmd.Connection = DBWork
        sqlCmd.Parameters.Add("@mvarID", mvarID)
        sqlCmd.CommandType = CommandType.StoredProcedure
        'Khai bao bien Recordset (New ? ko di!)
        sqlRs = sqlCmd.ExecuteReader()
        ' Column 0 is taken as the ID and column 1 as the name. Nulls become 0 and "". If no row
        ' comes back, the fields keep their old values and Load returns False.
        If sqlRs.Read Then
            mvarID = IIf(sqlRs.IsDBNull(0), 0, sqlRs.GetValue(0))
            mvarTen = IIf(sqlRs.IsDBNull(1), "", sqlRs.GetValue(1))
            Load = True
        End If
        sqlRs.Close()
        sqlCmd = Nothing
    End Function

    Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim strSQL As String, oleCmd As OleDbCommand, oleRs As OleDbDataReader
        Try
            Load = False
            strSQL = TableName & "_Load"
            'Khai bao bien co kieu doi tuong ket noi OleDb
            oleCmd = New OleDbCommand
            oleCmd.CommandText = strSQL
            oleCmd.Connection = ACCWork
            oleCmd.Parameters.Add("@mvarID", mvarID)
            oleCmd.CommandType = CommandType.StoredProcedure
            'Khai bao bien Recordset (New ? ko di!)
            oleRs = oleCmd.ExecuteReader()
            ' Same column order and null rules as the SQL Server load.
            If oleRs.Read Then
                mvarID = IIf(oleRs.IsDBNull(0), 0, oleRs.GetValue(0))
                mvarTen = IIf(oleRs.IsDBNull(1), "", oleRs.GetValue(1))
                Load = True
            End If
            oleRs.Close()
            oleCmd = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Save() As Boolean
        'Save 1 ban ghi
        Try
            Dim sqlInsert As New SqlCommand
            ' An ID of 0 marks an entry not yet stored. It picks the procedure TableName &
            ' "_Insert", otherwise "_Update".
            If mvarID = 0 Then
                'Default la SP_Insert
                sqlInsert.CommandText = TableName & "_Insert"
                sqlInsert.Parameters.Add("@mvarID", mvarID)
                sqlInsert.Parameters("@mvarID").Direction = ParameterDirection.Output
            Else
                sqlInsert.Parameters.Add("@mvarID", mvarID)
                sqlInsert.CommandText = TableName & "_Update"
            End If
            sqlInsert.Connection = DBWork
            sqlInsert.CommandType = CommandType.StoredProcedure
            sqlInsert.Parameters.Add("@mvarTen", mvarTen)
            sqlInsert.ExecuteNonQuery()
            ' An insert passes @mvarID as an output parameter, and the procedure's new ID is read
            ' back only after ExecuteNonQuery has run. An update leaves mvarID unchanged.
            If mvarID = 0 Then mvarID = sqlInsert.Parameters("@mvarID").Value
            sqlInsert = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        'Save 1 ban ghi
        Dim oleInsert As New OleDbCommand
        ' Same rule as the SQL Server save: 0 means insert, and only an update passes @mvarID.
        If mvarID = 0 Then
            oleInsert.CommandText = TableName & "_Insert"
        Else
            oleInsert.Parameters.Add("@mvarID", mvarID)
            oleInsert.CommandText = TableName & "_Update"
        End If

        oleInsert.Connection = ACCWork
        oleInsert.CommandType = CommandType.StoredProcedure
        oleInsert.Parameters.Add("@mvarTen", mvarTen)
        Try
            oleInsert.ExecuteNonQuery()
            If mvarID = 0 Then
                'Phai lay lai ID de con insert Child
                Dim oleID As New OleDbCommand
                oleID.Connection = ACCWork
                ' The Access insert sends no ID, so the new ID is read with @@IDENTITY on the same
                ' ACCWork connection, right after the insert. If this fails, the row is still
                ' saved, mvarID stays 0 and Save returns False.
                oleID.CommandText = "SELECT @@IDENTITY"
                Try
                    mvarID = oleID.ExecuteScalar()
                    oleID = Nothing
                Catch ex As Exception
                    oleID = Nothing
                    MessageBox.Show(ex.Message.ToString() & vbCr & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Save = False
        End Try
        oleInsert = Nothing
    End Function


    ''' <summary>
    ''' Enter acts as Tab, moving focus to the next control.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTen.KeyDown
        'Xu ly di chuyen luong thi hanh bang phim Enter
        'Cai nay phai khai bao trong cac Form con bang Handles
        If e.KeyCode = Keys.Enter Then System.Windows.Forms.SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.GotFocus
        ' Read-only boxes keep their colour. Editable ones turn yellow while focused and white
        ' again on leaving.
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub
    'vung _Delete

    Public Sub New()
        ' A shared count of instances created, kept across all objects of this class.
        mintCount += 1

        ' Every procedure name is built from this prefix, e.g. "DMUC_CHPhuongThucVanChuyen_Load".
        TableName = TABLE_PTVanChuyen
        Title = "Phuong th?c v?n chuy?n"
    End Sub


    'Ham phu de dua thong tin ca nhan vao ListView theo kieu Record/Line

    Public Function ShowToListView(ByVal Lv) As Boolean
        'Add 1 dong vao ListView
        Dim mListView As System.Windows.Forms.ListView, mListViewItem As System.Windows.Forms.ListViewItem
        If TypeOf Lv Is ListView Then
            mListView = Lv
            mListViewItem = mListView.Items.Add("")
            ' With n columns the new row gets n+1 subitems, so SubItems(1) exists whenever the
            ' list has at least one column.
            For i As Integer = 1 To mListView.Columns.Count
                mListViewItem.SubItems.Add("")
            Next
        Else        'Nhay tu cai tim kiem qua la ListViewItem
            mListViewItem = Lv
        End If
        '--------- Khoi nay de hien thi ket qua tim kiem
        With mListViewItem
            ' Tag holds this object, so a selected row leads back to its entry.
            .Tag = Me
            .Text = mvarTen
            .SubItems(1).Text = mvarTen
        End With
        mListViewItem = Nothing
        mListView = Nothing
        ShowToListView = True
    End Function

    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        'Add 1 dong vao ListView
        Dim mListView As System.Windows.Forms.ListView, mListViewItem As System.Windows.Forms.ListViewItem
        If TypeOf Lv Is ListView Then
            mListView = Lv
            ' This overload fills an existing row at nPos instead of adding one.
            mListViewItem = mListView.Items(nPos)
        Else        'Nhay tu cai tim kiem qua la ListViewItem
            mListViewItem = Lv
            mListView = mListViewItem.ListView
        End If
        '--------- Khoi nay de hien thi ket qua tim kiem
        With mListViewItem
            .Tag = Me
            ' The name goes into the text, and into the first subitem too when there are two or
            ' more columns.
            Select Case mListView.Columns.Count
                Case 1
                    .Text = mvarTen
                Case Is > 1
                    .Text = mvarTen
                    .SubItems(1).Text = mvarTen
            End Select
        End With
        mListViewItem = Nothing
        mListView = Nothing
        ShowToListView = True
    End Function


    Public Overrides Function Delete() As Boolean
        'Xoa 1 ban ghi
        Dim sqlDelete As New SqlCommand

        ' An entry never saved has nothing to remove, so this counts as a successful delete
        ' without touching the database.
        If mvarID = 0 Then Return True
        sqlDelete = New SqlCommand
        sqlDelete.CommandText = TableName & "_Delete"
        sqlDelete.Connection = DBWork
        sqlDelete.CommandType = CommandType.StoredProcedure
        sqlDelete.Parameters.Add("@mvarID", mvarID)
        Try
            sqlDelete.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        sqlDelete = Nothing
    End Function


    Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        'Xoa 1 ban ghi
        Dim oleDelete As New OleDbCommand
        ' Same as the SQL Server delete: an ID of 0 returns True with no call.
        If mvarID = 0 Then Return True

        'Khai bao bien co kieu doi tuong ket noi OleDb
        oleDelete.CommandText = TableName & "_Delete"
        oleDelete.Connection = ACCWork
        oleDelete.CommandType = CommandType.StoredProcedure
        oleDelete.Parameters.Add("@mvarID", mvarID)

        Try
            oleDelete.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        oleDelete = Nothing
    End Function
    'vung _ToString
    Public Overrides Function ToString() As String
        Try
            ' Lists and combo boxes show the trimmed name.
            Return mvarTen.Trim
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
