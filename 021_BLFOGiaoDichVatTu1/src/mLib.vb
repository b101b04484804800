''' <summary>
''' Options and helpers of the charge dialog.
''' </summary>
Module mLib
    ''' <summary>
    ''' Service charge and VAT rates in percent; with mChongLenThue the VAT is taken on the amount
    ''' plus the service charge.
    ''' </summary>
    Public mOptServicesCharge As Double = 5
    Public mOptVATCharge As Double = 10
    Public mChongLenThue As Boolean = True

    ''' <summary>
    ''' True for digits, the signs + - . , and Backspace, line feed, Escape.
    ''' </summary>
    Public Function IsNumber(ByRef e As System.Windows.Forms.KeyPressEventArgs) As Boolean
        Return (e.KeyChar = CChar(vbBack) Or e.KeyChar = CChar(vbLf) Or e.KeyChar = System.Convert.ToChar(System.Windows.Forms.Keys.Escape)) OrElse (InStr("+-.,", e.KeyChar) <> 0 Or (e.KeyChar >= "0" And e.KeyChar <= "9"))
    End Function

    ''' <summary>
    ''' The highest ID of table sTable (0 when it is empty, -1 after an error).
    ''' </summary>
    Public Function GetMaxID(ByVal sTable As String, ByVal DBW As SqlClient.SqlConnection) As Integer
        Try
            Dim cmd As New SqlClient.SqlCommand("SELECT Max(ID) FROM " & sTable, DBW)
            Dim oResult As Object = cmd.ExecuteScalar()
            If Not IsDBNull(oResult) Then GetMaxID = CInt(oResult)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get Max ID", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function
End Module
