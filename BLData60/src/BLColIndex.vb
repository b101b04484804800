Imports System.Data.SqlClient

''' <summary>
''' The rows of an ID/name lookup table (BLIndex), keyed by count. LoadAll reads TableName &amp;
''' "_Load_All" (columns 0 ID, 1 Ten).
''' </summary>
Public Class BLColIndex
    Inherits BNHBaseDataClass
    Implements IEnumerable

    ''' <summary>
    ''' Keys are the list's count at the moment of adding (0, 1, 2, …). The sorted order therefore
    ''' equals the order in which rows were added.
    ''' </summary>
    Private mCol As New SortedList

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal TableName As String)
        MyBase.New()
        Me.TableName = TableName
    End Sub

    Public Function Add(ByRef o As BLIndex) As Boolean
        Try
            ' Keys stay unique because rows are never removed one by one. For example, the third
            ' row added gets key 2, and Clear in LoadAll starts again at 0.
            mCol.Add(mCol.Count, o)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property

    ''' <summary>
    ''' Only the row objects are enumerated, in key order, so For Each yields BLIndex items in the
    ''' order they were read.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function

    ''' <summary>Reads every row of the table on DBWork; the rows get this list's settings.</summary>
    Public Function LoadAll() As Boolean
        Dim sqlCmd As New SqlCommand, sqlRs As SqlDataReader, o As BLIndex
        Try
            ' Clearing first makes a repeated LoadAll replace the list's rows instead of appending
            ' to them.
            mCol.Clear()
            sqlCmd.CommandText = TableName & "_Load_All"
            sqlCmd.Connection = DBWork
            sqlCmd.CommandType = CommandType.StoredProcedure
            sqlRs = sqlCmd.ExecuteReader()
            While sqlRs.Read
                ' Each row gets this list's TableName, connections, DataIOMethod and Title, so it
                ' can load, save or delete itself later without further setup.
                o = New BLIndex(TableName)
                o.DBWork = DBWork
                o.ACCWork = ACCWork
                o.DataIOMethod = DataIOMethod
                o.Title = Title
                ' NULL columns become 0 and "" instead of raising on conversion.
                o.ID = IIf(sqlRs.IsDBNull(0), 0, sqlRs.GetValue(0))
                o.Ten = IIf(sqlRs.IsDBNull(1), "", sqlRs.GetValue(1))
                Add(o)
            End While
            sqlRs.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Puts the rows themselves into the combo; it shows their names.</summary>
    Public Function ShowToComboBox(ByRef cb As ComboBox) As Boolean
        Try
            cb.Items.Clear()
            For Each o As BLIndex In mCol.Values
                ' The combo holds the objects themselves. It displays their ToString, which is
                ' Ten, and SelectedItem gives the BLIndex back with its ID.
                cb.Items.Add(o)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
