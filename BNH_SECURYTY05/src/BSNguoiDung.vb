Option Strict Off
Option Explicit On
''' <summary>
''' A user of the program (table BS_DMUC_NguoiDung). Callers set ID and DBWork (or ACCWork) and call
''' Load; CheckRight then answers from the rights granted to the user or to the user's group. The
''' user is shown in combo boxes by its UserName.
''' </summary>
Public Class BSNguoiDung
    Inherits BLData60.BNHBaseDataClass

    Private mvarID As Integer
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Private mvarUserName As String = ""
    Public Property UserName() As String
        Get
            UserName = mvarUserName
        End Get
        Set(ByVal Value As String)
            mvarUserName = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the first row: 0 ID, 1 UserName. With no row the fields keep their values.
    ''' </summary>
    Private Function GetObject(ByVal myReader As IDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarUserName = IIf(myReader.IsDBNull(1), "", myReader.GetValue(1))
            End If
            myReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Overrides Function Load() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        Try
            myCommand.CommandText = TableName & "_Load"
            myCommand.Connection = DBWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            Return GetObject(myCommand.ExecuteReader)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand
        Try
            myCommand.CommandText = TableName & "_Load"
            myCommand.Connection = ACCWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            Return GetObject(myCommand.ExecuteReader)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when the user holds the right (action) Quyen, by itself or through its group. When the
    ''' right is missing and ShowMessage is True, the user is told so.
    ''' </summary>
    Public Function CheckRight(ByRef Quyen As Integer, ByVal ShowMessage As Boolean) As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        Try
            myCommand.CommandText = TableName & "_CheckRight"
            myCommand.Connection = DBWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.Parameters.AddWithValue("@mvarQuyen", Quyen)
            CheckRight = CInt(myCommand.ExecuteScalar()) > 0
            If Not CheckRight AndAlso ShowMessage Then
                MessageBox.Show("Người dùng " & mvarUserName & " không có quyền thực hiện chức năng này (" & Quyen & ").", _
                                Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Overrides Function ToString() As String
        Return mvarUserName
    End Function

    Public Sub New()
        MyBase.New()
        TableName = "BS_DMUC_NguoiDung"
    End Sub
End Class
