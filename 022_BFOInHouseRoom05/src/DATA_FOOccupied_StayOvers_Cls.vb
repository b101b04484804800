' Maps one row of the DATA_FOOccupied_StayOvers table to an object and loads, saves and deletes it
' through stored procedures named after TableName. One path runs over SQL Server (DBWork,
' SqlClient) and a parallel path runs over an OleDb connection (ACCWork), chosen by the overloads
' that take IsAccess. Load runs the _Load procedure and hands its reader to a matching GetObject,
' which copies the first row into the fields and closes the reader. Save picks _Insert or _Update
' from whether ID is 0 and writes the new key back after an insert, so a later Save on the same
' object becomes an update. Shared helpers delete rows by room or parent key directly over a
' connection the caller supplies.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class DATA_FOOccupied_StayOvers_Cls
    Inherits BLData60.ZENLETECBaseDataClass
    ''' <summary>
    ''' Shared across all instances: each constructor adds 1 to it, so it holds how many objects of
    ''' this class have been constructed so far in the process.
    ''' </summary>
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' Sequence number of this instance, taken from mvarCount at construction: the first object
    ''' built gets 1, the second 2, and so on. It is not a row count.
    ''' </summary>
    Dim mvarCountMe As Integer
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property

    Public Property IsSpyAction As Boolean = True
    Public Property ReportFileName As String

    ''' <summary>
    ''' The nine backing fields mirror the result columns 0 to 8 in the order GetObject reads them
    ''' and Save passes them as parameters.
    ''' </summary>
    Private mvarID As Integer
    Private mvarGUID As System.Guid
    Private mvarHotelId As System.Guid
    Private mvarTSRoomID As Integer
    Private mvarTSRoomGuid As System.Guid
    Private mvarNgayThang As Date
    Private mvarSoLuong As Integer
    Private mvarParentMe As Integer
    Private mvarParentMeGuid As System.Guid
    ''' <summary>
    ''' ID 0 marks an object with no stored row. Save then inserts, and Delete and DeleteByParent
    ''' return True without touching the database.
    ''' </summary>
    Public Property [ID] As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Public Property [GUID] As System.Guid
        Get
            Return mvarGUID
        End Get
        Set(ByVal Value As System.Guid)
            mvarGUID = Value
        End Set
    End Property
    Public Property [HotelId] As System.Guid
        Get
            Return mvarHotelId
        End Get
        Set(ByVal Value As System.Guid)
            mvarHotelId = Value
        End Set
    End Property
    Public Property [TSRoomID] As Integer
        Get
            Return mvarTSRoomID
        End Get
        Set(ByVal Value As Integer)
            mvarTSRoomID = Value
        End Set
    End Property
    Public Property [TSRoomGuid] As System.Guid
        Get
            Return mvarTSRoomGuid
        End Get
        Set(ByVal Value As System.Guid)
            mvarTSRoomGuid = Value
        End Set
    End Property
    ''' <summary>
    ''' Starts as BNH_MIN_DATE in both constructors and is set back to it when the column is null.
    ''' </summary>
    Public Property [NgayThang] As Date
        Get
            Return mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property
    Public Property [SoLuong] As Integer
        Get
            Return mvarSoLuong
        End Get
        Set(ByVal Value As Integer)
            mvarSoLuong = Value
        End Set
    End Property
    Public Property [ParentMe] As Integer
        Get
            Return mvarParentMe
        End Get
        Set(ByVal Value As Integer)
            mvarParentMe = Value
        End Set
    End Property
    Public Property [ParentMeGuid] As System.Guid
        Get
            Return mvarParentMeGuid
        End Get
        Set(ByVal Value As System.Guid)
            mvarParentMeGuid = Value
        End Set
    End Property

    ''' <summary>
    ''' Copies the first row of the OleDb reader into the fields by column position, mapping
    ''' database nulls to 0, Guid.Empty or BNH_MIN_DATE. If no row comes back, the fields keep their
    ''' current values and it still returns True. The reader is closed here, so callers must not
    ''' read from it afterwards. On an exception the message is shown and the function ends without
    ''' a Return, which yields False. The IsAccess argument only separates this overload from the
    ''' SqlDataReader one; its value is not read.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then
                ' IIf evaluates both branches, so GetValue runs even for a null column; the DBNull
                ' it returns is discarded in favour of the default.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarGUID = IIf(myReader.IsDBNull(1), System.Guid.Empty, myReader.GetValue(1))
                mvarHotelId = IIf(myReader.IsDBNull(2), System.Guid.Empty, myReader.GetValue(2))
                mvarTSRoomID = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarTSRoomGuid = IIf(myReader.IsDBNull(4), System.Guid.Empty, myReader.GetValue(4))
                mvarNgayThang = IIf(myReader.IsDBNull(5), BNH_MIN_DATE, myReader.GetValue(5))
                mvarSoLuong = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarParentMe = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarParentMeGuid = IIf(myReader.IsDBNull(8), System.Guid.Empty, myReader.GetValue(8))
            End If
            myReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same positional mapping and null defaults as the OleDb overload, applied to the
    ''' SqlDataReader that Load produces.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarGUID = IIf(myReader.IsDBNull(1), System.Guid.Empty, myReader.GetValue(1))
                mvarHotelId = IIf(myReader.IsDBNull(2), System.Guid.Empty, myReader.GetValue(2))
                mvarTSRoomID = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarTSRoomGuid = IIf(myReader.IsDBNull(4), System.Guid.Empty, myReader.GetValue(4))
                mvarNgayThang = IIf(myReader.IsDBNull(5), BNH_MIN_DATE, myReader.GetValue(5))
                mvarSoLuong = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarParentMe = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarParentMeGuid = IIf(myReader.IsDBNull(8), System.Guid.Empty, myReader.GetValue(8))
            End If
            myReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The _Load procedure looks the row up by the current ID, so set ID before calling. When no row
    ''' matches this still returns True; when GetObject fails it returns False.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        'Purpose: Load 1 object inform
        'Return: If success retrun true, else return false
        Dim myCommand As New SqlCommand
        Try
            ' The name follows TableName. It is DATA_FOOccupied_StayOvers_Load by default, or the
            ' Table argument plus _Load after the New(Table) constructor.
            Dim sSQLCommand As String = Me.TableName & "_Load"
            myCommand.CommandText = sSQLCommand
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader
            myReader = myCommand.ExecuteReader
            ' GetObject has already closed the reader, so DBWork has no open reader left when Load
            ' returns.
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception
            ' After the message is shown the function ends without a Return, so Load yields False.
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb counterpart of Load, run against ACCWork. The IsAccess argument selects this overload
    ''' and its value is not read.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        'Purpose: Load 1 object inform
        'Return: If success retrun true, else return false
        Dim myCommand As New OleDb.OleDbCommand
        Try
            Dim sSQL As String = Me.TableName() & "_Load"
            myCommand.CommandText = sSQL
            myCommand.Connection = ACCWork
            ' OleDb matches parameters by position rather than name, so this single value fills
            ' the procedure's first parameter.
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As OleDb.OleDbDataReader
            myReader = myCommand.ExecuteReader
            If Not GetObject(myReader, True) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Save() As Boolean
        'Purpose: Save information to database
        'Return: If success retrun true, else return false
        Dim myCommand As New SqlCommand
        ' ID 0 chooses _Insert, with @mvarID as an output parameter that the procedure fills with
        ' the new key; any other ID chooses _Update with @mvarID as input. Example: a fresh object
        ' (ID 0) is inserted and the procedure returns 57. ID becomes 57, and the next Save on the
        ' same object calls _Update with 57.
        If mvarID = 0 Then
            'Insert
            myCommand.CommandText = Me.TableName & "_Insert"
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            'UPDATE
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = Me.TableName & "_Update"
        End If
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        ' SqlClient matches parameters by name, so the order of these additions does not matter on
        ' this path.
        myCommand.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        myCommand.Parameters.AddWithValue("@mvarHotelId", mvarHotelId)
        myCommand.Parameters.AddWithValue("@mvarTSRoomID", mvarTSRoomID)
        myCommand.Parameters.AddWithValue("@mvarTSRoomGuid", mvarTSRoomGuid)
        myCommand.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        myCommand.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
        myCommand.Parameters.AddWithValue("@mvarParentMe", mvarParentMe)
        myCommand.Parameters.AddWithValue("@mvarParentMeGuid", mvarParentMeGuid)
        Dim myTrans As SqlTransaction
        Try
            ' The command must be enlisted in the transaction, because SqlClient refuses to run a
            ' command on a connection that has an open transaction the command is not part of.
            myTrans = Me.DBWork.BeginTransaction
            myCommand.Transaction = myTrans
            myCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                ' The output value is read before Commit, while the command is still inside the
                ' transaction.
                mvarID = myCommand.Parameters("@mvarID").Value
            End If
            myTrans.Commit()
            Save = True
        Catch ex As Exception
            ' myTrans is Nothing when BeginTransaction itself threw, and its Connection is Nothing
            ' once the transaction has completed, so this guard calls Rollback only on a live
            ' transaction.
            If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then myTrans.Rollback()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCommand = Nothing
    End Function
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        'Purpose: Save information to database
        'Return: If success retrun true, else return false
        Dim myCommand As New OleDb.OleDbCommand
        ' An insert adds no @mvarID, so @mvarGUID becomes the first positional parameter; an
        ' update puts @mvarID first. OleDb binds by position, so reordering the additions below
        ' changes which value reaches which procedure parameter.
        If mvarID = 0 Then
            'Insert
            myCommand.CommandText = Me.TableName & "_Insert"
        Else
            'UPDATE
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = Me.TableName & "_Update"
        End If
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        myCommand.Parameters.AddWithValue("@mvarHotelId", mvarHotelId)
        myCommand.Parameters.AddWithValue("@mvarTSRoomID", mvarTSRoomID)
        myCommand.Parameters.AddWithValue("@mvarTSRoomGuid", mvarTSRoomGuid)
        myCommand.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        myCommand.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
        myCommand.Parameters.AddWithValue("@mvarParentMe", mvarParentMe)
        myCommand.Parameters.AddWithValue("@mvarParentMeGuid", mvarParentMeGuid)
        Try
            myCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                'insert new record
                Dim myCommand1 As New OleDb.OleDbCommand
                myCommand1.Connection = ACCWork
                ' @@IDENTITY is kept per connection, so this must run on ACCWork right after the
                ' insert and before any other insert on that connection. If it fails, a message is
                ' shown, Save returns False and ID stays 0.
                myCommand1.CommandText = "SELECT @@IDENTITY "
                Try
                    ' ExecuteScalar returns an Object, which VB converts to Integer on assignment.
                    mvarID = myCommand1.ExecuteScalar
                    myCommand1 = Nothing
                Catch ex As Exception
                    myCommand1 = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' Each new object gets a fresh GUID, the minimum date and the default table name. ID stays 0,
    ''' so its first Save inserts.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        mvarGUID = System.Guid.NewGuid
        mvarNgayThang = BNH_MIN_DATE
        Me.TableName = "DATA_FOOccupied_StayOvers"
    End Sub
    ''' <summary>
    ''' VB calls the base parameterless constructor implicitly here. The default name is written
    ''' first and then replaced by Table, so the instance procedure names (Table &amp; "_Load",
    ''' "_Insert", "_Update", "_Delete", "_Delete_ByParent") all follow from the argument.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        mvarGUID = System.Guid.NewGuid
        mvarNgayThang = BNH_MIN_DATE
        Me.TableName = "DATA_FOOccupied_StayOvers"
        Me.TableName = Table
    End Sub


    ''' <summary>
    ''' Returns a shallow clone with ID reset to 0, so saving it inserts a new row, and can save it
    ''' at once over SQL Server or OleDb. MemberwiseClone copies every field, so the clone keeps
    ''' this object's GUID and TableName. Its Count is set to the shared counter after the New
    ''' below. If anything throws, the message is shown and Nothing is returned.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As DATA_FOOccupied_StayOvers_Cls
        Try
            ' This New only advances the shared counter; the object it creates is replaced by the
            ' clone on the next line.
            Copy = New DATA_FOOccupied_StayOvers_Cls
            Copy = CType(Me.MemberwiseClone(), DATA_FOOccupied_StayOvers_Cls)
            Copy.mvarCountMe = mvarCount
            Copy.ID = 0
            If IsSave Then
                If Not IsAccess Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
            Return Copy
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Removes all rows for one room GUID with plain SQL on the given connection. It runs outside
    ''' any transaction and uses the fixed table name rather than TableName. It returns True on
    ''' success, including when no row matched; on error it shows the message and returns False.
    ''' </summary>
    Public Shared Function DeleteByTSRoomGuid(ByRef DBW As SqlConnection, ByVal sTSRoomGuid As Guid) As Boolean
        'Tra ve gia tri true neu thanh cong. Nguoc lai tra ve false
        Dim mvarCMD As SqlCommand
        mvarCMD = New SqlCommand()
        mvarCMD.CommandText = "DELETE FROM DATA_FOOccupied_StayOvers WHERE [TSRoomGuid]=@TSRoomGuid"
        mvarCMD.Parameters.AddWithValue("@TSRoomGuid", sTSRoomGuid)
        mvarCMD.Connection = DBW
        mvarCMD.CommandType = CommandType.Text
        Try
            mvarCMD.ExecuteNonQuery()
            mvarCMD = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DATA_FOOccupied_StayOvers", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        mvarCMD = Nothing
    End Function
    ''' <summary>
    ''' Same as DeleteByTSRoomGuid, but keyed on the integer TSRoomID.
    ''' </summary>
    Public Shared Function DeleteByTSRoomId(ByRef DBW As SqlConnection, ByVal TSRoomId As Integer) As Boolean
        'Tra ve gia tri true neu thanh cong. Nguoc lai tra ve false
        Dim mvarCMD As SqlCommand
        mvarCMD = New SqlCommand()
        mvarCMD.CommandText = "DELETE FROM DATA_FOOccupied_StayOvers WHERE [TSRoomID]=@TSRoomID"
        mvarCMD.Parameters.AddWithValue("@TSRoomID", TSRoomId)
        mvarCMD.Connection = DBW
        mvarCMD.CommandType = CommandType.Text
        Try
            mvarCMD.ExecuteNonQuery()
            mvarCMD = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DATA_FOOccupied_StayOvers", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        mvarCMD = Nothing
    End Function
    Public Shared Function DeleteByTSParentId(ByRef DBW As SqlConnection, ByVal tsParentID As Integer) As Boolean
        'Tra ve gia tri true neu thanh cong. Nguoc lai tra ve false
        Dim mvarCMD As SqlCommand
        mvarCMD = New SqlCommand()
        ' Deletes the stay-over rows of each room whose DATA_FOTransactRooms.Parent equals
        ' tsParentID, using SQL Server's DELETE ... FROM ... JOIN form. Only rows whose TSRoomID
        ' links to such a room are removed.
        mvarCMD.CommandText = "delete from       dbo.DATA_FOOccupied_StayOvers
FROM            dbo.DATA_FOOccupied_StayOvers INNER JOIN
                         dbo.DATA_FOTransactRooms ON dbo.DATA_FOOccupied_StayOvers.TSRoomID = dbo.DATA_FOTransactRooms.ID
WHERE        dbo.DATA_FOTransactRooms.Parent = @tsParentID"
        mvarCMD.Parameters.AddWithValue("@tsParentID", tsParentID)
        mvarCMD.Connection = DBW
        mvarCMD.CommandType = CommandType.Text
        Try
            mvarCMD.ExecuteNonQuery()
            mvarCMD = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DATA_FOOccupied_StayOvers", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        mvarCMD = Nothing
    End Function

    ''' <summary>
    ''' An unsaved object (ID 0) has no row, so the call succeeds without a database trip. Otherwise
    ''' _Delete runs with the ID, and an error gives a message and a False result. ID is not reset,
    ''' so a later Save on this object still goes to _Update.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        'Tra ve gia tri true neu thanh cong. Nguoc lai tra ve false
        Dim mvarCMD As SqlCommand
        mvarCMD = New SqlCommand()
        If mvarID = 0 Then
            Return True
        Else
            mvarCMD = New SqlCommand()
            mvarCMD.CommandText = Me.TableName & "_Delete"
            mvarCMD.Connection = DBWork
            mvarCMD.CommandType = CommandType.StoredProcedure
            mvarCMD.Parameters.AddWithValue("@mvarID", mvarID)
            Try
                mvarCMD.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            mvarCMD = Nothing
        End If
    End Function
    ''' <summary>
    ''' OleDb counterpart of Delete, run against ACCWork with the ID as the single positional
    ''' parameter.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        'Tra ve gia tri true neu thanh cong. Nguoc lai tra ve false
        Dim mvarCMD As New Oledb.OleDbCommand
        If mvarID = 0 Then
            Return True
        Else
            mvarCMD = New OleDb.OleDbCommand
            mvarCMD.CommandText = Me.TableName & "_Delete"
            mvarCMD.Connection = ACCWork
            mvarCMD.CommandType = CommandType.StoredProcedure
            mvarCMD.Parameters.AddWithValue("@mvarID", mvarID)
            Try
                mvarCMD.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Delete = False
            End Try
            mvarCMD = Nothing
        End If
    End Function
    ''' <summary>
    ''' Runs the _Delete_ByParent procedure keyed on this object's GUID, not its ID. The ID check
    ''' only skips the call for an object that was never saved, and an error gives a message and a
    ''' False result.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        'Tra ve gia tri true neu thanh cong. Nguoc lai tra ve false
        Dim mvarCMD As SqlCommand
        mvarCMD = New SqlCommand()
        If mvarID = 0 Then
            Return True
        Else
            mvarCMD = New SqlCommand()
            mvarCMD.CommandText = Me.TableName & "_Delete_ByParent"
            mvarCMD.Connection = DBWork
            mvarCMD.CommandType = CommandType.StoredProcedure
            mvarCMD.Parameters.AddWithValue("@mvarGUID", mvarGUID)
            Try
                mvarCMD.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            mvarCMD = Nothing
        End If
    End Function
    ''' <summary>
    ''' OleDb counterpart of DeleteByParent, run against ACCWork with the GUID as the single
    ''' positional parameter.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        'Tra ve gia tri true neu thanh cong. Nguoc lai tra ve false
        Dim mvarCMD As New Oledb.OleDbCommand
        If mvarID = 0 Then
            Return True
        Else
            mvarCMD = New OleDb.OleDbCommand
            mvarCMD.CommandText = Me.TableName & "_Delete_ByParent"
            mvarCMD.Connection = ACCWork
            mvarCMD.CommandType = CommandType.StoredProcedure
            mvarCMD.Parameters.AddWithValue("@mvarGUID", mvarGUID)
            Try
                mvarCMD.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                DeleteByParent = False
            End Try
            mvarCMD = Nothing
        End If
    End Function
End Class
