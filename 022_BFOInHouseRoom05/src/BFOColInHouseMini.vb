' Fills a keyed collection of BFOInHouseMini objects from SQL Server stored procedures. Each Load
' method follows the same steps: it builds a stored-procedure command on the shared DBWork
' connection, copies every result row into its own object array, and closes the reader. It then
' passes each array to GetObject and appends the result through the one-argument Add. Errors
' appear in a message box instead of being thrown. A Load method returns True only when the whole
' sequence finishes, and every load appends to what the collection already holds.
Imports BLData60
Imports System.Data.SqlClient
Imports System.Windows.Forms
Partial Public Class BFOColInHouseMini
    Inherits BNHBaseDataClass
    Implements IEnumerable
#Region "Sub Method New"
    Private mvarIsSaveInput As Boolean

    '--- Khai bao bien du lieu
    Private _ConnectStringPRIRELORServer As String = ""
    ''' <summary>
    ''' Transaction rows must match a room, a guest and a room type, because those three tables use
    ''' inner joins; rows missing any of them drop out. The other lookups are left outer joins and
    ''' yield NULL columns when absent. DMUC_CHKhachHang is joined twice, as Agent and as Company,
    ''' through the guest's Agent and Company columns. Comments joins Comments, a space and
    ''' Specials; under SQL Server's default CONCAT_NULL_YIELDS_NULL setting, a NULL in either
    ''' column makes the whole Comments value NULL.
    ''' </summary>
    Private Const sSelectString As String = "SELECT        dbo.DATA_FOTransactRooms.ID, dbo.DATA_FOTransactRooms.Parent, dbo.DMUC_FOPhong.So, dbo.DMUC_FOLoaiPhong.Ma, dbo.DATA_FOGuest.FistName, dbo.DATA_FOGuest.GuestName, 
                         dbo.DATA_FOTransactRooms.ArrivalDate, dbo.DATA_FOTransactRooms.DepartureDate, dbo.DATA_FOTransactRooms.Status, dbo.DATA_FOTransactRooms.FlagType, Company.Ten AS Company, Agent.Ten AS Agent, 
                         dbo.DATA_FOTransactRooms.Comments + ' ' + dbo.DATA_FOTransactRooms.Specials AS Comments, Company.ID AS CompanyID, Agent.ID AS AgentID, dbo.DATA_FOGuest.ID AS GuestID, dbo.DATA_FOTransactRooms.ParentMe,
                          dbo.DATA_FOTransactRooms.Rate, dbo.DMUC_FOPhong.Floor, dbo.DMUC_FOPhong.ID AS RoomID, dbo.DATA_FOTransactRooms.StatusAssign, dbo.DATA_FOTransactRooms.CapDo, dbo.DMUC_FORateCode.Ma AS RateCode, 
                         dbo.DATA_FOReservation.ReservCode AS GroupCode, dbo.DMUC_FOGuestTitle.Ten AS GuestTitle, dbo.DATA_FOGuest.City, dbo.DATA_FOGuest.Passport, dbo.DATA_FOTransactRooms.GUID, 
                         dbo.DATA_FOTransactRooms.Specials, dbo.DMUC_FOPackages.Ma AS PackageCode, dbo.DMUC_FOPackages.Ten AS PackageName, dbo.DMUC_FOLoaiPhong.Ten AS RoomTypeName, dbo.DATA_FOTransactRooms.Confirmed, 
                         dbo.DMUC_FOReservationType.Ten AS ResTypeName, dbo.DMUC_FOReservationSource.Ma AS ResSourceCode, dbo.DMUC_FOReservationSource.Ten AS ResSourceName, 
                         dbo.DMUC_FOReservationMarket.Ma AS ResMarketCode, dbo.DMUC_FOReservationMarket.Ten AS ResMaketName, dbo.DMUC_FOReservationChanel.Ma AS ResChanelCode, 
                         dbo.DMUC_FOReservationChanel.Ten AS ResChanelName, dbo.DATA_FOTransactRooms.PackageCodes AS PackageCodesText, dbo.DATA_FOTransactRooms.SpecialsCodes AS SpecialsCodesText
FROM            dbo.DATA_FOTransactRooms INNER JOIN
                         dbo.DMUC_FOPhong ON dbo.DATA_FOTransactRooms.Room = dbo.DMUC_FOPhong.ID INNER JOIN
                         dbo.DATA_FOGuest ON dbo.DATA_FOTransactRooms.Guest = dbo.DATA_FOGuest.ID INNER JOIN
                         dbo.DMUC_FOLoaiPhong ON dbo.DMUC_FOPhong.Loai = dbo.DMUC_FOLoaiPhong.ID LEFT OUTER JOIN
                         dbo.DMUC_FOReservationChanel ON dbo.DATA_FOTransactRooms.ResChanel = dbo.DMUC_FOReservationChanel.ID LEFT OUTER JOIN
                         dbo.DMUC_FOReservationMarket ON dbo.DATA_FOTransactRooms.ResMarket = dbo.DMUC_FOReservationMarket.ID LEFT OUTER JOIN
                         dbo.DMUC_FOReservationSource ON dbo.DATA_FOTransactRooms.ResSource = dbo.DMUC_FOReservationSource.ID LEFT OUTER JOIN
                         dbo.DMUC_FOReservationType ON dbo.DATA_FOTransactRooms.ResType = dbo.DMUC_FOReservationType.ID LEFT OUTER JOIN
                         dbo.DMUC_FOPackages ON dbo.DATA_FOTransactRooms.Package = dbo.DMUC_FOPackages.ID LEFT OUTER JOIN
                         dbo.DMUC_FOGuestTitle ON dbo.DATA_FOGuest.Titles = dbo.DMUC_FOGuestTitle.ID LEFT OUTER JOIN
                         dbo.DATA_FOReservation ON dbo.DATA_FOTransactRooms.Parent = dbo.DATA_FOReservation.ID LEFT OUTER JOIN
                         dbo.DMUC_FORateCode ON dbo.DATA_FOTransactRooms.RateCode = dbo.DMUC_FORateCode.ID LEFT OUTER JOIN
                         dbo.DMUC_CHKhachHang AS Agent ON dbo.DATA_FOGuest.Agent = Agent.ID LEFT OUTER JOIN
                         dbo.DMUC_CHKhachHang AS Company ON dbo.DATA_FOGuest.Company = Company.ID"
#End Region

    ''' <summary>
    ''' Plain pass-through to the backing field, with no validation. The loaders below open their
    ''' commands on DBWork rather than on this string.
    ''' </summary>
    Public Property ConnectStringPRIRELORServer() As String
        Get
            Return _ConnectStringPRIRELORServer
        End Get
        Set(ByVal value As String)
            _ConnectStringPRIRELORServer = value
        End Set
    End Property

    '=================================Add, Remove==============================
#Region "Method Add"

    ''' <summary>
    ''' Keys the item by mObj.Count. Remove(BFOInHouseMini) uses the same key, so items added here
    ''' are the ones that overload can find again.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOInHouseMini)
        Try
            ' If mCol.Add throws, for example on a key already present, the object is not stored.
            ' The error appears only as a message box, so callers, including every Load method,
            ' carry on as if the add succeeded.
            mCol.Add(mObj.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the item under a key the caller chooses. Failures are reported in a message box and
    ''' swallowed, as in the other overloads.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOInHouseMini, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Only the parameter's type matters here. The value of KeyID is never read, so passing True or
    ''' False both key the item by mObj.Id.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOInHouseMini, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region
#Region "Method Remove"
    ''' <summary>
    ''' Removes by mObj.Count, which matches only items added through the one-argument Add. This
    ''' overload has no Try, so a failed removal propagates to the caller. A BFOInHouseMini argument
    ''' binds to this overload instead of the Object one, because it is the more specific match.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BFOInHouseMini)
        mCol.Remove(mObj.Count)
    End Sub

    ''' <summary>
    ''' Removes by whatever key was used on Add. Any failure is shown in a message box and not
    ''' rethrown.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Sub Method Load Data Collection"

    'List All
    Public Function LoadAll() As Boolean
        ' The command is given no timeout or transaction here. It runs on the connection returned
        ' by DBWork, which must already be open, because ExecuteReader does not open it.
        Dim cmd As New SqlCommand
        Dim Reader As SqlDataReader
        Dim mObj As BFOInHouseMini = Nothing
        '---Doan nay khai bao thong tin luu du lieu cho bien tam
        Dim ArrDt As ArrayList
        Dim ArrBuffer() As Object
        'id integer, Parent int , So varchar(50), Ma varchar(50), FistName, GuestName, ArrivalDate, DepartureDate, Status, FlagType int , Company, Agent nvarchar(500), Comments varchar(1000), CompanyID, AgentID int, GuestID int, ParentMe int, Rate bigint, Floor, RoomID int, StatusAssign int, CapDo, RateCode, GroupCode, GuestTitle, City, Passport varchar(50), GUID,Specials varchar(1000), PackageCode, PackageName, RoomTypeName, Confirmed int, ResTypeName, ResSourceCode, ResSourceName, ResMarketCode, ResMaketName, ResChanelCode, ResChanelName, PackageCodesText, SpecialsCodesText
        Try
            Dim Sql As String
            ' The procedure name is built from TableName plus the suffix "_Load_All". A procedure
            ' with that exact name must exist for the current TableName.
            Sql = Me.TableName & "_Load_All"
            cmd.CommandText = Sql
            cmd.Connection = Me.DBWork
            cmd.CommandType = CommandType.StoredProcedure
            ' ExecuteReader sends no parameters, so the procedure alone decides which rows come
            ' back.
            Reader = cmd.ExecuteReader
            '---
            ArrDt = New ArrayList()
            While Reader.Read()
                ' A fresh array is allocated for every row, sized to the current column count.
                ' ArrDt keeps a reference to each array, so reusing one array would leave every
                ' entry pointing at the last row read. For example, 3 rows of 5 columns give three
                ' separate Object(4) arrays.
                ReDim ArrBuffer(Reader.FieldCount - 1)
                ' GetValues copies the row's column values into the array in column order.
                ' Database NULLs arrive as DBNull.Value, not Nothing, so GetObject receives them
                ' in that form.
                Reader.GetValues(ArrBuffer)
                ArrDt.Add(ArrBuffer)
                ArrBuffer = Nothing
            End While
            ' The reader is closed before any object is built. This way GetObject and Add run on a
            ' connection that is no longer held by an open reader; without MARS, SqlClient refuses
            ' a second command on a connection that still has one.
            Reader.Close()
            '---Thuc hien add du lieu vao mang
            For Each mBuffer As Object In ArrDt
                ' GetObject fills mObj from one buffered row. mObj is reset to Nothing after each
                ' Add, so each row starts from an empty reference and no row's object is reused
                ' for the next.
                GetObject(mObj, mBuffer)
                Me.Add(mObj)
                mObj = Nothing
            Next
            '---
            LoadAll = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Loads the rows that DATA_FOTransactionMini_CheckInHouseRackAll returns for So and the
    ''' dTuNgay to dDenNgay range. Results are appended to the collection; nothing is cleared first.
    ''' </summary>
    Public Function LoadByRoom_Rack(ByRef So As String, dTuNgay As DateTime, dDenNgay As DateTime) As Boolean
        Dim cmd As New SqlCommand
        Dim Reader As SqlDataReader
        Dim mObj As BFOInHouseMini
        '---Doan nay khai bao thong tin luu du lieu cho bien tam
        Dim ArrDt As ArrayList
        Dim ArrBuffer() As Object
        Try
            Dim Sql As String
            Sql = "DATA_FOTransactionMini_CheckInHouseRackAll"
            cmd.CommandText = Sql
            cmd.Connection = Me.DBWork
            ' AddWithValue infers the SQL types from the .NET values: the String for So and
            ' DateTime for both dates. A Nothing So would need to be DBNull.Value to be sent as
            ' NULL.
            cmd.Parameters.AddWithValue("@mvarSo", So)
            cmd.Parameters.AddWithValue("@mvarTuNgay", dTuNgay)
            cmd.Parameters.AddWithValue("@mvarDenNgay", dDenNgay)
            cmd.CommandType = CommandType.StoredProcedure

            ' On an exception from here onward, the function skips its True assignment and returns
            ' False, the default for a Boolean function. An open reader is left as it was.
            Reader = cmd.ExecuteReader
            '---
            ArrDt = New ArrayList()
            While Reader.Read()
                ReDim ArrBuffer(Reader.FieldCount - 1)
                Reader.GetValues(ArrBuffer)
                ArrDt.Add(ArrBuffer)
                ArrBuffer = Nothing
            End While
            Reader.Close()
            '---Thuc hien add du lieu vao mang
            mObj = Nothing
            ' mObj is set to Nothing just before the loop, so the first GetObject call also starts
            ' from an empty reference.
            For Each mBuffer As Object In ArrDt
                GetObject(mObj, mBuffer)
                Me.Add(mObj)
                mObj = Nothing
            Next
            '---
            LoadByRoom_Rack = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '=======
    Public Function LoadByRoom_Rack_Office(ByRef So As String, dTuNgay As DateTime, dDenNgay As DateTime) As Boolean
        ' Same flow and parameters as LoadByRoom_Rack. Only the stored procedure differs, so any
        ' difference in the rows comes from that procedure alone.
        Dim cmd As New SqlCommand
        Dim Reader As SqlDataReader
        Dim mObj As BFOInHouseMini
        '---Doan nay khai bao thong tin luu du lieu cho bien tam
        Dim ArrDt As ArrayList
        Dim ArrBuffer() As Object
        Try
            Dim Sql As String
            Sql = "DATA_FOTransactionMini_CheckInHouseRackAll_Office"
            cmd.CommandText = Sql
            cmd.Connection = Me.DBWork
            cmd.Parameters.AddWithValue("@mvarSo", So)
            cmd.Parameters.AddWithValue("@mvarTuNgay", dTuNgay)
            cmd.Parameters.AddWithValue("@mvarDenNgay", dDenNgay)
            cmd.CommandType = CommandType.StoredProcedure

            ' The parameters are added before CommandType is set; order does not matter because
            ' nothing runs until ExecuteReader.
            Reader = cmd.ExecuteReader
            '---
            ArrDt = New ArrayList()
            While Reader.Read()
                ReDim ArrBuffer(Reader.FieldCount - 1)
                Reader.GetValues(ArrBuffer)
                ArrDt.Add(ArrBuffer)
                ArrBuffer = Nothing
            End While
            Reader.Close()
            '---Thuc hien add du lieu vao mang
            mObj = Nothing
            For Each mBuffer As Object In ArrDt
                GetObject(mObj, mBuffer)
                Me.Add(mObj)
                mObj = Nothing
            Next
            '---
            LoadByRoom_Rack_Office = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ' Load By ConfirmNum
    Public Function LoadByExternalNumber(ByRef nConfirmNum As Integer) As Boolean
        ' Loads the rows matching one integer confirmation number through a single parameter.
        ' Several rows can come back, and each one becomes a separate item.
        Dim cmd As New SqlCommand
        Dim Reader As SqlDataReader
        Dim mObj As BFOInHouseMini
        Dim ArrDt As ArrayList
        Dim ArrBuffer() As Object
        Try
            Dim Sql As String
            Sql = "DATA_FOTransactionMini_ConfirmNum"
            cmd.CommandText = Sql
            cmd.Connection = Me.DBWork
            cmd.CommandType = CommandType.StoredProcedure
            ' The Integer is sent as an int parameter named @mvarConfirmNum. The procedure's
            ' parameter must have exactly that name.
            cmd.Parameters.AddWithValue("@mvarConfirmNum", nConfirmNum)
            Reader = cmd.ExecuteReader
            '---
            ArrDt = New ArrayList()
            While Reader.Read()
                ReDim ArrBuffer(Reader.FieldCount - 1)
                Reader.GetValues(ArrBuffer)
                ArrDt.Add(ArrBuffer)
                ArrBuffer = Nothing
            End While
            Reader.Close()
            '---Thuc hien add du lieu vao mang
            For Each mBuffer As Object In ArrDt
                GetObject(mObj, mBuffer)
                Me.Add(mObj)
                mObj = Nothing
            Next
            '---
            LoadByExternalNumber = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '============================
    Public Function LoadByExternalGroupCode(ByRef sGroupCode As String) As Boolean
        ' Calls DATA_FOTransactionMini_ConfirmNum but sends a single @mvarGroupCode string
        ' parameter. Whether rows come back depends on that procedure accepting a parameter of
        ' that name.
        Dim cmd As New SqlCommand
        Dim Reader As SqlDataReader
        Dim mObj As BFOInHouseMini
        Dim ArrDt As ArrayList
        Dim ArrBuffer() As Object
        Try
            Dim Sql As String
            Sql = "DATA_FOTransactionMini_ConfirmNum"
            cmd.CommandText = Sql
            cmd.Connection = Me.DBWork
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarGroupCode", sGroupCode)
            Reader = cmd.ExecuteReader
            '---
            ArrDt = New ArrayList()
            ' Rows are buffered the same way as in the other loaders, one newly sized array per
            ' row, before the reader is closed.
            While Reader.Read()
                ReDim ArrBuffer(Reader.FieldCount - 1)
                Reader.GetValues(ArrBuffer)
                ArrDt.Add(ArrBuffer)
                ArrBuffer = Nothing
            End While
            Reader.Close()
            '---Thuc hien add du lieu vao mang
            For Each mBuffer As Object In ArrDt
                GetObject(mObj, mBuffer)
                Me.Add(mObj)
                mObj = Nothing
            Next
            '---
            LoadByExternalGroupCode = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '===========================================
    Public Function LoadByParent(ByRef Parent As Integer, ByVal Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        ' Loads the children of one Parent ID filtered by a BFOInHouseMini.TypeStatusRoom value.
        ' The result is True only if the query, buffering and object building all finish without
        ' an exception.
        Dim cmd As New SqlCommand
        Dim Reader As SqlDataReader
        Dim mObj As BFOInHouseMini
        Dim ArrDt As ArrayList
        Dim ArrBuffer() As Object
        Try
            Dim Sql As String
            Sql = "DATA_FOTransactionMini_LoadByParentStatus"
            cmd.CommandText = Sql
            cmd.Connection = Me.DBWork
            cmd.Parameters.AddWithValue("@mvarParent", Parent)
            ' The enum is sent as its underlying numeric value, so the procedure compares
            ' @mvarStatus against numbers, not names.
            cmd.Parameters.AddWithValue("@mvarStatus", Status)
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader
            '---
            ArrDt = New ArrayList()
            While Reader.Read()
                ReDim ArrBuffer(Reader.FieldCount - 1)
                Reader.GetValues(ArrBuffer)
                ArrDt.Add(ArrBuffer)
                ArrBuffer = Nothing
            End While
            Reader.Close()
            '---Thuc hien add du lieu vao mang
            For Each mBuffer As Object In ArrDt
                GetObject(mObj, mBuffer)
                Me.Add(mObj)
                mObj = Nothing
            Next
            '---
            LoadByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '===========================================
    Public Function LoadByParent_Sort_ByCapDo(ByRef Parent As Integer, ByVal Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        ' Takes the same Parent and status inputs as LoadByParent. The rows come from the
        ' rooming-list procedure, and the items are added in the order that procedure returns
        ' them, because keys come from mObj.Count and Add keeps no separate sort.
        Dim cmd As New SqlCommand
        Dim Reader As SqlDataReader
        Dim mObj As BFOInHouseMini
        Dim ArrDt As ArrayList
        Dim ArrBuffer() As Object
        Try
            Dim Sql As String
            ' Item order in the collection follows the row order from this procedure. Changing its
            ' ORDER BY changes what callers enumerate.
            Sql = "DATA_FOTransactionMini_LoadByParentStatus_RoomingList"
            cmd.CommandText = Sql
            cmd.Connection = Me.DBWork
            cmd.Parameters.AddWithValue("@mvarParent", Parent)
            cmd.Parameters.AddWithValue("@mvarStatus", Status)
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader
            '---
            ArrDt = New ArrayList()
            While Reader.Read()
                ReDim ArrBuffer(Reader.FieldCount - 1)
                Reader.GetValues(ArrBuffer)
                ArrDt.Add(ArrBuffer)
                ArrBuffer = Nothing
            End While
            Reader.Close()
            '---Thuc hien add du lieu vao mang
            For Each mBuffer As Object In ArrDt
                GetObject(mObj, mBuffer)
                Me.Add(mObj)
                mObj = Nothing
            Next
            '---
            LoadByParent_Sort_ByCapDo = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' A variant of the rooming-list load that calls a procedure with a _SoPhong suffix. Again, the
    ''' collection keeps the row order the procedure returns.
    ''' </summary>
    Public Function LoadByParent_Sort_BySOPhong_CapDo(ByRef Parent As Integer, ByVal Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        Dim cmd As New SqlCommand
        Dim Reader As SqlDataReader
        Dim mObj As BFOInHouseMini
        '---Doan nay khai bao thong tin luu du lieu cho bien tam
        Dim ArrDt As ArrayList
        Dim ArrBuffer() As Object
        Try
            Dim Sql As String
            ' The parameter names are identical to the other Parent loaders, so the procedures can
            ' be swapped without changing the call.
            Sql = "DATA_FOTransactionMini_LoadByParentStatus_RoomingList_SoPhong"
            cmd.CommandText = Sql
            cmd.Connection = Me.DBWork
            cmd.Parameters.AddWithValue("@mvarParent", Parent)
            cmd.Parameters.AddWithValue("@mvarStatus", Status)
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader
            '---
            ArrDt = New ArrayList()
            While Reader.Read()
                ReDim ArrBuffer(Reader.FieldCount - 1)
                Reader.GetValues(ArrBuffer)
                ArrDt.Add(ArrBuffer)
                ArrBuffer = Nothing
            End While
            Reader.Close()
            '---Thuc hien add du lieu vao mang
            For Each mBuffer As Object In ArrDt
                GetObject(mObj, mBuffer)
                Me.Add(mObj)
                mObj = Nothing
            Next
            '---
            LoadByParent_Sort_BySOPhong_CapDo = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '===========================================
    Public Function LoadByParentMe(ByRef Parent As Integer, ByVal Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        ' Filters on ParentMe rather than Parent. The method's argument is still named Parent, but
        ' it is sent as @mvarParentMe.
        Dim cmd As New SqlCommand
        Dim Reader As SqlDataReader
        Dim mObj As BFOInHouseMini
        Dim ArrDt As ArrayList
        Dim ArrBuffer() As Object
        '================ Load by ParentMe=============================
        Try
            Dim Sql As String
            Sql = "DATA_FOTransactionMini_LoadByParentMeStatus"
            cmd.CommandText = Sql
            cmd.Connection = Me.DBWork
            ' The value bound to @mvarParentMe is the Parent argument; a caller passes the
            ' ParentMe ID in that position.
            cmd.Parameters.AddWithValue("@mvarParentMe", Parent)
            cmd.Parameters.AddWithValue("@mvarStatus", Status)
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader
            '---
            ArrDt = New ArrayList()
            While Reader.Read()
                ReDim ArrBuffer(Reader.FieldCount - 1)
                Reader.GetValues(ArrBuffer)
                ArrDt.Add(ArrBuffer)
                ArrBuffer = Nothing
            End While
            Reader.Close()
            '---Thuc hien add du lieu vao mang
            For Each mBuffer As Object In ArrDt
                GetObject(mObj, mBuffer)
                Me.Add(mObj)
                mObj = Nothing
            Next
            '---
            LoadByParentMe = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '=================================================================
    'Function ho tro cho ben PHONG
    '=================================================================
    Public Function LoadByCompany(ByRef nIDCompany As Integer, Optional ByVal nStatus As BFOInHouseRoom.TypeStatusRoom = -2) As Boolean
        ' Loads rows for one company ID. The optional status has type
        ' BFOInHouseRoom.TypeStatusRoom, not BFOInHouseMini.TypeStatusRoom, and defaults to -2.
        ' The default is sent unchanged whenever the caller omits the argument.
        Dim cmd As New SqlCommand
        Dim Reader As SqlDataReader
        Dim mObj As BFOInHouseMini
        '---Doan nay khai bao thong tin luu du lieu cho bien tam
        Dim ArrDt As ArrayList
        Dim ArrBuffer() As Object
        Try
            Dim Sql As String
            Sql = "DATA_FOTransactionMini_LoadByCompany"
            cmd.CommandText = Sql
            cmd.Connection = Me.DBWork
            cmd.Parameters.AddWithValue("@mvarCompany", nIDCompany)
            ' The -2 default reaches the procedure as the number -2; how that value filters rows
            ' is decided inside the procedure.
            cmd.Parameters.AddWithValue("@mvarStatus", nStatus)
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader
            '---
            ArrDt = New ArrayList()
            ' Every row is read fully before any object is built, so memory use grows with the
            ' size of the result set.
            While Reader.Read()
                ReDim ArrBuffer(Reader.FieldCount - 1)
                Reader.GetValues(ArrBuffer)
                ArrDt.Add(ArrBuffer)
                ArrBuffer = Nothing
            End While
            Reader.Close()
            '---Thuc hien add du lieu vao mang
            For Each mBuffer As Object In ArrDt
                GetObject(mObj, mBuffer)
                Me.Add(mObj)
                mObj = Nothing
            Next
            '---
            LoadByCompany = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '=================================================================
    'Function ho tro cho ben DATPHONG
    '=================================================================
    Public Function LoadByReservationCode(ByRef sCode As String, Optional ByVal nStatus As BFOInHouseRoom.TypeStatusRoom = -2) As Boolean
        ' Loads by reservation code text, sent as @mvarReservCode, with the same -2 status default
        ' as LoadByCompany.
        Dim cmd As New SqlCommand
        Dim Reader As SqlDataReader
        Dim mObj As BFOInHouseMini
        '---Doan nay khai bao thong tin luu du lieu cho bien tam
        Dim ArrDt As ArrayList
        Dim ArrBuffer() As Object
        Try
            Dim Sql As String
            Sql = "DATA_FOTransactionMiniLoadByReservationCode"
            cmd.CommandText = Sql
            cmd.Connection = Me.DBWork
            cmd.Parameters.AddWithValue("@mvarReservCode", sCode)
            cmd.Parameters.AddWithValue("@mvarStatus", nStatus)
            cmd.CommandType = CommandType.StoredProcedure

            ' Any SqlException, such as a missing procedure or a wrong parameter name, surfaces
            ' here. It is caught below, so the method returns False.
            Reader = cmd.ExecuteReader
            '---
            ArrDt = New ArrayList()
            While Reader.Read()
                ReDim ArrBuffer(Reader.FieldCount - 1)
                Reader.GetValues(ArrBuffer)
                ArrDt.Add(ArrBuffer)
                ArrBuffer = Nothing
            End While
            Reader.Close()
            '---Thuc hien add du lieu vao mang
            For Each mBuffer As Object In ArrDt
                GetObject(mObj, mBuffer)
                Me.Add(mObj)
                mObj = Nothing
            Next
            '---
            LoadByReservationCode = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Adds a BFOInHouseRoom.TypeFlag filter on top of the reservation code and status. All three
    ''' values are always sent, including the -2 default when status is omitted.
    ''' </summary>
    Public Function LoadByReservationCode_FlagType(ByRef sCode As String, ByVal nFlag As BFOInHouseRoom.TypeFlag, Optional ByVal nStatus As BFOInHouseRoom.TypeStatusRoom = -2) As Boolean
        Dim cmd As New SqlCommand
        Dim Reader As SqlDataReader
        Dim mObj As BFOInHouseMini
        '---Doan nay khai bao thong tin luu du lieu cho bien tam
        Dim ArrDt As ArrayList
        Dim ArrBuffer() As Object
        Try
            Dim Sql As String
            Sql = "DATA_FOTransactionMiniLoadByReservationCode_FlagType"
            cmd.CommandText = Sql
            cmd.Connection = Me.DBWork
            cmd.Parameters.AddWithValue("@mvarReservCode", sCode)
            ' The flag enum is sent as its numeric value, matching the integer FlagType column
            ' selected in sSelectString.
            cmd.Parameters.AddWithValue("@mvarFlagType", nFlag)
            cmd.Parameters.AddWithValue("@mvarStatus", nStatus)
            cmd.CommandType = CommandType.StoredProcedure
            Reader = cmd.ExecuteReader
            '---
            ArrDt = New ArrayList()
            While Reader.Read()
                ReDim ArrBuffer(Reader.FieldCount - 1)
                Reader.GetValues(ArrBuffer)
                ArrDt.Add(ArrBuffer)
                ArrBuffer = Nothing
            End While
            Reader.Close()
            '---Thuc hien add du lieu vao mang
            For Each mBuffer As Object In ArrDt
                ' Each row's object goes through the one-argument Add and is keyed by its Count. A
                ' failed add is reported in a message box but still leaves this method returning
                ' True.
                GetObject(mObj, mBuffer)
                Me.Add(mObj)
                mObj = Nothing
            Next
            '---
            LoadByReservationCode_FlagType = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
