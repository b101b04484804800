' Keeps one row of the DATA_HSKPLostFound table in private fields and moves it between a database
' and a Windows Forms ListView. Each database operation comes in two forms: one on the SQL Server
' connection DBWork, and one that takes an IsAccess flag and runs on the OLE DB connection
' ACCWork. Load runs the _Load procedure for the current ID and hands the open reader to
' GetObject. GetObject copies the columns by position, then loads the linked guest and the two
' user objects. Save picks _Insert or _Update by whether ID is 0; on SQL Server it runs inside a
' transaction and may then write an audit record. Set ID, or Parent for DeleteByParent, before
' calling Load or the delete methods, because they read only those fields. Most failures are
' caught inside the methods, shown in a message box and reported as a False result rather than
' thrown.
Option Strict Off
Option Explicit On

Imports BLData60.BNHBaseDataClass
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports BSHotelSercurity.BSHSubFunctions
Imports BSHotelSercurity.BSTheoDoiHanhDong
Imports BNH_SECURYTY05.BSNguoiDung
''' <summary>
''' Builds on BNHBaseDataClass and overrides its Load, Save and Delete. The stored procedure names
''' are all made by appending a suffix to TableName, so the default table gives names such as
''' DATA_HSKPLostFound_Load and DATA_HSKPLostFound_Delete_ByParent.
''' </summary>
Public Class BHSKPLostFound
    Inherits BLData60.BNHBaseDataClass
    '=======================================================
    'Service   : Declaration
    'DateTime  : 12/02/04 15:25
    'DB Version: 02.47.03
    '=======================================================
#Region " Báo cáo thông kê "
    ''' <summary>
    ''' Shared by every instance and raised by one in each constructor, so it holds how many objects
    ''' have been built so far.
    ''' </summary>
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' The value of the shared counter when this object was built; for example, the third object
    ''' constructed reports Count 3 and keeps it while more are created.
    ''' </summary>
    Private mvarCountMe As Integer
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property

    ''' <summary>
    ''' Starts as True, so Save on SQL Server writes an audit record unless a caller turns this off
    ''' first.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True
    Public Property IsSpyAction() As Boolean
        Get
            IsSpyAction = mvarIsSpyAction
        End Get
        Set(ByVal value As Boolean)
            mvarIsSpyAction = value
        End Set
    End Property

    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
#End Region
    '=======Table:DATA_HSKPLostFound==================
    '=======================================================
    'Service   : Declaration
    'DBTABLE: DATA_HSKPLostFound
    '=======================================================
    '=======Field declaration
    Private mvarID As Integer 'local copy
    ''' <summary>
    ''' The key that DeleteByParent sends to the _Delete_ByParent procedure; a value of 0 makes that
    ''' method return at once.
    ''' </summary>
    Private mvarParent As Integer 'local copy
    ''' <summary>
    ''' Date fields start at ZENLETEC_MIN_DATE, and GetObject maps null date columns to the same
    ''' value, so an unset field and a null column cannot be told apart.
    ''' </summary>
    Private mvarNgayThang As Date = ZENLETEC_MIN_DATE 'local copy
    Private mvarInRoom As Boolean 'local copy
    Private mvarLocation As String = "" 'local copy
    Private mvarCode As String = ""       '//Số phiếu
    Private mvarDescription As String = "" 'local copy
    Private mvarFounderName As String = "" 'local copy
    Private mvarFounderPos As String = "" 'local copy
    Private mvarFounderDept As String = "" 'local copy
    Private mvarReturnedDate As Date = ZENLETEC_MIN_DATE 'local copy
    Private mvarClaimantIDCard As String = "" 'local copy
    Private mvarWitnessedFO As String = "" 'local copy
    Private mvarWitnessesHSK As String = "" 'local copy
    Private mvarGuest As New BFOGuest05.BFOGuest
    Private mvarGuestName As String = "" 'local copy
    ''' <summary>
    ''' Read from an integer column; GetObject turns a null column into 0, which is Active.
    ''' </summary>
    Private mvarStatus As TypeStatus 'local copy
    Private mvarFlagType As Integer 'local copy
    Private mvarNguoiDung As New BNH_SECURYTY05.BSNguoiDung
    Private mvarCapDo As Integer 'local copy
    Private mvarTGTN As Date = ZENLETEC_MIN_DATE 'local copy
    ''' <summary>
    ''' On update its ID is saved unchanged. On insert it is not sent at all: mvarNguoiDung's ID
    ''' takes its place, and this in-memory object is left as it was.
    ''' </summary>
    Private mvarNguoiDung2 As New BNH_SECURYTY05.BSNguoiDung
    Private mvarTGTN2 As Date = ZENLETEC_MIN_DATE 'local copy
    Private mvarClaimantName As String = "" 'local copy
    '=======Property declaration
    Public Property ClaimantName() As String
        Get
            ClaimantName = mvarClaimantName
        End Get
        Set(ByVal Value As String)
            mvarClaimantName = Value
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

    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property

    Public Property NgayThang() As Date
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property

    Public Property InRoom() As Boolean
        Get
            InRoom = mvarInRoom
        End Get
        Set(ByVal Value As Boolean)
            mvarInRoom = Value
        End Set
    End Property

    Public Property Location() As String
        Get
            Location = mvarLocation
        End Get
        Set(ByVal Value As String)
            mvarLocation = Value
        End Set
    End Property

    Public Property Code() As String
        Get
            Code = mvarCode
        End Get
        Set(ByVal Value As String)
            mvarCode = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Description = mvarDescription
        End Get
        Set(ByVal Value As String)
            mvarDescription = Value
        End Set
    End Property

    Public Property FounderName() As String
        Get
            FounderName = mvarFounderName
        End Get
        Set(ByVal Value As String)
            mvarFounderName = Value
        End Set
    End Property

    Public Property FounderPos() As String
        Get
            FounderPos = mvarFounderPos
        End Get
        Set(ByVal Value As String)
            mvarFounderPos = Value
        End Set
    End Property

    Public Property FounderDept() As String
        Get
            FounderDept = mvarFounderDept
        End Get
        Set(ByVal Value As String)
            mvarFounderDept = Value
        End Set
    End Property

    Public Property ReturnedDate() As Date
        Get
            ReturnedDate = mvarReturnedDate
        End Get
        Set(ByVal Value As Date)
            mvarReturnedDate = Value
        End Set
    End Property

    Public Property ClaimantIDCard() As String
        Get
            ClaimantIDCard = mvarClaimantIDCard
        End Get
        Set(ByVal Value As String)
            mvarClaimantIDCard = Value
        End Set
    End Property

    Public Property WitnessedFO() As String
        Get
            WitnessedFO = mvarWitnessedFO
        End Get
        Set(ByVal Value As String)
            mvarWitnessedFO = Value
        End Set
    End Property

    Public Property WitnessesHSK() As String
        Get
            WitnessesHSK = mvarWitnessesHSK
        End Get
        Set(ByVal Value As String)
            mvarWitnessesHSK = Value
        End Set
    End Property

    ''' <summary>
    ''' Replacing this object changes which ID Save stores for the guest; GetObject also sets the ID
    ''' on whatever object is here at load time.
    ''' </summary>
    Public Property Guest() As BFOGuest05.BFOGuest
        Get
            Guest = mvarGuest
        End Get
        Set(ByVal Value As BFOGuest05.BFOGuest)
            mvarGuest = Value
        End Set
    End Property

    Public Property GuestName() As String
        Get
            GuestName = mvarGuestName
        End Get
        Set(ByVal Value As String)
            mvarGuestName = Value
        End Set
    End Property

    Public Property Status() As TypeStatus
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As TypeStatus)
            mvarStatus = Value
        End Set
    End Property

    Public Property FlagType() As Integer
        Get
            FlagType = mvarFlagType
        End Get
        Set(ByVal Value As Integer)
            mvarFlagType = Value
        End Set
    End Property

    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property

    Public Property CapDo() As Integer
        Get
            CapDo = mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property

    Public Property TGTN() As Date
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property

    Public Property NguoiDung2() As BNH_SECURYTY05.BSNguoiDung
        Get
            NguoiDung2 = mvarNguoiDung2
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung2 = Value
        End Set
    End Property

    Public Property TGTN2() As Date
        Get
            TGTN2 = mvarTGTN2
        End Get
        Set(ByVal Value As Date)
            mvarTGTN2 = Value
        End Set
    End Property

#Region " Nothing "
    '=======General Function Declaration
    Private Function GetObject(ByRef myReader As OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        ' Reads at most one row. If the reader has no row, every field keeps its previous value,
        ' but the three linked objects are still reloaded with the IDs they already hold.
        Try
            If myReader.Read Then
                ' IIf evaluates both branches, which is harmless here because GetValue on a null
                ' column returns DBNull.Value instead of failing. Option Strict Off lets the
                ' Object result convert into each field's type.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarNgayThang = IIf(myReader.IsDBNull(2), ZENLETEC_MIN_DATE, myReader.GetValue(2))
                mvarInRoom = IIf(myReader.IsDBNull(3), False, myReader.GetValue(3))
                mvarLocation = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarCode = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarDescription = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarFounderName = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarFounderPos = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                mvarFounderDept = IIf(myReader.IsDBNull(9), "", myReader.GetValue(9))
                mvarReturnedDate = IIf(myReader.IsDBNull(10), ZENLETEC_MIN_DATE, myReader.GetValue(10))
                mvarClaimantIDCard = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                mvarWitnessedFO = IIf(myReader.IsDBNull(12), "", myReader.GetValue(12))
                mvarWitnessesHSK = IIf(myReader.IsDBNull(13), "", myReader.GetValue(13))
                ' Only the guest ID is taken from the row; the rest of the guest is filled by its
                ' own Load after the reader closes.
                mvarGuest.ID = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarGuestName = IIf(myReader.IsDBNull(15), "", myReader.GetValue(15))
                mvarStatus = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
                mvarFlagType = IIf(myReader.IsDBNull(17), 0, myReader.GetValue(17))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(18), 0, myReader.GetValue(18))
                mvarCapDo = IIf(myReader.IsDBNull(19), 0, myReader.GetValue(19))
                mvarTGTN = IIf(myReader.IsDBNull(20), ZENLETEC_MIN_DATE, myReader.GetValue(20))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(21), 0, myReader.GetValue(21))
                mvarTGTN2 = IIf(myReader.IsDBNull(22), ZENLETEC_MIN_DATE, myReader.GetValue(22))
            End If
            ' The row is read only up to column 22, so ClaimantName is not set on this path and
            ' keeps whatever value it held before.
            myReader.Close()
            ' The linked objects get the same OLE DB connection and IO mode, and Load(True) makes
            ' them read through their OLE DB path as well.
            mvarGuest.ACCWork = ACCWork : mvarGuest.DataIOMethod = DataIOMethod
            mvarGuest.Load(True)
            mvarNguoiDung.ACCWork = ACCWork : mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load(True)
            mvarNguoiDung2.ACCWork = ACCWork : mvarNguoiDung2.DataIOMethod = DataIOMethod
            mvarNguoiDung2.Load(True)
            GetObject = True
        Catch e As Exception
            ' Closes the reader on failure, so a reader left open does not block the connection.
            ' GetObject then returns False, the default value.
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Does the same as the OLE DB version, but for SQL Server. It also reads column 23 as
    ''' ClaimantName, so this reader must return 24 columns in this order.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarNgayThang = IIf(myReader.IsDBNull(2), ZENLETEC_MIN_DATE, myReader.GetValue(2))
                mvarInRoom = IIf(myReader.IsDBNull(3), False, myReader.GetValue(3))
                mvarLocation = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarCode = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarDescription = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarFounderName = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarFounderPos = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                mvarFounderDept = IIf(myReader.IsDBNull(9), "", myReader.GetValue(9))
                mvarReturnedDate = IIf(myReader.IsDBNull(10), ZENLETEC_MIN_DATE, myReader.GetValue(10))
                mvarClaimantIDCard = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                mvarWitnessedFO = IIf(myReader.IsDBNull(12), "", myReader.GetValue(12))
                mvarWitnessesHSK = IIf(myReader.IsDBNull(13), "", myReader.GetValue(13))
                mvarGuest.ID = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarGuestName = IIf(myReader.IsDBNull(15), "", myReader.GetValue(15))
                mvarStatus = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
                mvarFlagType = IIf(myReader.IsDBNull(17), 0, myReader.GetValue(17))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(18), 0, myReader.GetValue(18))
                mvarCapDo = IIf(myReader.IsDBNull(19), 0, myReader.GetValue(19))
                mvarTGTN = IIf(myReader.IsDBNull(20), ZENLETEC_MIN_DATE, myReader.GetValue(20))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(21), 0, myReader.GetValue(21))
                mvarTGTN2 = IIf(myReader.IsDBNull(22), ZENLETEC_MIN_DATE, myReader.GetValue(22))
                mvarClaimantName = IIf(myReader.IsDBNull(23), "", myReader.GetValue(23))

            End If
            ' The reader is closed before the three Load calls because they run on the same DBWork
            ' connection. A connection without multiple active result sets allows only one open
            ' reader.
            myReader.Close()
            ' Each linked object is given DBWork and then loaded by its own ID; an ID of 0 from a
            ' null column is loaded as well.
            mvarGuest.DBWork = DBWork : mvarGuest.DataIOMethod = DataIOMethod
            mvarGuest.Load()
            mvarNguoiDung.DBWork = DBWork : mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load()
            mvarNguoiDung2.DBWork = DBWork : mvarNguoiDung2.DataIOMethod = DataIOMethod
            mvarNguoiDung2.Load()
            GetObject = True
        Catch e As Exception
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#Region " Description web method of PopulateFromDB, PopulateToDB, Validate, Delete "
    'Summary:method to populate data from database
    'PostCondition:Assign value to all field var
    'Param: none 
    'return: none
    'DateCreate: 02/05/2003
    '****************************************'
    'Modified:02/25/2003
    '****************************************'
#End Region
    Public Overrides Function Load() As Boolean
        Dim strSQL As String
        Dim myCommand As New SqlCommand
        Try
            ' With the default table name this runs DATA_HSKPLostFound_Load, passing mvarID as its
            ' only parameter.
            strSQL = TableName & "_Load"
            myCommand.CommandText = strSQL
            myCommand.Connection = DBWork
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader
            ' The reader stays open here and is closed by GetObject, on success or failure.
            myReader = myCommand.ExecuteReader()
            ' GetObject returns True even when no row matched the ID, and so does Load.
            If Not GetObject(myReader) Then Return False
            ' GetObject has already closed the reader; these lines only drop the references.
            myReader = Nothing
            myCommand = Nothing
            Load = True
        Catch e As Exception
            ' Any failure in building or running the command is shown here, and Load returns
            ' False, the default value.
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    'Summary:method populate data from database
    'PostCondition:every field will be filled by value from database,
    'Param: IsAccess: True if is a Access connection
    'return: none
    'DateCreate: 02/05/2003
    Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim strSQL As String
        Dim myCommand As New OleDbCommand
        Try
            ' Runs the same procedure name as the SQL Server Load, but on ACCWork, and the reader
            ' goes to the OLE DB GetObject.
            strSQL = TableName & "_Load"
            myCommand.CommandText = strSQL
            myCommand.Connection = ACCWork
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As OleDbDataReader
            myReader = myCommand.ExecuteReader()
            ' The OLE DB GetObject does not read ClaimantName, so after this Load that property
            ' still holds its earlier value.
            If Not GetObject(myReader, True) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Load = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

    '=====================
    '=======================================================
    'Service   : Finish
    '=======================================================

    '=======================================================
    'Service   : Nothing
    '=======================================================

    '=======================================================
    'Service   : Nothing
    '=======================================================
#End Region

    Public Overrides Function Save() As Boolean
        Dim myCommand As New SqlCommand
        Dim myTrans As SqlTransaction
        Dim Edit As Boolean
        If mvarID = 0 Then
            myCommand.CommandText = TableName + "_Insert"
            myCommand.Parameters.Add("@mvarID", mvarID)
            ' Marked as output so the procedure can return the new key, which is copied into
            ' mvarID after the call.
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            ' Remembered separately because mvarID is no longer 0 after an insert; the audit step
            ' needs to know which case ran.
            Edit = True
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.CommandText = TableName + "_Update"
        End If
        ' Every parameter below is built outside the Try block, so an error here, for example a
        ' Nothing Guest object, is not caught by this method.
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.Add("@mvarParent", mvarParent)
        myCommand.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        myCommand.Parameters.Add("@mvarInRoom", mvarInRoom)
        myCommand.Parameters.Add("@mvarLocation", mvarLocation)
        myCommand.Parameters.Add("@mvarCode", mvarCode)
        myCommand.Parameters.Add("@mvarDescription", mvarDescription)
        myCommand.Parameters.Add("@mvarFounderName", mvarFounderName)
        myCommand.Parameters.Add("@mvarFounderPos", mvarFounderPos)
        myCommand.Parameters.Add("@mvarFounderDept", mvarFounderDept)
        myCommand.Parameters.Add("@mvarReturnedDate", mvarReturnedDate)
        myCommand.Parameters.Add("@mvarClaimantIDCard", mvarClaimantIDCard)
        myCommand.Parameters.Add("@mvarWitnessedFO", mvarWitnessedFO)
        myCommand.Parameters.Add("@mvarWitnessesHSK", mvarWitnessesHSK)
        ' Only the IDs of the linked guest and user objects are stored; their other fields are not
        ' saved here.
        myCommand.Parameters.Add("@mvarGuest", mvarGuest.ID)
        myCommand.Parameters.Add("@mvarGuestName", mvarGuestName)
        myCommand.Parameters.Add("@mvarStatus", mvarStatus)
        myCommand.Parameters.Add("@mvarFlagType", mvarFlagType)
        myCommand.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        myCommand.Parameters.Add("@mvarCapDo", mvarCapDo)
        ' mvarTGTN is passed to GetServeDate before its value goes into the parameter. On insert
        ' and update alike, whatever that call leaves in the field is what gets saved.
        GetServeDate(mvarTGTN, DBWork)
        myCommand.Parameters.Add("@mvarTGTN", mvarTGTN)
        ' On insert, the second user and time pair comes from the current user and a fresh
        ' GetServeDate call. On update, the stored mvarNguoiDung2 ID and mvarTGTN2 are sent
        ' unchanged.
        If mvarID = 0 Then
            myCommand.Parameters.Add("@mvarNguoiDung2", mvarNguoiDung.ID)
            GetServeDate(mvarTGTN2, DBWork)
        Else
            myCommand.Parameters.Add("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If
        myCommand.Parameters.Add("@mvarTGTN2", mvarTGTN2)
        myCommand.Parameters.Add("@mvarClaimantName", mvarClaimantName)
        Try
            ' The procedure call runs inside a transaction on DBWork, so a failure before Commit
            ' leaves no partial row.
            myTrans = DBWork.BeginTransaction()
            myCommand.Transaction = myTrans
            myCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                ' The output parameter is read before Commit. Under Option Strict Off it is
                ' converted to Integer as it is assigned.
                mvarID = myCommand.Parameters("@mvarID").Value
            End If
            myTrans.Commit()
            '//Spy action
            If mvarIsSpyAction Then
                ' The audit record is written after Commit, outside the transaction, so if it
                ' fails the lost-and-found row stays saved.
                With New BSHotelSercurity.BSTheoDoiHanhDong
                    .DBWork = DBWork : .DataIOMethod = DataIOMethod
                    ' Links the audit entry to the user whose ID was saved in @mvarNguoiDung.
                    .Parent = mvarNguoiDung
                    .ObjectID = mvarID
                    ' The Edit flag set before the insert chooses between the two action codes,
                    ' because mvarID is already filled in by this point.
                    If Edit Then
                        .ActionID = 124 '//HSK_BAOCAOMATDOTHAT_SUA
                    Else
                        .ActionID = 123 '//HSK_BAOCAOMATDOTHAT_THEM
                    End If
                    .TableID = 104 '//DATA_HSKLOSTFOUND
                    ' The audit entry's NgayThang is handed to GetServeDate before the audit
                    ' record is saved.
                    GetServeDate(.NgayThang, DBWork)
                    .Save()
                End With
            End If
            Save = True
        Catch e As Exception
            ' After Commit, SqlTransaction.Connection becomes Nothing. If the audit step fails,
            ' this guard skips Rollback on the already committed transaction; it also covers a
            ' failed BeginTransaction, where myTrans is Nothing.
            If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then myTrans.Rollback()
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' False is returned even when the failure came from the audit step after the row was
            ' committed.
            Save = False
        End Try
        myCommand = Nothing
    End Function
    Public Overrides Overloads Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        If mvarID = 0 Then
            myCommand.CommandText = TableName + "_Insert"
        Else
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.CommandText = TableName + "_Update"
        End If
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        ' OLE DB binds these parameters by position, not by name, so the order of the Add calls
        ' must match the order of the procedure's parameters. On insert, Parent comes first.
        myCommand.Parameters.Add("@mvarParent", mvarParent)
        myCommand.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        myCommand.Parameters.Add("@mvarInRoom", mvarInRoom)
        myCommand.Parameters.Add("@mvarLocation", mvarLocation)
        myCommand.Parameters.Add("@mvarCode", mvarCode)
        myCommand.Parameters.Add("@mvarDescription", mvarDescription)
        myCommand.Parameters.Add("@mvarFounderName", mvarFounderName)
        myCommand.Parameters.Add("@mvarFounderPos", mvarFounderPos)
        myCommand.Parameters.Add("@mvarFounderDept", mvarFounderDept)
        myCommand.Parameters.Add("@mvarReturnedDate", mvarReturnedDate)
        myCommand.Parameters.Add("@mvarClaimantIDCard", mvarClaimantIDCard)
        myCommand.Parameters.Add("@mvarWitnessedFO", mvarWitnessedFO)
        myCommand.Parameters.Add("@mvarWitnessesHSK", mvarWitnessesHSK)
        myCommand.Parameters.Add("@mvarGuest", mvarGuest.ID)
        myCommand.Parameters.Add("@mvarGuestName", mvarGuestName)
        myCommand.Parameters.Add("@mvarStatus", mvarStatus)
        myCommand.Parameters.Add("@mvarFlagType", mvarFlagType)
        myCommand.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        myCommand.Parameters.Add("@mvarCapDo", mvarCapDo)
        GetServeDate(mvarTGTN, DBWork)
        myCommand.Parameters.Add("@mvarTGTN", mvarTGTN)
        If mvarID = 0 Then
            myCommand.Parameters.Add("@mvarNguoiDung2", mvarNguoiDung.ID)
            GetServeDate(mvarTGTN2, DBWork)
        Else
            myCommand.Parameters.Add("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If
        myCommand.Parameters.Add("@mvarTGTN2", mvarTGTN2)
        myCommand.Parameters.Add("@mvarClaimantName", mvarClaimantName)
        Try
            ' mvarID is checked again after the call; it is still 0 only on the insert path.
            myCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim myCmd As New OleDbCommand
                myCmd.Connection = ACCWork
                ' @@IDENTITY returns the last identity created on this connection, so it must run
                ' on ACCWork right after the insert, before any other insert there.
                myCmd.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = CType(myCmd.ExecuteScalar(), Integer)
                    myCmd = Nothing
                Catch e As Exception
                    myCmd = Nothing
                    MessageBox.Show(e.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Returns False with the row already inserted and mvarID still 0, so calling
                    ' Save again would run _Insert a second time.
                    Return False
                End Try
            End If
            Save = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCommand = Nothing
    End Function

    '=====================
    '=======================================================
    'Service   : Finish
    '=======================================================

    '=======================================================
    'Service   : Nothing
    '=======================================================

    '=======================================================
    'Service   : Nothing
    '=======================================================

    Public Enum TypeStatus
        ''' <summary>
        ''' Stored as an integer column; a null status loads as 0, which is Active.
        ''' </summary>
        Active = 0
        Deactive = 1
    End Enum
    ''' <summary>
    ''' Each new instance raises the shared counter and keeps the new value as its own Count.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        TableName = "DATA_HSKPLostFound"
    End Sub

    ''' <summary>
    ''' TableName is first set to the default and then overwritten by Table, so every procedure name
    ''' is built from the value passed in.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        TableName = "DATA_HSKPLostFound"
        TableName = Table
    End Sub

    ''' <summary>
    ''' Accepts either a ListView, where a new row is appended and filled, or an existing
    ''' ListViewItem, which is refilled in place using its owning view's column count.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Try
            Dim myLv As ListView
            Dim myLvi As ListViewItem
            Dim i As Integer, nCol As Integer
            ' Any other type makes the CType below throw; the Catch shows the error and the method
            ' returns False.
            If TypeOf (Lv) Is System.Windows.Forms.ListView Then
                myLv = CType(Lv, ListView)
                myLvi = myLv.Items.Add("")
                nCol = myLv.Columns.Count
                ' A new ListViewItem already has one subitem for its Text, so this loop leaves
                ' nCol plus 1 subitems. With 7 columns that makes 8, and indexes 1 to 6 are
                ' written below.
                For i = 1 To nCol
                    myLvi.SubItems.Add("")
                Next i
            Else
                ' When an item is passed, no subitems are added, so it must already have enough of
                ' them for the column count. Otherwise, SubItems.Item throws and the method
                ' returns False.
                myLvi = CType(Lv, ListViewItem)
                myLv = myLvi.ListView
            End If
            With myLvi
                ' Tag holds this object, so a caller can get the record back from the selected
                ' row.
                .Tag = Me
                ' Columns fill in a fixed order: date found, location, code, description, finder,
                ' returned date and claimant ID card. More than 7 columns fill the first 7; a
                ' view with none has no cells written, though Tag is still set.
                Select Case myLv.Columns.Count
                    Case 1
                        ' Under Option Strict Off the Date converts to text in the current
                        ' culture's format; an unset date shows the text of ZENLETEC_MIN_DATE.
                        .Text = mvarNgayThang
                    Case 2
                        .Text = mvarNgayThang
                        .SubItems.Item(1).Text = mvarLocation
                    Case 3
                        .Text = mvarNgayThang
                        .SubItems.Item(1).Text = mvarLocation
                        .SubItems.Item(2).Text = mvarCode
                    Case 4
                        .Text = mvarNgayThang
                        .SubItems.Item(1).Text = mvarLocation
                        .SubItems.Item(2).Text = mvarCode
                        .SubItems.Item(3).Text = mvarDescription
                    Case 5
                        .Text = mvarNgayThang
                        .SubItems.Item(1).Text = mvarLocation
                        .SubItems.Item(2).Text = mvarCode
                        .SubItems.Item(3).Text = mvarDescription
                        .SubItems.Item(4).Text = mvarFounderName
                    Case 6
                        .Text = mvarNgayThang
                        .SubItems.Item(1).Text = mvarLocation
                        .SubItems.Item(2).Text = mvarCode
                        .SubItems.Item(3).Text = mvarDescription
                        .SubItems.Item(4).Text = mvarFounderName
                        .SubItems.Item(5).Text = mvarReturnedDate
                    Case Is >= 7
                        .Text = mvarNgayThang
                        .SubItems.Item(1).Text = mvarLocation
                        .SubItems.Item(2).Text = mvarCode
                        .SubItems.Item(3).Text = mvarDescription
                        .SubItems.Item(4).Text = mvarFounderName
                        .SubItems.Item(5).Text = mvarReturnedDate
                        .SubItems.Item(6).Text = mvarClaimantIDCard
                End Select
            End With
            myLvi = Nothing
            myLv = Nothing
            ShowToListView = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Refills the row at index nPos rather than adding one; the columns are filled in the same
    ''' fixed order as the other overload.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            Dim myLv As ListView
            Dim myLvi As ListViewItem
            If TypeOf (Lv) Is System.Windows.Forms.ListView Then
                myLv = CType(Lv, ListView)
                ' An nPos outside the item range makes Items throw, and the method then shows the
                ' error and returns False. Nothing is added here, so the row must already have its
                ' subitems.
                myLvi = myLv.Items(nPos)
            Else
                myLvi = CType(Lv, ListViewItem)
                myLv = myLvi.ListView
            End If
            With myLvi
                .Tag = Me
                Select Case myLv.Columns.Count
                    Case 1
                        .Text = mvarNgayThang
                    Case 2
                        .Text = mvarNgayThang
                        .SubItems.Item(1).Text = mvarLocation
                    Case 3
                        .Text = mvarNgayThang
                        .SubItems.Item(1).Text = mvarLocation
                        .SubItems.Item(2).Text = mvarCode
                    Case 4
                        .Text = mvarNgayThang
                        .SubItems.Item(1).Text = mvarLocation
                        .SubItems.Item(2).Text = mvarCode
                        .SubItems.Item(3).Text = mvarDescription
                    Case 5
                        .Text = mvarNgayThang
                        .SubItems.Item(1).Text = mvarLocation
                        .SubItems.Item(2).Text = mvarCode
                        .SubItems.Item(3).Text = mvarDescription
                        .SubItems.Item(4).Text = mvarFounderName
                    Case 6
                        .Text = mvarNgayThang
                        .SubItems.Item(1).Text = mvarLocation
                        .SubItems.Item(2).Text = mvarCode
                        .SubItems.Item(3).Text = mvarDescription
                        .SubItems.Item(4).Text = mvarFounderName
                        .SubItems.Item(5).Text = mvarReturnedDate
                    Case Is >= 7
                        .Text = mvarNgayThang
                        .SubItems.Item(1).Text = mvarLocation
                        .SubItems.Item(2).Text = mvarCode
                        .SubItems.Item(3).Text = mvarDescription
                        .SubItems.Item(4).Text = mvarFounderName
                        .SubItems.Item(5).Text = mvarReturnedDate
                        .SubItems.Item(6).Text = mvarClaimantIDCard
                End Select
            End With
            myLvi = Nothing
            myLv = Nothing
            ShowToListView = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '=======================================================
    'Service   : Copy
    'Purpose   : Return Clone of Current Object 
    'Date      : Feb 12, 2004 3:25:29 PM
    '=======================================================
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BHSKPLostFound
        ' Returns Nothing if cloning fails. With IsSave set, the copy is written as a new row
        ' through the SQL Server or OLE DB Save, chosen by IsAccess.
        Try
            ' Constructing this throwaway object raises the shared counter, and the next lines
            ' pass that new value to the clone.
            Copy = New BHSKPLostFound
            ' MemberwiseClone copies fields shallowly, so the clone shares the same Guest,
            ' NguoiDung and NguoiDung2 objects with the original, and changing one shows through
            ' the other.
            Copy = CType(Me.MemberwiseClone(), BHSKPLostFound)
            ' A clone does not run a constructor, so its Count is set by hand to the value the
            ' line above produced.
            Copy.mvarCountMe = mvarCount
            ' With ID 0, a later Save on the copy takes the insert path and gets a new key instead
            ' of overwriting the original's row.
            Copy.ID = 0
            If IsSave Then
                ' Because the copy's ID is 0, Save treats it as new: it refreshes TGTN and TGTN2
                ' and sends NguoiDung's ID for the second user.
                If Not IsAccess Then Copy.Save() Else Copy.Save(True)
            End If
        Catch e As Exception
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '=======================================================
    'Service   : Nothing
    'Purpose   : Nothing
    'Date      : 12/02/04
    '=======================================================

    '=======================================================
    'Service   : Nothing
    'Purpose   : Nothing
    'Date      : 12/02/04
    '=======================================================
    Public Overrides Function Delete() As Boolean
        Dim strSQL As String
        Dim myCommand As New SqlCommand
        ' An object whose ID is 0 has never been saved, so there is no row to remove, and True is
        ' returned without calling the database.
        If mvarID = 0 Then Delete = True : Exit Function
        myCommand = New SqlCommand
        ' Removes a single row: the procedure receives only @mvarID. The fields in memory,
        ' including ID, are left as they are.
        myCommand.CommandText = TableName + "_Delete"
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.Add("@mvarID", mvarID)
        Try
            myCommand.ExecuteNonQuery()
            Delete = True
        Catch e As Exception
            ' Exit Function leaves the default False as the result.
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
        myCommand = Nothing
    End Function
#Region " Description web method of PopulateFromDB, PopulateToDB, Validate, Delete "
    'Summary:method delete data from database
    'PostCondition:delete a object from database identify by variable mvarID
    'return true if successful, else return false
    'DateCreate: 02/05/2003
#End Region
    '***************************************
    Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        ' Uses the same rule as the SQL Server Delete; only the connection differs.
        If mvarID = 0 Then Delete = True : Exit Function
        myCommand = New OleDbCommand
        myCommand.CommandText = TableName + "_Delete"
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.Add("@mvarID", mvarID)
        Try
            myCommand.ExecuteNonQuery()
            Delete = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Set explicitly here, though the result would already be False by default.
            Delete = False
            Exit Function
        End Try
        myCommand = Nothing
    End Function
    '=====================

    '=======================================================
    'Service   : Nothing
    'Purpose   : Nothing
    'Date      : 12/02/04
    '=======================================================
    Public Function DeleteByParent() As Boolean
        Dim strSQL As String
        Dim myCommand As New SqlCommand
        ' The check is on Parent, and the procedure is keyed on Parent, so every row with this
        ' Parent is removed.
        If mvarParent = 0 Then DeleteByParent = True : Exit Function
        myCommand = New SqlCommand
        ' Removes rows by Parent rather than by ID, so it can remove several rows in one call,
        ' including this object's own row if its Parent matches.
        myCommand.CommandText = TableName + "_Delete_ByParent"
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.Add("@mvarParent", mvarParent)
        Try
            myCommand.ExecuteNonQuery()
            DeleteByParent = True
        Catch e As Exception
            ' On failure the result stays False; rows already removed by the procedure before the
            ' error are not restored, because no transaction is used.
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
        myCommand = Nothing
    End Function
#Region " Description web method of PopulateFromDB, PopulateToDB, Validate, Delete "
    'Summary:method delete data from database
    'PostCondition:delete objects from database identify by variable mvarParent
    'return true if successful, else return false
    'DateCreate: 02/05/2003
#End Region
    '***************************************
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        ' Same rule as the SQL Server DeleteByParent: a Parent of 0 returns True without calling
        ' the procedure.
        If mvarParent = 0 Then DeleteByParent = True : Exit Function
        ' Runs the same procedure name on ACCWork, passing Parent as its only parameter.
        myCommand = New OleDbCommand
        myCommand.CommandText = TableName + "_Delete_ByParent"
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.Add("@mvarParent", mvarParent)
        Try
            myCommand.ExecuteNonQuery()
            DeleteByParent = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Reports failure after the message box; as in the SQL Server version, no transaction
            ' wraps the call.
            DeleteByParent = False
        End Try
        myCommand = Nothing
    End Function
    '=====================
End Class
