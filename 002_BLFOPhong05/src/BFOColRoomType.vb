Imports System.Data.SqlClient
Imports BLData60
''' <summary>
''' The room types, keyed by load position; TableName &amp; "_Load_All" gives the rows.
''' </summary>
Public Class BFOColRoomType
    Inherits BNHBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Each entry's key is the Count at the moment it is added, so keys run 0, 1, 2 … and
    ''' enumerating the SortedList gives the types in the order they were added.
    ''' </summary>
    Private mCol As New System.Collections.SortedList

    Public Sub New()
        MyBase.New()
        TableName = TABLE_LoaiPhong
    End Sub
    ''' <summary>
    ''' The first object added gets key 0 and the next gets key 1. An error from SortedList.Add is
    ''' shown in a message box instead of being thrown to the caller.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFORoomType)
        Try
            mCol.Add(mCol.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator()
    End Function
    ''' <summary>
    ''' Appends every type; each one takes this collection's connection, table and title.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Try
            Dim cmd As New SqlCommand(TableName & "_Load_All", DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            Dim Reader As SqlDataReader = cmd.ExecuteReader()
            While Reader.Read()
                ' Each row becomes a new BFORoomType built with this collection's TableName, so
                ' its own Load and Save call the same procedure family.
                Dim mObj As New BFORoomType(TableName)
                mObj.DBWork = DBWork
                mObj.DataIOMethod = DataIOMethod
                mObj.Title = Title
                mObj.GetObject(Reader)
                Add(mObj)
            End While
            Reader.Close()
            ' LoadAll keeps its default False when anything throws, and rows read before the error
            ' stay in the collection.
            LoadAll = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The combo holds the BFORoomType objects and shows their names.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            ' Clearing first stops repeated calls from duplicating entries. The items are the
            ' objects themselves, so SelectedItem is a BFORoomType.
            cbShow.Items.Clear()
            For Each mObj As BFORoomType In mCol.Values
                cbShow.Items.Add(mObj)
            Next
            ShowToComboBox = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
