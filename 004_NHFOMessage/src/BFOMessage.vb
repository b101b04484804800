Imports System.Data.SqlClient
Imports BLData60
''' <summary>
''' A message left for the guest of a stay (DATA_FOMessage). The stay sets InHouse to its own ID
''' and saves its messages after itself: TableName &amp; "_Insert" (the new ID comes back) or
''' "_Update".
''' </summary>
Public Class BFOMessage
    Inherits BNHBaseDataClass
    ''' <summary>State of a message or trace: new, received by the person it is for, dealt with.</summary>
    Public Enum TypeStatusMessage
        Moi = 0
        DaNhan = 1
        DaXuLy = 2
    End Enum
    Private mvarID As Integer
    Private mvarInHouse As Integer

    Public Sub New()
        MyBase.New()
        TableName = "DATA_FOMessage"
    End Sub
    Public Property InHouse() As Integer
        Get
            InHouse = mvarInHouse
        End Get
        Set(ByVal Value As Integer)
            mvarInHouse = Value
        End Set
    End Property
    Public Overrides Function Save() As Boolean
        Try
            Dim cmd As New SqlCommand(TableName & IIf(mvarID = 0, "_Insert", "_Update"), DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarID", mvarID).Direction = IIf(mvarID = 0, ParameterDirection.Output, ParameterDirection.Input)
            cmd.Parameters.AddWithValue("@mvarInHouse", mvarInHouse)
            cmd.ExecuteNonQuery()
            mvarID = CInt(cmd.Parameters("@mvarID").Value)
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
