''' <summary>
''' A room block (out of order / out of service) as the house-status facade (TelviBexWebAPI) reads
''' it: the rows of DATA_HSKBlockRooms, column 0 ID, 1 Parent, 2 room ID, 12 Status.
''' </summary>
Public Class BHSKBlockRoomsWebAPI
    Inherits BLData60.BNHBaseDataClass
    Public Enum TypeStatus
        Block = 0
        UnBlock = 1
    End Enum
    Private mvarID As Integer
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property
    ''' <summary>
    ''' Each instance starts with its own empty room object, which LoadByNgayThang fills in place.
    ''' </summary>
    Private mvarRoom As New BLFOPhong05.BFOPhong
    Public Property Room() As BLFOPhong05.BFOPhong
        Get
            Return mvarRoom
        End Get
        Set(ByVal value As BLFOPhong05.BFOPhong)
            mvarRoom = value
        End Set
    End Property
End Class

''' <summary>
''' The blocks of one business date (DATA_HSKBlockRooms_Load_ByNgayThangANDStatus), found by room number.
''' </summary>
Public Class BHSKColBlockRoomsWebAPI
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    Dim mCol As New SortedList()
    Public Sub Add(ByRef mObj As BHSKBlockRoomsWebAPI)
        ' The key is the count before adding, so keys run 0, 1, 2 and enumeration follows the
        ' order of Add.
        mCol.Add(mCol.Count, mObj)
    End Sub
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function
    Public Function LoadByNgayThang(ByRef dNgayThang As Date, ByVal nStatus As BHSKBlockRoomsWebAPI.TypeStatus) As Boolean
        Dim Cmd As New SqlClient.SqlCommand
        Dim TempArr As New ArrayList
        Try
            Cmd.CommandText = "DATA_HSKBlockRooms_Load_ByNgayThangANDStatus"
            Cmd.Connection = DBWork
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
            Cmd.Parameters.AddWithValue("@mvarStatus", nStatus)
            ' All rows are buffered and the reader closed before any room loads, because each
            ' Room.Load is given this same DBWork and a connection without multiple active result
            ' sets allows one open reader.
            Dim mReader As SqlClient.SqlDataReader = Cmd.ExecuteReader
            Do While mReader.Read()
                TempArr.Add(New Object() {mReader.GetValue(0), mReader.GetValue(2)})
            Loop
            mReader.Close()
            For Each mRow As Object() In TempArr
                Dim mObj As New BHSKBlockRoomsWebAPI
                mObj.ID = IIf(IsDBNull(mRow(0)), 0, mRow(0))
                ' The room must have the connection before Load is called.
                mObj.Room.DBWork = DBWork
                mObj.Room.ID = IIf(IsDBNull(mRow(1)), 0, mRow(1))
                mObj.Room.Load()
                Add(mObj)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function FindByRoomNo(ByRef sRoom As String) As BHSKBlockRoomsWebAPI
        For Each mObj As BHSKBlockRoomsWebAPI In mCol.Values
            ' Both sides are trimmed and upper-cased, so " 101a" matches "101A"; rooms with no
            ' number are skipped and the first match wins.
            If mObj.Room.So IsNot Nothing AndAlso mObj.Room.So.Trim.ToUpper = sRoom.Trim.ToUpper Then Return mObj
        Next
        Return Nothing
    End Function
End Class
