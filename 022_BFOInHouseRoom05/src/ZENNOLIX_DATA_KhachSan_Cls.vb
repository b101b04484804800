' Holds one row of the DATA_KhachSan table in memory and moves it to and from either a SQL Server
' connection (DBWork) or an OLE DB connection (ACCWork) through stored procedures named from
' TableName plus a suffix such as _Load, _Insert, _Update or _Delete. Each public Load, Save and
' Delete has a parameterless SQL Server form and an IsAccess form for OLE DB, and the Load forms
' hand their reader to the matching private GetObject, which fills the backing fields from one
' row. Save picks insert or update from whether ID is zero, and after an insert writes the new key
' back into ID, so later Load, Save or Delete calls target that row. Exceptions raised inside the
' Try blocks are shown in a message box rather than rethrown, so callers only see a False or
' default return. Option Strict Off lets IIf results, typed Object, be assigned straight to the
' Guid fields.
Option Strict Off
Option Explicit On

Public Class ZENNOLIX_DATA_KhachSan_Cls
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Shared by every instance of the class; each constructor adds one to it, so it counts the
    ''' objects created in this process.
    ''' </summary>
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' Snapshot of the shared counter taken at construction and exposed through Count, so the first
    ''' object built gets 1 and the third gets 3.
    ''' </summary>
    Private mvarCountMe As Integer
    Private mvarReportFileName As String
    Private mvarID As Integer
    Private mvarGUID As Guid
    Private mvarParent As Integer
    Private mvarParentGUID As Guid
    Private mvarSequency As Integer
    Private mvarMa As String = ""
    Private mvarHotelName As String = ""
    Private mvarGhiChu As String = ""
    Private mvarDBName As String = ""
    Private mvarIPAddress As String = ""
    Private mvarIsDeleted As Boolean
    ''' <summary>
    ''' BNH_MIN_DATE stands for no date here, and GetObject uses it again when a date column is
    ''' null, so an unloaded object and a null column look the same.
    ''' </summary>
    Private mvarCreateDate As Date = BNH_MIN_DATE
    Private mvarUserID As Guid
    Private mvarAutoID As Integer
    Private mvarMELREMEX_DBName As String = ""
    Private mvarMELREMEX_IPAddress As String = ""
    Private mvarNgayBatDau As Date = BNH_MIN_DATE
    ' Ngay ket thuc
    Private mvarNgayKetThuc As Date = BNH_MIN_DATE
    ''' <summary>
    ''' Returns this object's creation number, not a number of rows or records.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Public Property GUID() As Guid
        Get
            GUID = mvarGUID
        End Get
        Set(ByVal Value As Guid)
            mvarGUID = Value
        End Set
    End Property
    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    Public Property ParentGUID() As Guid
        Get
            ParentGUID = mvarParentGUID
        End Get
        Set(ByVal Value As Guid)
            mvarParentGUID = Value
        End Set
    End Property
    Public Property Sequency() As Integer
        Get
            Sequency = mvarSequency
        End Get
        Set(ByVal Value As Integer)
            mvarSequency = Value
        End Set
    End Property
    Public Property Ma() As String
        Get
            Ma = mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property
    Public Property HotelName() As String
        Get
            HotelName = mvarHotelName
        End Get
        Set(ByVal Value As String)
            mvarHotelName = Value
        End Set
    End Property

    Public Property GhiChu() As String
        Get
            GhiChu = mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property
    Public Property DBName() As String
        Get
            DBName = mvarDBName
        End Get
        Set(ByVal Value As String)
            mvarDBName = Value
        End Set
    End Property
    Public Property IPAddress() As String
        Get
            IPAddress = mvarIPAddress
        End Get
        Set(ByVal Value As String)
            mvarIPAddress = Value
        End Set
    End Property
    Public Property IsDeleted() As Boolean
        Get
            IsDeleted = mvarIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            mvarIsDeleted = Value
        End Set
    End Property
    Public Property CreateDate() As Date
        Get
            CreateDate = mvarCreateDate
        End Get
        Set(ByVal Value As Date)
            mvarCreateDate = Value
        End Set
    End Property
    Public Property UserID() As Guid
        Get
            UserID = mvarUserID
        End Get
        Set(ByVal Value As Guid)
            mvarUserID = Value
        End Set
    End Property
    Public Property AutoID() As Integer
        Get
            AutoID = mvarAutoID
        End Get
        Set(ByVal Value As Integer)
            mvarAutoID = Value
        End Set
    End Property
    Public Property MELREMEX_DBName() As String
        Get
            MELREMEX_DBName = mvarMELREMEX_DBName
        End Get
        Set(ByVal Value As String)
            mvarMELREMEX_DBName = Value
        End Set
    End Property
    Public Property MELREMEX_IPAddress() As String
        Get
            MELREMEX_IPAddress = mvarMELREMEX_IPAddress
        End Get
        Set(ByVal Value As String)
            mvarMELREMEX_IPAddress = Value
        End Set
    End Property
    Public Property NgayBatDau() As Date
        Get
            NgayBatDau = mvarNgayBatDau
        End Get
        Set(ByVal Value As Date)
            mvarNgayBatDau = Value
        End Set
    End Property
    Public Property NgayKetThuc() As Date
        Get
            NgayKetThuc = mvarNgayKetThuc
        End Get
        Set(ByVal Value As Date)
            mvarNgayKetThuc = Value
        End Set
    End Property
#Region "Load"
    ''' <summary>
    ''' Reads at most one row, taking columns by ordinal 0 to 17, so the stored procedure must
    ''' return them in exactly this order. If no row comes back, every field keeps its earlier value
    ''' and True is still returned. IsAccess is not read and only tells the overloads apart. On an
    ''' exception the message is shown and the Boolean default False is returned.
    ''' </summary>
    Private Function GetObject(ByRef myReader As System.Data.OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then
                ' Each null column falls back to a neutral value of 0, Guid.Empty, an empty
                ' string, False or BNH_MIN_DATE. IIf evaluates both branches, so GetValue is
                ' called even for a null column.
                mvarID = CInt(IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0)))
                ' The Object returned by IIf is converted to Guid by late binding, which Option
                ' Strict Off allows.
                mvarGUID = IIf(myReader.IsDBNull(1), System.Guid.Empty, myReader.GetValue(1))
                mvarParent = CInt(IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2)))
                mvarParentGUID = IIf(myReader.IsDBNull(3), System.Guid.Empty, myReader.GetValue(3))
                mvarSequency = CInt(IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4)))
                mvarMa = CStr(IIf(myReader.IsDBNull(5), "", myReader.GetValue(5)))
                mvarHotelName = CStr(IIf(myReader.IsDBNull(6), "", myReader.GetValue(6)))
                mvarGhiChu = CStr(IIf(myReader.IsDBNull(7), "", myReader.GetValue(7)))
                mvarDBName = CStr(IIf(myReader.IsDBNull(8), "", myReader.GetValue(8)))
                mvarIPAddress = CStr(IIf(myReader.IsDBNull(9), "", myReader.GetValue(9)))
                mvarIsDeleted = CBool(IIf(myReader.IsDBNull(10), False, myReader.GetValue(10)))
                mvarCreateDate = CDate(IIf(myReader.IsDBNull(11), BNH_MIN_DATE, myReader.GetValue(11)))
                mvarUserID = IIf(myReader.IsDBNull(12), System.Guid.Empty, myReader.GetValue(12))
                mvarAutoID = CInt(IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13)))
                mvarMELREMEX_DBName = CStr(IIf(myReader.IsDBNull(14), "", myReader.GetValue(14)))
                mvarMELREMEX_IPAddress = CStr(IIf(myReader.IsDBNull(15), "", myReader.GetValue(15)))
                mvarNgayBatDau = CDate(IIf(myReader.IsDBNull(16), BNH_MIN_DATE, myReader.GetValue(16)))
                mvarNgayKetThuc = CDate(IIf(myReader.IsDBNull(17), BNH_MIN_DATE, myReader.GetValue(17)))
            End If
            ' Closing here frees the connection for the next command, since a connection normally
            ' carries only one open reader at a time.
            myReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Uses the same ordinal-to-field mapping as the OLE DB overload, so both must change together
    ''' whenever the procedure's column list changes.
    ''' </summary>
    Private Function GetObject(ByRef myReader As System.Data.SqlClient.SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = CInt(IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0)))
                mvarGUID = IIf(myReader.IsDBNull(1), System.Guid.Empty, myReader.GetValue(1))
                mvarParent = CInt(IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2)))
                mvarParentGUID = IIf(myReader.IsDBNull(3), System.Guid.Empty, myReader.GetValue(3))
                mvarSequency = CInt(IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4)))
                mvarMa = CStr(IIf(myReader.IsDBNull(5), "", myReader.GetValue(5)))
                mvarHotelName = CStr(IIf(myReader.IsDBNull(6), "", myReader.GetValue(6)))
                mvarGhiChu = CStr(IIf(myReader.IsDBNull(7), "", myReader.GetValue(7)))
                mvarDBName = CStr(IIf(myReader.IsDBNull(8), "", myReader.GetValue(8)))
                mvarIPAddress = CStr(IIf(myReader.IsDBNull(9), "", myReader.GetValue(9)))
                mvarIsDeleted = CBool(IIf(myReader.IsDBNull(10), False, myReader.GetValue(10)))
                mvarCreateDate = CDate(IIf(myReader.IsDBNull(11), BNH_MIN_DATE, myReader.GetValue(11)))
                mvarUserID = IIf(myReader.IsDBNull(12), System.Guid.Empty, myReader.GetValue(12))
                mvarAutoID = CInt(IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13)))
                mvarMELREMEX_DBName = CStr(IIf(myReader.IsDBNull(14), "", myReader.GetValue(14)))
                mvarMELREMEX_IPAddress = CStr(IIf(myReader.IsDBNull(15), "", myReader.GetValue(15)))
                mvarNgayBatDau = CDate(IIf(myReader.IsDBNull(16), BNH_MIN_DATE, myReader.GetValue(16)))
                mvarNgayKetThuc = CDate(IIf(myReader.IsDBNull(17), BNH_MIN_DATE, myReader.GetValue(17)))
            End If
            myReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Loads the row whose key equals the current ID, so ID must be set first. With ID 0 or an ID
    ''' that matches no row, nothing is read, the fields keep their values and True is still
    ''' returned.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim RowsAffected As Integer
        Dim strSQL As String
        Dim sqlCmd As New SqlClient.SqlCommand
        Try
            strSQL = TableName + "_Load"
            sqlCmd.CommandText = strSQL
            sqlCmd.Connection = DBWork
            ' The parameter name must match the one declared by the _Load procedure on the server.
            sqlCmd.Parameters.AddWithValue("@mvarID", mvarID)
            sqlCmd.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = sqlCmd.ExecuteReader
            ' GetObject closes the reader itself, so nothing here closes it again.
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            sqlCmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    'Load theo ID
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        ' The OLE DB form of Load: the IsAccess value is not read, and the reader goes to the
        ' OleDb overload of GetObject.
        Dim RowsAffected As Integer
        Dim strSQL As String
        Dim sqlCmd As New OleDb.OleDbCommand
        Try
            strSQL = TableName + "_Load"
            sqlCmd.CommandText = strSQL
            sqlCmd.Connection = ACCWork
            ' The OLE DB provider binds parameters by position, so the order in which they are
            ' added is what the procedure sees.
            sqlCmd.Parameters.AddWithValue("@mvarID", mvarID)
            sqlCmd.CommandType = CommandType.StoredProcedure
            Dim myReader As OleDb.OleDbDataReader = sqlCmd.ExecuteReader
            If Not GetObject(myReader, True) Then Return False
            myReader = Nothing
            sqlCmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Looks the row up by its Ma code rather than by ID, so Ma must be set first. A match also
    ''' overwrites ID, so a following Save updates that row.
    ''' </summary>
    Public Function LoadByMa() As Boolean
        Dim RowsAffected As Integer
        Dim strSQL As String
        Dim sqlCmd As New SqlClient.SqlCommand
        Try
            strSQL = TableName & "_Load_ByMa"
            sqlCmd.CommandText = strSQL
            sqlCmd.Connection = DBWork
            sqlCmd.Parameters.AddWithValue("@mvarMa", mvarMa)
            sqlCmd.CommandType = CommandType.StoredProcedure
            ' The reader is created and passed in one step, and GetObject closes it.
            If Not GetObject(sqlCmd.ExecuteReader) Then Return False
            sqlCmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The OLE DB form of LoadByMa, with the same positional binding as the other OLE DB calls.
    ''' </summary>
    Public Function LoadByMa(ByRef IsAccess As Boolean) As Boolean
        Dim RowsAffected As Integer
        Dim strSQL As String
        Dim sqlCmd As New OleDb.OleDbCommand
        Try
            strSQL = TableName + "_Load_ByMa"
            sqlCmd.CommandText = strSQL
            sqlCmd.Connection = ACCWork
            ' This is the only parameter sent, and the OLE DB provider binds it by position, so
            ' the procedure receives Ma as its first argument.
            sqlCmd.Parameters.AddWithValue("@mvar", mvarMa)
            sqlCmd.CommandType = CommandType.StoredProcedure
            If Not GetObject(sqlCmd.ExecuteReader, True) Then Return False
            sqlCmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
#Region "Save"
    Public Overrides Function Save() As Boolean
        Dim RowsAffected As Integer
        Dim intKey As Integer
        Dim strSQL As String
        Dim sqlCmd As New SqlClient.SqlCommand
        If Me.mvarID = 0 Then
            sqlCmd.CommandText = TableName + "_Insert"
            sqlCmd.Parameters.AddWithValue("@mvarID", Me.mvarID)
            ' As an output parameter, the zero it carries in is only a placeholder, and the
            ' procedure sets the value that comes back.
            sqlCmd.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            sqlCmd.Parameters.AddWithValue("@mvarID", Me.mvarID)
            sqlCmd.CommandText = TableName + "_Update"
        End If
        sqlCmd.Connection = DBWork
        sqlCmd.CommandType = CommandType.StoredProcedure
        ' Both procedures receive the same named parameters, so _Insert and _Update must each
        ' declare every one of them.
        sqlCmd.Parameters.AddWithValue("@mvarGUID", Me.mvarGUID)
        sqlCmd.Parameters.AddWithValue("@mvarParent", Me.mvarParent)
        sqlCmd.Parameters.AddWithValue("@mvarParentGUID", Me.mvarParentGUID)
        sqlCmd.Parameters.AddWithValue("@mvarSequency", Me.mvarSequency)
        sqlCmd.Parameters.AddWithValue("@mvarMa", Me.mvarMa)
        sqlCmd.Parameters.AddWithValue("@mvarHotelName", Me.mvarHotelName)
        sqlCmd.Parameters.AddWithValue("@mvarGhiChu", Me.mvarGhiChu)
        sqlCmd.Parameters.AddWithValue("@mvarDBName", Me.mvarDBName)
        sqlCmd.Parameters.AddWithValue("@mvarIPAddress", Me.mvarIPAddress)
        sqlCmd.Parameters.AddWithValue("@mvarIsDeleted", Me.mvarIsDeleted)
        sqlCmd.Parameters.AddWithValue("@mvarCreateDate", Me.mvarCreateDate)
        sqlCmd.Parameters.AddWithValue("@mvarUserID", Me.mvarUserID)
        sqlCmd.Parameters.AddWithValue("@mvarAutoID", Me.mvarAutoID)
        sqlCmd.Parameters.AddWithValue("@mvarMELREMEX_DBName", Me.mvarMELREMEX_DBName)
        sqlCmd.Parameters.AddWithValue("@mvarMELREMEX_IPAddress", Me.mvarMELREMEX_IPAddress)
        sqlCmd.Parameters.AddWithValue("@mvarNgayBatDau", Me.mvarNgayBatDau)
        sqlCmd.Parameters.AddWithValue("@mvarNgayKetThuc", Me.mvarNgayKetThuc)

        Dim myTrans As SqlClient.SqlTransaction
        Try
            ' The transaction is opened on the shared DBWork connection and covers this single
            ' command.
            myTrans = DBWork.BeginTransaction
            ' SqlClient refuses to run a command on a connection with a pending local transaction
            ' unless the command is enlisted in it.
            sqlCmd.Transaction = myTrans
            sqlCmd.ExecuteNonQuery()

            ' Output parameter values are only filled in after the command has run, which is why
            ' the key is read here and not before.
            If Me.mvarID = 0 Then
                Me.mvarID = CInt(sqlCmd.Parameters("@mvarID").Value)
            End If

            ' The commit happens after the key is read, so an exception raised while reading it
            ' still reaches the rollback.
            myTrans.Commit()
            Save = True
        Catch ex As Exception
            ' SqlTransaction.Connection becomes Nothing once the transaction has completed or its
            ' connection is gone, so the rollback only runs while it can still act.
            If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then myTrans.Rollback()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        sqlCmd = Nothing
    End Function
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim RowsAffected As Integer
        Dim strSQL As String
        Dim sqlCmd As New OleDb.OleDbCommand
        If Me.mvarID = 0 Then
            sqlCmd.CommandText = TableName + "_Insert"
        Else
            ' For an update the key is added first, so it is the first positional parameter and
            ' comes ahead of the fields below.
            sqlCmd.Parameters.AddWithValue("@mvarID", Me.mvarID)
            sqlCmd.CommandText = TableName + "_Update"
        End If
        sqlCmd.Connection = ACCWork
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.Parameters.AddWithValue("@mvarGUID", Me.mvarGUID)
        sqlCmd.Parameters.AddWithValue("@mvarParent", Me.mvarParent)
        sqlCmd.Parameters.AddWithValue("@mvarParentGUID", Me.mvarParentGUID)
        sqlCmd.Parameters.AddWithValue("@mvarSequency", Me.mvarSequency)
        sqlCmd.Parameters.AddWithValue("@mvarMa", Me.mvarMa)
        sqlCmd.Parameters.AddWithValue("@mvarHotelName", Me.mvarHotelName)
        sqlCmd.Parameters.AddWithValue("@mvarGhiChu", Me.mvarGhiChu)
        sqlCmd.Parameters.AddWithValue("@mvarDBName", Me.mvarDBName)
        sqlCmd.Parameters.AddWithValue("@mvarIPAddress", Me.mvarIPAddress)
        sqlCmd.Parameters.AddWithValue("@mvarIsDeleted", Me.mvarIsDeleted)
        sqlCmd.Parameters.AddWithValue("@mvarCreateDate", Me.mvarCreateDate)
        sqlCmd.Parameters.AddWithValue("@mvarUserID", Me.mvarUserID)
        sqlCmd.Parameters.AddWithValue("@mvarAutoID", Me.mvarAutoID)
        sqlCmd.Parameters.AddWithValue("@mvarMELREMEX_DBName", Me.mvarMELREMEX_DBName)
        sqlCmd.Parameters.AddWithValue("@mvarMELREMEX_IPAddress", Me.mvarMELREMEX_IPAddress)
        sqlCmd.Parameters.AddWithValue("@mvarNgayBatDau", Me.mvarNgayBatDau)
        sqlCmd.Parameters.AddWithValue("@mvarNgayKetThuc", Me.mvarNgayKetThuc)
        '' Execute the command
        Try
            ' The insert or update runs here, and any exception from it lands in the outer Catch,
            ' which returns False.
            sqlCmd.ExecuteNonQuery()

            If Me.mvarID = 0 Then
                Dim cmdAcc As New OleDb.OleDbCommand
                cmdAcc.Connection = ACCWork
                ' @@IDENTITY gives the last identity value generated on this connection, so it
                ' must run on ACCWork straight after the insert, before anything else inserts on
                ' that connection.
                cmdAcc.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = CInt(cmdAcc.ExecuteScalar)
                    cmdAcc = Nothing
                Catch ex As Exception
                    cmdAcc = Nothing
                    ' If reading the ID fails, the row stays inserted, ID stays 0 and Save
                    ' returns False.
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        sqlCmd = Nothing
    End Function
#End Region
    ''' <summary>
    ''' Numbers the instance from the shared counter and sets the default TableName, which prefixes
    ''' every procedure name called by this class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        TableName = "DATA_KhachSan"
    End Sub
    ''' <summary>
    ''' Same numbering as the default constructor, but the caller's Table replaces the default name.
    ''' For example, Table "DATA_Other" makes Load call DATA_Other_Load.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        'khai bao TableName
        TableName = "DATA_KhachSan"
        TableName = Table
    End Sub
    ''' <summary>
    ''' Returns a shallow clone whose ID is reset to 0, so a later Save inserts a new row instead of
    ''' updating the source. When IsSave is True the copy is saved at once through the SQL Server or
    ''' OLE DB path that IsAccess selects.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As ZENNOLIX_DATA_KhachSan_Cls
        Try
            ' Running the constructor here adds one to the shared counter before the clone
            ' replaces the object. If the source was object 3 of 3, the counter becomes 4 and the
            ' copy's Count becomes 4.
            Copy = New ZENNOLIX_DATA_KhachSan_Cls
            ' MemberwiseClone copies every field, including GUID, ParentGUID and TableName, so the
            ' copy keeps the source's GUID.
            Copy = CType(Me.MemberwiseClone(), ZENNOLIX_DATA_KhachSan_Cls)
            Copy.mvarCountMe = mvarCount
            ' A zero ID is what makes Save choose the insert procedure for the copy.
            Copy.ID = 0
            If IsSave Then
                If Not IsAccess Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#Region "Delete"
    'Delete one instance
    Public Overloads Overrides Function Delete() As Boolean
        Dim RowsAffected As Integer
        Dim sqlCmd As New SqlClient.SqlCommand
        If mvarID = 0 Then Return True
        sqlCmd = New SqlClient.SqlCommand
        sqlCmd.CommandText = TableName + "_Delete"
        sqlCmd.Connection = DBWork
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.Parameters.AddWithValue("@mvarID", Me.mvarID)
        Try
            sqlCmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        sqlCmd = Nothing
    End Function
    ''' <summary>
    ''' The OLE DB form of Delete follows the same rule: ID 0 sends nothing and returns True, and a
    ''' failure returns False.
    ''' </summary>
    Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim sqlCmd As New OleDb.OleDbCommand
        If mvarID = 0 Then Return True
        sqlCmd = New OleDb.OleDbCommand
        sqlCmd.CommandText = TableName + "_Delete"
        sqlCmd.Connection = ACCWork
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.Parameters.AddWithValue("@mvarID", Me.mvarID)
        Try
            sqlCmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        sqlCmd = Nothing
    End Function
    ''' <summary>
    ''' Calls _Delete_ByParent with this object's own GUID rather than ParentGUID. An object whose
    ''' ID is still 0 sends nothing and returns True.
    ''' </summary>
    Public Overloads Function DeleteByParent() As Boolean
        Dim RowsAffected As Integer
        Dim sqlCmd As New SqlClient.SqlCommand
        If mvarID = 0 Then Return True
        sqlCmd = New SqlClient.SqlCommand
        sqlCmd.CommandText = TableName + "_Delete_ByParent"
        sqlCmd.Connection = DBWork
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.Parameters.AddWithValue("@mvarGUID", Me.mvarGUID)
        Try
            sqlCmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        sqlCmd = Nothing
    End Function
#End Region
    ' Dung cho ham IndexOf va Sort
    Public Overrides Function ToString() As String
        ' Fields start as empty strings and null columns load as empty strings, so an object that
        ' was never loaded returns an empty string here.
        Return mvarHotelName.Trim
    End Function
End Class
'END CLASS DEFINITION ZENNOLIX_DATA_KhachSan_Cls
