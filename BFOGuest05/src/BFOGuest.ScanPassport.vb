Partial Public Class BFOGuest
    ''' <summary>
    ''' Writes what a passport scan read into guest nIDGuest: family name (FistName), given name
    ''' (GuestName), birthday, nationality (DMUC_CHQuocGia ID), passport number and its expiry date.
    ''' The personal number is taken but not kept: DATA_FOGuest has no column for it.
    ''' </summary>
    Public Shared Function ScanPassport_Save(ByRef DBW As SqlClient.SqlConnection, ByVal nIDGuest As Integer, ByRef sFisrtName As String, ByRef sLastName As String,
                                             ByRef dBirthday As Date, ByRef nQuocGia As Integer, ByRef sPassport As String, ByRef dPassportExpiry As Date,
                                             ByRef sIDCard As String) As Boolean
        Dim myCom As New SqlClient.SqlCommand
        Try
            myCom.CommandText = "UPDATE DATA_FOGuest SET FistName = @mvarFistName, GuestName = @mvarGuestName, BirthDay = @mvarBirthDay," &
                                " Country = @mvarCountry, Passport = @mvarPassport, PassportDate = @mvarPassportDate WHERE ID = @mvarID"
            myCom.Connection = DBW
            myCom.CommandType = CommandType.Text
            myCom.Parameters.AddWithValue("@mvarFistName", If(sFisrtName, ""))
            myCom.Parameters.AddWithValue("@mvarGuestName", If(sLastName, ""))
            myCom.Parameters.AddWithValue("@mvarBirthDay", dBirthday)
            myCom.Parameters.AddWithValue("@mvarCountry", nQuocGia)
            myCom.Parameters.AddWithValue("@mvarPassport", If(sPassport, ""))
            myCom.Parameters.AddWithValue("@mvarPassportDate", dPassportExpiry)
            myCom.Parameters.AddWithValue("@mvarID", nIDGuest)
            myCom.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Guest", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
