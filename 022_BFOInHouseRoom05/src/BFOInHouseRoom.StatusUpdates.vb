' Each method writes one change for the current record (keyed by mvarID) by calling the stored
' procedure named TableName plus a fixed suffix over the shared DBWork connection. Only after
' ExecuteNonQuery succeeds does a method copy the new value into the matching in-memory field, so
' the object and the database stay in step. When a call fails, the error text is shown in a
' message box under Title and the method returns False. The record must already be loaded, so
' mvarID identifies the row.
Imports System.Data.SqlClient
Imports BNH_SECURYTY05


Partial Public Class BFOInHouseRoom
    Inherits BLData60.BNHBaseDataClass
#Region "Member variables"

#End Region

#Region "Properties "
#End Region

#Region "Methods Of Class"

    Public Function UpdateTrangThai(ByVal nTrangThai As BFOInHouseRoom.TypeStatusRoom) As Boolean
        Dim SQLCommand As New SqlCommand

        ' The status travels to the procedure as the enum's underlying value.
        SQLCommand.Parameters.AddWithValue("@mvarID", mvarID)
        SQLCommand.Parameters.AddWithValue("@mvarTrangThai", nTrangThai)

        ' The procedure name follows the table: with TableName "Rooms" this calls
        ' "Rooms_UpdateTrangThai".
        SQLCommand.CommandText = Me.TableName + "_UpdateTrangThai"
        SQLCommand.Connection = Me.DBWork
        SQLCommand.CommandType = CommandType.StoredProcedure
        Try
            SQLCommand.ExecuteNonQuery()
            ' This runs only after the write succeeds, so a failed call leaves mvarStatus at its
            ' old value.
            mvarStatus = nTrangThai
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Leaving the Try skips the Return True, so the function ends with its default value
            ' of False.
            Exit Try
        End Try
        SQLCommand = Nothing
    End Function
    Public Function UpdateNguoiDung() As Boolean
        Dim SQLCommand As New SqlCommand
        SQLCommand.Parameters.AddWithValue("@mvarID", mvarID)
        ' mvarNguoiDung is read before the Try, so it must be set before this call, or the
        ' exception reaches the caller instead of the message box.
        SQLCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        SQLCommand.CommandText = Me.TableName + "_UpdateNguoiDung"
        SQLCommand.Connection = Me.DBWork
        SQLCommand.CommandType = CommandType.StoredProcedure
        Try
            SQLCommand.ExecuteNonQuery()
            ' Unlike the other methods, no in-memory field changes here.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Try
        End Try
        SQLCommand = Nothing
    End Function
    Public Function UpdateCheckOut() As Boolean
        Dim SQLCommand As New SqlCommand
        SQLCommand.Parameters.AddWithValue("@mvarID", mvarID)
        SQLCommand.CommandText = Me.TableName + "_UpdateCheckOut"
        SQLCommand.Connection = Me.DBWork
        SQLCommand.CommandType = CommandType.StoredProcedure
        Try
            SQLCommand.ExecuteNonQuery()
            ' No status parameter is sent; the procedure sets check-out itself, and the field is
            ' set to match.
            mvarStatus = BFOInHouseRoom.TypeStatusRoom.CheckOut
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Try
        End Try
        SQLCommand = Nothing
    End Function
    Public Function UpdateCheckIn() As Boolean
        Dim SQLCommand As New SqlCommand
        SQLCommand.Parameters.AddWithValue("@mvarID", mvarID)
        SQLCommand.CommandText = Me.TableName + "_UpdateCheckIn"
        SQLCommand.Connection = Me.DBWork
        SQLCommand.CommandType = CommandType.StoredProcedure
        Try
            SQLCommand.ExecuteNonQuery()
            ' This mirrors UpdateCheckOut, setting mvarStatus to CheckIn.
            mvarStatus = BFOInHouseRoom.TypeStatusRoom.CheckIn
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Try
        End Try
        SQLCommand = Nothing
    End Function
    Public Function UpdateBalance(ByRef Value As Double) As Boolean
        Dim SQLCommand As New SqlCommand
        SQLCommand.Parameters.AddWithValue("@mvarID", mvarID)
        SQLCommand.Parameters.AddWithValue("@mvarBalance", Value)
        SQLCommand.CommandText = Me.TableName + "_UpdateBalance"
        SQLCommand.Connection = Me.DBWork
        SQLCommand.CommandType = CommandType.StoredProcedure
        Try
            SQLCommand.ExecuteNonQuery()
            ' The balance is replaced by Value, not added to it.
            mvarBalance = Value
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Try
        End Try
        SQLCommand = Nothing
    End Function

#End Region
End Class
