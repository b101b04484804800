' Keeps a sorted, keyed collection of BLDonGiaVatTu price records that LoadAll fills from the
' database, and shows it in a ListView or an entry form. LoadAll runs the stored procedure named
' TableName plus "_Load_All" on the inherited DBWork connection and buffers every row before it
' builds any record. It then gives each record the same connection and table name, loads its VatTu
' and stores it under an automatic key. The entry form receives this collection as its Col. Add,
' LoadAll, Item and InputData catch errors and show them in a message box instead of throwing, so
' callers see failure only through a False result or a Nothing value.
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms
Public Class BLColDonGiaVatTu
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' SortedList orders entries by key, so enumeration follows key order rather than insertion
    ''' order.
    ''' </summary>
    Private mCol As SortedList

    Public Sub Add(ByRef mObj As BLDonGiaVatTu)
        Try
            ' The key starts at the current count and moves past any key already in use.
            Dim nKey As Integer = mCol.Count
            ' For example, with keys 0, 1 and 3 the count is 3, which is taken, so the record gets
            ' key 4.
            While mCol.ContainsKey(nKey)
                nKey += 1
            End While
            mCol.Add(nKey, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub Add(ByRef mObj As BLDonGiaVatTu, ByVal KeyID As Boolean)
        Try
            ' If a record with the same ID is already present, the error is shown and the record
            ' is not added.
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub Add(ByRef mObj As BLDonGiaVatTu, ByRef nKey As Integer)
        Try
            mCol.Add(nKey, mObj)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Function LoadAll() As Boolean
        Dim isLoadAll As Boolean = False
        Try
            Dim strProcName As String = TableName + "_Load_All"
            Dim mCommand As New SqlCommand
            mCommand.CommandText = strProcName
            mCommand.Connection = DBWork
            mCommand.CommandType = CommandType.StoredProcedure
            ' DBWork must already be open, or ExecuteReader fails and LoadAll returns False.
            Dim dr As SqlDataReader = mCommand.ExecuteReader
            Dim col As New ArrayList

            While dr.Read()
                ' read the columns of each row
                Dim values(dr.FieldCount - 1) As Object
                dr.GetValues(values)
                col.Add(values)
                values = Nothing
            End While

            ' The reader is closed before any record is built, which leaves the connection free
            ' for whatever VatTu.Load runs.
            dr.Close()

            For Each values As Object In col
                Dim objDonGiaVatTu As New BLDonGiaVatTu
                ' Columns are read by position: ID, VatTu ID, date, purchase price, sale price,
                ' note. A null note becomes an empty string.
                objDonGiaVatTu.ID = values(0)
                objDonGiaVatTu.VatTu.ID = values(1)
                objDonGiaVatTu.NgayThang = values(2)
                objDonGiaVatTu.DonGiaNhap = values(3)
                objDonGiaVatTu.DonGiaXuat = values(4)
                objDonGiaVatTu.GhiChu = values(5).ToString.Trim
                objDonGiaVatTu.DBWork = Me.DBWork
                objDonGiaVatTu.TableName = Me.TableName
                objDonGiaVatTu.VatTu.Load()
                ' Records get automatic keys rather than their IDs, and nothing is cleared first,
                ' so a second load adds to the existing entries.
                Me.Add(objDonGiaVatTu)
                objDonGiaVatTu = Nothing
            Next

            dr.Close()
            mCommand = Nothing
            ' True is returned only if every row was built. An error partway leaves the earlier
            ' records in the collection.
            isLoadAll = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Return isLoadAll
    End Function

    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BLDonGiaVatTu
        Get
            Try
                ' An unknown key gives Nothing. A Nothing key raises an error, which is shown, and
                ' the property then also returns Nothing.
                Item = CType(mCol.Item(vntIndexKey), BLDonGiaVatTu)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            'Count = the number of items in the SortedList object
            Count = mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        'Value to be returned is the values of the SortedList object
        GetEnumerator = mCol.Values.GetEnumerator
    End Function

    Public Sub Remove(ByRef vntIndexKey As Object)
        mCol.Remove(vntIndexKey)
    End Sub

    Public Sub New()
        mCol = New SortedList
        TableName = "DMUC_CHDonGiaVatTu"
    End Sub

    Public Function InputData(Optional ByRef frmCaption As String = "") As Boolean
        Dim frm As New frmDonGiaVatTu()
        Try
            frm.InputData = True
            frm.Col = Me
            If Trim(frmCaption) <> "" Then
                frm.Text = frmCaption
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
            Return False
        End Try
    End Function

    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Not Lv Is Nothing Then
            ' Removing the sorter keeps the rows in the order they are added.
            Lv.ListViewItemSorter = Nothing
        End If
        Dim item As ListViewItem
        If AddItem Then
            item = New ListViewItem
            Dim i As Integer
            item.Text = "<Thêm mới...>"
            item.Tag = "BNH_ADDNEW"
            Lv.Items.Add(item)
            For i = 1 To Lv.Columns.Count
                ' With 3 columns this adds A1 to A3 after the text, which gives the row one more
                ' cell than there are columns.
                item.SubItems.Add("A" & i)
            Next
            item.Font = New Font(item.Font, item.Font.Style Or FontStyle.Bold)
        End If

        For Each objDonGiaVatTu As BLDonGiaVatTu In mCol.Values
            ' Each record adds its own row.
            objDonGiaVatTu.ShowToListView(Lv)
            objDonGiaVatTu = Nothing
        Next
        ShowToListView = True
    End Function

    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
End Class
