''' <summary>
''' The restaurant bills of one guest transaction, held in a SortedList keyed by count.
''' </summary>
Public Class BFOColGiaoDichNhaHang
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable

    Private mCol As New SortedList

    Public Sub New()
        MyBase.New()
        TableName = "DATA_FOGiaoDichNhaHang"
    End Sub

    Public Sub Add(ByRef mObj As BFOGiaoDichNhaHang)
        mCol.Add(If(mCol.Count = 0, 0, CInt(mCol.GetKey(mCol.Count - 1)) + 1), mObj)
    End Sub

    Public Sub Remove(ByRef mObj As BFOGiaoDichNhaHang)
        Dim nIndex As Integer = mCol.IndexOfValue(mObj)
        If nIndex >= 0 Then mCol.RemoveAt(nIndex)
    End Sub

    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function

    ''' <summary>
    ''' Adds the bills whose Parent is Parent (TableName &amp; "_Load_ByParent", on DBWork).
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        LoadByParent = LoadRows(New SqlClient.SqlCommand(TableName & "_Load_ByParent", DBWork), Parent)
    End Function

    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        LoadByParent = LoadRows(New OleDb.OleDbCommand(TableName & "_Load_ByParent", ACCWork), Parent)
    End Function

    ''' <summary>
    ''' Columns: those of BFOGiaoDichNhaHang.TakeRecord.
    ''' </summary>
    Private Function LoadRows(ByVal cmd As IDbCommand, ByVal Parent As Integer) As Boolean
        Try
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.Add(cmd.CreateParameter())
            cmd.Parameters(0).ParameterName = "@mvarParent"
            cmd.Parameters(0).Value = Parent
            Dim rd As IDataReader = cmd.ExecuteReader()
            While rd.Read()
                Dim mObj As New BFOGiaoDichNhaHang
                mObj.DBWork = DBWork
                mObj.ACCWork = ACCWork
                mObj.DataIOMethod = DataIOMethod
                mObj.TableName = TableName
                mObj.Title = Title
                mObj.TakeRecord(rd)
                Add(mObj)
            End While
            rd.Close()
            LoadRows = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Appends the bills to Lv, after a "&lt;Thêm mới...&gt;" row (its Tag a String) when AddItem.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If AddItem Then
            Dim lvItem As ListViewItem = Lv.Items.Add("<Thêm mới...>")
            lvItem.Tag = "BNH_ADDNEW"
            lvItem.SubItems.Add("")
            lvItem.SubItems.Add("")
        End If
        For Each mObj As BFOGiaoDichNhaHang In mCol.Values
            mObj.ShowToListView(Lv)
        Next
        ShowToListView = True
    End Function

    ''' <summary>
    ''' The amount of all the bills.
    ''' </summary>
    Public Function TinhTongSoTien() As Double
        For Each mObj As BFOGiaoDichNhaHang In mCol.Values
            TinhTongSoTien += mObj.TongSoTien
        Next
    End Function
End Class
