Imports System.Data.SqlClient
Imports BLData60
''' <summary>
''' The inspection marks of the real rooms (TableName &amp; "_Load_All" gives 0 So, 1 Status).
''' </summary>
Public Class DMUC_FOPhongInspected_Coll
    Inherits BNHBaseDataClass
    ''' <summary>
    ''' Keyed 0, 1, 2 in read order. Running LoadAll twice appends a second copy of every row under
    ''' new keys.
    ''' </summary>
    Private mCol As New System.Collections.SortedList

    Public Sub New()
        MyBase.New()
        TableName = "DMUC_FOPhongInspected"
    End Sub
    Public Function LoadAll() As Boolean
        Try
            Dim cmd As New SqlCommand(TableName & "_Load_All", DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            Dim Reader As SqlDataReader = cmd.ExecuteReader()
            While Reader.Read()
                Dim mObj As New DMUC_FOPhongInspected_Cls
                ' A null room number becomes an empty string and a null status becomes 0, so no
                ' row is skipped.
                mObj.RoomNo = CStr(IIf(Not IsDBNull(Reader(0)), Reader(0), ""))
                mObj.Status = CInt(IIf(Not IsDBNull(Reader(1)), Reader(1), 0))
                mCol.Add(mCol.Count, mObj)
            End While
            Reader.Close()
            LoadAll = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>The mark of room number sRoomNo (trimmed), or Nothing.</summary>
    Public Function FindByRoomNo(ByVal sRoomNo As String) As DMUC_FOPhongInspected_Cls
        ' Scans in load order and returns the first match. Both sides are trimmed, so " 101" finds
        ' "101 ", but the comparison is case-sensitive.
        For Each mObj As DMUC_FOPhongInspected_Cls In mCol.Values
            If mObj.RoomNo.Trim = sRoomNo.Trim Then Return mObj
        Next
        ' Also reached when LoadAll has not run.
        Return Nothing
    End Function
End Class
