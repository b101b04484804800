Imports System.Data.SqlClient

''' <summary>
''' What the transfer to accounting reads of a POS bill: its number So and the amount collected
''' TongSoThucThu_VND, and where it stamps the accounting vouchers the bill was posted in.
''' </summary>
Partial Public Class BFOGiaoDichNhaHang
    Private mvarSo As String = ""
    Private mvarTongSoThucThu_VND As Double

    Public Property So() As String
        Get
            So = mvarSo
        End Get
        Set(ByVal Value As String)
            mvarSo = Value
        End Set
    End Property

    Public Property TongSoThucThu_VND() As Double
        Get
            TongSoThucThu_VND = mvarTongSoThucThu_VND
        End Get
        Set(ByVal Value As Double)
            mvarTongSoThucThu_VND = Value
        End Set
    End Property

    ''' <summary>
    ''' Stamps bill nID with the RecID of its receipt voucher (RecID_PH11) and of its stock-issue voucher
    ''' (RecID_PH15); -1 leaves that one as it is (DATA_FOGiaoDichNhaHang_Update_RecID).
    ''' </summary>
    Public Shared Function Update_RecID(ByVal SQLOpen As SqlConnection, ByVal nID As Integer, ByVal RecID_PH11 As Double, ByVal RecID_PH15 As Double) As Boolean
        Try
            Dim cmd As New SqlCommand("DATA_FOGiaoDichNhaHang_Update_RecID", SQLOpen)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarID", nID)
            cmd.Parameters.AddWithValue("@RecID_PH11", RecID_PH11)
            cmd.Parameters.AddWithValue("@RecID_PH15", RecID_PH15)
            cmd.ExecuteNonQuery()
            Update_RecID = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString, "Update RecID", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
