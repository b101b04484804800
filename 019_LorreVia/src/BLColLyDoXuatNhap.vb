' Holds a set of BLLyDoXuatNhap records in a SortedList, fills it from a stored procedure over
' either a SQL Server or an OLE DB connection, and shows the records in list views, combo boxes
' and a pick dialog. LoadAll builds one record per row, copies this collection's connection, table
' name and IO method onto it, and hands it to Add, which picks its key. The enumerator and the
' display methods walk the list in sorted key order, so the order shown follows the keys rather
' than the order of the Add calls. The table name set in the constructor decides which stored
' procedure LoadAll runs.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Windows.Forms
Imports BLData60
Public Class BLColLyDoXuatNhap
    Inherits ZENLETECBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Keys are slot numbers from Add(mObj), record IDs from the KeyID overload, or numbers the
    ''' caller passes; enumeration and display follow the sorted order of these keys.
    ''' </summary>
    Private mCol As SortedList = New SortedList

#Region " Collection Add "
    '---------------------------------------------
    ' Giao thanh phần thêm phần tử
    Public Sub Add(ByRef mObj As BLLyDoXuatNhap)
        Try
            ' The key starts at the current count and moves past any key still in use after a
            ' Remove.
            Dim nKey As Integer = mCol.Count
            ' Example: keys 0, 1 and 2 with key 1 removed leave Count at 2; key 2 is taken, so the
            ' new record gets key 3.
            While mCol.ContainsKey(nKey)
                nKey += 1
            End While
            mCol.Add(nKey, mObj)
        Catch ex As Exception
            ' A duplicate key makes SortedList.Add throw; the message is shown and the record is
            ' not added.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The value of KeyID is not read; this overload only selects keying by the record's ID, so a
    ''' second record with the same ID is rejected by the catch below.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLLyDoXuatNhap, ByVal KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Public Sub Add(ByRef mObj As BLLyDoXuatNhap, ByVal nKey As Integer)
        Try
            mCol.Add(nKey, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

#Region " Collection Load "
    ''' <summary>
    ''' Rows are appended to whatever the collection already holds; nothing is cleared first. Column
    ''' 0 must convert to an Integer ID, and column 1 is the trimmed name, left unset when NULL.
    ''' Returns True once every row is read; on any error the message is shown and the result stays
    ''' False.
    ''' </summary>
    Public Overridable Function LoadAll() As Boolean
        Try
            Dim mObj As BLLyDoXuatNhap
            Dim sSQL As String = Me.TableName & "_Load_All"
            Dim mCommand As SqlCommand
            Dim mReader As SqlDataReader
            mCommand = New SqlCommand
            mCommand.CommandText = sSQL
            mCommand.Connection = DBWork
            mCommand.CommandType = CommandType.StoredProcedure
            mReader = mCommand.ExecuteReader()
            Try
            While mReader.Read
                mObj = New BLLyDoXuatNhap
                mObj.ID = CInt(mReader.GetValue(0))
                If (Not mReader.IsDBNull(1)) Then mObj.Ten = mReader.GetValue(1).ToString.Trim
                mObj.DBWork = Me.DBWork
                mObj.TableName = Me.TableName
                mObj.DataIOMethod = Me.DataIOMethod
                Me.Add(mObj)
                mObj = Nothing
            End While
            LoadAll = True
            Finally
                ' Closes the reader even when a row fails to convert, so the connection can run
                ' another command afterwards.
                mReader.Close()
            End Try
            mCommand = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' IsAccess only selects this overload; the same steps run against ACCWork through OLE DB.
    ''' </summary>
    Public Function LoadAll(ByVal IsAccess As Boolean) As Boolean
        Try
            Dim mObj As BLLyDoXuatNhap
            Dim sSQL As String = Me.TableName & "_Load_All"
            Dim mCommand As OleDbCommand
            Dim mReader As OleDbDataReader
            mCommand = New OleDbCommand
            mCommand.CommandText = sSQL
            mCommand.Connection = ACCWork
            mCommand.CommandType = CommandType.StoredProcedure
            mReader = mCommand.ExecuteReader()
            Try
            While mReader.Read
                mObj = New BLLyDoXuatNhap
                mObj.ID = CInt(mReader.GetValue(0))
                If (Not mReader.IsDBNull(1)) Then mObj.Ten = mReader.GetValue(1).ToString.Trim

                mObj.ACCWork = Me.ACCWork
                mObj.TableName = Me.TableName
                mObj.DataIOMethod = Me.DataIOMethod
                Me.Add(mObj)
                mObj = Nothing
            End While
            LoadAll = True
            Finally
                mReader.Close()
            End Try
            mCommand = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Looks up by key, which is the slot number unless the record was added with the KeyID
    ''' overload. A missing key gives Nothing; a Nothing key throws, shows the message and also
    ''' gives Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal mObj As Object) As BLLyDoXuatNhap
        Get
            Try
                Item = CType(mCol.Item(mObj), BLLyDoXuatNhap)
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


    ''' <summary>
    ''' Only the first match in key order is removed; an ID not present leaves the collection
    ''' unchanged.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BLLyDoXuatNhap)
        ' Finds the entry with this ID, whichever way it was keyed.
        Dim i As Integer
        For i = 0 To mCol.Count - 1
            If CType(mCol.GetByIndex(i), BLLyDoXuatNhap).ID = mObj.ID Then
                mCol.RemoveAt(i)
                Exit Sub
            End If
        Next
    End Sub


    Public Sub New()
        ' The table name becomes the stored procedure prefix, as in TABLE_LyDo & "_Load_All";
        ' Title is the caption of the error box in ShowToComboBox.
        Me.TableName = TABLE_LyDo
        Me.Title = "Lý do xu?t nh?p"
    End Sub
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        'Bo phần sắp sếp
        If (Not Lv Is Nothing) Then
            ' With no sorter the rows stay in the collection's key order.
            Lv.ListViewItemSorter = Nothing
        End If

        ' The optional row is added before the records, so it comes first, and its ADD_NEW_ITEM
        ' tag lets callers tell it apart from a record row.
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

        Dim mObj As BLLyDoXuatNhap

        For Each mObj In mCol.Values()
            mObj.ShowToListView(Lv)
            mObj = Nothing
        Next
        ShowToListView = True
    End Function
    ''' <summary>
    ''' Returns Nothing unless the dialog closes with OK; the Finally disposes the form on every
    ''' path, including the early Exit Function.
    ''' </summary>
    Public Function ChoiseItemInListview(Optional ByVal frmCaption As String = "") As BLLyDoXuatNhap
        Dim frm As frmListview = New frmListview
        Try
            If frmCaption.Trim <> "" Then
                frm.Text = frmCaption
            End If
            frm.TypeShow = frmListview.TypeClassShowInForm.ClassLyDoXuatNhap
            ShowToListView(frm.lvList, False)
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.OK Then
                ChoiseItemInListview = CType(frm.mObjSelected, BLLyDoXuatNhap)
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
    ''' Hands this collection to the form through Col; returns True only when the form closes with
    ''' OK.
    ''' </summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef lblName As String = "") As Boolean
        Dim frm As frmLyDoXuatNhap = New frmLyDoXuatNhap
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
    ''' The combo box is cleared and receives the record objects themselves, so a selection yields a
    ''' BLLyDoXuatNhap and the text shown comes from its ToString.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Dim mBL As BLLyDoXuatNhap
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
