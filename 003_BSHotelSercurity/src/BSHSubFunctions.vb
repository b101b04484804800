Option Strict Off
Option Explicit On
''' <summary>
''' Shared helpers of the security library, and the action and table codes that the parts write
''' into the activity log (BSTheoDoiHanhDong.ActionID / TableID) or check as rights.
''' </summary>
Public Class BSHSubFunctions
    ''' <summary>
    ''' Actions of the activity log: 1 = added, 4 = updated (the codes the catalogue saves write).
    ''' </summary>
    Public Enum TypeActionNames
        Added = 1
        Updated = 4
    End Enum

    ''' <summary>
    ''' Table codes of the activity log.
    ''' </summary>
    Public Enum TypeTableID
        DATA_FOTransactRooms_Pickup = 201
    End Enum

    ''' <summary>
    ''' Actions on goods; they are also rights checked by BSNguoiDung.CheckRight.
    ''' </summary>
    Public Enum bnhActionEnumVatTu
        enumCreate = 221
        enumChangePrice = 222
    End Enum

    ''' <summary>
    ''' Table codes of the catalogues written with bnhActionEnumVatTu.
    ''' </summary>
    Public Enum bnhReferenceCRUD
        enumDMuc_CHHangHoaDichVu = 202
    End Enum

    ''' <summary>
    ''' Puts the server's current date and time into NgayThang. When the server cannot be asked
    ''' (no open connection, a pending transaction) NgayThang keeps its value.
    ''' </summary>
    Public Shared Sub GetServeDate(ByRef NgayThang As Date, ByVal SQLOpen As SqlClient.SqlConnection)
        Try
            Dim myCommand As New SqlClient.SqlCommand("SELECT GETDATE()", SQLOpen)
            NgayThang = myCommand.ExecuteScalar()
        Catch ex As Exception
        End Try
    End Sub
End Class
