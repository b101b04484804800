' Keeps BLPhuongThucThanhToan records in a sorted, in-memory list and moves them between a
' database and Windows Forms controls. LoadAll runs the stored procedure named TableName &
' "_Load_All", either on the SqlClient connection DBWork or on the OLE DB connection ACCWork. It
' builds one object per row and hands each to the count-keyed Add. The ShowTo methods and
' GetEnumerator then walk the values in key order, and the two dialog methods pass this collection
' to a form for picking or entering a record. The constructor sets the TableName that names the
' procedure, and most errors are shown in a message box instead of being thrown.
Imports BLData60
Imports System.Collections


Public Class BLColPhuongThucThanhToan
    Inherits BNHBaseDataClass
    Implements IEnumerable

    ''' <summary>
    ''' Values stay sorted by key, so every walk over mCol.Values follows key order rather than the
    ''' order in which Add was called.
    ''' </summary>
    Private mCol As SortedList = New SortedList


    ''' <summary>
    ''' The key is the current count, or the next free number above it if that is taken, so the first
    ''' three entries get keys 0, 1 and 2. An error is shown in a message box, and the entry is not added.
    ''' </summary>
    Public Overloads Sub Add(ByRef mObj As BLPhuongThucThanhToan)

        ' Example: with keys 0, 1 and 2, removing key 1 leaves a count of 2; key 2 is taken, so
        ' the loop moves on and the next entry gets key 3.
        Try
            Dim nKey As Integer = mCol.Count
            Do While mCol.ContainsKey(nKey)
                nKey += 1
            Loop
            mCol.Add(nKey, mObj)

        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' KeyID is never read; choosing this overload is what keys the entry by mObj.ID. If an entry
    ''' already has that ID, SortedList throws, the message is shown and the entry is left out.
    ''' </summary>
    Public Overloads Sub Add(ByRef mObj As BLPhuongThucThanhToan, ByVal KeyID As Boolean)

        Try
            mCol.Add(mObj.ID, mObj)

        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' The caller's key is used as given; a key already present throws, the message is shown and
    ''' nothing is added.
    ''' </summary>
    Public Overloads Sub Add(ByRef mObj As BLPhuongThucThanhToan, ByVal nKey As Integer)

        Try
            mCol.Add(nKey, mObj)

        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try

    End Sub


    ''' <summary>
    ''' Existing entries stay and new rows are appended, so RemoveAll must run first for a fresh
    ''' load. The result is True only after every row is read; on any error the message is shown and
    ''' the function returns the Boolean default, False.
    ''' </summary>
    Public Overridable Overloads Function LoadAll() As Boolean

        Dim myLoad As SqlClient.SqlDataReader = Nothing
        Try

            Dim mStoreName As String = Me.TableName & "_Load_All"
            Dim mSqlCmd As New SqlClient.SqlCommand
            mSqlCmd.CommandText = mStoreName
            mSqlCmd.Connection = DBWork
            mSqlCmd.CommandType = CommandType.StoredProcedure

            ' Column 0 must hold the ID and column 1 the name; a null name leaves Ten as the new
            ' object set it.
            myLoad = mSqlCmd.ExecuteReader
            Dim mObj As BLPhuongThucThanhToan
            While myLoad.Read
                mObj = New BLPhuongThucThanhToan
                mObj.ID = myLoad.GetValue(0)
                If Not myLoad.IsDBNull(1) Then mObj.Ten = (myLoad.GetValue(1)).ToString.Trim

                mObj.DBWork = Me.DBWork
                mObj.TableName = Me.TableName
                mObj.DataIOMethod = Me.DataIOMethod

                Me.Add(mObj)
                mObj = Nothing
            End While
            LoadAll = True
            myLoad.Close()
            mSqlCmd = Nothing

        Catch ex As Exception

            MessageBox.Show(ex.Message)

        Finally
            ' Covers the case where an exception skips the Close above; closing a reader that is
            ' already closed has no effect.
            If Not myLoad Is Nothing Then myLoad.Close()
        End Try

    End Function

    ''' <summary>
    ''' IsAccess is never read; choosing this overload is what switches to OLE DB and ACCWork, with
    ''' the same procedure name and column layout as the SqlClient load.
    ''' </summary>
    Public Overloads Function LoadAll(ByVal IsAccess As Boolean) As Boolean

        Dim myLoad As OleDb.OleDbDataReader = Nothing
        Try

            Dim mStoreName As String = Me.TableName & "_Load_All"
            Dim mSqlCmd As New OleDb.OleDbCommand
            mSqlCmd.CommandText = mStoreName
            mSqlCmd.Connection = ACCWork
            mSqlCmd.CommandType = CommandType.StoredProcedure

            myLoad = mSqlCmd.ExecuteReader
            Dim mObj As BLPhuongThucThanhToan
            While myLoad.Read
                mObj = New BLPhuongThucThanhToan
                mObj.ID = myLoad.GetValue(0)
                If Not myLoad.IsDBNull(1) Then mObj.Ten = (myLoad.GetValue(1)).ToString.Trim

                mObj.ACCWork = Me.ACCWork
                mObj.TableName = Me.TableName
                mObj.DataIOMethod = Me.DataIOMethod

                Me.Add(mObj)
                mObj = Nothing
            End While
            LoadAll = True
            myLoad.Close()
            mSqlCmd = Nothing

        Catch ex As Exception

            MessageBox.Show(ex.Message)

        Finally
            If Not myLoad Is Nothing Then myLoad.Close()
        End Try

    End Function

    Default Public ReadOnly Property Item(ByVal vntPhuongThucThanhToanKey) As BLPhuongThucThanhToan
        Get
            'Used when referencing an element in the collection
            'vntIndexKey contains either the Index or Key to the collection,
            'this is why it is declared as a Variant
            Try

                ' SortedList treats the argument as a key, not a position. An absent key gives
                ' Nothing, while a null key, or one that cannot be compared with the stored keys,
                ' throws; the message is shown and Nothing is returned.
                Item = CType(mCol.Item(vntPhuongThucThanhToanKey), BLPhuongThucThanhToan)

            Catch ex As Exception

                MessageBox.Show(ex.Message)

            End Try
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            'used when retrieving number of elements in the collection
            Count = Me.mCol.Count()
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function

    Public Sub Remove(ByRef mObj As BLPhuongThucThanhToan)
        'used when removing an element from the collection
        Dim nIndex As Integer = mCol.IndexOfValue(mObj)
        ' IndexOfValue compares with Equals and removes only the first match; an object not in the
        ' list gives -1 and nothing changes.
        If nIndex >= 0 Then mCol.RemoveAt(nIndex)

    End Sub


    Public Sub New()
        MyBase.New()

        ' LoadAll appends "_Load_All" to this TableName to get the name of its stored procedure.
        TableName = TABLE_PTThanhToan
        Title = "Phuong th?c thanh toán"

    End Sub
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean

        If Not Lv Is Nothing Then Lv.ListViewItemSorter = Nothing


        Dim mLvi As ListViewItem
        ' The optional first row carries the tag BNH_ADDNEW, which sets it apart from data rows.
        ' It gets one blank subitem per column, so 3 columns give it 4 subitems counting its text.
        If AddItem = True Then
            mLvi = New ListViewItem
            mLvi.Text = "Add New..."
            mLvi.Tag = "BNH_ADDNEW"
            Lv.Items.Add(mLvi)
            Dim i As Integer
            For i = 1 To Lv.Columns.Count
                mLvi.SubItems.Add("")
            Next
            mLvi.Font = New Font(mLvi.Font, mLvi.Font.Style Or FontStyle.Bold)
        End If

        Dim mObj As BLPhuongThucThanhToan

        ' Rows already in the ListView are not cleared, and each object adds its own row. With no
        ' Try here, errors go to the caller.
        For Each mObj In Me.mCol.Values
            mObj.ShowToListView(Lv)
            mObj = Nothing
        Next
        ShowToListView = True

    End Function
    ''' <summary>
    ''' Returns what the dialog left in mObjSelected when it closes with OK. On cancel or error it
    ''' returns Nothing.
    ''' </summary>
    Public Function ChoiseItemInListview(Optional ByVal frmCaption As String = "") As BLPhuongThucThanhToan
        Dim frm As frmListview
        frm = New frmListview
        Try
            If frmCaption.Trim <> "" Then frm.Text = frmCaption
            frm.TypeShow = LorreVia.frmListview.TypeClassShowInForm.ClassPhuongThucThanhToan
            Me.ShowToListView(frm.lvList)
            frm.ShowDialog()

            If frm.DialogResult = DialogResult.OK Then
                ChoiseItemInListview = frm.mObjSelected
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Because Dispose is in Finally, the form is released after OK, cancel or an error.
            frm.Dispose()
        End Try
    End Function

    Public Sub RemoveAll()
        ' After clearing, the count-keyed Add starts again from key 0.
        Me.mCol.Clear()
    End Sub

    Public Overloads Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef lblName As String = "") As Boolean
        Dim frm As frmPhuongThucThanhToan
        frm = New frmPhuongThucThanhToan
        Try
            frm.InputData = True
            frm.Col = Me
            If Trim(frmCaption) <> "" Then frm.Text = frmCaption
            If Trim(lblName) <> "" Then frm.lblTen.Text = lblName
            frm.ShowDialog()

            ' Only OK gives True; any other way of closing gives False.
            If frm.DialogResult = DialogResult.OK Then
                InputData = True
            Else
                InputData = False
            End If

            frm.Dispose()

            frm = Nothing
        Catch ex As Exception

            MessageBox.Show(ex.Message)
            InputData = False
        End Try
    End Function
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            Dim mObj As BLPhuongThucThanhToan
            ' The box is emptied and then filled with the objects themselves; with no
            ' DisplayMember set, the ComboBox shows each object's ToString.
            cbShow.Items.Clear()
            For Each mObj In Me.mCol.Values
                cbShow.Items.Add(mObj)
                mObj = Nothing
            Next

            ShowToComboBox = True

        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
