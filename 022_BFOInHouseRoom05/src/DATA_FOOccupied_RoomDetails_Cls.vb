' Maps one row of a room-detail table onto an object and moves it to and from either a SQL Server
' connection (DBWork) or an OleDb connection (ACCWork), both taken from the base class. Load and
' Save call stored procedures whose names are TableName plus a suffix, and the two GetObject
' overloads copy columns by position into the private fields behind the public properties. The ID
' field drives the flow: zero means a record not yet stored, so Save inserts and reads back the
' new key, while a nonzero ID makes Save update and lets Load and Delete find the row. Shared
' helpers delete rows by TSRoomGuid, TSRoomID or parent ID on a connection the caller passes in.
' Errors are shown in a message box and reported as a False return.
Imports BLData60
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class DATA_FOOccupied_RoomDetails_Cls
    Inherits BNHBaseDataClass
    ''' <summary>
    ''' Shared across all instances and raised by one in each constructor, so it holds how many
    ''' objects of this class have been built in the process; nothing here lowers it.
    ''' </summary>
    Shared mvarCount As Integer
    ''' <summary>
    ''' The value of mvarCount when this instance was numbered; returned by Count.
    ''' </summary>
    Private mvarCountMe As Integer
    Private mvarIsSpyAction As Boolean = True
    Private mvarReportFileName As String

    ''' <summary>
    ''' Copies the first row of the reader into the fields by column ordinal 0 to 9, so the _Load
    ''' procedure must return its columns in exactly that order. A null column becomes 0,
    ''' Guid.Empty, BNH_MIN_DATE or an empty string. If no row comes back the fields keep their old
    ''' values and True is still returned; the IsAccess flag only selects this overload. An
    ''' exception returns False after the message.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            With Me
                If myReader.Read() Then
                    mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                    mvarGUID = IIf(myReader.IsDBNull(1), Guid.Empty, myReader.GetValue(1))
                    mvarHotelId = IIf(myReader.IsDBNull(2), Guid.Empty, myReader.GetValue(2))
                    mvarTSRoomID = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                    mvarTSRoomGuid = IIf(myReader.IsDBNull(4), Guid.Empty, myReader.GetValue(4))
                    mvarNgayThang = IIf(myReader.IsDBNull(5), BNH_MIN_DATE, myReader.GetValue(5))
                    mvarRoomID = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                    mvarRoomGUID = IIf(myReader.IsDBNull(7), Guid.Empty, myReader.GetValue(7))
                    mvarRoomNo = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                    mvarSoLuong = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                End If
                ' Closing here frees the connection for the next command; Load only drops its
                ' reference and relies on this close.
                myReader.Close()
                Return True

            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same column mapping as the OleDb overload, for a SqlDataReader; the two must be changed
    ''' together when columns change.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            With Me
                If myReader.Read() Then
                    mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                    mvarGUID = IIf(myReader.IsDBNull(1), Guid.Empty, myReader.GetValue(1))
                    mvarHotelId = IIf(myReader.IsDBNull(2), Guid.Empty, myReader.GetValue(2))
                    mvarTSRoomID = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                    mvarTSRoomGuid = IIf(myReader.IsDBNull(4), Guid.Empty, myReader.GetValue(4))
                    mvarNgayThang = IIf(myReader.IsDBNull(5), BNH_MIN_DATE, myReader.GetValue(5))
                    mvarRoomID = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                    mvarRoomGUID = IIf(myReader.IsDBNull(7), Guid.Empty, myReader.GetValue(7))
                    mvarRoomNo = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                    mvarSoLuong = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))

                End If
                myReader.Close()
                Return True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Fetches the row whose key equals the current ID, so ID must be set first. Runs
    ''' TableName_Load on DBWork, which must already be open, and hands the reader to GetObject.
    ''' Returns False when GetObject or the command fails.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim myCmd As New SqlCommand
        Dim sqlStr As String
        Dim myReader As SqlDataReader
        Try
            sqlStr = TableName & "_Load"
            myCmd.CommandText = sqlStr
            With Me
                myCmd.Connection = DBWork
                myCmd.Parameters.AddWithValue("@mvarID", mvarID)
                myCmd.CommandType = CommandType.StoredProcedure
                myReader = myCmd.ExecuteReader()
                If Not GetObject(myReader) Then Return False
                myReader = Nothing
                myCmd = Nothing
                Return True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb form of Load on ACCWork. OleDb binds parameters by position rather than by name, so
    ''' the ID value fills the procedure's first parameter.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim myCmd As New OleDbCommand
        Dim sqlStr As String
        Dim myReader As OleDbDataReader
        Try
            sqlStr = TableName & "_Load"
            myCmd.CommandText = sqlStr
            With Me
                myCmd.Connection = ACCWork
                myCmd.Parameters.AddWithValue("@mvarID", mvarID)
                myCmd.CommandType = CommandType.StoredProcedure
                myReader = myCmd.ExecuteReader()
                If Not GetObject(myReader, True) Then Return False
                myReader = Nothing
                myCmd = Nothing
                Return True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Save() As Boolean
        Dim myCmd As New SqlCommand

        If mvarID = 0 Then
            myCmd.CommandText = TableName & "_Insert"
            myCmd.Parameters.AddWithValue("@mvarID", mvarID)
            ' The zero is only a placeholder; as an output parameter it brings the key generated
            ' by the insert back into the command.
            myCmd.Parameters("@mvarID").Direction = ParameterDirection.Output

        Else
            myCmd.Parameters.AddWithValue("@mvarID", mvarID)
            myCmd.CommandText = TableName & "_Update"
        End If

        myCmd.Connection = DBWork
        myCmd.CommandType = CommandType.StoredProcedure
        With Me
            myCmd.Parameters.AddWithValue("@mvarGUID", .mvarGUID)
            myCmd.Parameters.AddWithValue("@mvarHotelId", .mvarHotelId)
            myCmd.Parameters.AddWithValue("@mvarTSRoomID", .mvarTSRoomID)
            myCmd.Parameters.AddWithValue("@mvarTSRoomGuid", .mvarTSRoomGuid)
            myCmd.Parameters.AddWithValue("@mvarNgayThang", .mvarNgayThang)
            myCmd.Parameters.AddWithValue("@mvarRoomID", .mvarRoomID)
            myCmd.Parameters.AddWithValue("@mvarRoomGUID", .mvarRoomGUID)
            myCmd.Parameters.AddWithValue("@mvarRoomNo", .mvarRoomNo)
            myCmd.Parameters.AddWithValue("@mvarSoLuong", .mvarSoLuong)

        End With

        Dim mytran As SqlTransaction = Nothing
        Try
            ' BeginTransaction needs DBWork to be open already; the insert or update and the
            ' reading of the new key both happen inside this transaction.
            mytran = DBWork.BeginTransaction
            myCmd.Transaction = mytran
            myCmd.ExecuteNonQuery()
            If mvarID = 0 Then mvarID = myCmd.Parameters("@mvarID").Value
            mytran.Commit()
            Save = True
        Catch ex As Exception
            ' SqlTransaction.Connection is Nothing once the transaction has completed or been
            ' ended by the server, and Rollback would throw then, so it is only attempted while
            ' the transaction is still live.
            If mytran IsNot Nothing AndAlso mytran.Connection IsNot Nothing Then mytran.Rollback()
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCmd = Nothing
    End Function

    ''' <summary>
    ''' OleDb form of Save on ACCWork, without a transaction. Because OleDb matches parameters by
    ''' position, the insert sends the nine field values in this order with no ID, and the update
    ''' puts ID first, so each procedure's parameter list must follow that layout.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim myCmd As New OleDbCommand
        If mvarID = 0 Then
            myCmd.CommandText = TableName & "_Insert"
        Else
            myCmd.Parameters.AddWithValue("@mvarID", mvarID)
            myCmd.CommandText = TableName & "_Update"
        End If
        myCmd.Connection = ACCWork
        myCmd.CommandType = CommandType.StoredProcedure
        With Me
            myCmd.Parameters.AddWithValue("@mvarGUID", .mvarGUID)
            myCmd.Parameters.AddWithValue("@mvarHotelId", .mvarHotelId)
            myCmd.Parameters.AddWithValue("@mvarTSRoomID", .mvarTSRoomID)
            myCmd.Parameters.AddWithValue("@mvarTSRoomGuid", .mvarTSRoomGuid)
            myCmd.Parameters.AddWithValue("@mvarNgayThang", .mvarNgayThang)
            myCmd.Parameters.AddWithValue("@mvarRoomID", .mvarRoomID)
            myCmd.Parameters.AddWithValue("@mvarRoomGUID", .mvarRoomGUID)
            myCmd.Parameters.AddWithValue("@mvarRoomNo", .mvarRoomNo)
            myCmd.Parameters.AddWithValue("@mvarSoLuong", .mvarSoLuong)
        End With
        Try
            myCmd.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim cnAC As New OleDbCommand
                cnAC.Connection = ACCWork
                ' @@IDENTITY returns the last identity value produced on this connection, so it
                ' must run on ACCWork right after the insert with no other insert in between.
                cnAC.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = cnAC.ExecuteScalar
                    cnAC = Nothing
                Catch ex As Exception
                    cnAC = Nothing
                    ' A failure here shows a message. Save returns False and mvarID stays zero.
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCmd = Nothing
    End Function

    ''' <summary>
    ''' Each new object gets the next instance number, a fresh GUID and the default table name, with
    ''' ID left at zero so its first Save inserts.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        mvarGUID = Guid.NewGuid
        TableName = "DATA_FOOccupied_RoomDetails"

    End Sub

    ''' <summary>
    ''' Same as the default constructor but replaces the table name, which changes every stored
    ''' procedure name that Load, Save and Delete build; the shared delete helpers keep their fixed
    ''' table name.
    ''' </summary>
    Public Sub New(Table As String)
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        mvarGUID = Guid.NewGuid
        TableName = "DATA_FOOccupied_RoomDetails"
        TableName = Table
    End Sub

    ''' <summary>
    ''' Gives this object's construction number, not a count of stored rows.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property
    Public Property IsSpyAction() As Boolean
        Get
            Return mvarIsSpyAction
        End Get
        Set(value As Boolean)
            mvarIsSpyAction = value
        End Set
    End Property
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(value As String)
            mvarReportFileName = value
        End Set
    End Property
    ''' <summary>
    ''' Makes a shallow clone with ID reset to zero, so saving it stores a new row instead of
    ''' overwriting this one; with IsSave True it saves at once through SQL Server or, when IsAccess
    ''' is True, through OleDb. The clone keeps the same GUID and field values. The object built by
    ''' New is replaced by the clone, but its constructor has already raised the shared counter, and
    ''' that raised value becomes the clone's number.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As DATA_FOOccupied_RoomDetails_Cls
        Try
            Copy = New DATA_FOOccupied_RoomDetails_Cls
            Copy = CType(Me.MemberwiseClone(), DATA_FOOccupied_RoomDetails_Cls)
            Copy.mvarCountMe = mvarCount

            Copy.ID = 0
            If IsSave Then
                If IsAccess = False Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

#Region "    PROPERTY"
    ''' <summary>
    ''' Primary key of the row; zero marks an object not yet saved and decides between insert and
    ''' update in Save.
    ''' </summary>
    Private mvarID As Integer

    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(value As Integer)
            mvarID = value
        End Set
    End Property


    Private mvarGUID As Guid
    Public Property GUID() As Guid
        Get
            GUID = mvarGUID
        End Get
        Set(value As Guid)
            mvarGUID = value
        End Set
    End Property


    Private mvarHotelId As Guid
    Public Property HotelId() As Guid
        Get
            HotelId = mvarHotelId
        End Get
        Set(value As Guid)
            mvarHotelId = value
        End Set
    End Property


    Private mvarTSRoomID As Integer
    Public Property TSRoomID() As Integer
        Get
            TSRoomID = mvarTSRoomID
        End Get
        Set(value As Integer)
            mvarTSRoomID = value
        End Set
    End Property


    Private mvarTSRoomGuid As Guid
    Public Property TSRoomGuid() As Guid
        Get
            TSRoomGuid = mvarTSRoomGuid
        End Get
        Set(value As Guid)
            mvarTSRoomGuid = value
        End Set
    End Property


    ''' <summary>
    ''' Starts at BNH_MIN_DATE, the same value GetObject stores for a null date, so an unloaded
    ''' object and a null column look alike.
    ''' </summary>
    Private mvarNgayThang As Date = BNH_MIN_DATE
    Public Property NgayThang() As Date
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(value As Date)
            mvarNgayThang = value
        End Set
    End Property


    Private mvarRoomID As Integer
    Public Property RoomID() As Integer
        Get
            RoomID = mvarRoomID
        End Get
        Set(value As Integer)
            mvarRoomID = value
        End Set
    End Property


    Private mvarRoomGUID As Guid
    Public Property RoomGUID() As Guid
        Get
            RoomGUID = mvarRoomGUID
        End Get
        Set(value As Guid)
            mvarRoomGUID = value
        End Set
    End Property


    ''' <summary>
    ''' Starts as an empty string, matching what GetObject stores for a null column.
    ''' </summary>
    Private mvarRoomNo As String = ""
    Public Property RoomNo() As String
        Get
            RoomNo = mvarRoomNo
        End Get
        Set(value As String)
            mvarRoomNo = value
        End Set
    End Property


    Private mvarSoLuong As Integer
    Public Property SoLuong() As Integer
        Get
            SoLuong = mvarSoLuong
        End Get
        Set(value As Integer)
            mvarSoLuong = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Runs TableName_Delete for the current ID on DBWork. An unsaved object (ID zero) returns True
    ''' without touching the database. ID is not cleared after the delete, and a failed command
    ''' shows a message and returns False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean

        Dim myCmd As New SqlCommand
        If mvarID = 0 Then
            Return True
        End If
        myCmd = New SqlCommand
        myCmd.CommandText = TableName & "_Delete"
        myCmd.Connection = DBWork
        myCmd.CommandType = CommandType.StoredProcedure
        myCmd.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCmd.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, MyBase.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCmd = Nothing
    End Function

    ''' <summary>
    ''' Deletes every row whose TSRoomGuid equals the given value, using plain SQL on a connection
    ''' the caller supplies and opens. Zero matching rows still counts as success; only an exception
    ''' returns False.
    ''' </summary>
    Public Shared Function DeleteByTSRoomGuid(ByRef DBW As SqlConnection, ByVal sTSRoomGuid As Guid) As Boolean
        Dim sqlCmd As New SqlCommand
        sqlCmd.CommandText = "DELETE FROM DATA_FOOccupied_RoomDetails WHERE [TSRoomGuid]=@TSRoomGuid"
        sqlCmd.Parameters.AddWithValue("@TSRoomGuid", sTSRoomGuid)
        sqlCmd.Connection = DBW
        sqlCmd.CommandType = CommandType.Text
        Try
            sqlCmd.ExecuteNonQuery()
            sqlCmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DATA_FOOccupied_Rooms_Detail", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        sqlCmd = Nothing
    End Function
    ''' <summary>
    ''' Same as DeleteByTSRoomGuid but matches the integer TSRoomID column.
    ''' </summary>
    Public Shared Function DeleteByTSRoomId(ByRef DBW As SqlConnection, ByVal TSRoomId As Integer) As Boolean
        Dim sqlCmd As New SqlCommand
        sqlCmd.CommandText = "DELETE FROM DATA_FOOccupied_RoomDetails WHERE [TSRoomID]=@TSRoomID"
        sqlCmd.Parameters.AddWithValue("@TSRoomID", TSRoomId)
        sqlCmd.Connection = DBW
        sqlCmd.CommandType = CommandType.Text
        Try
            sqlCmd.ExecuteNonQuery()
            sqlCmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DATA_FOOccupied_Rooms_Detail", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        sqlCmd = Nothing
    End Function

    ''' <summary>
    ''' Deletes detail rows through a join: a row goes when its TSRoomID equals the ID of a
    ''' DATA_FOTransactRooms row whose Parent is tsParentID. Example: if rooms 10 and 11 have Parent
    ''' 7 and room 12 has Parent 8, passing 7 removes details with TSRoomID 10 or 11 and keeps those
    ''' of room 12. The DELETE ... FROM ... JOIN form is SQL Server syntax.
    ''' </summary>
    Public Shared Function DeleteByTSParentId(ByRef DBW As SqlConnection, ByVal tsParentID As Integer) As Boolean
        Dim sqlCmd As New SqlCommand
        sqlCmd.CommandText = "delete from       dbo.DATA_FOOccupied_RoomDetails
FROM            dbo.DATA_FOOccupied_RoomDetails INNER JOIN
                         dbo.DATA_FOTransactRooms ON dbo.DATA_FOOccupied_RoomDetails.TSRoomID = dbo.DATA_FOTransactRooms.ID
WHERE        dbo.DATA_FOTransactRooms.Parent = @tsParentID"
        sqlCmd.Parameters.AddWithValue("@tsParentID", tsParentID)
        sqlCmd.Connection = DBW
        sqlCmd.CommandType = CommandType.Text
        Try
            sqlCmd.ExecuteNonQuery()
            sqlCmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DATA_FOOccupied_RoomDetails", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        sqlCmd = Nothing
    End Function

End Class
