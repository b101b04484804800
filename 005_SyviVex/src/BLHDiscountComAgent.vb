''' <summary>
''' Discount rates (percent) agreed with a company or agent, table DATA_HDiscountComAgent: each row
''' is an agreement from NgayThang on; the last one counts.
''' </summary>
Public Class BLHDiscountComAgent
    ''' <summary>Minibar discount of the company's last agreement; 0 when it has none.</summary>
    Public Shared Function LoadLastDiscountMiniBar(ByRef DBW As SqlConnection, ByVal CompanyID As Integer) As Double
        Try
            Dim sqlCmd As New SqlCommand("DATA_HDiscountComAgent_LoadLastMiniBar", DBW)
            sqlCmd.CommandType = CommandType.StoredProcedure
            sqlCmd.Parameters.AddWithValue("@mvarCompany", CompanyID)
            Dim oResult As Object = sqlCmd.ExecuteScalar()
            If oResult Is Nothing OrElse IsDBNull(oResult) Then Return 0
            Return CDbl(oResult)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Discount", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Laundry discount of the company's last agreement among those whose SoNgayO (nights of stay
    ''' from which it applies) is at most nDays; 0 when none applies.
    ''' </summary>
    Public Shared Function LoadLastDiscountLaundrySoNgayO(ByRef DBW As SqlConnection, ByVal CompanyID As Integer, ByVal nDays As Integer) As Double
        Try
            Dim sqlCmd As New SqlCommand("DATA_HDiscountComAgent_LoadLastLaundrySoNgayO", DBW)
            sqlCmd.CommandType = CommandType.StoredProcedure
            sqlCmd.Parameters.AddWithValue("@mvarCompany", CompanyID)
            sqlCmd.Parameters.AddWithValue("@mvarSoNgayO", nDays)
            Dim oResult As Object = sqlCmd.ExecuteScalar()
            If oResult Is Nothing OrElse IsDBNull(oResult) Then Return 0
            Return CDbl(oResult)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Discount", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End Try
    End Function
End Class
