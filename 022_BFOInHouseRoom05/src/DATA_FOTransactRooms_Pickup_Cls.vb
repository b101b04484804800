' Maps one row of DATA_FOTransactRooms_Pickup to and from a data object, through stored procedures
' named from TableName on a SQL Server connection (DBWork) or an OleDb connection (ACCWork). Load,
' LoadByGUID and Load(IsAccess) run a query and pass the reader to a GetObject overload, which
' copies columns by position into the private fields and then prepares the linked user and vehicle
' objects. Save and Save(IsAccess) insert when the ID is 0 and update otherwise. The SQL Save also
' writes an action-log record when IsSpyAction is set. Copy clones the object and can save the
' clone as a new row, and the Delete methods remove rows by ID or by Parent.
Imports System.Data.OleDb
Imports BNH_SECURYTY05.BSNguoiDung
Imports BNH_SECURYTY05.BNH_SECURYTY05
Imports BLData60.BNHDate60Function
Imports BLData60.BNHGridFunctions
Imports BLData60.BNHBaseDataClass
Imports BSHotelSercurity.BSTheoDoiHanhDong
Imports BSHotelSercurity.BSHSubFunctions
''' <summary>
''' Relies on inherited members that are not declared here: TableName, DBWork, ACCWork,
''' DataIOMethod, Title and GetServeDate.
''' </summary>
Public Class DATA_FOTransactRooms_Pickup_Cls
    Inherits BLData60.BNHBaseDataClass

    ''' <summary>
    ''' Shared by every instance of the class. Each constructor increments it, so it counts the
    ''' instances created so far in the process.
    ''' </summary>
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' Holds the shared counter's value at construction, so the third instance created reports
    ''' Count = 3.
    ''' </summary>
    Private mvarCountMe As Integer

    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property
    ''' <summary>
    ''' Defaults to True. Only the SQL Save reads it, to decide whether to write an action-log
    ''' record after a successful commit.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True
    Private mvarReportFileName As String
    Public Property IsSpyAction() As Boolean
        Get
            IsSpyAction = mvarIsSpyAction
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSpyAction = Value
        End Set
    End Property
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    Private mvarID As Integer
    Private mvarParent As Integer
    ''' <summary>
    ''' GetObject reads a null status column as 0, which is Active.
    ''' </summary>
    Public Enum TypeStatus
        Active = 0
        Deactive = 1
    End Enum
    ''' <summary>
    ''' Each new instance gets a fresh GUID. LoadByGUID searches on it, and Copy carries it over
    ''' unchanged to the clone.
    ''' </summary>
    Private mvarGUID As Guid = Guid.NewGuid
    Private mvarLongtitude As Double
    Private mvarLatitude As Double
    Private mvarMaDiemDon As String = ""
    Private mvarTenDiemDon As String = ""
    Private mvarDienThoai As String = ""
    Private mvarGhiChu As String = ""
    ''' <summary>
    ''' Guid.Empty means no vehicle is linked, and GetObject then skips loading PickUpVehicleObj.
    ''' </summary>
    Private mvarPickUpVehicle As Guid = Guid.Empty
    ''' <summary>
    ''' BNH_MIN_DATE is the empty-date value here, and GetObject writes the same value for a null
    ''' date column.
    ''' </summary>
    Private mvarPickUpTime As Date = BNH_MIN_DATE
    Private mvarNguoiDung As New BNH_SECURYTY05.BSNguoiDung
    Private mvarTGTN As Date = BNH_MIN_DATE
    ''' <summary>
    ''' On insert, Save sends NguoiDung's ID for this field. On update, it sends this object's own
    ''' ID unchanged.
    ''' </summary>
    Private mvarNguoiDung2 As New BNH_SECURYTY05.BSNguoiDung
    Private mvarTGTN2 As Date = BNH_MIN_DATE
    Private mvarIsDeleted As Boolean
    Private mvarStatus As TypeStatus

    ''' <summary>
    ''' These objects are filled only by the SQL GetObject, and only when the matching GUID field is
    ''' not empty. Otherwise they stay the blank instances created here.
    ''' </summary>
    Private mvarPickUpVehicleObj As New DMUC_CHCarPickup_Cls
    Private mvarPickUpVehicleDepartureObj As New DMUC_CHCarPickup_Cls
    ''' <summary>
    ''' Only the SQL reader (columns 17 and 18) and the SQL Save use this field and
    ''' PickUpVehicleDeparture. The Access path neither reads nor writes them.
    ''' </summary>
    Private mvarDiemTraKhach As String = ""
    Private mvarPickUpVehicleDeparture As Guid = Guid.Empty

    Public Property PickUpVehicleDeparture As Guid
        Get
            PickUpVehicleDeparture = mvarPickUpVehicleDeparture
        End Get
        Set(value As Guid)
            mvarPickUpVehicleDeparture = value
        End Set
    End Property

    Public Property DiemTraKhach As String
        Get
            DiemTraKhach = mvarDiemTraKhach
        End Get
        Set(value As String)
            mvarDiemTraKhach = value
        End Set
    End Property

    Public Property PickUpVehicleDepartureObj As DMUC_CHCarPickup_Cls
        Get
            Return mvarPickUpVehicleDepartureObj
        End Get
        Set(value As DMUC_CHCarPickup_Cls)
            mvarPickUpVehicleDepartureObj = value
        End Set
    End Property
    Public Property PickUpVehicleObj As DMUC_CHCarPickup_Cls
        Get
            Return mvarPickUpVehicleObj
        End Get
        Set(value As DMUC_CHCarPickup_Cls)
            mvarPickUpVehicleObj = value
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
    Public Property GUID() As Guid
        Get
            GUID = mvarGUID
        End Get
        Set(ByVal Value As Guid)
            mvarGUID = Value
        End Set
    End Property
    Public Property Longtitude() As Double
        Get
            Longtitude = mvarLongtitude
        End Get
        Set(ByVal Value As Double)
            mvarLongtitude = Value
        End Set
    End Property
    Public Property Latitude() As Double
        Get
            Latitude = mvarLatitude
        End Get
        Set(ByVal Value As Double)
            mvarLatitude = Value
        End Set
    End Property
    Public Property MaDiemDon() As String
        Get
            MaDiemDon = mvarMaDiemDon
        End Get
        Set(ByVal Value As String)
            mvarMaDiemDon = Value
        End Set
    End Property
    Public Property TenDiemDon() As String
        Get
            TenDiemDon = mvarTenDiemDon
        End Get
        Set(ByVal Value As String)
            mvarTenDiemDon = Value
        End Set
    End Property
    Public Property DienThoai() As String
        Get
            DienThoai = mvarDienThoai
        End Get
        Set(ByVal Value As String)
            mvarDienThoai = Value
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
    Public Property PickUpVehicle() As Guid
        Get
            PickUpVehicle = mvarPickUpVehicle
        End Get
        Set(ByVal Value As Guid)
            mvarPickUpVehicle = Value
        End Set
    End Property
    Public Property PickUpTime() As Date
        Get
            PickUpTime = mvarPickUpTime
        End Get
        Set(ByVal Value As Date)
            mvarPickUpTime = Value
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
    Public Property IsDeleted() As Boolean
        Get
            IsDeleted = mvarIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            mvarIsDeleted = Value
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
    ''' <summary>
    ''' Copies the first row of the OleDb reader into the fields, closes the reader, then loads both
    ''' user objects over ACCWork. If the reader has no row, the fields keep their current values
    ''' and the function still returns True. It returns False only after an exception, which it
    ''' reports in a message box.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then
                ' IIf evaluates both branches, so GetValue runs even for a null column. It returns
                ' DBNull there, and that value is discarded. The Object result is then converted
                ' to the field's type.
                mvarID = IIf(myReader.IsDBNull(0) = True, 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1) = True, 0, myReader.GetValue(1))
                mvarGUID = IIf(myReader.IsDBNull(2) = True, Guid.Empty, myReader.GetValue(2))
                mvarLongtitude = IIf(myReader.IsDBNull(3) = True, 0, myReader.GetValue(3))
                mvarLatitude = IIf(myReader.IsDBNull(4) = True, 0, myReader.GetValue(4))
                mvarMaDiemDon = IIf(myReader.IsDBNull(5) = True, "", myReader.GetValue(5))
                mvarTenDiemDon = IIf(myReader.IsDBNull(6) = True, "", myReader.GetValue(6))
                mvarDienThoai = IIf(myReader.IsDBNull(7) = True, "", myReader.GetValue(7))
                mvarGhiChu = IIf(myReader.IsDBNull(8) = True, "", myReader.GetValue(8))
                mvarPickUpVehicle = IIf(myReader.IsDBNull(9) = True, Guid.Empty, myReader.GetValue(9))
                mvarPickUpTime = IIf(myReader.IsDBNull(10) = True, BNH_MIN_DATE, myReader.GetValue(10))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(11) = True, 0, myReader.GetValue(11))
                mvarTGTN = IIf(myReader.IsDBNull(12) = True, BNH_MIN_DATE, myReader.GetValue(12))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(13) = True, 0, myReader.GetValue(13))
                mvarTGTN2 = IIf(myReader.IsDBNull(14) = True, BNH_MIN_DATE, myReader.GetValue(14))
                mvarIsDeleted = IIf(myReader.IsDBNull(15) = True, False, myReader.GetValue(15))
                ' Reads 17 columns (0 to 16), the same number of values Save(IsAccess) sends apart
                ' from the ID.
                mvarStatus = IIf(myReader.IsDBNull(16) = True, 0, myReader.GetValue(16))
            End If
            ' The reader is closed first, so the user loads below use ACCWork without this reader
            ' still open on it.
            myReader.Close()
            mvarNguoiDung.ACCWork = ACCWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            ' Load(True) runs with whatever ID was read, which is 0 when column 11 was null.
            mvarNguoiDung.Load(True)
            mvarNguoiDung2.ACCWork = ACCWork
            mvarNguoiDung2.DataIOMethod = DataIOMethod
            mvarNguoiDung2.Load(True)

            GetObject = True
        Catch ex As Exception
            myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The SQL Server form of GetObject. It reads 19 columns (0 to 18) and resolves the two vehicle
    ''' GUIDs into vehicle objects. Unlike the Access overload, it only wires the user objects to
    ''' DBWork and does not load them, so callers must call their Load to get more than the ID.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlClient.SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0) = True, 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1) = True, 0, myReader.GetValue(1))
                mvarGUID = IIf(myReader.IsDBNull(2) = True, Guid.Empty, myReader.GetValue(2))
                mvarLongtitude = IIf(myReader.IsDBNull(3) = True, 0, myReader.GetValue(3))
                mvarLatitude = IIf(myReader.IsDBNull(4) = True, 0, myReader.GetValue(4))
                mvarMaDiemDon = IIf(myReader.IsDBNull(5) = True, "", myReader.GetValue(5))
                mvarTenDiemDon = IIf(myReader.IsDBNull(6) = True, "", myReader.GetValue(6))
                mvarDienThoai = IIf(myReader.IsDBNull(7) = True, "", myReader.GetValue(7))
                mvarGhiChu = IIf(myReader.IsDBNull(8) = True, "", myReader.GetValue(8))
                mvarPickUpVehicle = IIf(myReader.IsDBNull(9) = True, Guid.Empty, myReader.GetValue(9))
                mvarPickUpTime = IIf(myReader.IsDBNull(10) = True, BNH_MIN_DATE, myReader.GetValue(10))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(11) = True, 0, myReader.GetValue(11))
                mvarTGTN = IIf(myReader.IsDBNull(12) = True, BNH_MIN_DATE, myReader.GetValue(12))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(13) = True, 0, myReader.GetValue(13))
                mvarTGTN2 = IIf(myReader.IsDBNull(14) = True, BNH_MIN_DATE, myReader.GetValue(14))
                mvarIsDeleted = IIf(myReader.IsDBNull(15) = True, False, myReader.GetValue(15))
                mvarStatus = IIf(myReader.IsDBNull(16) = True, 0, myReader.GetValue(16))
                mvarDiemTraKhach = IIf(myReader.IsDBNull(17) = True, "", myReader.GetValue(17))
                mvarPickUpVehicleDeparture = IIf(myReader.IsDBNull(18) = True, Guid.Empty, myReader.GetValue(18))
            End If
            ' A SqlConnection without multiple active result sets allows only one open reader.
            ' Closing this one first lets the vehicle LoadByGUID calls below run on DBWork.
            myReader.Close()
            ' Skipped when no vehicle is linked, leaving PickUpVehicleObj as it was before this
            ' call.
            If mvarPickUpVehicle <> Guid.Empty Then
                mvarPickUpVehicleObj.DBWork = DBWork
                mvarPickUpVehicleObj.GUID = mvarPickUpVehicle
                mvarPickUpVehicleObj.LoadByGUID()
            End If
            If mvarPickUpVehicleDeparture <> Guid.Empty Then
                mvarPickUpVehicleDepartureObj.DBWork = DBWork
                mvarPickUpVehicleDepartureObj.GUID = mvarPickUpVehicleDeparture
                mvarPickUpVehicleDepartureObj.LoadByGUID()
            End If
            ' These only set up the connection and IO method, so a later Load on either user
            ' object works against DBWork.
            mvarNguoiDung.DBWork = DBWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung2.DBWork = DBWork
            mvarNguoiDung2.DataIOMethod = DataIOMethod
            GetObject = True
        Catch ex As Exception
            myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Loads the row whose ID is mvarID through the "&lt;TableName&gt;_Load" stored procedure. Set
    ''' ID before calling. An exception is shown in a message box and the function returns False.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim mySQL As String
        Dim myCommand As New SqlClient.SqlCommand
        Try
            mySQL = TableName & "_Load"
            myCommand.CommandText = mySQL
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = myCommand.ExecuteReader
            'Return object
            If Not GetObject(myReader) Then Return False
            myReader = Nothing 'giải phóng đối tượng
            myCommand = Nothing 'giải phóng đối tượng
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Loads the row matching mvarGUID with a plain SELECT on the fixed table name
    ''' DATA_FOTransactRooms_Pickup rather than TableName. As with Load, a missing row leaves the
    ''' fields unchanged and still returns True.
    ''' </summary>
    Public Function LoadByGUID() As Boolean
        Dim mySQL As String
        Dim myCommand As New SqlClient.SqlCommand
        Try
            ' Guid.ToString gives the 36-character hyphenated form, which the query compares
            ' against the GUID column as a quoted literal.
            mySQL = "SELECT * FROM DATA_FOTransactRooms_Pickup Where GUID='" & mvarGUID.ToString & "'"
            myCommand.CommandText = mySQL
            myCommand.Connection = DBWork
            myCommand.CommandType = CommandType.Text
            Dim myReader As SqlClient.SqlDataReader = myCommand.ExecuteReader
            'Return object
            If Not GetObject(myReader) Then Return False
            myCommand = Nothing 'giải phóng đối tượng
            LoadByGUID = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The OleDb counterpart of Load. It uses ACCWork and the same "&lt;TableName&gt;_Load"
    ''' procedure, and its GetObject overload also loads both user objects.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim mySQL As String
        Dim myCommand As New OleDbCommand
        Try
            mySQL = TableName & "_Load"
            myCommand.CommandText = mySQL
            myCommand.Connection = ACCWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As OleDbDataReader = myCommand.ExecuteReader
            'Return object
            If Not GetObject(myReader, True) Then Return False
            myReader = Nothing 'giải phóng đối tượng
            myCommand = Nothing 'giải phóng đối tượng
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Inserts or updates the row through "&lt;TableName&gt;_Insert" or "&lt;TableName&gt;_Update"
    ''' inside a transaction on DBWork. On a successful insert it stores the new ID, then optionally
    ''' writes an action-log record. Errors roll back when possible, show a message box and return
    ''' False.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        Dim myTrans As SqlClient.SqlTransaction 'mo giao dich
        Dim IsEdit As Boolean
        ' ID 0 marks a new row. @mvarID becomes an output parameter so the insert procedure can
        ' return the key it assigned.
        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            IsEdit = True
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        'Open connect
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCommand.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        myCommand.Parameters.AddWithValue("@mvarLongtitude", mvarLongtitude)
        myCommand.Parameters.AddWithValue("@mvarLatitude", mvarLatitude)
        myCommand.Parameters.AddWithValue("@mvarMaDiemDon", mvarMaDiemDon)
        myCommand.Parameters.AddWithValue("@mvarTenDiemDon", mvarTenDiemDon)
        myCommand.Parameters.AddWithValue("@mvarDienThoai", mvarDienThoai)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        myCommand.Parameters.AddWithValue("@mvarPickUpVehicle", mvarPickUpVehicle)
        myCommand.Parameters.AddWithValue("@mvarPickUpTime", mvarPickUpTime)
        myCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        ' Called before the parameter is added, so the value sent is the field as it stands after
        ' this call. The same order applies to TGTN2 below.
        GetServeDate(mvarTGTN, DBWork)
        myCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        ' For a new row, both user parameters carry NguoiDung's ID, and TGTN2 is refreshed too. A
        ' new record saved by user 5 sends 5 for both. On update, NguoiDung2 and TGTN2 are sent as
        ' they are.
        If mvarID = 0 Then
            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
            GetServeDate(mvarTGTN2, DBWork)
        Else
            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If
        myCommand.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        myCommand.Parameters.AddWithValue("@mvarIsDeleted", mvarIsDeleted)
        myCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        myCommand.Parameters.AddWithValue("@mvarDiemTraKhach", mvarDiemTraKhach)
        myCommand.Parameters.AddWithValue("@mvarPickUpVehicleDeparture", mvarPickUpVehicleDeparture)

        Try
            ' If BeginTransaction throws, myTrans stays Nothing, which the guard in the Catch
            ' block checks for.
            myTrans = DBWork.BeginTransaction 'Begin transaction
            myCommand.Transaction = myTrans 'Transaction
            myCommand.ExecuteNonQuery() 'Execute
            myTrans.Commit() 'commit
            ' The output value is read after the commit. If the insert procedure returns 42,
            ' mvarID becomes 42, and the log record below uses 42 as its ObjectID.
            If mvarID = 0 Then mvarID = myCommand.Parameters("@mvarID").Value
            ' The log record is written after the commit, outside the transaction. It is marked
            ' Updated or Added depending on whether the save was an update or an insert.
            If IsSpyAction Then
                Dim mySpy As New BSHotelSercurity.BSTheoDoiHanhDong
                mySpy.DBWork = DBWork
                mySpy.DataIOMethod = DataIOMethod
                mySpy.Parent = mvarNguoiDung
                mySpy.ObjectID = mvarID
                If IsEdit Then
                    mySpy.ActionID = BSHotelSercurity.BSHSubFunctions.TypeActionNames.Updated
                Else
                    mySpy.ActionID = BSHotelSercurity.BSHSubFunctions.TypeActionNames.Added
                End If
                mySpy.TableID = BSHotelSercurity.BSHSubFunctions.TypeTableID.DATA_FOTransactRooms_Pickup
                GetServeDate(mySpy.NgayThang, DBWork)
                mySpy.Save()
            End If
            Save = True
        Catch ex As Exception
            ' SqlTransaction.Connection is Nothing once the transaction is committed or rolled
            ' back. An exception raised after the commit, for example while logging, therefore
            ' skips the rollback.
            If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then myTrans.Rollback()  'nếu có lỗi thì rollback
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCommand = Nothing
    End Function
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        ' The insert sends no @mvarID. Only the update passes it, and it passes it first.
        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"
        Else
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        'Open connect
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCommand.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        myCommand.Parameters.AddWithValue("@mvarLongtitude", mvarLongtitude)
        myCommand.Parameters.AddWithValue("@mvarLatitude", mvarLatitude)
        myCommand.Parameters.AddWithValue("@mvarMaDiemDon", mvarMaDiemDon)
        myCommand.Parameters.AddWithValue("@mvarTenDiemDon", mvarTenDiemDon)
        myCommand.Parameters.AddWithValue("@mvarDienThoai", mvarDienThoai)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        myCommand.Parameters.AddWithValue("@mvarPickUpVehicle", mvarPickUpVehicle)
        myCommand.Parameters.AddWithValue("@mvarPickUpTime", mvarPickUpTime)
        myCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        ' The server date is still taken over DBWork, even though the command itself runs on
        ' ACCWork.
        GetServeDate(mvarTGTN, DBWork)
        myCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        If mvarID = 0 Then
            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
            GetServeDate(mvarTGTN2, DBWork)
        Else
            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If
        myCommand.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        myCommand.Parameters.AddWithValue("@mvarIsDeleted", mvarIsDeleted)
        ' The parameter list ends here, so DiemTraKhach and PickUpVehicleDeparture are not sent on
        ' this path.
        myCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        Try
            myCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                'Tạo đối tượng Command
                Dim myIDCommand As New OleDbCommand
                'Open connect
                myIDCommand.Connection = ACCWork
                ' @@IDENTITY returns the last identity value generated on this connection, so it
                ' must run on ACCWork right after the insert.
                myIDCommand.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = myIDCommand.ExecuteScalar 'Get ID
                    myIDCommand = Nothing
                Catch ex As Exception
                    myIDCommand = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' Each instance gets the next number from the shared counter and the default table name.
    ''' </summary>
    Public Sub New()
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        TableName = "DATA_FOTransactRooms_Pickup"
    End Sub
    ''' <summary>
    ''' The default name is assigned first and then replaced by Table. All "_Load", "_Insert" and
    ''' similar procedure names are built from the replacement.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        TableName = "DATA_FOTransactRooms_Pickup"
        TableName = Table
    End Sub
    ''' <summary>
    ''' Returns a clone with ID 0. When IsSave is True, the clone is then inserted through the SQL
    ''' or the Access Save, depending on IsAccess. On an exception, it shows a message box and
    ''' returns whatever Copy holds at that point.
    ''' </summary>
    Public Function Copy(Optional IsAccess As Boolean = False, Optional IsSave As Boolean = False) As DATA_FOTransactRooms_Pickup_Cls
        Try
            ' The constructor here bumps the shared counter, but this instance is replaced on the
            ' next line by the clone.
            Copy = New DATA_FOTransactRooms_Pickup_Cls
            ' Copy data
            Copy = CType(Me.MemberwiseClone(), DATA_FOTransactRooms_Pickup_Cls)
            ' The clone takes the counter's current value. The original instance keeps its own
            ' number.
            Copy.mvarCountMe = mvarCount
            ' change ID
            Copy.ID = 0       ' Change ID(it is Primary key)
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
    ''' Deletes the row with this ID through "&lt;TableName&gt;_Delete" on DBWork. An unsaved object
    ''' (ID 0) returns True without touching the database. After an error, it shows a message box
    ''' and returns False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        If mvarID = 0 Then Return True
        myCommand = New SqlClient.SqlCommand
        myCommand.CommandText = TableName & "_Delete"
        'Open connect
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCommand.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Try
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' The OleDb counterpart of Delete on ACCWork. ID 0 again returns True, and errors return False
    ''' after the message.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        If mvarID = 0 Then Return True
        myCommand = New OleDbCommand
        myCommand.CommandText = TableName & "_Delete"
        'Open connect
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCommand.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
            Exit Try
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' Removes every row sharing this object's Parent through "&lt;TableName&gt;_Delete_ByParent".
    ''' Parent 0 returns True without running anything, and an error returns False after the message
    ''' box.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        If mvarParent = 0 Then Return True
        myCommand = New SqlClient.SqlCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        'Open connect
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            myCommand.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Try
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' The OleDb counterpart of DeleteByParent on ACCWork. It behaves the same for Parent 0 and for
    ''' errors.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        If mvarParent = 0 Then Return True
        myCommand = New OleDbCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        'Open connect
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            myCommand.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
            Exit Try
        End Try
        myCommand = Nothing
    End Function
End Class
