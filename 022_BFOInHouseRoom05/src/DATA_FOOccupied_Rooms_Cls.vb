' Maps one row of the DATA_FOOccupied_Rooms table to an object and moves it to and from either a
' SQL Server connection (DBWork) or an OLE DB connection (ACCWork) from the base class. Each
' instance operation builds a stored procedure name from TableName plus a suffix such as _Load,
' _Insert, _Update or _Delete, so TableName must be set before any of them run; the constructors
' set it. ID drives the flow: Load reads the row for the current ID, Save inserts when ID is 0 and
' writes the new key back into ID, and the Delete methods do nothing while ID is 0. Shared delete
' helpers run plain SQL on a connection the caller passes in. Errors are shown in a message box
' instead of being thrown.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports BLData60

''' <summary>
''' Relies on the base class for TableName, Title, DBWork and ACCWork. The SQL overloads take no
''' argument, and the OLE DB overloads take an IsAccess flag whose value they never read; it only
''' selects the overload.
''' </summary>
Public Class DATA_FOOccupied_Rooms_Cls
    Inherits BNHBaseDataClass

#Region "BEGIN PROPERTIES"
    Public Property IsSpyAction As Boolean = True
    Public Property ReportFileName As String
    ''' <summary>
    ''' Shared across all instances and incremented by each constructor, so it counts the objects
    ''' created in the process, including the one Copy builds.
    ''' </summary>
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' Serial number taken from the shared counter at construction. For example, the third object
    ''' built gets 3, and Count returns that number rather than the total.
    ''' </summary>
    Private mvarCountMe As Integer
    Public ReadOnly Property Count As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property

    Private mvarID As Integer
    'local copy
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property
    ''' <summary>
    ''' A fresh GUID is generated for every new instance. GetObject replaces it with the stored
    ''' value, or with Guid.Empty when the column is null.
    ''' </summary>
    Private mvarGUID As System.Guid = System.Guid.NewGuid
    'local copy
    Public Property GUID() As System.Guid
        Get
            GUID = mvarGUID
        End Get
        Set(ByVal value As System.Guid)
            mvarGUID = value
        End Set
    End Property
    Private mvarHotelId As System.Guid
    'local copy
    Public Property HotelId() As System.Guid
        Get
            HotelId = mvarHotelId
        End Get
        Set(ByVal value As System.Guid)
            mvarHotelId = value
        End Set
    End Property
    Private mvarTSRoomID As Integer
    'local copy
    Public Property TSRoomID() As Integer
        Get
            TSRoomID = mvarTSRoomID
        End Get
        Set(ByVal value As Integer)
            mvarTSRoomID = value
        End Set
    End Property
    Private mvarTSRoomGuid As System.Guid
    'local copy
    Public Property TSRoomGuid() As System.Guid
        Get
            TSRoomGuid = mvarTSRoomGuid
        End Get
        Set(ByVal value As System.Guid)
            mvarTSRoomGuid = value
        End Set
    End Property
    ''' <summary>
    ''' BNH_MIN_DATE serves as the default and as the value used when the date column is null on
    ''' load.
    ''' </summary>
    Private mvarNgayThang As Date = BNH_MIN_DATE
    'local copy
    Public Property NgayThang() As Date
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal value As Date)
            mvarNgayThang = value
        End Set
    End Property
    Private mvarArrivals As Integer
    'local copy
    Public Property Arrivals() As Integer
        Get
            Arrivals = mvarArrivals
        End Get
        Set(ByVal value As Integer)
            mvarArrivals = value
        End Set
    End Property
    Private mvarDepartures As Integer
    'local copy
    Public Property Departures() As Integer
        Get
            Departures = mvarDepartures
        End Get
        Set(ByVal value As Integer)
            mvarDepartures = value
        End Set
    End Property
    Private mvarDefinites As Integer
    'local copy
    Public Property Definites() As Integer
        Get
            Definites = mvarDefinites
        End Get
        Set(ByVal value As Integer)
            mvarDefinites = value
        End Set
    End Property
    Private mvarTentatives As Integer
    'local copy
    Public Property Tentatives() As Integer
        Get
            Tentatives = mvarTentatives
        End Get
        Set(ByVal value As Integer)
            mvarTentatives = value
        End Set
    End Property
    Private mvarParentMe As Integer
    'local copy
    Public Property ParentMe() As Integer
        Get
            ParentMe = mvarParentMe
        End Get
        Set(ByVal value As Integer)
            mvarParentMe = value
        End Set
    End Property
    Private mvarParentMeGuid As System.Guid
    'local copy
    Public Property ParentMeGuid() As System.Guid
        Get
            ParentMeGuid = mvarParentMeGuid
        End Get
        Set(ByVal value As Guid)
            mvarParentMeGuid = value
        End Set
    End Property
#End Region

#Region "Load Data"

    ''' <summary>
    ''' Copies the first row of the reader into the fields by column position 0 to 11, so the stored
    ''' procedure's select list must keep this order. A null column becomes 0, Guid.Empty or
    ''' BNH_MIN_DATE. When no row comes back, the fields keep their previous values and the method
    ''' still returns True. The reader is closed here, so callers must not read it again. On an
    ''' exception the message is shown and the function returns its default False.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read = True Then
                ' With Option Strict Off, IIf returns Object and this assignment converts it
                ' late-bound. A column value that cannot convert to the field's type raises an
                ' exception, which the Catch below handles.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarGUID = IIf(myReader.IsDBNull(1), Guid.Empty, myReader.GetValue(1))
                mvarHotelId = IIf(myReader.IsDBNull(2), Guid.Empty, myReader.GetValue(2))
                mvarTSRoomID = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarTSRoomGuid = IIf(myReader.IsDBNull(4), Guid.Empty, myReader.GetValue(4))
                mvarNgayThang = IIf(myReader.IsDBNull(5), BNH_MIN_DATE, myReader.GetValue(5))
                mvarArrivals = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarDepartures = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarDefinites = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarTentatives = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarParentMe = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarParentMeGuid = IIf(myReader.IsDBNull(11), Guid.Empty, myReader.GetValue(11))
            End If
            myReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same column mapping and null handling as the OLE DB overload, applied to a SqlDataReader.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            If myReader.Read = True Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarGUID = IIf(myReader.IsDBNull(1), Guid.Empty, myReader.GetValue(1))
                mvarHotelId = IIf(myReader.IsDBNull(2), Guid.Empty, myReader.GetValue(2))
                mvarTSRoomID = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarTSRoomGuid = IIf(myReader.IsDBNull(4), Guid.Empty, myReader.GetValue(4))
                mvarNgayThang = IIf(myReader.IsDBNull(5), BNH_MIN_DATE, myReader.GetValue(5))
                mvarArrivals = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarDepartures = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarDefinites = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarTentatives = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarParentMe = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarParentMeGuid = IIf(myReader.IsDBNull(11), Guid.Empty, myReader.GetValue(11))
            End If
            myReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Reads the row whose key equals the current ID through &lt;TableName&gt;_Load, so ID must be
    ''' set first. A missing row still yields True with the fields unchanged. Any error shows a
    ''' message and returns the default False.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim sSQL As String

        Try
            sSQL = TableName & "_Load"
            cmd.CommandText = sSQL
            cmd.Connection = Me.DBWork

            ' Only the key is sent; the procedure has to find the row from it.
            cmd.Parameters.AddWithValue("@mvarID", mvarID)

            cmd.CommandType = CommandType.StoredProcedure

            ' The reader from ExecuteReader goes straight to GetObject, which reads it and closes
            ' it.
            If Not GetObject(cmd.ExecuteReader) Then Return False

            cmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OLE DB counterpart of Load. It runs on ACCWork and has the same column order and no-row
    ''' behaviour.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDb.OleDbCommand
        Dim sSQL As String

        Try
            sSQL = TableName & "_Load"
            cmd.CommandText = sSQL
            cmd.Connection = ACCWork

            cmd.Parameters.AddWithValue("@mvarID", mvarID)

            cmd.CommandType = CommandType.StoredProcedure

            If Not GetObject(cmd.ExecuteReader, True) Then Return False

            cmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

#Region "Save Data"

    Public Overrides Function Save() As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim sSQL As String

        If mvarID = 0 Then
            sSQL = TableName & "_Insert"
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            ' The insert procedure must set this output parameter to the new key, because it is
            ' copied into ID after execution.
            cmd.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            sSQL = TableName & "_Update"
        End If
        cmd.CommandText = sSQL
        cmd.Connection = Me.DBWork

        cmd.CommandType = CommandType.StoredProcedure

        cmd.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        cmd.Parameters.AddWithValue("@mvarHotelId", mvarHotelId)
        cmd.Parameters.AddWithValue("@mvarTSRoomID", mvarTSRoomID)
        cmd.Parameters.AddWithValue("@mvarTSRoomGuid", mvarTSRoomGuid)
        cmd.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        cmd.Parameters.AddWithValue("@mvarArrivals", mvarArrivals)
        cmd.Parameters.AddWithValue("@mvarDepartures", mvarDepartures)
        cmd.Parameters.AddWithValue("@mvarDefinites", mvarDefinites)
        cmd.Parameters.AddWithValue("@mvarTentatives", mvarTentatives)
        cmd.Parameters.AddWithValue("@mvarParentMe", mvarParentMe)
        cmd.Parameters.AddWithValue("@mvarParentMeGuid", mvarParentMeGuid)

        Dim myTran As SqlClient.SqlTransaction
        Try
            ' Runs the single command inside its own transaction on DBWork. DBWork must already be
            ' open, and SqlConnection refuses to begin a second transaction while one is pending.
            myTran = Me.DBWork.BeginTransaction
            cmd.Transaction = myTran
            cmd.ExecuteNonQuery()
            If mvarID = 0 Then
                ' Output parameter values are available once ExecuteNonQuery returns. If the
                ' insert creates key 57, ID becomes 57, so the next Save on this object updates
                ' instead of inserting again.
                mvarID = cmd.Parameters("@mvarID").Value
            End If
            myTran.Commit()
            Return True
        Catch ex As Exception
            ' Rollback is attempted only when the transaction was created and is still attached to
            ' a connection. If BeginTransaction itself failed, myTran is still Nothing and this
            ' check skips the rollback.
            If myTran IsNot Nothing AndAlso myTran.Connection IsNot Nothing Then myTran.Rollback()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        cmd = Nothing
    End Function

    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDb.OleDbCommand
        Dim sSQL As String

        If mvarID = 0 Then
            sSQL = TableName & "_Insert"
        Else
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            sSQL = TableName & "_Update"
        End If
        cmd.CommandText = sSQL
        cmd.Connection = ACCWork

        cmd.CommandType = CommandType.StoredProcedure

        cmd.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        cmd.Parameters.AddWithValue("@mvarHotelId", mvarHotelId)
        cmd.Parameters.AddWithValue("@mvarTSRoomID", mvarTSRoomID)
        cmd.Parameters.AddWithValue("@mvarTSRoomGuid", mvarTSRoomGuid)
        cmd.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        cmd.Parameters.AddWithValue("@mvarArrivals", mvarArrivals)
        cmd.Parameters.AddWithValue("@mvarDepartures", mvarDepartures)
        cmd.Parameters.AddWithValue("@mvarDefinites", mvarDefinites)
        cmd.Parameters.AddWithValue("@mvarTentatives", mvarTentatives)
        cmd.Parameters.AddWithValue("@mvarParentMe", mvarParentMe)
        cmd.Parameters.AddWithValue("@mvarParentMeGuid", mvarParentMeGuid)

        Try
            cmd.ExecuteNonQuery()
            ' @@IDENTITY is per connection, so it has to be queried on the same ACCWork connection
            ' right after the insert. If this lookup fails, Save returns False and ID stays 0.
            If mvarID = 0 Then
                Dim cmdID As New OleDb.OleDbCommand
                cmdID.Connection = Me.ACCWork
                cmdID.CommandText = "SELECT @@IDENTITY "
                Try
                    ' ExecuteScalar returns Object, and with Option Strict Off it is converted to
                    ' Integer here. A null identity therefore fails the conversion and lands in
                    ' the catch below.
                    mvarID = cmdID.ExecuteScalar
                    cmdID = Nothing
                Catch ex As Exception
                    cmdID = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            ' Reached only when both the command and any identity lookup succeeded.
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        cmd = Nothing
    End Function


#End Region

#Region "New/Load/Init/Copy/Delete"

    ''' <summary>
    ''' Each construction advances the shared counter, fixes this instance's Count and sets the
    ''' default table name.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        TableName = "DATA_FOOccupied_Rooms"
    End Sub

    ''' <summary>
    ''' TableName is first set to the default and then replaced by Table, so stored procedure names
    ''' come from Table. For example, Table "X" makes Load call X_Load. The shared delete helpers
    ''' still use the fixed table name.
    ''' </summary>
    Public Sub New(Table As String)
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        TableName = "DATA_FOOccupied_Rooms"
        Me.TableName = Table
    End Sub

    ''' <summary>
    ''' Returns a shallow clone with ID reset to 0, so a later Save inserts a new row instead of
    ''' updating the original. The clone keeps the same GUID and every other field value, including
    ''' TableName. When IsSave is True the clone is saved at once, through the SQL or OLE DB path
    ''' chosen by IsAccess. The Save result is not passed back to the caller.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As DATA_FOOccupied_Rooms_Cls
        Try
            'Create a new object
            'Save data into Database
            Copy = New DATA_FOOccupied_Rooms_Cls
            ' The object created on the line above is replaced here by the clone; its only lasting
            ' effect is the increment of the shared counter.
            Copy = CType(Me.MemberwiseClone(), DATA_FOOccupied_Rooms_Cls)
            ' The clone takes the counter's current value, which that New just advanced. For
            ' example, when four objects already exist the clone gets 5.
            Copy.mvarCountMe = mvarCount
            Copy.ID = 0
            If IsSave = True Then
                If IsAccess = False Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Removes every occupied-room row for one room GUID on the caller's open connection, without
    ''' needing an instance. It returns True even when no row matched. On error it shows a message
    ''' and returns the default False.
    ''' </summary>
    Public Shared Function DeleteByTSRoomGuid(ByRef DBW As SqlClient.SqlConnection, ByVal sTSRoomGuid As Guid) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "DELETE FROM DATA_FOOccupied_Rooms WHERE [TSRoomGuid]=@TSRoomGuid"
        cmd.Parameters.AddWithValue("@TSRoomGuid", sTSRoomGuid)
        cmd.Connection = DBW
        cmd.CommandType = CommandType.Text
        Try
            cmd.ExecuteNonQuery()
            cmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DATA_FOOccupied_Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
    End Function

    ''' <summary>
    ''' Same as DeleteByTSRoomGuid, but matches the integer TSRoomID column instead of the GUID.
    ''' </summary>
    Public Shared Function DeleteByTSRoomId(ByRef DBW As SqlClient.SqlConnection, ByVal TSRoomId As Integer) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "DELETE FROM DATA_FOOccupied_Rooms WHERE [TSRoomID]=@TSRoomID"
        cmd.Parameters.AddWithValue("@TSRoomID", TSRoomId)
        cmd.Connection = DBW
        cmd.CommandType = CommandType.Text
        Try
            cmd.ExecuteNonQuery()
            cmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DATA_FOOccupied_Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
    End Function

    Public Shared Function DeleteByTSParentId(ByRef DBW As SqlClient.SqlConnection, ByVal tsParentID As Integer) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        ' Uses the T-SQL DELETE ... FROM join form. It removes the occupied-room rows whose
        ' TSRoomID equals the ID of any DATA_FOTransactRooms row with Parent equal to tsParentID.
        ' For example, if transact rooms 10 and 11 have Parent 3, passing 3 deletes the rows with
        ' TSRoomID 10 or 11.
        cmd.CommandText = "delete from       dbo.DATA_FOOccupied_Rooms
FROM            dbo.DATA_FOOccupied_Rooms INNER JOIN
                         dbo.DATA_FOTransactRooms ON dbo.DATA_FOOccupied_Rooms.TSRoomID = dbo.DATA_FOTransactRooms.ID
WHERE        dbo.DATA_FOTransactRooms.Parent = @tsParentID"
        cmd.Parameters.AddWithValue("@tsParentID", tsParentID)
        cmd.Connection = DBW
        cmd.CommandType = CommandType.Text
        Try
            cmd.ExecuteNonQuery()
            cmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DATA_FOOccupied_Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
    End Function

    ''' <summary>
    ''' Does nothing and reports success while ID is 0. Otherwise it calls &lt;TableName&gt;_Delete
    ''' with the key. ID is not reset afterwards, so the object still holds the deleted key.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim cmd As New SqlClient.SqlCommand
        If mvarID = 0 Then Return True
        cmd = New SqlClient.SqlCommand
        Dim sSQL As String
        sSQL = TableName & "_Delete"
        cmd.CommandText = sSQL
        cmd.Connection = Me.DBWork

        cmd.CommandType = CommandType.StoredProcedure

        cmd.Parameters.AddWithValue("@mvarID", mvarID)

        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
    End Function

    ''' <summary>
    ''' OLE DB counterpart of Delete on ACCWork, returning False explicitly on error.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDb.OleDbCommand
        If mvarID = 0 Then Return True
        cmd = New OleDb.OleDbCommand
        Dim sSQL As String
        sSQL = TableName & "_Delete"
        cmd.CommandText = sSQL
        cmd.Connection = Me.ACCWork

        cmd.CommandType = CommandType.StoredProcedure

        cmd.Parameters.AddWithValue("@mvarID", mvarID)

        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        cmd = Nothing
    End Function

    ''' <summary>
    ''' ID is used only as a guard here. Which rows are removed is decided by
    ''' &lt;TableName&gt;_Delete_ByParent from this object's GUID.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim cmd As New SqlClient.SqlCommand
        If mvarID = 0 Then Return True
        cmd = New SqlClient.SqlCommand
        Dim sSQL As String
        sSQL = TableName & "_Delete_ByParent"
        cmd.CommandText = sSQL
        cmd.Connection = Me.DBWork

        cmd.CommandType = CommandType.StoredProcedure

        cmd.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
    End Function

    ''' <summary>
    ''' OLE DB counterpart of DeleteByParent on ACCWork, with the same ID guard and GUID parameter.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDb.OleDbCommand
        If mvarID = 0 Then Return True
        cmd = New OleDb.OleDbCommand
        Dim sSQL As String
        sSQL = TableName & "_Delete_ByParent"
        cmd.CommandText = sSQL
        cmd.Connection = Me.ACCWork

        cmd.CommandType = CommandType.StoredProcedure

        cmd.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        cmd = Nothing
    End Function

#End Region


End Class
