''' <summary>
''' Screen functions over the goods groups: list, tree and group entry.
''' </summary>
Public Class DMUC_CHNhomHang_Ctrl

    ''' <summary>
    ''' Shows the groups of mCol in Lv (code and name, or the name in a one-column list), after an
    ''' "add new" row when AddItem.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mCol As DMUC_CHNhomHang_Coll, ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        Try
            Lv.ListViewItemSorter = Nothing
            If AddItem Then
                Dim Lvi As ListViewItem = Lv.Items.Add("<Thêm mới...>")
                Lvi.Tag = "BNH_ADDNEW"
                For i As Integer = 1 To Lv.Columns.Count
                    Lvi.SubItems.Add("")
                Next
                Lvi.Font = New Font(Lvi.Font, Lvi.Font.Style Or FontStyle.Bold)
            End If
            For Each mObj As DMUC_CHNhomHang_Cls In mCol
                mObj.ShowToListView(Lv)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mCol.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Shared Function ShowFirstObjectToTreeview(ByRef mCol As DMUC_CHNhomHang_Coll, ByRef tv As TreeView) As Boolean
        Return mCol.ShowFirstObjectToTreeview(tv)
    End Function

    ''' <summary>
    ''' Continuous entry of groups under mObjParent (top level when Nothing): each group confirmed
    ''' in the code/name dialog is saved when IsSaveInput and added to mCol; Cancel ends. True when
    ''' at least one group was entered.
    ''' </summary>
    Public Shared Function InputData(ByRef SQLOpen As SqlClient.SqlConnection, ByRef mObjParent As DMUC_CHNhomHang_Cls, ByRef mCol As DMUC_CHNhomHang_Coll, Optional ByVal frmCaption As String = "", Optional ByVal IsSaveInput As Boolean = True) As Boolean
        Dim mObj As DMUC_CHNhomHang_Cls
        Do
            mObj = New DMUC_CHNhomHang_Cls(mCol.TableName)
            mObj.DBWork = SQLOpen
            mObj.DataIOMethod = mCol.DataIOMethod
            mObj.Title = mCol.Title
            If Not mObjParent Is Nothing Then mObj.Parent = mObjParent.ID
            If Not mObj.Show(frmCaption) Then Exit Do
            If IsSaveInput AndAlso Not mObj.Save() Then Exit Do
            mCol.Add(mObj)
            InputData = True
        Loop
    End Function
End Class
