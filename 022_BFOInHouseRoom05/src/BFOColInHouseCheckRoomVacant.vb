' Holds BFOInHouseCheckRoomVacant objects in a SortedList keyed by each object's Count, and fills
' it for a date range from the stored procedure DATA_FOTransactionRoomsLoadRoomOccupied.
' LoadRoomOccupied buffers every row, closes the reader, then turns each row into an object
' through GetObject and stores it through Add. Enumeration returns the objects in ascending key
' order. Errors are shown in message boxes, not rethrown.
Imports System.Data.SqlClient

Public Class BFOColInHouseCheckRoomVacant
    Implements IEnumerable

    Dim mCol As SortedList
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function
    Public Sub New()
        mCol = New SortedList
    End Sub

    ''' <summary>
    ''' A key that is already present makes SortedList.Add throw, so that object is skipped and only
    ''' a message box appears.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOInHouseCheckRoomVacant)
        Try
            mCol.Add(mObj.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Remove(ByRef mObj As BFOInHouseCheckRoomVacant)
        mCol.Remove(mObj.Count)
    End Sub

    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    ''' <summary>
    ''' Returns True only when every row is loaded; on an exception it returns False, keeping any
    ''' items already added. Existing items are not cleared first.
    ''' </summary>
    Public Function LoadRoomOccupied(ByRef DBW As SqlConnection, ByVal NgayDau As Date, ByVal NgayCuoi As Date) As Boolean
        Dim mSQL As String
        Dim mComm As New SqlCommand
        Dim myReader As SqlDataReader
        Dim mOBJ As BFOInHouseCheckRoomVacant
        Dim myArr As ArrayList
        Dim mRow As Object
        Dim myVal() As Object
        Dim myE As System.Collections.IEnumerator

        Try
            mSQL = "DATA_FOTransactionRoomsLoadRoomOccupied"
            mComm.CommandText = mSQL
            mComm.Connection = DBW
            mComm.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            mComm.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            mComm.CommandType = CommandType.StoredProcedure
            myReader = mComm.ExecuteReader
            myArr = New ArrayList
            Do While myReader.Read
                ' Each row gets a new array because the ArrayList stores the reference, so reusing
                ' one array would make every entry the last row.
                ReDim myVal(myReader.FieldCount - 1)
                myReader.GetValues(myVal)
                myArr.Add(myVal)
                myVal = Nothing
            Loop
            ' The reader is closed before any objects are built.
            myReader.Close()
            myE = myArr.GetEnumerator
            Do While myE.MoveNext
                mRow = myE.Current
                GetObject(mOBJ, mRow)
                Add(mOBJ)
                mOBJ = Nothing
            Loop
            LoadRoomOccupied = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.GetType.ToString, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Function GetObject(ByRef mObj As BFOInHouseCheckRoomVacant, ByRef mRow As Object) As Boolean
        Try
            mObj = New BFOInHouseCheckRoomVacant
            ' Columns are read by position (0 ID, 1 Room, 2 RoomType), and a database null becomes
            ' 0.
            mObj.ID = IIf(IsDBNull(mRow(0)) = False, mRow(0), 0)
            mObj.Room = IIf(IsDBNull(mRow(1)) = False, mRow(1), 0)
            mObj.RoomType = IIf(IsDBNull(mRow(2)) = False, mRow(2), 0)
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.GetType.ToString, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property
End Class
