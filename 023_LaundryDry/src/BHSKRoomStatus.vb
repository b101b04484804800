' Holds one row of per-room, per-date status flags and moves it between stored procedures, the
' screen and the inherited connections DBWork (SqlClient) and ACCWork (OleDb). Load and LoadBySo
' run a procedure named from TableName, read one row by column position and close the reader, then
' load the linked room and user by the IDs just read. Save inserts when ID is 0 and updates
' otherwise. CheckCurrentStatus and Cast set the OCC, ED, EA, VC, VD, OOO and OOS flags from live
' room, stay, arrival and block data. Most methods show errors in a message box and return False
' instead of throwing.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BLData60.BNHBaseDataClass
Imports BSHotelSercurity.BSHSubFunctions

Public Class BHSKRoomStatus
    Inherits BLData60.BNHBaseDataClass
#Region "Variables"
''' <summary>
''' Shared by every instance. Each constructor adds one to it and stores the result in mvarCountMe,
''' so the third object built in the process reports Count 3. Copy reads it as well.
''' </summary>
Private Shared mintCount As Integer
    Private mvarReportFileName As String
    Dim mvarCountMe As Integer
    Dim mvarID As Integer
    Dim mvarParent As Integer
    ''' <summary>
    ''' Starts at ZENLETEC_MIN_DATE, which is the same value GetObject writes for a null date
    ''' column. An unloaded object and a stored null date therefore look the same.
    ''' </summary>
    Dim mvarNgayThang As Date = ZENLETEC_MIN_DATE
    ''' <summary>
    ''' Created up front so GetObject can set its ID and call its Load without a null check. Cast
    ''' replaces it with the room it is given. Room.So, not RoomNo, is what the list views and the
    ''' row overload of ShowToXceedGrid display.
    ''' </summary>
    Dim mvarRoom As BLFOPhong05.BFOPhongMini = New BLFOPhong05.BFOPhongMini
    Dim mvarSO As Boolean
    Dim mvarLB As Boolean
    Dim mvarNB As Boolean
    Dim mvarXB As Boolean
    Dim mvarOCC As Boolean
    Dim mvarED As Boolean
    Dim mvarEA As Boolean
    Dim mvarGhiChu As String = ""
    ''' <summary>
    ''' Created up front for the same reason as mvarRoom, and only its ID is written to the row.
    ''' Save reads mvarNguoiDung.ID before its Try, so setting NguoiDung to Nothing makes Save throw
    ''' to the caller.
    ''' </summary>
    Dim mvarNguoiDung As BNH_SECURYTY05.BSNguoiDung = New BNH_SECURYTY05.BSNguoiDung
    Dim mvarCapDo As Integer
    ''' <summary>
    ''' The SqlClient Save passes this field to GetServeDate before sending it, so a value the
    ''' caller set here is not what gets stored. The OleDb Save sends it unchanged.
    ''' </summary>
    Dim mvarTGTN As Date = ZENLETEC_MIN_DATE
    ''' <summary>
    ''' Key for LoadBySo, LoadByMa and CheckCurrentStatus. GetObject fills it from column 13,
    ''' separately from mvarRoom.So, and Cast sets it from the room's So.
    ''' </summary>
    Dim mvarRoomNo As String
    Dim mvarOOO As Boolean
    Dim mvarOOS As Boolean
    Dim mvarVC As Boolean
    Dim mvarVD As Boolean
    Dim mvarSupervisor As String
#End Region

#Region "Properties"
    ''' <summary>
    ''' Returns the creation number taken in the constructor, not how many objects exist now. A copy
    ''' made by Copy gets the number its internal New produced.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property
    'Write a Report File name
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    ''' <summary>
    ''' The Boolean flag properties only store values, and no setter clears another flag. Keeping
    ''' them consistent is left to CheckCurrentStatus, Cast and the caller. In the Xceed grid views,
    ''' OOO, OOS, ED and EA also choose the row colour.
    ''' </summary>
    Property EA() As Boolean
        Get
            EA = mvarEA
        End Get
        Set(ByVal Value As Boolean)
            mvarEA = Value
        End Set
    End Property
    Property ED() As Boolean
        Get
            ED = mvarED
        End Get
        Set(ByVal Value As Boolean)
            mvarED = Value
        End Set
    End Property
    Property Supervisor() As String
        Get
            Supervisor = mvarSupervisor
        End Get
        Set(ByVal Value As String)
            mvarSupervisor = Value
        End Set
    End Property
    Public Property VD() As Boolean
        Get
            VD = mvarVD
        End Get
        Set(ByVal Value As Boolean)
            mvarVD = Value
        End Set
    End Property
    Public Property VC() As Boolean
        Get
            VC = mvarVC
        End Get
        Set(ByVal Value As Boolean)
            mvarVC = Value
        End Set
    End Property
    Public Property OOS() As Boolean
        Get
            OOS = mvarOOS
        End Get
        Set(ByVal Value As Boolean)
            mvarOOS = Value
        End Set
    End Property
    Public Property OOO() As Boolean
        Get
            OOO = mvarOOO
        End Get
        Set(ByVal Value As Boolean)
            mvarOOO = Value
        End Set
    End Property
    Public Property RoomNo() As String
        Get
            RoomNo = mvarRoomNo
        End Get
        Set(ByVal Value As String)
            mvarRoomNo = Value
        End Set
    End Property
    Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    ''' <summary>
    ''' DeleteByParent removes every row with this value, and skips the database call when the value
    ''' is 0.
    ''' </summary>
    Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    Property NgayThang() As Date
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property
    Property Room() As BLFOPhong05.BFOPhongMini
        Get
            Room = mvarRoom
        End Get
        Set(ByVal Value As BLFOPhong05.BFOPhongMini)
            mvarRoom = Value
        End Set
    End Property
    Property SO() As Boolean
        Get
            SO = mvarSO
        End Get
        Set(ByVal Value As Boolean)
            mvarSO = Value
        End Set
    End Property
    Property LB() As Boolean
        Get
            LB = mvarLB
        End Get
        Set(ByVal Value As Boolean)
            mvarLB = Value
        End Set
    End Property
    Property NB() As Boolean
        Get
            NB = mvarNB
        End Get
        Set(ByVal Value As Boolean)
            mvarNB = Value
        End Set
    End Property
    Property XB() As Boolean
        Get
            XB = mvarXB
        End Get
        Set(ByVal Value As Boolean)
            mvarXB = Value
        End Set
    End Property
    Property OCC() As Boolean
        Get
            OCC = mvarOCC
        End Get
        Set(ByVal Value As Boolean)
            mvarOCC = Value
        End Set
    End Property
    Property GhiChu() As String
        Get
            GhiChu = mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property
    Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property
    Property CapDo() As Integer
        Get
            CapDo = mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property
    Property TGTN() As Date
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Has no body here, so it returns False unless a derived class overrides it.
    ''' </summary>
    Public Overridable Function Show(Optional ByRef frmCaption As String = "") As Boolean

    End Function
    ''' <summary>
    ''' Returns True and does no other work. ResetControls, ShowObject and TakeObject below follow
    ''' the same pattern.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Friend Function ShowObject() As Boolean
        Try
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Friend Function TakeObject() As Boolean
        Try
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb reader variant. It reads at most one row, by ordinal: 0 ID, 1 Parent, 2 NgayThang, 3
    ''' room ID, 4 SO, 5 LB, 6 NB, 7 XB, 8 OCC, 9 GhiChu, 10 user ID, 11 CapDo, 12 TGTN, 13 RoomNo,
    ''' 14 OOO, 15 OOS, 16 VC, 17 VD, 18 Supervisor, 19 EA, 20 ED. The procedure's column order must
    ''' match this list exactly, because inserting a column shifts every later field. If no row
    ''' comes back, the fields keep their old values, and the room and user are still reloaded by
    ''' their current IDs.
    ''' </summary>
    Private Function GetObject(ByRef myReader As System.Data.OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read() Then
                ' Each null maps to 0, False, "" or ZENLETEC_MIN_DATE. IIf returns Object and the
                ' assignment converts it late-bound, so a value that cannot convert to the field's
                ' type throws into the Catch.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarNgayThang = IIf(myReader.IsDBNull(2), ZENLETEC_MIN_DATE, myReader.GetValue(2))
                mvarRoom.ID = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarSO = IIf(myReader.IsDBNull(4), False, myReader.GetValue(4))
                mvarLB = IIf(myReader.IsDBNull(5), False, myReader.GetValue(5))
                mvarNB = IIf(myReader.IsDBNull(6), False, myReader.GetValue(6))
                mvarXB = IIf(myReader.IsDBNull(7), False, myReader.GetValue(7))
                mvarOCC = IIf(myReader.IsDBNull(8), False, myReader.GetValue(8))
                mvarGhiChu = IIf(myReader.IsDBNull(9), "", myReader.GetValue(9))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarCapDo = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                mvarTGTN = IIf(myReader.IsDBNull(12), ZENLETEC_MIN_DATE, myReader.GetValue(12))
                mvarRoomNo = IIf(myReader.IsDBNull(13), "", myReader.GetValue(13))
                mvarOOO = IIf(myReader.IsDBNull(14), False, myReader.GetValue(14))
                mvarOOS = IIf(myReader.IsDBNull(15), False, myReader.GetValue(15))
                mvarVC = IIf(myReader.IsDBNull(16), False, myReader.GetValue(16))
                mvarVD = IIf(myReader.IsDBNull(17), False, myReader.GetValue(17))
                mvarSupervisor = IIf(myReader.IsDBNull(18), "", myReader.GetValue(18))
                mvarEA = IIf(myReader.IsDBNull(19), False, myReader.GetValue(19))
                mvarED = IIf(myReader.IsDBNull(20), False, myReader.GetValue(20))
            End If
            ' Closed before the room and user loads run their own commands on the same connection,
            ' which cannot serve them while this reader is still open.
            myReader.Close()
            'Get Inventory Information
            mvarRoom.ACCWork = ACCWork
            mvarRoom.DataIOMethod = DataIOMethod
            ' Load(True) selects the OleDb overload, which reads from the ACCWork just copied in.
            ' The ID set from column 3 decides which room is fetched.
            mvarRoom.Load(True)
            'Get Objecy User Information
            mvarNguoiDung.ACCWork = ACCWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load(True)
            Return True
        Catch ex As Exception
            ' The reader is closed here only when the failure happened before the Close above. The
            ' function then returns its default, False.
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Function CheckEAStatus() As Boolean

    End Function
    'Get Objecy Information
    Private Function GetObject(ByRef myReader As System.Data.SqlClient.SqlDataReader) As Boolean
        ' SqlClient twin of the OleDb reader above, with the same column ordinals and null
        ' defaults. It links the room and user through DBWork and their parameterless Load rather
        ' than through ACCWork and Load(True).
        Try
            If myReader.Read() Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarNgayThang = IIf(myReader.IsDBNull(2), ZENLETEC_MIN_DATE, myReader.GetValue(2))
                mvarRoom.ID = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarSO = IIf(myReader.IsDBNull(4), False, myReader.GetValue(4))
                mvarLB = IIf(myReader.IsDBNull(5), False, myReader.GetValue(5))
                mvarNB = IIf(myReader.IsDBNull(6), False, myReader.GetValue(6))
                mvarXB = IIf(myReader.IsDBNull(7), False, myReader.GetValue(7))
                mvarOCC = IIf(myReader.IsDBNull(8), False, myReader.GetValue(8))
                mvarGhiChu = IIf(myReader.IsDBNull(9), "", myReader.GetValue(9))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarCapDo = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                mvarTGTN = IIf(myReader.IsDBNull(12), ZENLETEC_MIN_DATE, myReader.GetValue(12))
                mvarRoomNo = IIf(myReader.IsDBNull(13), "", myReader.GetValue(13))
                mvarOOO = IIf(myReader.IsDBNull(14), False, myReader.GetValue(14))
                mvarOOS = IIf(myReader.IsDBNull(15), False, myReader.GetValue(15))
                mvarVC = IIf(myReader.IsDBNull(16), False, myReader.GetValue(16))
                mvarVD = IIf(myReader.IsDBNull(17), False, myReader.GetValue(17))
                mvarSupervisor = IIf(myReader.IsDBNull(18), "", myReader.GetValue(18))
                mvarEA = IIf(myReader.IsDBNull(19), False, myReader.GetValue(19))
                mvarED = IIf(myReader.IsDBNull(20), False, myReader.GetValue(20))
            End If
            ' Same reason as in the OleDb variant: the room and user loads use DBWork, and a
            ' SqlConnection without multiple active result sets refuses a second command while a
            ' reader is open.
            myReader.Close()
            'Get Inventory Information
            mvarRoom.DBWork = DBWork
            mvarRoom.DataIOMethod = DataIOMethod
            mvarRoom.Load()
            'Get Objecy User Information
            mvarNguoiDung.DBWork = DBWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load()
            Return True
        Catch ex As Exception
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    'Load with SQLServer Data
    Public Overrides Function Load() As Boolean
        ' Runs TableName & "_Load" with @mvarID set to the current ID. For example, if TableName
        ' is T and ID is 42, this executes T_Load with 42. Set ID and open DBWork before calling.
        ' When no row matches, GetObject still returns True and the fields stay as they were.
        Dim mComm As New SqlCommand
        Dim mSQL As String
        Try
            mSQL = TableName & "_Load"
            mComm.CommandText = mSQL
            mComm.Connection = DBWork
            mComm.Parameters.Add("@mvarID", mvarID)
            mComm.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader
            myReader = mComm.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            mComm = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    'Load with SQLServer Data by ngay thang
    Public Function LoadRoomIDAndNgayThang(ByVal nIDRoom As Integer, ByVal dNgayThang As Date) As Boolean
        ' Uses a fixed procedure name, so the Table constructor does not redirect it. It loads the
        ' status row for a room ID within a one-day window, and the room and user objects follow
        ' as in Load.
        Dim mComm As New SqlCommand
        Dim mSQL As String
        Try
            mSQL = "DATA_HSKRoomStatus_Load_RoomID_ByNgayThang"
            mComm.CommandText = mSQL
            mComm.Connection = DBWork
            mComm.Parameters.Add("@mvarRoomID", nIDRoom)
            mComm.Parameters.Add("@mvarNgayDau", dNgayThang)
            ' The window runs from dNgayThang to dNgayThang plus 23:59:59. Pass a date at midnight
            ' to cover that calendar day. A value carrying 08:00 would instead span 08:00 to
            ' 07:59:59 of the next day.
            mComm.Parameters.Add("@mvarNgayCuoi", dNgayThang.Add(New TimeSpan(23, 59, 59)))
            mComm.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader
            myReader = mComm.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            mComm = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    'Ham nay kiem tra cac thong tin ve trang thai hien tai cua phong
    'gia tri chinh xac
    Public Function CheckCurrentStatus() As Boolean
        ' Recomputes the flags for RoomNo against the server's current date, using the room's
        ' clean state, the current stay and the block code; the result stays in memory until Save
        ' is called. SO, LB, NB, XB and Supervisor are left untouched. If no room is found by
        ' RoomNo, the block check is skipped and OOO and OOS keep the values they had.
        Try
            Dim oRoom As BLFOPhong05.BFOPhongMini
            Dim mNow As Date
            oRoom = New BLFOPhong05.BFOPhongMini
            oRoom.DBWork = DBWork
            oRoom.So = RoomNo
            oRoom.LoadBySo()
            Dim oIH As BFOInHouseRoom05.BFOInHouseMini
            ' mNow is handed to GetServeDate to be filled with the server date, and every date
            ' test below compares against it rather than the local clock.
            GetServeDate(mNow, DBWork)
            Dim nCode As Integer
            If (oRoom.ID <> 0) Then
                nCode = 0
                ' A code matching none of the three mLib1 cases leaves every flag as it was.
                ' mOptIDOK clears only the two block flags, because VC and VD are recomputed
                ' further down.
                nCode = BHSKBlockRooms.GetOOOsOOSs(DBWork, mNow, RoomNo)
                Select Case nCode
                    Case mLib1.mOptIDOOO
                        OOO = True
                        VC = False
                        VD = False
                        OOS = False
                        EA = False
                        ED = False
                    Case mLib1.mOptIDOOS
                        OOO = False
                        VC = False
                        VD = False
                        OOS = True
                        EA = False
                        ED = False
                    Case mLib1.mOptIDOK
                        OOO = False
                        OOS = False
                End Select
            End If
            'Kiem tra phong o nay co khach qua dem hien tai hay khong
            oIH = New BFOInHouseRoom05.BFOInHouseMini
            oIH.DBWork = DBWork
            ' A non-zero oIH.ID means a current stay exists for this room number. In that case
            ' GhiChu is replaced by the stay's specials, discarding any note already held.
            oIH.LoadByRoom(RoomNo, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.HIENTAI)
            If oIH.ID <> 0 Then
                GhiChu = BFOInHouseRoom05.BFOInHouseRoom.GetSpecials(DBWork, oIH.ID)
                ' Only the date parts are compared. With a departure at 12:00 on the same day as
                ' mNow, ED is set and OCC cleared; a departure on the next day sets OCC instead.
                ' This branch does not look at OOO or OOS, so a blocked room with a stay can end
                ' up with both OOO and OCC set.
                If mNow.Date = oIH.DepartureDate.Date Then
                    OCC = False
                    VC = False
                    VD = False
                    EA = False
                    ED = True
                Else
                    OCC = True
                    VC = False
                    VD = False
                    EA = False
                    ED = False
                End If
            Else
                OCC = False
                ' -> Phong trong
                If oRoom.SachBan = BLFOPhong05.BFOPhongMini.TypePhongSachBan.SACH Then
                    If OOO = False And OOS = False Then
                        VD = False
                        VC = True
                        ED = False
                    End If
                Else
                    If OOO = False And OOS = False Then
                        VC = False
                        VD = True
                        ED = False
                    End If
                End If
                '<-
            End If
            ' The final rule gives EA priority over VC: a room holding both ends with VC False.
            If VC = True Or ED = True Then
                CheckEAStatus()
                If VC = True And EA = True Then
                    VC = False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    'Load with msaccess data
    'IsAccess should be Optional but since in VB6, optional parameters
    'can not be of UDT type. Change this into automatically default required
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        ' OleDb counterpart of Load, using ACCWork and the same TableName & "_Load" procedure. The
        ' IsAccess argument only selects this overload. OleDb binds procedure parameters by
        ' position, so the single @mvarID is matched as the first parameter.
        Dim mComm As New System.Data.OleDb.OleDbCommand
        Dim mSQL As String
        Dim myReader As System.Data.OleDb.OleDbDataReader
        Try
            mSQL = TableName & "_Load"
            mComm.CommandText = mSQL
            mComm.Connection = ACCWork
            mComm.Parameters.Add("@mvarID", mvarID)
            mComm.CommandType = CommandType.StoredProcedure
            myReader = mComm.ExecuteReader
            If Not GetObject(myReader, True) Then Return False
            myReader = Nothing
            mComm = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    'Load with SQLServer Data by So
    Public Function LoadBySo() As Boolean
        ' Looks the row up by RoomNo through TableName & "_Load_BySo". Unlike Load, any error
        ' returns False silently, with no message box.
        Dim mComm As New SqlCommand
        Dim mSQL As String
        Try
            mSQL = TableName & "_Load_BySo"
            mComm.CommandText = mSQL
            mComm.Connection = DBWork
            mComm.Parameters.Add("@mvarSo", mvarRoomNo)
            mComm.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader
            myReader = mComm.ExecuteReader
            If Not GetObject(myReader) Then Return False
            mComm = Nothing
            Return True
        Catch
            Return False
        End Try
    End Function
    'Load with MSAccess Data by So
    Public Function LoadByMa(ByRef IsAccess As Boolean) As Boolean
        ' In spite of its name, loads by RoomNo through the same _Load_BySo procedure as LoadBySo,
        ' but over ACCWork. Errors return False silently.
        Dim mComm As New System.Data.OleDb.OleDbCommand
        Dim mSQL As String
        Try
            mSQL = TableName & "_Load_BySo"
            mComm.CommandText = mSQL
            mComm.Connection = ACCWork
            mComm.Parameters.Add("@mvarSo", mvarRoomNo)
            mComm.CommandType = CommandType.StoredProcedure
            Dim myReader As System.Data.OleDb.OleDbDataReader
            myReader = mComm.ExecuteReader
            If Not GetObject(myReader, True) Then Return False
            mComm = Nothing
            Return True
        Catch
            Return False
        End Try
    End Function
    'Save with SQL Server 
    Public Overrides Function Save() As Boolean
        ' Everything before the Try runs unguarded, so an exception here reaches the caller with
        ' no message box. ID 0 selects TableName & "_Insert" with @mvarID as an output parameter;
        ' any other ID selects "_Update" with @mvarID as input. The parameters that follow are
        ' added in a fixed order that matches the procedures.
        Dim mComm As New SqlCommand
        If mvarID = 0 Then
            mComm.CommandText = TableName & "_Insert"
            mComm.Parameters.Add("@mvarID", mvarID)
            mComm.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            mComm.Parameters.Add("@mvarID", mvarID)
            mComm.CommandText = TableName & "_Update"
        End If
        mComm.Connection = DBWork
        mComm.CommandType = CommandType.StoredProcedure
        mComm.Parameters.Add("@mvarParent", mvarParent)
        mComm.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        mComm.Parameters.Add("@mvarRoom", mvarRoom.ID)
        mComm.Parameters.Add("@mvarSO", mvarSO)
        mComm.Parameters.Add("@mvarLB", mvarLB)
        mComm.Parameters.Add("@mvarNB", mvarNB)
        mComm.Parameters.Add("@mvarXB", mvarXB)
        mComm.Parameters.Add("@mvarOCC", mvarOCC)
        ' A Nothing note is turned into "" so the parameter carries an empty string rather than no
        ' value.
        If mvarGhiChu Is Nothing Then mvarGhiChu = ""
        mComm.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        mComm.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        mComm.Parameters.Add("@mvarCapDo", mvarCapDo)
        ' TGTN is stamped with server time on every save, and the field keeps the stamped value
        ' afterwards.
        GetServeDate(mvarTGTN, DBWork)
        mComm.Parameters.Add("@mvarTGTN", mvarTGTN)
        mComm.Parameters.Add("@mvarRoomNo", mvarRoomNo)
        mComm.Parameters.Add("@mvarOOO", mvarOOO)
        mComm.Parameters.Add("@mvarOOS", mvarOOS)
        mComm.Parameters.Add("@mvarVC", mvarVC)
        mComm.Parameters.Add("@mvarVD", mvarVD)
        mComm.Parameters.Add("@mvarSupervisor", mvarSupervisor)
        mComm.Parameters.Add("@mvarEA", mvarEA)
        mComm.Parameters.Add("@mvarED", mvarED)

        Dim myTrans As SqlTransaction
        Try
            ' Opens its own transaction on DBWork, so DBWork must be open and have no other
            ' transaction in progress, which SqlConnection does not allow.
            myTrans = DBWork.BeginTransaction
            mComm.Transaction = myTrans
            mComm.ExecuteNonQuery()
            If mvarID = 0 Then
                ' The key the insert procedure wrote to its output parameter becomes this object's
                ' ID. For example, a new row numbered 57 sets ID to 57, and the next Save updates
                ' row 57 instead of inserting again.
                mvarID = mComm.Parameters("@mvarID").Value
            End If
            myTrans.Commit()
            Save = True
        Catch ex As Exception
            ' Rollback runs only if the transaction was started and is still attached to a
            ' connection; a transaction that already committed or rolled back has lost its
            ' connection.
            If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then myTrans.Rollback()
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        mComm = Nothing
    End Function
    'Save with MSAccess data.
    'IsAccess should be Optional but since in VB6, optional parameters
    'can not be of UDT type. Change this into automatically default required
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        ' OleDb save, with no transaction. On insert no @mvarID is sent. Because OleDb binds by
        ' position, the insert's parameter list starts at Parent, while the update's starts at ID,
        ' so each procedure's parameter order must match its own list. GhiChu and TGTN are sent
        ' exactly as held.
        Dim mComm As New System.Data.OleDb.OleDbCommand
        If mvarID = 0 Then
            mComm.CommandText = TableName & "_Insert"
        Else
            mComm.Parameters.Add("@mvarID", mvarID)
            mComm.CommandText = TableName & "_Update"
        End If
        mComm.Connection = ACCWork
        mComm.CommandType = CommandType.StoredProcedure
        mComm.Parameters.Add("@mvarParent", mvarParent)
        mComm.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        mComm.Parameters.Add("@mvarRoom", mvarRoom.ID)
        mComm.Parameters.Add("@mvarSO", mvarSO)
        mComm.Parameters.Add("@mvarLB", mvarLB)
        mComm.Parameters.Add("@mvarNB", mvarNB)
        mComm.Parameters.Add("@mvarXB", mvarXB)
        mComm.Parameters.Add("@mvarOCC", mvarOCC)
        mComm.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        mComm.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        mComm.Parameters.Add("@mvarCapDo", mvarCapDo)
        mComm.Parameters.Add("@mvarTGTN", mvarTGTN)
        mComm.Parameters.Add("@mvarRoomNo", mvarRoomNo)
        mComm.Parameters.Add("@mvarOOO", mvarOOO)
        mComm.Parameters.Add("@mvarOOS", mvarOOS)
        mComm.Parameters.Add("@mvarVC", mvarVC)
        mComm.Parameters.Add("@mvarVD", mvarVD)
        mComm.Parameters.Add("@mvarSupervisor", mvarSupervisor)
        mComm.Parameters.Add("@mvarEA", mvarEA)
        mComm.Parameters.Add("@mvarED", mvarED)
        Try
            mComm.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim mCommID As New System.Data.OleDb.OleDbCommand
                mCommID.Connection = ACCWork
                ' @@IDENTITY gives the last identity value generated on this connection. It must
                ' therefore run on ACCWork right after the insert, before any other insert there.
                mCommID.CommandText = "SELECT @@IDENTITY "
                Try
                    ' If reading the key fails, the row is already written. Save returns False
                    ' and ID stays 0.
                    mvarID = mCommID.ExecuteScalar
                    mCommID = Nothing
                Catch ex As Exception
                    mCommID = Nothing
                    MessageBox.Show(ex.Message.ToString() + "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        mComm = Nothing
    End Function
    ''' <summary>
    ''' Sets TableName to TABLE_HSKRoomStatus, which every procedure name built from TableName
    ''' depends on.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Variable for Couter
        mintCount = mintCount + 1
        mvarCountMe = mintCount
        TableName = TABLE_HSKRoomStatus
    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mintCount = mintCount + 1
        mvarCountMe = mintCount
        TableName = TABLE_HSKRoomStatus
        ' The argument overrides the constant set just above, so every TableName-based procedure
        ' name follows it. LoadRoomIDAndNgayThang and UpdateVC keep their fixed names.
        TableName = Table
    End Sub
    Public Shared Function Cast(ByVal mO As BLFOPhong05.BFOPhongMini, ByVal dNgayThang As Date, ByRef DBWork As System.Data.SqlClient.SqlConnection, ByRef mObjUser As BNH_SECURYTY05.BSNguoiDung) As BHSKRoomStatus
        ' Builds a new unsaved status (ID 0) for room mO on dNgayThang. It reloads mO and rechecks
        ' its live state through mO's own methods, so mO must already be able to load. Guests,
        ' departures, assigned arrivals and the block code all decide the flags against
        ' dNgayThang, not server time. SO, LB, NB, XB and CapDo keep their defaults and Supervisor
        ' becomes "". On error it shows a message and returns Nothing.
        Try
            Dim oHSK As BHSKRoomStatus
            oHSK = New BHSKRoomStatus
            oHSK.DBWork = DBWork
            oHSK.NguoiDung = mObjUser
            mO.Load()
            mO.KiemTraTrangThaiPhongHienTai()
            oHSK.Room = mO
            oHSK.NgayThang = dNgayThang
            oHSK.RoomNo = mO.So
            ' A guest room takes GhiChu from the current stay's specials. If that stay departs on
            ' dNgayThang the room is ED, and also EA when an arrival is assigned for the same
            ' date. Any other departure date makes it OCC. For example, a departing guest plus a
            ' same-day assigned arrival gives ED True, EA True and OCC False.
            If mO.TrangThai = BLFOPhong05.BFOPhongMini.TypeTrangThaiCoKhongKhach.CO_KHACH Then
                Dim oIH As BFOInHouseRoom05.BFOInHouseMini
                oIH = New BFOInHouseRoom05.BFOInHouseMini
                oIH.DBWork = DBWork
                oIH.Room = oHSK.RoomNo
                oIH.LoadByRoom(oHSK.Room.So, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.HIENTAI)
                oHSK.GhiChu = BFOInHouseRoom05.BFOInHouseRoom.GetSpecials(DBWork, oIH.ID)
                If oIH.DepartureDate.Date = dNgayThang.Date Then
                    oHSK.ED = True
                    oHSK.OCC = False
                    oHSK.VD = False
                    oHSK.VC = False
                    Dim oArrival As BFOInHouseRoom05.BFOInHouseMini
                    oArrival = New BFOInHouseRoom05.BFOInHouseMini
                    oArrival.DBWork = DBWork
                    oArrival.Room = oHSK.RoomNo
                    oArrival.LoadByRoomAssigned(oHSK.Room.So, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.ROOMASSIGNED, dNgayThang)
                    If oArrival.ID <> 0 Then
                        oHSK.EA = True
                    Else
                        oHSK.EA = False
                    End If
                Else
                    oHSK.ED = False
                    oHSK.OCC = True
                    oHSK.VD = False
                    oHSK.VC = False
                    oHSK.EA = False
                End If
            Else
                oHSK.OCC = False
                ' An empty clean room starts as VC. If an arrival is assigned for dNgayThang it
                ' becomes EA instead, with VC cleared and GhiChu taken from that arrival's
                ' specials. An empty dirty room is VD with no EA.
                If mO.SachBan = BLFOPhong05.BFOPhongMini.TypePhongSachBan.SACH Then
                    oHSK.VD = False
                    oHSK.VC = True
                    oHSK.ED = False
                    Dim oArrival As BFOInHouseRoom05.BFOInHouseMini
                    oArrival = New BFOInHouseRoom05.BFOInHouseMini
                    oArrival.DBWork = DBWork
                    oArrival.Room = oHSK.RoomNo
                    oArrival.LoadByRoomAssigned(oHSK.Room.So, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.ROOMASSIGNED, dNgayThang)
                    If oArrival.ID <> 0 Then
                        oHSK.GhiChu = BFOInHouseRoom05.BFOInHouseRoom.GetSpecials(DBWork, oArrival.ID)
                        oHSK.EA = True
                        oHSK.VC = False
                    Else
                        oHSK.EA = False
                    End If
                Else
                    oHSK.VD = True
                    oHSK.VC = False
                    oHSK.ED = False
                    oHSK.EA = False
                End If
            End If
            Dim nCode As Integer
            nCode = 0
            ' The block code is applied last, so it overrides the stay result. OOO clears OCC, VD
            ' and VC but keeps ED and EA; OOS only sets OOS; OK clears both block flags.
            nCode = BHSKBlockRooms.GetOOOsOOSs(oHSK.DBWork, dNgayThang, (mO.So).Trim)
            Select Case nCode
                Case mLib1.mOptIDOOO
                    oHSK.OOO = True
                    oHSK.OOS = False
                    oHSK.OCC = False
                    oHSK.VD = False
                    oHSK.VC = False
                Case mLib1.mOptIDOOS
                    oHSK.OOO = False
                    oHSK.OOS = True
                Case mLib1.mOptIDOK
                    oHSK.OOO = False
                    oHSK.OOS = False
            End Select
            oHSK.Supervisor = ""
            Return oHSK
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function ShowToListView(ByRef Lv As System.Object) As Boolean

        ' Appends a row tagged with this object, sized to the column count. For two columns the
        ' item gets two extra subitems, and index 1 receives Room.So. When an existing
        ' ListViewItem is passed instead, its Tag and text are rewritten in place.
        Try
            Dim itmX As ListViewItem
            Dim i As Integer
            Dim mLV As ListView
            If TypeOf Lv Is ListView Then
                mLV = Lv
                ' Adds a new item tagged with this object. Text is filled for lists with one or
                ' more columns; a list with none leaves an item with only its Tag set.
                itmX = mLV.Items.Add("")
                For i = 1 To mLV.Columns.Count
                    itmX.SubItems.Add("")
                Next
            Else
                itmX = Lv
                mLV = itmX.ListView
            End If
            With itmX
                .Tag = Me
                Select Case mLV.Columns.Count
                    Case 1
                        .Text = mvarNgayThang
                    Case Is >= 2
                        .Text = mvarNgayThang
                        .SubItems.Item(1).Text = mvarRoom.So
                End Select
            End With
            itmX = Nothing
            mLV = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function ShowToListView(ByRef Lv As System.Object, ByVal nPos As Integer) As Boolean

        Try
            Dim itmX As ListViewItem
            Dim mLV As ListView
            If TypeOf Lv Is ListView Then
                mLV = Lv
                ' Rewrites the item at index nPos rather than adding one. An index out of range
                ' throws into the Catch, and with two or more columns the item must already have a
                ' subitem at index 1.
                itmX = mLV.Items.Item(nPos)
            Else
                itmX = Lv
                mLV = itmX.ListView
            End If
            With itmX
                .Tag = Me
                Select Case mLV.Columns.Count
                    Case 1
                        .Text = mvarNgayThang
                    Case Is >= 2
                        .Text = mvarNgayThang
                        .SubItems.Item(1).Text = mvarRoom.So
                End Select
            End With
            itmX = Nothing
            mLV = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BHSKRoomStatus
        ' The object created by New is discarded in favour of a MemberwiseClone, but its
        ' constructor has still advanced mintCount. With five objects already built, the copy
        ' reports Count 6. MemberwiseClone is shallow, so Room and NguoiDung are not duplicated if
        ' they are class instances. ID is set to 0, so saving the copy inserts a new row. IsAccess
        ' picks the OleDb or SqlClient Save.
        Try
            Copy = New BHSKRoomStatus()
            Copy = CType(Me.MemberwiseClone(), BHSKRoomStatus)
            Copy.mvarCountMe = mintCount
            Copy.ID = 0
            If IsSave = True Then
                If IsAccess = False Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Delete() As Boolean

        ' ID 0 counts as already deleted and returns True. Otherwise TableName & "_Delete" runs
        ' with the ID, and a failure returns False after the message. ID is not reset afterwards,
        ' so a later Save issues an update for the removed key.
        Dim mComm As New SqlCommand
        If mvarID = 0 Then
            Delete = True
        Else
            mComm = New SqlCommand
            mComm.CommandText = TableName & "_Delete"
            mComm.Connection = DBWork
            mComm.CommandType = CommandType.StoredProcedure
            mComm.Parameters.Add("@mvarID", mvarID)
            Try
                mComm.ExecuteNonQuery()
                Delete = True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                mComm = Nothing
            End Try
        End If
    End Function
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        ' OleDb twin of Delete over ACCWork, with the same rule that ID 0 returns True without a
        ' database call.
        Dim mComm As New System.Data.OleDb.OleDbCommand
        If mvarID = 0 Then
            Delete = True
        Else
            mComm = New System.Data.OleDb.OleDbCommand
            mComm.CommandText = TableName & "_Delete"
            mComm.Connection = ACCWork
            mComm.CommandType = CommandType.StoredProcedure
            mComm.Parameters.Add("@mvarID", mvarID)
            Try
                mComm.ExecuteNonQuery()
                Delete = True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Delete = False
            Finally
                mComm = Nothing
            End Try
        End If
    End Function
    '<-----------------------------------
    'Delete One Command (Access and SQLServer) Standard Case.
    Public Function DeleteByParent() As Boolean
        ' Removes every row sharing this object's Parent, not only this one. It is skipped when
        ' this object's Parent is 0.
        Dim mComm As New SqlCommand
        If mvarParent = 0 Then
            DeleteByParent = True
        Else
            mComm = New SqlCommand
            mComm.CommandText = TableName & "_Delete_ByParent"
            mComm.Connection = DBWork
            mComm.CommandType = CommandType.StoredProcedure
            mComm.Parameters.Add("@mvarParent", mvarParent)
            Try
                mComm.ExecuteNonQuery()
                DeleteByParent = True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                mComm = Nothing

            End Try
        End If
    End Function
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean

        ' OleDb twin of DeleteByParent over ACCWork: it removes every row sharing Parent and skips
        ' the call when Parent is 0.
        Dim mComm As New System.Data.OleDb.OleDbCommand
        If mvarParent = 0 Then
            DeleteByParent = True
        Else
            mComm = New System.Data.OleDb.OleDbCommand
            mComm.CommandText = TableName & "_Delete_ByParent"
            mComm.Connection = ACCWork
            mComm.CommandType = CommandType.StoredProcedure
            mComm.Parameters.Add("@mvarParent", mvarParent)
            Try
                mComm.ExecuteNonQuery()
                DeleteByParent = True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                DeleteByParent = False
            Finally
                mComm = Nothing

            End Try
        End If
    End Function
    '----------------------------------->

    '***********Begin for all functions relate to control xceed
    'XceedShowObject: Get Objecy Information add to xceed grid
    Public Function ShowToXceedGrid(ByRef grid As Xceed.Grid.GridControl) As Boolean

        Try
            ' The row is filled only when the grid has at least 13 columns. Cells are addressed by
            ' name, so the grid needs columns R.No, OCC, ED, VC, VD, EA, OOO, OOS, SO, LB, NB, XB
            ' and Remark. With fewer the row is added holding only its Tag.
            Dim row1 As Xceed.Grid.DataRow = grid.DataRows.AddNew
            ' The Select Case True picks the first flag that is set, in the order OOO red, OOS
            ' magenta, ED blue, EA dark red. A room with both OOO and ED shows red, and a row with
            ' none of them keeps the grid's colour.
            row1.Tag = Me
            With grid
                Select Case .Columns.Count
                    Case Is >= 13
                        Select Case True
                            Case mvarOOO
                                row1.ForeColor = System.Drawing.Color.Red
                            Case mvarOOS
                                row1.ForeColor = System.Drawing.Color.Magenta
                            Case mvarED
                                row1.ForeColor = System.Drawing.Color.Blue
                            Case mvarEA
                                row1.ForeColor = System.Drawing.Color.DarkRed
                            Case Else
                        End Select
                        ' Here R.No comes from RoomNo, while the row overload below takes it from
                        ' Room.So. The two can differ when RoomNo was loaded without the room.
                        row1.Cells("R.No").Value = mvarRoomNo
                        If mvarOCC = True Then
                            row1.Cells("OCC").Value = True
                        Else
                            row1.Cells("OCC").Value = False
                        End If
                        If mvarED = True Then
                            row1.Cells("ED").Value = True
                        Else
                            row1.Cells("ED").Value = False
                        End If
                        If mvarVC = True Then
                            row1.Cells("VC").Value = True
                        Else
                            row1.Cells("VC").Value = False
                        End If
                        If mvarVD = True Then
                            row1.Cells("VD").Value = True
                        Else
                            row1.Cells("VD").Value = False
                        End If
                        If mvarEA = True Then
                            row1.Cells("EA").Value = True
                        Else
                            row1.Cells("EA").Value = False
                        End If
                        If mvarOOO = True Then
                            row1.Cells("OOO").Value = True
                        Else
                            row1.Cells("OOO").Value = False
                        End If
                        If mvarOOS = True Then
                            row1.Cells("OOS").Value = True
                        Else
                            row1.Cells("OOS").Value = False
                        End If
                        If mvarSO = True Then
                            row1.Cells("SO").Value = True
                        Else
                            row1.Cells("SO").Value = False
                        End If
                        If mvarLB = True Then
                            row1.Cells("LB").Value = True
                        Else
                            row1.Cells("LB").Value = False
                        End If
                        If mvarNB = True Then
                            row1.Cells("NB").Value = True
                        Else
                            row1.Cells("NB").Value = False
                        End If
                        If mvarXB = True Then
                            row1.Cells("XB").Value = True
                        Else
                            row1.Cells("XB").Value = False
                        End If
                        row1.Cells("Remark").Value = mvarGhiChu
                End Select
            End With
            ' EndEdit commits the row that AddNew left in edit mode. Without it the new row is not
            ' added to the grid.
            row1.EndEdit()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function ShowToXceedGrid(ByRef mRow As Xceed.Grid.DataRow) As Boolean
        ' Refills an existing grid row in place, with the same 13-column rule as the grid
        ' overload. The EA colour here is LightGreen rather than dark red, and R.No comes from
        ' Room.So.
        Try
            mRow.Tag = Me
            With mRow.ParentGrid
                Select Case .Columns.Count
                    Case Is >= 13
                        Select Case True
                            Case mvarOOO
                                mRow.ForeColor = System.Drawing.Color.Red
                            Case mvarOOS
                                mRow.ForeColor = System.Drawing.Color.Magenta
                            Case mvarED
                                mRow.ForeColor = System.Drawing.Color.Blue
                            Case mvarEA
                                mRow.ForeColor = System.Drawing.Color.LightGreen
                            Case Else
                        End Select
                        mRow.Cells("R.No").Value = mvarRoom.So
                        If mvarOCC = True Then
                            mRow.Cells("OCC").Value = True
                        Else
                            mRow.Cells("OCC").Value = False
                        End If
                        If mvarED = True Then
                            mRow.Cells("ED").Value = True
                        Else
                            mRow.Cells("ED").Value = False
                        End If
                        If mvarVC = True Then
                            mRow.Cells("VC").Value = True
                        Else
                            mRow.Cells("VC").Value = False
                        End If
                        If mvarVD = True Then
                            mRow.Cells("VD").Value = True
                        Else
                            mRow.Cells("VD").Value = False
                        End If
                        If mvarEA = True Then
                            mRow.Cells("EA").Value = True
                        Else
                            mRow.Cells("EA").Value = False
                        End If
                        If mvarOOO = True Then
                            mRow.Cells("OOO").Value = True
                        Else
                            mRow.Cells("OOO").Value = False
                        End If
                        If mvarOOS = True Then
                            mRow.Cells("OOS").Value = True
                        Else
                            mRow.Cells("OOS").Value = False
                        End If
                        If mvarSO = True Then
                            mRow.Cells("SO").Value = True
                        Else
                            mRow.Cells("SO").Value = False
                        End If
                        If mvarLB = True Then
                            mRow.Cells("LB").Value = True
                        Else
                            mRow.Cells("LB").Value = False
                        End If
                        If mvarNB = True Then
                            mRow.Cells("NB").Value = True
                        Else
                            mRow.Cells("NB").Value = False
                        End If
                        If mvarXB = True Then
                            mRow.Cells("XB").Value = True
                        Else
                            mRow.Cells("XB").Value = False
                        End If
                        mRow.Cells("Remark").Value = mvarGhiChu
                End Select
            End With
            mRow.EndEdit()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    'Update truong nay nhu the nay.
    Public Shared Function UpdateVC(ByRef DBW As System.Data.SqlClient.SqlConnection, ByVal nRoomID As Integer, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByVal VCValue As Boolean) As Boolean
        ' Sets the VC flag for a room across a date range through a fixed procedure, working on
        ' the given connection rather than an instance. Both dates are passed as given, unlike
        ' LoadRoomIDAndNgayThang, which widens a single date by 23:59:59. It returns True on
        ' success, or False after a message box titled Update VC.
        Dim mComm As New System.Data.SqlClient.SqlCommand
        mComm = New System.Data.SqlClient.SqlCommand
        mComm.CommandText = "DATA_HSKRoomStatus_UpdateVC"
        mComm.Connection = DBW
        mComm.CommandType = CommandType.StoredProcedure
        mComm.Parameters.Add("@mvarVC", VCValue)
        mComm.Parameters.Add("@mvarRoom", nRoomID)
        mComm.Parameters.Add("@mvarNgayDau", dNgayDau)
        mComm.Parameters.Add("@mvarNgayCuoi", dNgayCuoi)
        Try
            mComm.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Update VC", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            mComm = Nothing
        End Try
    End Function
    '***********Xceed


End Class
