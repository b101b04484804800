Imports System.Data.SqlClient
Imports System.Net.NetworkInformation

Public Class NetworkHelper
    ''' <summary>
    ''' Gửi ping đến một địa chỉ IP và trả về True nếu kết nối thành công.
    ''' </summary>
    ''' <param name="ipAddress">Địa chỉ IP cần ping.</param>
    ''' <returns>True nếu thành công, False nếu thất bại.</returns>
    Public Shared Function PingIPAddress(ipAddress As String) As Boolean
        ' Any failure returns False instead of throwing. This includes a null or unresolvable
        ' host, a non-success reply, or no answer within 1000 ms. The Ping is disposed in every
        ' case.
        Dim pingSender As New Ping()

        ' Thiết lập tùy chọn ping (tùy chọn)
        Dim timeout As Integer = 1000 ' Thời gian chờ (mili giây)

        Try
            Dim reply As PingReply = pingSender.Send(ipAddress, timeout)

            ' Kiểm tra kết quả trả về
            If reply.Status = IPStatus.Success Then
                Return True
            Else
                Return False
            End If
        Catch ex As PingException
            ' Xử lý ngoại lệ nếu có lỗi (ví dụ: không thể phân giải tên miền)
            Return False
        Catch ex As Exception
            Return False
        Finally
            ' Giải phóng tài nguyên của đối tượng Ping
            pingSender.Dispose()
        End Try
    End Function

End Class
