' Maps one row of the DATA_FOOccupied table (or of the table named in the constructor) onto
' in-memory fields and moves it to and from the database. Each database action comes in a pair:
' the parameterless overload uses SqlClient on the base class connection DBWork, and the overload
' taking IsAccess uses OleDb on ACCWork. Load and Save find the row by ID through stored
' procedures named after TableName, and GetObject copies the result columns into the fields by
' position. Shared Delete helpers remove rows by room GUID, room ID or transaction parent on a
' connection the caller passes in. Most failures are shown in a message box and reported as False
' or Nothing rather than thrown.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports BLData60
Imports BSHotelSercurity
''' <summary>
''' TableName, DBWork, ACCWork and Title come from BNHBaseDataClass; every command here is built
''' from them, so the base connections must be open before Load, Save or Delete runs.
''' </summary>
Public Class DATA_FOOccupied_Cls
    Inherits BNHBaseDataClass
    ''' <summary>
    ''' Shared by all instances and raised by one in each constructor; each instance copies the new
    ''' value into mvarCountMe, so Count gives creation order (the third object built reports 3).
    ''' </summary>
    Private Shared mvarCount As Int32
    ''' <summary>
    ''' Stored as the integers 0 and 1 in column 12; GetObject turns a null status into 0, which is
    ''' Active.
    ''' </summary>
    Public Enum TypeStatus
        Active = 0
        Deactive = 1
    End Enum
    'local variable(s) to hold property value(s)
    Private mvarCountMe As Int32
    Public ReadOnly Property Count() As Int32
        Get
            Count = mvarCountMe
        End Get
    End Property

    Private mvarIsSpyAction As Boolean = True
    Public Property IsSpyAction() As Boolean
        Get
            IsSpyAction = mvarIsSpyAction
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSpyAction = Value
        End Set
    End Property


    'local variable(s) to hold property value(s)
    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property


    'local variable(s) to hold property value(s)
    Private mvarID As Int32
    Public Property ID() As Int32
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Int32)
            mvarID = Value
        End Set
    End Property

    'local variable(s) to hold property value(s)
    Private mvarGUID As Guid = Guid.NewGuid()
    ''' <summary>
    ''' Each new instance starts with a fresh Guid until Load or Copy replaces it; Save sends it on
    ''' both insert and update.
    ''' </summary>
    Public Property GUID() As Guid
        Get
            GUID = mvarGUID
        End Get
        Set(ByVal Value As Guid)
            mvarGUID = Value
        End Set
    End Property
    'local variable(s) to hold property value(s)
    Private mvarHotelId As Guid
    Public Property HotelId() As Guid
        Get
            HotelId = mvarHotelId
        End Get
        Set(ByVal Value As Guid)
            mvarHotelId = Value
        End Set
    End Property
    'local variable(s) to hold property value(s)
    Private mvarTSRoomID As Int32
    Public Property TSRoomID() As Int32
        Get
            TSRoomID = mvarTSRoomID
        End Get
        Set(ByVal Value As Int32)
            mvarTSRoomID = Value
        End Set
    End Property
    'local variable(s) to hold property value(s)
    Private mvarTSRoomGuid As Guid
    Public Property TSRoomGuid() As Guid
        Get
            TSRoomGuid = mvarTSRoomGuid
        End Get
        Set(ByVal Value As Guid)
            mvarTSRoomGuid = Value
        End Set
    End Property
    'local variable(s) to hold property value(s)
    Private mvarNgayThang As Date = BNH_MIN_DATE
    ''' <summary>
    ''' The default is BNH_MIN_DATE, the same value GetObject writes for a null column, so an unset
    ''' date and a null date read the same.
    ''' </summary>
    Public Property NgayThang() As Date
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property
    'local variable(s) to hold property value(s)
    Private mvarRoomTypeID As Int32
    Public Property RoomTypeID() As Int32
        Get
            RoomTypeID = mvarRoomTypeID
        End Get
        Set(ByVal Value As Int32)
            mvarRoomTypeID = Value
        End Set
    End Property
    'local variable(s) to hold property value(s)
    Private mvarRoomTypeCode As String = ""
    Public Property RoomTypeCode() As String
        Get
            RoomTypeCode = mvarRoomTypeCode
        End Get
        Set(ByVal Value As String)
            mvarRoomTypeCode = Value
        End Set
    End Property
    'local variable(s) to hold property value(s)
    Private mvarRoomTypeName As String = ""
    Public Property RoomTypeName() As String
        Get
            RoomTypeName = mvarRoomTypeName
        End Get
        Set(ByVal Value As String)
            mvarRoomTypeName = Value
        End Set
    End Property
    'local variable(s) to hold property value(s)
    Private mvarSoLuong As Int32
    Public Property SoLuong() As Int32
        Get
            SoLuong = mvarSoLuong
        End Get
        Set(ByVal Value As Int32)
            mvarSoLuong = Value
        End Set
    End Property

    'local variable(s) to hold property value(s)
    Private mvarRoomRate As Double
    Public Property RoomRate() As Double
        Get
            RoomRate = mvarRoomRate
        End Get
        Set(ByVal Value As Double)
            mvarRoomRate = Value
        End Set
    End Property

    'local variable(s) to hold property value(s)
    Private mvarTGTN As Date = BNH_MIN_DATE
    ''' <summary>
    ''' Only the OleDb Save sends this value; the SqlClient Save adds no TGTN parameter, though both
    ''' GetObject overloads read it from column 11.
    ''' </summary>
    Public Property TGTN() As Date
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property
    'local variable(s) to hold property value(s)
    Private mvarStatus As TypeStatus
    Public Property Status() As TypeStatus
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As TypeStatus)
            mvarStatus = Value
        End Set
    End Property


    'local variable(s) to hold property value(s)
    Private mvarFlagType As Int32
    Public Property FlagType() As Int32
        Get
            FlagType = mvarFlagType
        End Get
        Set(ByVal Value As Int32)
            mvarFlagType = Value
        End Set
    End Property

    'local variable(s) to hold property value(s)
    Private mvarParentMe As Int32
    Public Property ParentMe() As Int32
        Get
            ParentMe = mvarParentMe
        End Get
        Set(ByVal Value As Int32)
            mvarParentMe = Value
        End Set
    End Property
    'local variable(s) to hold property value(s)
    Private mvarParentMeGuid As Guid
    Public Property ParentMeGuid() As Guid
        Get
            ParentMeGuid = mvarParentMeGuid
        End Get
        Set(ByVal Value As Guid)
            mvarParentMeGuid = Value
        End Set
    End Property
    '**********************************************
    'purpose:   get 1 object from database and fill to object's properties,
    '           using datareader parameter and base class ConnectionString
    'created:   7/16/01
    'modified:  7/16/01
    '----------------------------------------------
    Private Function GetObject(ByRef myReader As OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        ' Columns are read by ordinal 0 to 15, so the _Load procedure must return them in exactly
        ' this order: ID, GUID, HotelId, TSRoomID, TSRoomGuid, NgayThang, RoomTypeID, code, name,
        ' SoLuong, RoomRate, TGTN, Status, FlagType, ParentMe, ParentMeGuid.
        Try
            ' When no row comes back, every field keeps its previous value and the method still
            ' returns True. On an exception the reader is closed, the message is shown,
            ' and the default False is returned.
            If myReader.Read Then
                ' IIf evaluates both arms, so GetValue runs even for a null column; it returns
                ' DBNull.Value there, which IIf then discards in favour of the default. The Object
                ' result is converted to the field type by late binding.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarGUID = IIf(myReader.IsDBNull(1), System.Guid.Empty, myReader.GetValue(1))
                mvarHotelId = IIf(myReader.IsDBNull(2), System.Guid.Empty, myReader.GetValue(2))
                mvarTSRoomID = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarTSRoomGuid = IIf(myReader.IsDBNull(4), System.Guid.Empty, myReader.GetValue(4))
                mvarNgayThang = IIf(myReader.IsDBNull(5), BNH_MIN_DATE, myReader.GetValue(5))
                mvarRoomTypeID = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarRoomTypeCode = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarRoomTypeName = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                mvarSoLuong = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarRoomRate = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarTGTN = IIf(myReader.IsDBNull(11), BNH_MIN_DATE, myReader.GetValue(11))
                ' An integer from the column is converted to TypeStatus; a value other than 0 or 1
                ' is kept as an unnamed enum value.
                mvarStatus = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarFlagType = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
                mvarParentMe = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarParentMeGuid = IIf(myReader.IsDBNull(15), System.Guid.Empty, myReader.GetValue(15))
            End If
            ' Closing the reader here frees the connection for the next command, and Load depends
            ' on this because it never closes the reader itself.
            myReader.Close()
            Return True
        Catch ex As Exception
            myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '**********************************************
    'purpose:   get 1 object from database and fill to object's properties,
    '           using datareader parameter and base class ConnectionString
    'created:    4/7/2009
    'modified:   4/7/2009
    '----------------------------------------------
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            ' Same column mapping as the OleDb overload, so a change to the procedure's column
            ' order must be made in both.
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarGUID = IIf(myReader.IsDBNull(1), System.Guid.Empty, myReader.GetValue(1))
                mvarHotelId = IIf(myReader.IsDBNull(2), System.Guid.Empty, myReader.GetValue(2))
                mvarTSRoomID = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarTSRoomGuid = IIf(myReader.IsDBNull(4), System.Guid.Empty, myReader.GetValue(4))
                mvarNgayThang = IIf(myReader.IsDBNull(5), BNH_MIN_DATE, myReader.GetValue(5))
                mvarRoomTypeID = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarRoomTypeCode = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarRoomTypeName = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                mvarSoLuong = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarRoomRate = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarTGTN = IIf(myReader.IsDBNull(11), BNH_MIN_DATE, myReader.GetValue(11))
                mvarStatus = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarFlagType = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
                mvarParentMe = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarParentMeGuid = IIf(myReader.IsDBNull(15), System.Guid.Empty, myReader.GetValue(15))
            End If
            myReader.Close()
            Return True
        Catch ex As Exception
            myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '**********************************************
    'purpose:   get 1 object from database and fill to object's properties,
    '           using base class Connection
    'created:   7/16/01
    'modified:  7/16/01
    '----------------------------------------------
    Public Overrides Function Load() As Boolean
        Try
            Dim myCommand As New SqlCommand
            ' With the default constructor this calls DATA_FOOccupied_Load; the name changes with
            ' TableName.
            myCommand.CommandText = TableName & "_Load"
            myCommand.Connection = DBWork
            ' The caller must set ID before calling Load, since only mvarID selects the row.
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader
            myReader = myCommand.ExecuteReader
            ' Load returns True when no row matched mvarID, and False when GetObject fails. An
            ' exception returns the default False.
            If Not GetObject(myReader) Then Return False
            ' The reader is already closed by GetObject; these lines only drop the references.
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '**********************************************
    'purpose:   get 1 object from database and fill to object's properties,
    '           using base class Connection
    'created:   7/16/01
    'modified:  7/16/01
    '----------------------------------------------
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim myCommand As New OleDbCommand
            myCommand.CommandText = TableName & "_Load"
            myCommand.Connection = ACCWork
            ' OleDb binds stored procedure parameters by position, so the single ID parameter must
            ' be the procedure's first.
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As OleDbDataReader
            myReader = myCommand.ExecuteReader
            If Not GetObject(myReader, True) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    '**********************************************
    'purpose:   save to database
    '----------------------------------------------
    Public Overrides Function Save() As Boolean
        'if ID = 0 then add new
        'else: update
        Dim aCommand As New SqlCommand
        ' An ID of 0 marks an object never saved: for example a new object goes to _Insert, while
        ' an object loaded with ID 12 goes to _Update with @mvarID = 12.
        If mvarID = 0 Then
            aCommand.CommandText = TableName & "_Insert"
            aCommand.Parameters.AddWithValue("@mvarID", mvarID)
            ' As an output parameter, @mvarID carries the identity the insert procedure assigns
            ' back to this object.
            aCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            aCommand.Parameters.AddWithValue("@mvarID", mvarID)
            aCommand.CommandText = TableName & "_Update"
        End If
        aCommand.Connection = DBWork
        aCommand.CommandType = CommandType.StoredProcedure
        ' These parameters go to both _Insert and _Update, so both procedures must accept the same
        ' set.
        aCommand.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        aCommand.Parameters.AddWithValue("@mvarHotelId", mvarHotelId)
        aCommand.Parameters.AddWithValue("@mvarTSRoomID", mvarTSRoomID)
        aCommand.Parameters.AddWithValue("@mvarTSRoomGuid", mvarTSRoomGuid)
        aCommand.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        aCommand.Parameters.AddWithValue("@mvarRoomTypeID", mvarRoomTypeID)
        aCommand.Parameters.AddWithValue("@mvarRoomTypeCode", mvarRoomTypeCode)
        aCommand.Parameters.AddWithValue("@mvarRoomTypeName", mvarRoomTypeName)
        aCommand.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
        aCommand.Parameters.AddWithValue("@mvarRoomRate", mvarRoomRate)
        aCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        aCommand.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        aCommand.Parameters.AddWithValue("@mvarParentMe", mvarParentMe)
        aCommand.Parameters.AddWithValue("@mvarParentMeGuid", mvarParentMeGuid)
        Dim aTrans As SqlTransaction
        Try
            ' The command runs inside its own transaction, and the new ID is read before Commit,
            ' so the object only takes an ID that belongs to an insert that ran.
            aTrans = DBWork.BeginTransaction()
            aCommand.Transaction = aTrans
            aCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                ' Example: a new object has ID 0; if the procedure sets @mvarID to 57, mvarID
                ' becomes 57 and the next Save goes to _Update.
                mvarID = aCommand.Parameters("@mvarID").Value
            End If
            aTrans.Commit()
            Return True
        Catch ex As Exception
            ' aTrans is Nothing when BeginTransaction itself failed, and a finished transaction's
            ' Connection is Nothing, so Rollback is only tried on a transaction still open.
            If aTrans IsNot Nothing AndAlso aTrans.Connection IsNot Nothing Then aTrans.Rollback()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        aCommand = Nothing
    End Function
    '**********************************************
    'purpose:   save to database
    '----------------------------------------------
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        'if ID = 0 then add new
        'else: update
        Dim aCommand As New OleDbCommand
        ' No @mvarID parameter is added on insert, so because OleDb binds by position the first
        ' parameter of _Insert is @mvarGUID, while on update @mvarID comes first.
        If mvarID = 0 Then
            aCommand.CommandText = TableName & "_Insert"
        Else
            aCommand.Parameters.AddWithValue("@mvarID", mvarID)
            aCommand.CommandText = TableName & "_Update"
        End If
        aCommand.Connection = ACCWork
        aCommand.CommandType = CommandType.StoredProcedure
        aCommand.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        aCommand.Parameters.AddWithValue("@mvarHotelId", mvarHotelId)
        aCommand.Parameters.AddWithValue("@mvarTSRoomID", mvarTSRoomID)
        aCommand.Parameters.AddWithValue("@mvarTSRoomGuid", mvarTSRoomGuid)
        aCommand.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        aCommand.Parameters.AddWithValue("@mvarRoomTypeID", mvarRoomTypeID)
        aCommand.Parameters.AddWithValue("@mvarRoomTypeCode", mvarRoomTypeCode)
        aCommand.Parameters.AddWithValue("@mvarRoomTypeName", mvarRoomTypeName)
        aCommand.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
        aCommand.Parameters.AddWithValue("@mvarRoomRate", mvarRoomRate)
        BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
        aCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        aCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        aCommand.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        aCommand.Parameters.AddWithValue("@mvarParentMe", mvarParentMe)
        aCommand.Parameters.AddWithValue("@mvarParentMeGuid", mvarParentMeGuid)
        Try
            aCommand.ExecuteNonQuery()
            ' Only an insert needs the follow-up query; an update keeps the ID it already has.
            If mvarID = 0 Then
                Dim myCommand As New OleDbCommand
                myCommand.Connection = ACCWork
                ' @@IDENTITY belongs to the connection, so this must run on the same ACCWork
                ' connection right after the insert, before any other insert on it. If it fails,
                ' the row stays inserted, ID stays 0 and the method returns False.
                myCommand.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = CInt(myCommand.ExecuteScalar())
                    myCommand = Nothing
                Catch ex As Exception
                    myCommand = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        aCommand = Nothing
    End Function
    ''' <summary>
    ''' Each construction raises the shared counter, so any construction, including the throwaway
    ''' instance inside Copy, changes the Count that later objects report.
    ''' </summary>
    Public Sub New()
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        Me.TableName = "DATA_FOOccupied"
    End Sub
    Public Sub New(ByVal Table As String)
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        Me.TableName = "DATA_FOOccupied"
        ' TableName is first set to the default and then replaced, so every stored procedure name
        ' and Delete call uses the passed table.
        Me.TableName = Table
    End Sub
    ''' <summary>
    ''' Returns a copy with ID 0 and a new GUID, so a later Save inserts a new row instead of
    ''' updating the source row. Returns Nothing if an exception occurs.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As DATA_FOOccupied_Cls
        Try
            Dim obj As New DATA_FOOccupied_Cls
            ' MemberwiseClone copies every field, including the ParentMe and TSRoom links; all
            ' fields are value types or strings, so changing the copy does not change the source.
            ' The instance made on the line above is replaced, but its constructor has already
            ' raised mvarCount.
            obj = CType(Me.MemberwiseClone(), DATA_FOOccupied_Cls)
            ' The clone would otherwise share the source's Count; giving it the current shared
            ' counter matches the value the discarded instance got.
            obj.mvarCountMe = mvarCount
            obj.ID = 0
            obj.GUID = Guid.NewGuid()
            ' The result of Save is not checked: if saving fails, the copy is still returned, with
            ' ID 0 after a failed SqlClient save.
            If IsSave Then
                If IsAccess = False Then
                    obj.Save()
                Else
                    obj.Save(True)
                End If
            End If
            Return obj
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '**********************************************
    'purpose:   delete from database
    '----------------------------------------------
    Public Overrides Function Delete() As Boolean
        Dim aCommand As New SqlCommand
        ' An object with ID 0 has no row, so there is nothing to delete and the call reports
        ' success without touching the database.
        If mvarID = 0 Then
            Return True
        End If
        aCommand = New SqlCommand
        aCommand.CommandText = TableName & "_Delete"
        aCommand.Connection = DBWork
        aCommand.CommandType = CommandType.StoredProcedure
        aCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            aCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Exit Try leaves the error path without a Return, so the function ends with the
            ' default False.
            Exit Try
        End Try
        aCommand = Nothing
    End Function
    ''' <summary>
    ''' Works on the connection the caller passes, not the base class DBWork, and always uses the
    ''' fixed DATA_FOOccupied table rather than TableName. Every row whose TSRoomGuid matches is
    ''' removed, and True is returned even when none matched.
    ''' </summary>
    Public Shared Function DeleteByTSRoomGuid(ByRef DBW As SqlConnection, ByVal sTSRoomGuid As Guid) As Boolean
        Dim aCommand As New SqlCommand
        aCommand.CommandText = "DELETE FROM " & "DATA_FOOccupied" & " WHERE [TSRoomGuid]=@TSRoomGuid"
        aCommand.Parameters.AddWithValue("@TSRoomGuid", sTSRoomGuid)
        aCommand.Connection = DBW
        aCommand.CommandType = CommandType.Text
        Try
            aCommand.ExecuteNonQuery()
            aCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DATA_FOOccupied", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Try
        End Try
        aCommand = Nothing
    End Function
    ''' <summary>
    ''' Removes every occupied row linked to any DATA_FOTransactRooms row whose Parent equals
    ''' tsParentID; on failure the message is shown and False is returned.
    ''' </summary>
    Public Shared Function DeleteByTSParentId(ByRef DBW As SqlConnection, ByVal tsParentID As Integer) As Boolean
        Dim aCommand As New SqlCommand
        ' This uses the SQL Server DELETE ... FROM ... JOIN form: the first table names the rows
        ' to remove, and the join only selects them through TSRoomID = DATA_FOTransactRooms.ID.
        aCommand.CommandText = "delete from       dbo.DATA_FOOccupied" & vbCrLf & "FROM            dbo.DATA_FOOccupied INNER JOIN" & vbCrLf &
                         "                         dbo.DATA_FOTransactRooms ON dbo.DATA_FOOccupied.TSRoomID = dbo.DATA_FOTransactRooms.ID" & vbCrLf &
"WHERE        dbo.DATA_FOTransactRooms.Parent = @Parent"
        aCommand.Parameters.AddWithValue("@Parent", tsParentID)
        aCommand.Connection = DBW
        aCommand.CommandType = CommandType.Text
        Try
            aCommand.ExecuteNonQuery()
            aCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DATA_FOOccupied", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Try
        End Try
        aCommand = Nothing
    End Function
    ''' <summary>
    ''' Removes every row for one room ID on the caller's connection; zero matching rows still
    ''' returns True.
    ''' </summary>
    Public Shared Function DeleteByTSRoomId(ByRef DBW As SqlConnection, ByVal tsRoomID As Int32) As Boolean
        Dim aCommand As New SqlCommand
        aCommand.CommandText = "DELETE FROM " & "DATA_FOOccupied" & " WHERE [TSRoomID]=@TSRoomID"
        aCommand.Parameters.AddWithValue("@TSRoomID", tsRoomID)
        aCommand.Connection = DBW
        aCommand.CommandType = CommandType.Text
        Try
            aCommand.ExecuteNonQuery()
            aCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DATA_FOOccupied", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Try
        End Try
        aCommand = Nothing
    End Function
    '**********************************************
    'purpose:   delete from database
    '----------------------------------------------
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim aCommand As New OleDbCommand
        If mvarID = 0 Then
            Return True
        End If
        aCommand = New OleDbCommand
        ' Sends only the ID, so the _Delete procedure must take the ID as its first parameter
        ' under OleDb positional binding.
        aCommand.CommandText = TableName & "_Delete"
        aCommand.Connection = ACCWork
        aCommand.CommandType = CommandType.StoredProcedure
        aCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            aCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Unlike the SqlClient Delete, this overload returns False explicitly after showing
            ' the error.
            Return False
        End Try
        aCommand = Nothing
    End Function
    'Purpose Delete by Room's Parent  17/6/2006

    Public Function DeleteByParent() As Boolean
        Dim aCommand As New SqlCommand
        ' The check uses ID, but the procedure receives the GUID; an object whose ID is still 0
        ' returns True without running _Delete_ByParent even when its GUID has been set.
        If mvarID = 0 Then
            Return True
        End If
        aCommand = New SqlCommand
        aCommand.CommandText = TableName & "_Delete_ByParent"
        aCommand.Connection = DBWork
        aCommand.CommandType = CommandType.StoredProcedure
        aCommand.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        Try
            aCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Try
        End Try
        aCommand = Nothing
    End Function
    ''' <summary>
    ''' OleDb twin of DeleteByParent on ACCWork, with the same ID check and GUID parameter; failures
    ''' return False explicitly.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim aCommand As New OleDbCommand
        If mvarID = 0 Then
            Return True
        End If
        aCommand = New OleDbCommand
        aCommand.CommandText = TableName & "_Delete_ByParent"
        aCommand.Connection = ACCWork
        aCommand.CommandType = CommandType.StoredProcedure
        aCommand.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        Try
            aCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        aCommand = Nothing
    End Function
End Class
