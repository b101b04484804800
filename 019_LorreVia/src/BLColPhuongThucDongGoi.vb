' Keeps BLPhuongThucDongGoi records in a SortedList, loads them through a stored procedure over
' SQL Server or OLE DB, and shows them in list views, combo boxes and a pick dialog. Each loaded
' row becomes a record that takes this collection's connection, table name and IO method before
' Add assigns it a key. Enumeration and the display methods follow sorted key order. The table
' name set in the constructor fixes the stored procedure name, and Remove works by the record
' object with a fallback on its ID.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Windows.Forms
Imports BLData60
Public Class BLColPhuongThucDongGoi
    Inherits ZENLETECBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Keys are slot numbers from Add(mObj), record IDs from the KeyID overload, or numbers the
    ''' caller passes; mixed in one list, an ID key and a slot number of the same value collide and
    ''' the later Add is rejected.
    ''' </summary>
    Private mCol As SortedList = New SortedList

#Region " Collection Add "
    '---------------------------------------------
    ' Giao thanh phần thêm phần tử
    Public Sub Add(ByRef mObj As BLPhuongThucDongGoi)
        Try
            ' The key is the current count, moved on past any key still in use after a removal.
            Dim nKey As Integer = mCol.Count
            ' Example: with keys 0 and 1 and key 0 removed, Count is 1 and key 1 is taken, so the
            ' new record is keyed 2.
            While mCol.ContainsKey(nKey)
                nKey += 1
            End While
            mCol.Add(nKey, mObj)
        Catch ex As Exception
            ' A key already present makes SortedList.Add throw; the record is dropped after the
            ' message.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Only the choice of overload matters; the Boolean value itself is not read.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLPhuongThucDongGoi, ByVal KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The caller chooses the key; a key already in use is reported and the record is not stored.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLPhuongThucDongGoi, ByVal nKey As Integer)
        Try
            mCol.Add(nKey, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

#Region " Collection Load "
    ''' <summary>
    ''' Appends to existing entries without clearing them. Column 0 becomes the Integer ID and
    ''' column 1 the trimmed name, left unset when NULL. The result is True only when all rows were
    ''' read; any failure shows the message and leaves it False.
    ''' </summary>
    Public Overridable Function LoadAll() As Boolean
        Dim mReader As SqlDataReader = Nothing
        Try
            Dim mObj As BLPhuongThucDongGoi
            Dim sSQL As String = Me.TableName & "_Load_All"
            Dim mCommand As SqlCommand
            mCommand = New SqlCommand
            mCommand.CommandText = sSQL
            mCommand.Connection = DBWork
            mCommand.CommandType = CommandType.StoredProcedure
            mReader = mCommand.ExecuteReader()
            While mReader.Read
                mObj = New BLPhuongThucDongGoi
                mObj.ID = CInt(mReader.GetValue(0))
                If (Not mReader.IsDBNull(1)) Then mObj.Ten = mReader.GetValue(1).ToString.Trim
                mObj.DBWork = Me.DBWork
                mObj.TableName = Me.TableName
                mObj.DataIOMethod = Me.DataIOMethod
                ' Loaded entries are keyed by count; Remove finds them by the entry itself.
                Me.Add(mObj)
                mObj = Nothing
            End While
            LoadAll = True
            mReader.Close()
            mCommand = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' Covers the error path, where the Close inside the Try was skipped; on success
            ' IsClosed is already True, so the reader is not closed twice.
            If mReader IsNot Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
        End Try
    End Function
    ''' <summary>
    ''' Runs the same steps as LoadAll over ACCWork with OLE DB; IsAccess only picks this overload.
    ''' </summary>
    Public Function LoadAll(ByVal IsAccess As Boolean) As Boolean
        Dim mReader As OleDbDataReader = Nothing
        Try
            Dim mObj As BLPhuongThucDongGoi
            Dim sSQL As String = Me.TableName & "_Load_All"
            Dim mCommand As OleDbCommand
            mCommand = New OleDbCommand
            mCommand.CommandText = sSQL
            mCommand.Connection = ACCWork
            mCommand.CommandType = CommandType.StoredProcedure
            mReader = mCommand.ExecuteReader()
            While mReader.Read
                mObj = New BLPhuongThucDongGoi
                mObj.ID = CInt(mReader.GetValue(0))
                If (Not mReader.IsDBNull(1)) Then mObj.Ten = mReader.GetValue(1).ToString.Trim

                mObj.ACCWork = Me.ACCWork
                mObj.TableName = Me.TableName
                mObj.DataIOMethod = Me.DataIOMethod
                Me.Add(mObj)
                mObj = Nothing
            End While
            LoadAll = True
            mReader.Close()
            mCommand = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If mReader IsNot Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Looks up by key: a slot number, or the ID for records added with the KeyID overload. A
    ''' missing key returns Nothing; a Nothing key throws, which is caught and also returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntPhuongThucDongGoiKey As Object) As BLPhuongThucDongGoi
        Get
            Try
                Item = CType(mCol.Item(vntPhuongThucDongGoiKey), BLPhuongThucDongGoi)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator()
    End Function


    Public Sub Remove(ByRef mObj As BLPhuongThucDongGoi)
        ' Looks up the entry itself first, and by ID only when it is not held here.
        Dim nIndex As Integer = mCol.IndexOfValue(mObj)
        ' IndexOfValue compares with Equals, which is reference equality unless
        ' BLPhuongThucDongGoi overrides it, so a different object with the same data falls to the
        ' ID branch.
        If nIndex >= 0 Then
            mCol.RemoveAt(nIndex)
        Else
            ' Removes the entry whose key equals the ID, such as one added with Add(obj, True);
            ' when no key matches, nothing is removed.
            mCol.Remove(mObj.ID)
        End If
    End Sub


    Public Sub New()
        ' The table name becomes the stored procedure prefix, as in TABLE_PTDongGoi & "_Load_All";
        ' Title captions the error box in ShowToComboBox.
        Me.TableName = TABLE_PTDongGoi
        Me.Title = "Phuong th?c dóng gói"
    End Sub
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        'Bo phần sắp sếp
        If (Not Lv Is Nothing) Then
            ' Clearing the sorter keeps the rows in the collection's key order.
            Lv.ListViewItemSorter = Nothing
        End If

        ' The optional bold row goes in before the records, so it is first, and its ADD_NEW_ITEM
        ' tag marks it as not being a record.
        If AddItem Then
            Dim lvNewItem As ListViewItem = New ListViewItem
            Dim j As Integer
            lvNewItem.Text = "Add New..."
            lvNewItem.Tag = ADD_NEW_ITEM
            Lv.Items.Add(lvNewItem)
            For j = 1 To Lv.Columns.Count
                lvNewItem.SubItems.Add("")
            Next
            lvNewItem.Font = New Font(lvNewItem.Font, lvNewItem.Font.Style Or FontStyle.Bold)
        End If

        Dim mObj As BLPhuongThucDongGoi

        For Each mObj In mCol.Values()
            mObj.ShowToListView(Lv)
            mObj = Nothing
        Next
        ShowToListView = True
    End Function
    ''' <summary>
    ''' Gives back Nothing unless the dialog is closed with OK; the form is disposed in the Finally
    ''' on every path, the early Exit Function included.
    ''' </summary>
    Public Function ChoiseItemInListview(Optional ByVal frmCaption As String = "") As BLPhuongThucDongGoi
        Dim frm As frmListview = New frmListview
        Try
            If frmCaption.Trim <> "" Then
                frm.Text = frmCaption
            End If
            frm.TypeShow = frmListview.TypeClassShowInForm.ClassPhuongThucDongGoi
            ShowToListView(frm.lvList, False)
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.OK Then
                ChoiseItemInListview = CType(frm.mObjSelected, BLPhuongThucDongGoi)
                Exit Function
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            frm.Dispose()
        End Try
    End Function
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
    ''' <summary>
    ''' Passes this collection to the form through Col; the result is True only when the form closes
    ''' with OK, and False after an error.
    ''' </summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef lblName As String = "") As Boolean
        Dim frm As frmPhuongThucDongGoi = New frmPhuongThucDongGoi
        Try
            frm.InputData = True
            frm.Col = Me
            If Trim(frmCaption) <> "" Then
                frm.Text = frmCaption
            End If
            If Trim(lblName) <> "" Then
                frm.lblTen.Text = lblName
            End If
            frm.ShowDialog()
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
    ''' <summary>
    ''' Clears the combo box and adds the record objects themselves, so a selection yields a
    ''' BLPhuongThucDongGoi and the shown text comes from its ToString.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Dim mBL As BLPhuongThucDongGoi
        Try
            cbShow.Items.Clear()
            For Each mBL In mCol.Values()
                cbShow.Items.Add(mBL)
                mBL = Nothing
            Next
            ShowToComboBox = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
