Imports NORLELIO.Interfaces
Imports System.Transactions

Public Class BFOInHouse_Common


    Public Shared Function CreateNewWalkIn(Optional ByRef mObjRoom As BLFOPhong05.BFOPhongMini = Nothing, _
                                           Optional ByRef mColAdd As BFOColReservation = Nothing, _
                                           Optional ByRef CurrCell As Xceed.Grid.Cell = Nothing) As BFOReservation
    End Function

End Class

''' <summary>
''' Quản lý cache thông tin tổng quan đoàn booking sử dụng ConcurrentDictionary
''' </summary>
Public Class GroupSummaryCacheManager

    ''' <summary>
    ''' Dictionary cache với GroupID làm key, GroupSummaryInfo làm value
    ''' Thread-safe, tự động quản lý memory
    ''' </summary>
    Private Shared _cache As New System.Collections.Concurrent.ConcurrentDictionary(Of Integer, GroupSummaryInfo)

    ''' <summary>
    ''' Thời gian cache sống còn (phút) - mặc định 5 phút
    ''' </summary>
    Private Shared _cacheDurationMinutes As Integer = 5

    ''' <summary>
    ''' Số lần invalidate của từng đoàn, dùng để bỏ kết quả load đã cũ
    ''' </summary>
    Private Shared _versions As New System.Collections.Concurrent.ConcurrentDictionary(Of Integer, Integer)

    ''' <summary>
    ''' Lấy thông tin booking của đoàn, sử dụng cache nếu có thể
    ''' </summary>
    ''' <param name="nGroupID">ID đoàn (Master Reservation ID)</param>
    ''' <param name="strConnect">Chuỗi kết nối database</param>
    ''' <returns>Thông tin tổng hợp của đoàn</returns>
    Public Shared Function GetSummary(nGroupID As Integer, strConnect As String) As GroupSummaryInfo
        ' A stale entry is removed before reloading, so readers never get data older than five
        ' minutes, apart from one already handed out.
        Dim objSummary As GroupSummaryInfo

        ' Thử lấy từ cache trước
        If _cache.TryGetValue(nGroupID, objSummary) Then
            ' Kiểm tra cache còn hợp lệ không (chưa quá thời gian)
            If (DateTime.UtcNow - objSummary.LastUpdated).TotalMinutes < _cacheDurationMinutes Then
                ' The cached instance is shared by every caller in the window, so callers must not
                ' change it.
                Return objSummary
            Else
                ' Cache đã hết hạn, xóa và lấy mới
                _cache.TryRemove(nGroupID, objSummary)
            End If
        End If

        ' Cache miss, lấy từ database
        Dim nVersion As Integer = _versions.GetOrAdd(nGroupID, 0)
        Try
            objSummary = LoadFromDatabase(nGroupID, strConnect)
        Catch ex As Exception
            System.Diagnostics.Trace.TraceError(ex.ToString())
            Return New GroupSummaryInfo()
        End Try

        ' Thêm vào cache (thread-safe)
        _cache.TryAdd(nGroupID, objSummary)
        If _versions.GetOrAdd(nGroupID, 0) <> nVersion Then
            Dim staleValue As GroupSummaryInfo
            _cache.TryRemove(nGroupID, staleValue)
        End If

        ' A default summary from an empty load is cached for five minutes like a real one; a
        ' failed load is not cached.
        Return objSummary
    End Function

    ''' <summary>
    ''' Xóa cache của một đoàn cụ thể (thread-safe)
    ''' </summary>
    ''' <param name="nGroupID">ID đoàn cần xóa cache</param>
    Public Shared Sub Invalidate(nGroupID As Integer)
        ' Xóa khỏi cache (thread-safe)
        _versions.AddOrUpdate(nGroupID, 1, Function(k, v) v + 1)
        Dim removedValue As GroupSummaryInfo
        _cache.TryRemove(nGroupID, removedValue)
    End Sub

    ''' <summary>
    ''' Xóa cache theo TSRoomID - tìm Parent rồi invalidate
    ''' Tối ưu để chỉ load 1 trường (Parent)
    ''' </summary>
    ''' <param name="nTSRoomID">ID của DATA_FOTransactRooms</param>
    ''' <param name="strConnect">Chuỗi kết nối database</param>
    Public Shared Sub InvalidateByTSRoomID(nTSRoomID As Integer, strConnect As String)
        ' Any connection or query error is swallowed and nothing is removed; the entry then lives
        ' until it expires.
        Try
            ' Chỉ lấy Parent từ DATA_FOTransactRooms
            Dim nParentID As Integer = 0

            Using connection = New SqlClient.SqlConnection(strConnect)
                connection.Open()

                Dim strSQL = "SELECT Parent FROM DATA_FOTransactRooms WHERE ID = @ID"

                Using command = New SqlClient.SqlCommand(strSQL, connection)
                    command.Parameters.AddWithValue("@ID", nTSRoomID)

                    Dim result = command.ExecuteScalar()
                    ' No row gives Nothing and a NULL Parent gives DBNull, which is not numeric,
                    ' so nParentID stays 0 for both.
                    If result IsNot Nothing AndAlso IsNumeric(result) Then
                        nParentID = CInt(result)
                    End If
                End Using
            End Using

            ' Nếu tìm thấy Parent, invalidate cache của đoàn đó
            If nParentID > 0 Then
                Invalidate(nParentID)
            End If

        Catch ex As Exception
            ' Nếu lỗi, không invalidate để tránh ảnh hưởng đến cache khác
        End Try
    End Sub

    ''' <summary>
    ''' Xóa toàn bộ cache (thread-safe)
    ''' </summary>
    Public Shared Sub ClearAll()
        _cache.Clear()
    End Sub

    ''' <summary>
    ''' Load thông tin booking từ database và convert thành GroupSummaryInfo
    ''' </summary>
    ''' <param name="nGroupID">ID đoàn</param>
    ''' <param name="strConnect">Chuỗi kết nối database</param>
    ''' <returns>Thông tin tổng hợp của đoàn</returns>
    Private Shared Function LoadFromDatabase(nGroupID As Integer, strConnect As String) As GroupSummaryInfo
        ' If no row is read, this default-valued summary is returned; errors are rethrown.
        Dim objSummary As New GroupSummaryInfo()

        ' Sử dụng TransactionScopeOption.Suppress để không bị merge với TransactionScope bên ngoài
        ' "Task has been canceled" error xảy ra do TransactionScope bị cancel, gây timeout connection
        Using scope As New TransactionScope(TransactionScopeOption.Suppress)
            Using cnn As New System.Data.SqlClient.SqlConnection(strConnect)
                ' Errors are rethrown, so callers can tell a failed load from a group with no
                ' bookings.
                Try
                    cnn.Open()

                    Dim strSQL As String = "SELECT * FROM dbo.GetSummaryOfGroup(@GroupID)"
                    Using cmd As New System.Data.SqlClient.SqlCommand(strSQL, cnn)
                        cmd.Parameters.AddWithValue("@GroupID", nGroupID)
                        Using dr As System.Data.SqlClient.SqlDataReader = cmd.ExecuteReader()
                            ' Only the first row of the function's result is used.
                            If dr.Read Then
                                ' Map dữ liệu từ reader sang Summary object
                                objSummary.Rms = If(IsDBNull(dr("Rms")), 0, dr("Rms"))
                                objSummary.Gsts = If(IsDBNull(dr("Gsts")), 0, dr("Gsts"))
                                objSummary.RoomRev = If(IsDBNull(dr("RoomRev")), 0, dr("RoomRev"))
                                objSummary.FixChargeRev = If(IsDBNull(dr("FixChargeRev")), 0, dr("FixChargeRev"))
                                objSummary.TotalRev = If(IsDBNull(dr("TotalRev")), 0, dr("TotalRev"))
                                objSummary.MasterID = If(IsDBNull(dr("MasterID")), 0, dr("MasterID"))
                                objSummary.MasterStatus = If(IsDBNull(dr("MasterStatus")), 0, dr("MasterStatus"))
                                objSummary.MasterRmsNo = If(IsDBNull(dr("MasterRmsNo")), "", dr("MasterRmsNo"))
                                objSummary.Deposit = If(IsDBNull(dr("Deposit")), 0, dr("Deposit"))
                            End If
                        End Using
                    End Using
                Catch ex As Exception
                    ' TransactionScopeOption.Suppress đã tránh được hầu hết lỗi transaction
                    ' Không cần xử lý "Task has been canceled" nữa
                    Throw
                End Try
            End Using
        End Using

        Return objSummary
    End Function

End Class
