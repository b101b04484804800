''' <summary>
''' The payments of a bill (DATA_FOGroupFolioPayment rows with Parent = the bill's ID), a SortedList
''' keyed by count. Each payment is read by its own Load, so it comes with its method, currency,
''' card maker and user.
''' </summary>
Public Class BFOColPayment
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    Private mCol As New SortedList
    Private mvarNguoiDung As BNH_SECURYTY05.BSNguoiDung

    ''' <summary>The user the payments entered through this list are written under.</summary>
    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        Me.TableName = "DATA_FOGroupFolioPayment"
    End Sub

    Public Sub Add(ByRef mObj As BFOPayment)
        Try
            mCol.Add(mCol.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function

    ''' <summary>
    ''' Adds the payments of bill Parent: the IDs come from TableName_Load_ByParent, then each
    ''' payment loads itself (the reader is closed first, the loads use the same connection).
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Dim SqlCmd As New SqlClient.SqlCommand
        Try
            SqlCmd.CommandText = TableName & "_Load_ByParent"
            SqlCmd.Connection = Me.DBWork
            SqlCmd.CommandType = CommandType.StoredProcedure
            SqlCmd.Parameters.AddWithValue("@mvarParent", Parent)
            For Each nID As Integer In DocID(SqlCmd.ExecuteReader)
                Dim mObj As BFOPayment = TaoMoi(nID)
                mObj.Load()
                Add(mObj)
            Next
            LoadByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>The same on ACCWork.</summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim SqlCmd As New OleDb.OleDbCommand
        Try
            SqlCmd.CommandText = TableName & "_Load_ByParent"
            SqlCmd.Connection = Me.ACCWork
            SqlCmd.CommandType = CommandType.StoredProcedure
            SqlCmd.Parameters.AddWithValue("@mvarParent", Parent)
            For Each nID As Integer In DocID(SqlCmd.ExecuteReader)
                Dim mObj As BFOPayment = TaoMoi(nID)
                mObj.Load(True)
                Add(mObj)
            Next
            LoadByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Function DocID(ByVal reader As IDataReader) As ArrayList
        DocID = New ArrayList
        While reader.Read
            DocID.Add(CInt(reader.GetValue(0)))
        End While
        reader.Close()
    End Function

    Private Function TaoMoi(ByVal nID As Integer) As BFOPayment
        TaoMoi = New BFOPayment(Me.TableName)
        TaoMoi.DBWork = Me.DBWork
        TaoMoi.ACCWork = Me.ACCWork
        TaoMoi.DataIOMethod = Me.DataIOMethod
        TaoMoi.Title = Me.Title
        TaoMoi.ID = nID
    End Function

    ''' <summary>
    ''' One row a payment; with AddItem a first bold "Add New..." row tagged BNH_ADDNEW.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        Try
            If AddItem Then
                Dim nItem As ListViewItem = Lv.Items.Add("Add New...")
                nItem.Tag = "BNH_ADDNEW"
                For i As Integer = 1 To Lv.Columns.Count
                    nItem.SubItems.Add("")
                Next
                nItem.Font = New System.Drawing.Font(nItem.Font, nItem.Font.Style Or FontStyle.Bold)
            End If
            For Each mObj As BFOPayment In mCol.Values
                mObj.ShowToListView(Lv)
            Next
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
