' Holds one queue-room row in private fields and moves it to and from the database through stored
' procedures whose names are TableName plus a suffix: _Load, _Insert, _Update, _Delete and
' _Delete_ByParent. Each operation comes in a pair: the parameterless form uses SqlClient on
' DBWork, and the form taking IsAccess uses OleDb on ACCWork. Load runs _Load with mvarID and
' passes the reader to the matching GetObject, which copies twenty columns by position into the
' fields and then loads the two BSNguoiDung objects by the IDs it read. Save picks insert or
' update by whether mvarID is 0 and afterwards writes the new ID back into the object. Failures
' are not thrown to callers; they are shown in a message box and reported through a False result.
Option Compare Text
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports BLData60
Imports BLData60.Mod60
Imports BNH_SECURYTY05
Imports BSHotelSercurity.BSHSubFunctions
Public Class DATA_FOQueueRooms_Cls
    Inherits BNHBaseDataClass

    Enum TypeStatus
        Active = 0
        Deactive = 1
    End Enum

#Region "Contructor & DescotructorDestrucotr"
    ''' <summary>
    ''' Each constructor bumps the shared counter and gives the instance that number, so the first
    ''' instance created is 1. The dates get BNH_MIN_DATE and the strings get "", the same values
    ''' GetObject uses for NULL columns, so a new object and one loaded from NULLs look the same in
    ''' those fields. mvarID stays 0, so the first Save inserts.
    ''' </summary>
    Public Sub New()
        mvarCount += 1
        mvarCountMe = mvarCount
        mvarGUID = Guid.NewGuid
        mvarParentGUID = Guid.Empty

        mvarNgayThang = BNH_MIN_DATE
        mvarGuestsFullName = ""
        mvarRoomNo = ""
        mvarNgayGioDen = BNH_MIN_DATE
        mvarGhiChu = ""
        ' Both user objects always exist from construction, so GetObject and Save can read and
        ' write .ID without a null check.
        mvarNguoiDung = New BSNguoiDung
        mvarTGTN = BNH_MIN_DATE
        mvarNguoiDung2 = New BSNguoiDung
        mvarTGTN2 = BNH_MIN_DATE

        TableName = "DATA_FOQueueRooms"
    End Sub
    ''' <summary>
    ''' Same defaults as the parameterless constructor, but the object targets another table's
    ''' procedure set.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mvarCount += 1
        mvarCountMe = mvarCount
        mvarGUID = Guid.NewGuid
        mvarParentGUID = Guid.Empty

        mvarNgayThang = BNH_MIN_DATE
        mvarGuestsFullName = ""
        mvarRoomNo = ""
        mvarNgayGioDen = BNH_MIN_DATE
        mvarGhiChu = ""
        mvarNguoiDung = New BSNguoiDung
        mvarTGTN = BNH_MIN_DATE
        mvarNguoiDung2 = New BSNguoiDung
        mvarTGTN2 = BNH_MIN_DATE

        TableName = "DATA_FOQueueRooms"
        ' Table replaces the default set on the line above. For example, Table "X" makes Load call
        ' X_Load and Save call X_Insert or X_Update.
        TableName = Table
    End Sub
#End Region

#Region "Property"
    ''' <summary>
    ''' Shared by every instance. Only the constructors increase it, so it counts the instances
    ''' constructed in the process, including throwaway ones.
    ''' </summary>
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' This instance's own number, fixed at construction or by Copy. Count returns this value, not
    ''' the total.
    ''' </summary>
    Private mvarCountMe As Integer
    ''' <summary>
    ''' Defaults to True, so the SQL Save logs every add or edit unless a caller turns it off. The
    ''' Access Save never logs.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True
    Private mvarReportFileName As String
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property

    Public Property IsSpyAction As Boolean
        Get
            Return mvarIsSpyAction
        End Get
        Set(value As Boolean)
            mvarIsSpyAction = value
        End Set
    End Property
    Public Property ReportFileName As String
        Get
            Return mvarReportFileName
        End Get
        Set(value As String)
            mvarReportFileName = value
        End Set
    End Property
    ''' <summary>
    ''' Reads at most one row. Columns are taken by position 0 to 19, so the _Load procedure's
    ''' select list must keep this exact order. If Read finds no row, every field keeps its old
    ''' value, but the two user objects are still reloaded by whatever IDs they already hold.
    ''' IsAccess only selects this overload and is not read. After an error the function falls
    ''' through to the Boolean default, False.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read() Then
                ' IIf evaluates both branches, so GetValue runs even on a NULL column. The DBNull
                ' it returns is then discarded in favour of the default. The Object result is
                ' converted to the field's type on assignment.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarGUID = IIf(myReader.IsDBNull(2), Guid.Empty, myReader.GetValue(2))
                mvarParentGUID = IIf(myReader.IsDBNull(3), Guid.Empty, myReader.GetValue(3))
                mvarNgayThang = IIf(myReader.IsDBNull(4), BNH_MIN_DATE, myReader.GetValue(4))
                mvarInHouse = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarInHouseGUID = IIf(myReader.IsDBNull(6), Guid.Empty, myReader.GetValue(6))
                mvarGuestsFullName = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarRoomNo = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                mvarRoomID = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarNgayGioDen = IIf(myReader.IsDBNull(10), BNH_MIN_DATE, myReader.GetValue(10))
                mvarSegPriority = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                mvarCheckedIn = IIf(myReader.IsDBNull(12), False, myReader.GetValue(12))
                mvarGhiChu = IIf(myReader.IsDBNull(13), "", myReader.GetValue(13))
                mvarStatus = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarStatusAssign = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
                ' Only the ID is set here; the user object's other data comes from the Load call
                ' further down.
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
                mvarTGTN = IIf(myReader.IsDBNull(17), BNH_MIN_DATE, myReader.GetValue(17))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(18), 0, myReader.GetValue(18))
                mvarTGTN2 = IIf(myReader.IsDBNull(19), BNH_MIN_DATE, myReader.GetValue(19))


            End If
            ' The reader is closed before the user objects load, because they are given this same
            ' connection and a connection normally allows only one open reader at a time.
            myReader.Close()
            mvarNguoiDung.ACCWork = ACCWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            ' Load(True) chooses the user object's Access overload, matching the OleDb connection
            ' handed to it.
            mvarNguoiDung.Load(True)
            mvarNguoiDung2.ACCWork = ACCWork
            mvarNguoiDung2.DataIOMethod = DataIOMethod
            mvarNguoiDung2.Load(True)
            Return True
        Catch ex As Exception
            myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same column layout and NULL defaults as the OleDb version. It differs only in passing DBWork
    ''' to the user objects and calling their parameterless SQL Load.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            If myReader.Read() Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarGUID = IIf(myReader.IsDBNull(2), Guid.Empty, myReader.GetValue(2))
                mvarParentGUID = IIf(myReader.IsDBNull(3), Guid.Empty, myReader.GetValue(3))
                mvarNgayThang = IIf(myReader.IsDBNull(4), BNH_MIN_DATE, myReader.GetValue(4))
                mvarInHouse = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarInHouseGUID = IIf(myReader.IsDBNull(6), Guid.Empty, myReader.GetValue(6))
                mvarGuestsFullName = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarRoomNo = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                mvarRoomID = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarNgayGioDen = IIf(myReader.IsDBNull(10), BNH_MIN_DATE, myReader.GetValue(10))
                mvarSegPriority = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                mvarCheckedIn = IIf(myReader.IsDBNull(12), False, myReader.GetValue(12))
                mvarGhiChu = IIf(myReader.IsDBNull(13), "", myReader.GetValue(13))
                mvarStatus = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarStatusAssign = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
                mvarTGTN = IIf(myReader.IsDBNull(17), BNH_MIN_DATE, myReader.GetValue(17))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(18), 0, myReader.GetValue(18))
                mvarTGTN2 = IIf(myReader.IsDBNull(19), BNH_MIN_DATE, myReader.GetValue(19))


            End If
            ' Closed first so the two user loads on DBWork do not run while this reader is still
            ' open.
            myReader.Close()
            mvarNguoiDung.DBWork = DBWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load()
            mvarNguoiDung2.DBWork = DBWork
            mvarNguoiDung2.DataIOMethod = DataIOMethod
            mvarNguoiDung2.Load()
            Return True
        Catch ex As Exception
            myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' mvarID must be set before the call. True means the command ran and GetObject read it,
    ''' not that a row was found. On an error a message is shown and the function
    ''' returns False.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim myCommand As New SqlCommand
        Try
            ' With the default constructor this is DATA_FOQueueRooms_Load.
            Dim strSQL As String = TableName & "_Load"
            myCommand.CommandText = strSQL
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            ' GetObject has already shown its own message when it returns False, so no second
            ' message appears here.
            If Not GetObject(myCommand.ExecuteReader) Then Return False
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb counterpart of Load. It runs the same procedure name on ACCWork, and the rules in the
    ''' summary above apply unchanged.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        Try
            Dim strSQL As String = TableName & "_Load"
            myCommand.CommandText = strSQL
            myCommand.Connection = ACCWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            If Not GetObject(myCommand.ExecuteReader, True) Then Return False
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Save() As Boolean
        Dim myCommand As New SqlCommand
        Dim mytran As SqlTransaction
        Dim IsUpdate As Boolean
        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            IsUpdate = True
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCommand.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        myCommand.Parameters.AddWithValue("@mvarParentGUID", mvarParentGUID)


        myCommand.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        myCommand.Parameters.AddWithValue("@mvarInHouse", mvarInHouse)
        myCommand.Parameters.AddWithValue("@mvarInHouseGUID", mvarInHouseGUID)
        myCommand.Parameters.AddWithValue("@mvarGuestsFullName", mvarGuestsFullName)
        myCommand.Parameters.AddWithValue("@mvarRoomNo", mvarRoomNo)
        myCommand.Parameters.AddWithValue("@mvarRoomID", mvarRoomID)
        myCommand.Parameters.AddWithValue("@mvarNgayGioDen", mvarNgayGioDen)
        myCommand.Parameters.AddWithValue("@mvarSegPriority", mvarSegPriority)
        myCommand.Parameters.AddWithValue("@mvarCheckedIn", mvarCheckedIn)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        myCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        myCommand.Parameters.AddWithValue("@mvarStatusAssign", mvarStatusAssign)

        myCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        ' mvarTGTN goes through GetServeDate before it is bound. AddWithValue captures the Date's
        ' value at that moment, so any change made to mvarTGTN after this line is not sent.
        GetServeDate(mvarTGTN, DBWork)
        myCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        ' On insert both user parameters carry mvarNguoiDung.ID, and both dates go through
        ' GetServeDate. On update only the first pair is refreshed, and the second pair is sent as
        ' it was loaded. The in-memory mvarNguoiDung2 object is not changed by an insert, so it
        ' can differ from the stored row until the next Load.
        If mvarID = 0 Then
            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
            GetServeDate(mvarTGTN2, DBWork)
        Else
            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If
        myCommand.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        Try
            ' The transaction covers only this one command. If BeginTransaction itself throws,
            ' mytran stays Nothing, which the handler below checks for.
            mytran = DBWork.BeginTransaction
            myCommand.Transaction = mytran
            myCommand.ExecuteNonQuery()
            mytran.Commit()
            ' The output value is read after Commit. Order matters here: the log entry further
            ' down uses mvarID, so a new row is logged under its new ID, not 0.
            If mvarID = 0 Then
                mvarID = myCommand.Parameters("@mvarID").Value
            End If
            ' Logging runs after Commit, outside the transaction. If it fails, the row stays
            ' saved, but Save still reports False.
            If mvarIsSpyAction = True Then
                Dim objSpy As New BSHotelSercurity.BSTheoDoiHanhDong
                objSpy.DBWork = DBWork
                objSpy.DataIOMethod = DataIOMethod
                ' The log entry is attributed to the user held in mvarNguoiDung, the same user
                ' written to @mvarNguoiDung.
                objSpy.Parent = mvarNguoiDung
                objSpy.ObjectID = mvarID
                If IsUpdate = True Then
                    objSpy.ActionID = BSHotelSercurity.BSTheoDoiAction.Edit
                Else
                    objSpy.ActionID = BSHotelSercurity.BSTheoDoiAction.Add
                End If
                objSpy.TableID = 131 'bang room queue
                ' The log time comes from GetServeDate on DBWork, not from the local clock.
                GetServeDate(objSpy.NgayThang, DBWork)
                objSpy.Save()
            End If
            Save = True
        Catch ex As Exception
            ' SqlTransaction.Connection becomes Nothing once the transaction is committed or
            ' rolled back. This check therefore skips Rollback when the failure came after Commit,
            ' for example from the logging step.
            If mytran IsNot Nothing AndAlso mytran.Connection IsNot Nothing Then mytran.Rollback()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' Access counterpart of Save. It uses no transaction and no logging, and passes no output
    ''' parameter; an insert gets its key from a separate query instead.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"
        Else
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        ' OleDb binds stored-procedure parameters by position, not by name. The Access query must
        ' therefore declare them in exactly this order: @mvarID first on update only, then
        ' @mvarParent through @mvarTGTN2.
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCommand.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        myCommand.Parameters.AddWithValue("@mvarParentGUID", mvarParentGUID)


        myCommand.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)

        myCommand.Parameters.AddWithValue("@mvarInHouse", mvarInHouse)
        myCommand.Parameters.AddWithValue("@mvarInHouseGUID", mvarInHouseGUID)
        myCommand.Parameters.AddWithValue("@mvarGuestsFullName", mvarGuestsFullName)
        myCommand.Parameters.AddWithValue("@mvarRoomNo", mvarRoomNo)
        myCommand.Parameters.AddWithValue("@mvarRoomID", mvarRoomID)
        myCommand.Parameters.AddWithValue("@mvarNgayGioDen", mvarNgayGioDen)
        myCommand.Parameters.AddWithValue("@mvarSegPriority", mvarSegPriority)
        myCommand.Parameters.AddWithValue("@mvarCheckedIn", mvarCheckedIn)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        myCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        myCommand.Parameters.AddWithValue("@mvarStatusAssign", mvarStatusAssign)

        myCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        ' Both dates here still go through GetServeDate with DBWork, the SqlClient connection, not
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
        Try
            myCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim Command2 As New OleDbCommand
                Command2.Connection = ACCWork
                ' @@IDENTITY returns the last autonumber generated on this connection, so it must
                ' run on ACCWork straight after the insert. If the lookup fails, a message is
                ' shown and Save returns False with ID left at 0.
                Command2.CommandText = "SELECT @@IDENTITY "
                Try
                    ' ExecuteScalar returns an Object, which is converted to Integer on
                    ' assignment.
                    mvarID = Command2.ExecuteScalar
                    Command2 = Nothing
                Catch ex As Exception
                    Command2 = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If

            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' An error in the insert or update itself leaves mvarID unchanged, so an object that
            ' was new stays at 0.
            Save = False
        End Try
        myCommand = Nothing
    End Function
#End Region

#Region "Obj properties"

    ''' <summary>
    ''' 0 marks an object as not yet stored: Save then inserts, and both Delete and DeleteByParent
    ''' return True without touching the database. Any other value makes Load, Save and Delete
    ''' target that row.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(value As Integer)
            mvarID = value
        End Set
    End Property

    Public Property Parent() As Integer
        Get
            Return mvarParent
        End Get
        Set(value As Integer)
            mvarParent = value
        End Set
    End Property

    Public Property GUID() As Guid
        Get
            Return mvarGUID
        End Get
        Set(value As Guid)
            mvarGUID = value
        End Set
    End Property

    Public Property ParentGUID() As Guid
        Get
            Return mvarParentGUID
        End Get
        Set(value As Guid)
            mvarParentGUID = value
        End Set
    End Property

    Public Property NgayThang() As Date
        Get
            Return mvarNgayThang
        End Get
        Set(value As Date)
            mvarNgayThang = value
        End Set
    End Property

    Public Property InHouse() As Integer
        Get
            Return mvarInHouse
        End Get
        Set(value As Integer)
            mvarInHouse = value
        End Set
    End Property

    Public Property InHouseGUID() As Guid
        Get
            Return mvarInHouseGUID
        End Get
        Set(value As Guid)
            mvarInHouseGUID = value
        End Set
    End Property

    Public Property GuestsFullName() As String
        Get
            Return mvarGuestsFullName
        End Get
        Set(value As String)
            mvarGuestsFullName = value
        End Set
    End Property

    Public Property RoomNo() As String
        Get
            Return mvarRoomNo
        End Get
        Set(value As String)
            mvarRoomNo = value
        End Set
    End Property

    Public Property RoomID() As Integer
        Get
            Return mvarRoomID
        End Get
        Set(value As Integer)
            mvarRoomID = value
        End Set
    End Property


    Public Property NgayGioDen() As Date
        Get
            Return mvarNgayGioDen
        End Get
        Set(value As Date)
            mvarNgayGioDen = value
        End Set
    End Property

    Public Property SegPriority() As Integer
        Get
            Return mvarSegPriority
        End Get
        Set(value As Integer)
            mvarSegPriority = value
        End Set
    End Property

    Public Property CheckedIn() As Boolean
        Get
            Return mvarCheckedIn
        End Get
        Set(value As Boolean)
            mvarCheckedIn = value
        End Set
    End Property

    Public Property GhiChu() As String
        Get
            Return mvarGhiChu
        End Get
        Set(value As String)
            mvarGhiChu = value
        End Set
    End Property

    Public Property Status() As Integer
        Get
            Return mvarStatus
        End Get
        Set(value As Integer)
            mvarStatus = value
        End Set
    End Property
    Public Property StatusAssign() As Integer
        Get
            Return mvarStatusAssign
        End Get
        Set(value As Integer)
            mvarStatusAssign = value
        End Set
    End Property
    ''' <summary>
    ''' Replacing this object changes whose ID Save writes and which user the log entry is
    ''' attributed to. GetObject later writes the loaded ID into whichever object is held here at
    ''' that time.
    ''' </summary>
    Public Property NguoiDung As BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(value As BSNguoiDung)
            mvarNguoiDung = value
        End Set
    End Property
    ''' <summary>
    ''' Save passes this value through GetServeDate before writing it, so what a caller sets may not
    ''' be what is stored.
    ''' </summary>
    Public Property TGTN As Date
        Get
            Return mvarTGTN
        End Get
        Set(value As Date)
            mvarTGTN = value
        End Set
    End Property
    ''' <summary>
    ''' Save only sends this object's ID on update. An insert sends mvarNguoiDung's ID in its place.
    ''' </summary>
    Public Property NguoiDung2 As BSNguoiDung
        Get
            Return mvarNguoiDung2
        End Get
        Set(value As BSNguoiDung)
            mvarNguoiDung2 = value
        End Set
    End Property
    Public Property TGTN2 As Date
        Get
            Return mvarTGTN2
        End Get
        Set(value As Date)
            mvarTGTN2 = value
        End Set
    End Property

#End Region

#Region "Local variables"
    Private mvarID As Integer
    Private mvarParent As Integer
    Private mvarGUID As Guid
    Private mvarParentGUID As Guid
    Private mvarNgayThang As Date
    Private mvarInHouse As Integer
    Private mvarInHouseGUID As Guid
    Private mvarGuestsFullName As String
    Private mvarRoomNo As String
    Private mvarRoomID As Integer
    Private mvarNgayGioDen As Date
    Private mvarSegPriority As Integer
    Private mvarCheckedIn As Boolean
    Private mvarGhiChu As String
    Private mvarStatus As Integer
    Private mvarStatusAssign As Integer
    Private mvarNguoiDung As BSNguoiDung
    Private mvarTGTN As Date
    Private mvarNguoiDung2 As BSNguoiDung
    Private mvarTGTN2 As Date

#End Region

    ''' <summary>
    ''' MemberwiseClone copies field values, so the copy shares the same two BSNguoiDung objects
    ''' with this instance and keeps the same GUID. Only the ID is cleared. The result of Copy.Save
    ''' is not checked; a failed save shows its own message, and the unsaved copy is still returned.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As DATA_FOQueueRooms_Cls
        Try
            Copy = New DATA_FOQueueRooms_Cls
            Copy = CType(Me.MemberwiseClone(), DATA_FOQueueRooms_Cls)
            ' The throwaway instance created on the line above has already raised mvarCount, so
            ' the copy takes the number that instance drew.
            Copy.mvarCountMe = mvarCount
            ' Zero makes a later Save insert a new row instead of overwriting the original.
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

    ''' <summary>
    ''' A zero ID means nothing is stored, so success is returned without calling the database.
    ''' After an error the function falls through to False.
    ''' </summary>
    Public Overloads Overrides Function Delete() As Boolean
        Dim myCommand As New SqlCommand
        If mvarID = 0 Then Return True
        myCommand = New SqlCommand
        myCommand.CommandText = TableName & "_Delete"
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing
    End Function

    ''' <summary>
    ''' OleDb counterpart of Delete, run on ACCWork with the same zero-ID shortcut.
    ''' </summary>
    Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        If mvarID = 0 Then Return True
        myCommand = New OleDbCommand
        myCommand.CommandText = TableName & "_Delete"
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        myCommand = Nothing
    End Function

    ''' <summary>
    ''' Only mvarParent is passed, so the rows removed are whichever ones the procedure matches by
    ''' that parent value. The early return still tests mvarID, so an object with ID 0 deletes
    ''' nothing even when Parent is set.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim myCommand As New SqlCommand
        If mvarID = 0 Then Return True
        myCommand = New SqlCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing
    End Function


    ''' <summary>
    ''' OleDb counterpart of DeleteByParent, with the same mvarID test and mvarParent argument.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        If mvarID = 0 Then Return True
        myCommand = New OleDbCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try
        myCommand = Nothing
    End Function

    ''' <summary>
    ''' AgentName wins when it has any non-blank text. For example, AgentName "  " trims to "", so
    ''' CompanyName is returned. If a caller sets AgentName to Nothing, Trim throws.
    ''' </summary>
    Public ReadOnly Property CompanyFullName() As String
        Get
            If AgentName.Trim <> "" Then
                Return AgentName
            Else
                Return CompanyName
            End If

        End Get
    End Property
    ''' <summary>
    ''' These public fields are not read by GetObject or written by Save. They keep their initial
    ''' values unless a caller fills them.
    ''' </summary>
    Public RoomType As String = ""
    Public FirstName As String = ""
    Public LastName As String = ""
    Public Code As Integer = 0
    Public GroupCode As String = ""
    Public RSVN_No As Integer = 0
    Public AgentName As String = ""
    Public CompanyName As String = ""
    Public Note As String = ""
End Class
