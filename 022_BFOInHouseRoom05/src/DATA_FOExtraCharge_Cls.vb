' Holds one extra-charge header for an in-house room and its per-day detail rows. The header
' fields are the account, quantity, unit price, total, day-selection mode and who saved it and
' when. Load runs the table's _Load procedure, copies the row into the fields through GetObject,
' then loads the linked account and user objects. GenerateDetailsPreview builds one detail row per
' night of a stay and uses CheckAutoPost to decide which nights post automatically by KieuNgay.
' Save and SaveWithTrans write the header through _Insert or _Update, write an audit entry when
' IsSpyAction is set, and then pass the details to SyncExtraChargeDetails as a table-valued
' parameter. Shared helpers count extra-bed usage over a date range.
Option Compare Text
Imports System.Data.SqlClient
Imports BLData60
Imports IxdaLio
Imports System.Transactions
Public Class DATA_FOExtraCharge_Cls
    Inherits BLData60.BNHBaseDataClass
    Public Property InHouseGuid As Guid = Guid.Empty
    Public Property manualDays As String = "" ' SỬ DỤNG KHI MVARKIEUNGAY BẰNG 6 - LƯU TRỮ CÁC NGÀY ĐƯỢC CHỌN TẠI THAO TÁC ĐIỀU CHỈNH, MỖI NGÀY CÁCH NHAU DẤU CHẤM PHẨY
    ''' <summary>
    ''' Snapshot of quantity and unit price taken by the SQL GetObject right after loading, so
    ''' callers can compare them with edited values; the OLE DB GetObject does not set them.
    ''' </summary>
    Public SoLuong_Old As Integer
    Public DonGia_Old As Double
    ''' <summary>
    ''' Thông tin trả về: tổng số Extra Bed và ngày giờ Extra Bed nhiều nhất theo khoảng ngày
    ''' </summary>
    Public Structure ExtraBedUsageInfo
        Public MaxUsage As Double
        Public PeakDate As Date
        ''' <summary>
        ''' HasUsage is True whenever the procedure returned a row, even when both columns were
        ''' NULL, so HasUsage True with MaxUsage 0 means a row without a value.
        ''' </summary>
        Public HasUsage As Boolean
    End Structure
    ''' <summary>
    ''' Opens its own connection from strConnect and reads only the first row of
    ''' ExtraBed_Count_MaxIn_D1D2. On any error it logs, shows a message box and then throws, so the
    ''' caller gets both a UI message and an exception.
    ''' </summary>
    Public Shared Function GetExtraBedMaxUsage(ByVal strConnect As String, ByVal dFromDate As Date, ByVal dToDate As Date) As ExtraBedUsageInfo
        ' Result when the procedure returns no row: HasUsage False, MaxUsage 0, and PeakDate left
        ' at the default Date value.
        Dim result As New ExtraBedUsageInfo With {.HasUsage = False, .MaxUsage = 0, .PeakDate = Nothing}

        Using cn As New SqlConnection(strConnect)
            Try
                cn.Open()
                Using cmd As New SqlCommand("ExtraBed_Count_MaxIn_D1D2", cn)
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.Parameters.AddWithValue("@mvarNgayDau", dFromDate)
                    cmd.Parameters.AddWithValue("@mvarNgayCuoi", dToDate)
                    Using dr As SqlDataReader = cmd.ExecuteReader()
                        If dr.Read() Then
                            result.HasUsage = True

                            ' Columns are looked up by name, so the procedure must return columns
                            ' called MaxUsage and PeakDate; GetOrdinal throws for a missing name,
                            ' and that lands in the Catch.
                            If Not dr.IsDBNull(dr.GetOrdinal("MaxUsage")) Then result.MaxUsage = dr("MaxUsage")

                            If Not dr.IsDBNull(dr.GetOrdinal("PeakDate")) Then result.PeakDate = dr("PeakDate")
                        End If
                    End Using
                End Using
            Catch ex As Exception
                ' Frame 0 of a fresh StackTrace is the method running it, so methodName is this
                ' function's own name.
                Dim methodName As String = New StackTrace().GetFrame(0).GetMethod().Name
                ModLogger.LogError(ex, "ERROR in: " & methodName & " " & ex.Message, "D:\Applications\Hotel Management\TelviBex\Components\InHouseRoom\Extra Charge\DATA_FOExtraCharge_Cls.vb", 80)
                MessageBox.Show("Có lỗi xảy ra/ERROR in: " & methodName & "; " & ex.Message, "TelviBex", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Only the message of the original exception is carried into the new one.
                Throw New System.Exception("Lỗi hệ thống:" & ex.Message)
            End Try
        End Using

        Return result
    End Function

    ''' <summary>
    ''' Day count times the header total (ThanhTien). Example: AllNights from the 1st to the 4th
    ''' gives 3 days, and at ThanhTien 100 that is 300. With AllExceptFirstNight the same range
    ''' gives 2 × 100 = 200.
    ''' </summary>
    Function TotalOfExtraCharrge(d1 As Date, d2 As Date) As Double
        Dim nSoNgay As Integer = GetSoNgay(d1, d2)
        Return nSoNgay * mvarThanhTien
    End Function
    ''' <summary>
    ''' d1 and d2 are read only by the range-based modes; FirstNight, LastNight and
    ''' FirstNightLastNight return fixed counts. Weekly, Monthly and Yearly match no Case, so the
    ''' function falls through and returns 0.
    ''' </summary>
    Private Function GetSoNgay(d1 As Date, d2 As Date) As Integer
        Select Case mvarKieuNgay
            Case TypeKieuNgay.LastNight
                Return 1
            Case TypeKieuNgay.FirstNight
                Return 1
            Case TypeKieuNgay.AllNights
                ' TimeSpan.Days counts whole days only, so the time of day matters. From the 1st
                ' at 14:00 to the 4th at 12:00 it gives 2, not 3.
                Dim ts As TimeSpan = d2.Subtract(d1)
                Return ts.Days
            Case TypeKieuNgay.FirstNightLastNight
                Return 2
            Case TypeKieuNgay.AllExceptFirstNight, TypeKieuNgay.AllExceptLastNight
                Return d2.Subtract(d1).Days - 1
            Case TypeKieuNgay.NightExactly
                ' Counted from the detail collection, not from the dates: 4 detail rows give 3.
                Return mvarColDetails.Count - 1
        End Select
    End Function

    ' Biến tạm giữ connection string
    Private _ConnectStringPRIRELORServer As String = ""
    ''' <summary>
    ''' Save reads this to open the separate connection for the details sync; SaveWithTrans does not
    ''' use it.
    ''' </summary>
    Public Property ConnectStringPRIRELORServer() As String
        Get
            Return _ConnectStringPRIRELORServer
        End Get
        Set(ByVal Value As String)
            _ConnectStringPRIRELORServer = Value
        End Set
    End Property


    ''' <summary>
    ''' Counter shared by all instances and raised in each constructor; mvarCountMe keeps its value
    ''' at construction, which gives each instance a sequence number within the process.
    ''' </summary>
    Private Shared mvarCount As Integer
    Private mvarCountMe As Integer
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property

    ''' <summary>
    ''' Defaults to True, so every save writes an audit entry unless a caller clears it.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True

    Public Property IsSpyAction() As Boolean
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            IsSpyAction = mvarIsSpyAction
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As Boolean)
            mvarIsSpyAction = Value
        End Set
    End Property
    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            ReportFileName = mvarReportFileName
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    Public Property IsCreatedFromOTA As Boolean = False
    Dim mvarID As Integer
    Dim mvarParent As Integer
    Dim mvarInHouse As Integer
    ''' <summary>
    ''' Only the account ID is stored in this table; GetObject sets the ID and then calls Load on
    ''' the object to fill in the rest.
    ''' </summary>
    Dim mvarTaiKhoan As New NHTransferAccount.DMUC_CHTaiKhoanThongKe_Cls
    Dim mvarMaTK As String = ""
    Dim mvarTenTK As String = ""
    Dim mvarSoLuong As Integer
    Dim mvarDonGia As Double
    Dim mvarThanhTien As Double
    Dim mvarFlagType As BHNDefineAccount.TypePostExtra_Package
    Private mvarNguoiDung As New BNH_SECURYTY05.BSNguoiDung
    ''' <summary>
    ''' BNH_MIN_DATE marks "no date"; both GetObject versions map NULL columns to it.
    ''' </summary>
    Private mvarTGTN As Date = BNH_MIN_DATE
    Private mvarNguoiDung2 As New BNH_SECURYTY05.BSNguoiDung
    Private mvarTGTN2 As Date = BNH_MIN_DATE
    Dim mvarGhiChu As String = ""
    '=================add
    Dim mvarColDetails As New DATA_FOExtraCharge_Details_Coll
    Private mvarNgayThang As Date = BNH_MIN_DATE
    Public Enum TypeKieuNgay
        AllNights = 0
        FirstNight = 1
        LastNight = 2
        FirstNightLastNight = 3
        NightExactly = 4
        Weekly = 5
        Monthly = 6
        Yearly = 7
        AllExceptFirstNight = 8
        AllExceptLastNight = 9
    End Enum
    Dim mvarKieuNgay As TypeKieuNgay
    ''' <summary>
    ''' TuNgay and DenNgay are saved and loaded as plain integers; no calculation in this class
    ''' reads them.
    ''' </summary>
    Dim mvarTuNgay As Integer
    Dim mvarDenNgay As Integer
    Public Property NgayThang() As Date
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            NgayThang = mvarNgayThang
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True for new objects, but a NULL column on load gives 0, which converts to
    ''' False.
    ''' </summary>
    Dim mvarAutoPost As Boolean = True
    Public Property AutoPost() As Boolean
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            AutoPost = mvarAutoPost
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As Boolean)
            mvarAutoPost = Value
        End Set
    End Property
    Public Property KieuNgay() As TypeKieuNgay
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            KieuNgay = mvarKieuNgay
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As TypeKieuNgay)
            mvarKieuNgay = Value
        End Set
    End Property


    Public Property ColDetails() As DATA_FOExtraCharge_Details_Coll
        Get
            ColDetails = mvarColDetails
        End Get
        Set(ByVal Value As DATA_FOExtraCharge_Details_Coll)
            mvarColDetails = Value
        End Set
    End Property

    Public Property DenNgay() As Integer
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            DenNgay = mvarDenNgay
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As Integer)
            mvarDenNgay = Value
        End Set
    End Property

    Public Property TuNgay() As Integer
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            TuNgay = mvarTuNgay
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As Integer)
            mvarTuNgay = Value
        End Set
    End Property


    ''' <summary>
    ''' The clone keeps ID 0, so its Save inserts a new row. TaiKhoan, NguoiDung and NguoiDung2 are
    ''' shared references, not copies. KieuNgay, NgayThang, TuNgay, DenNgay, AutoPost, ColDetails
    ''' and manualDays are not copied and keep their defaults. On an error it shows a message and
    ''' returns Nothing.
    ''' </summary>
    Public Function Clone() As DATA_FOExtraCharge_Cls
        Try
            Dim myClone As New DATA_FOExtraCharge_Cls With {
                .DBWork = DBWork,
                .Parent = mvarParent,
                .InHouse = mvarInHouse,
                .TaiKhoan = mvarTaiKhoan,
                .MaTK = mvarMaTK,
                .TenTK = mvarTenTK,
                .SoLuong = mvarSoLuong,
                .DonGia = mvarDonGia,
                .ThanhTien = mvarThanhTien,
                .FlagType = mvarFlagType,
                .NguoiDung = mvarNguoiDung,
                .TGTN = mvarTGTN,
                .NguoiDung2 = mvarNguoiDung2,
                .TGTN2 = mvarTGTN2,
                .GhiChu = mvarGhiChu
            }
            Return myClone
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' 0 means not yet stored: both saves then insert, and both Delete overloads return True
    ''' without touching the database.
    ''' </summary>
    Public Property ID() As Integer
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            ID = mvarID
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Public Property Parent() As Integer
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            Parent = mvarParent
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    Public Property InHouse() As Integer
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            InHouse = mvarInHouse
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As Integer)
            mvarInHouse = Value
        End Set
    End Property
    Public Property TaiKhoan() As NHTransferAccount.DMUC_CHTaiKhoanThongKe_Cls
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            TaiKhoan = mvarTaiKhoan
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As NHTransferAccount.DMUC_CHTaiKhoanThongKe_Cls)
            mvarTaiKhoan = Value
        End Set
    End Property
    Public Property MaTK() As String
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            MaTK = mvarMaTK
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As String)
            mvarMaTK = Value
        End Set
    End Property
    Public Property TenTK() As String
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            TenTK = mvarTenTK
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As String)
            mvarTenTK = Value
        End Set
    End Property
    Public Property SoLuong() As Integer
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            SoLuong = mvarSoLuong
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As Integer)
            mvarSoLuong = Value
        End Set
    End Property
    Public Property DonGia() As Double
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            DonGia = mvarDonGia
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As Double)
            mvarDonGia = Value
        End Set
    End Property
    Public Property ThanhTien() As Double
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            ThanhTien = mvarThanhTien
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As Double)
            mvarThanhTien = Value
        End Set
    End Property
    Public Property FlagType() As BHNDefineAccount.TypePostExtra_Package
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            FlagType = mvarFlagType
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As BHNDefineAccount.TypePostExtra_Package)
            mvarFlagType = Value
        End Set
    End Property
    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            NguoiDung = mvarNguoiDung
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property
    ''' <summary>
    ''' Save re-syncs the details on an update only when this is True; SaveWithTrans syncs on every
    ''' call.
    ''' </summary>
    Public Property IsChangedData As Boolean = False
    Public Property TGTN() As Date
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            TGTN = mvarTGTN
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property
    Public Property NguoiDung2() As BNH_SECURYTY05.BSNguoiDung
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            NguoiDung2 = mvarNguoiDung2
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung2 = Value
        End Set
    End Property
    Public Property TGTN2() As Date
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            TGTN2 = mvarTGTN2
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As Date)
            mvarTGTN2 = Value
        End Set
    End Property
    Public Property GhiChu() As String
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            GhiChu = mvarGhiChu
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property

    ''' <summary>
    ''' OLE DB version: reads columns 0 to 14 by position and has no date-mode columns, then loads
    ''' the account and both users through ACCWork. It returns True even when no row was read, in
    ''' which case the fields keep their current values.
    ''' </summary>
    Private Function GetObject(ByRef myReader As System.Data.OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then
                ' IIf evaluates both branches, which works here because GetValue on a NULL column
                ' returns DBNull.Value instead of throwing; the chosen value is then converted to
                ' the field's type.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarInHouse = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarTaiKhoan.ID = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarMaTK = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarTenTK = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarSoLuong = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarDonGia = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarThanhTien = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                ' The stored integer is converted to the TypePostExtra_Package enum, and NULL
                ' becomes 0.
                mvarFlagType = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarTGTN = IIf(myReader.IsDBNull(11), BNH_MIN_DATE, myReader.GetValue(11))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarTGTN2 = IIf(myReader.IsDBNull(13), BNH_MIN_DATE, myReader.GetValue(13))
                mvarGhiChu = IIf(myReader.IsDBNull(14), "", myReader.GetValue(14))
            End If
            ' The reader is closed before the linked objects load, because they run their own
            ' commands on the same connection.
            myReader.Close()
            mvarTaiKhoan.ACCWork = ACCWork
            mvarTaiKhoan.DataIOMethod = DataIOMethod
            mvarTaiKhoan.Load(True)
            mvarNguoiDung.ACCWork = ACCWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load(True)
            mvarNguoiDung2.ACCWork = ACCWork
            mvarNguoiDung2.DataIOMethod = DataIOMethod
            mvarNguoiDung2.Load(True)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' SQL Server version: reads columns 0 to 19 by position, so the column order of the _Load
    ''' procedure must match these indexes. It returns True even when no row was found.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarInHouse = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarTaiKhoan.ID = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarMaTK = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarTenTK = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarSoLuong = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarDonGia = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarThanhTien = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarFlagType = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                mvarTGTN = IIf(myReader.IsDBNull(11), BNH_MIN_DATE, myReader.GetValue(11))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarTGTN2 = IIf(myReader.IsDBNull(13), BNH_MIN_DATE, myReader.GetValue(13))
                mvarGhiChu = IIf(myReader.IsDBNull(14), "", myReader.GetValue(14))
                mvarNgayThang = IIf(myReader.IsDBNull(15), BNH_MIN_DATE, myReader.GetValue(15))
                ' A NULL mode becomes AllNights.
                mvarKieuNgay = IIf(myReader.IsDBNull(16), TypeKieuNgay.AllNights, myReader.GetValue(16))
                mvarTuNgay = IIf(myReader.IsDBNull(17), 0, myReader.GetValue(17))
                mvarDenNgay = IIf(myReader.IsDBNull(18), 0, myReader.GetValue(18))
                mvarAutoPost = IIf(myReader.IsDBNull(19), 0, myReader.GetValue(19))
            End If
            ' Without MARS a SqlConnection allows only one open reader, so the reader must close
            ' before the linked objects run their Load.
            myReader.Close()
            DonGia_Old = mvarDonGia
            SoLuong_Old = mvarSoLuong
            mvarTaiKhoan.DBWork = DBWork
            mvarTaiKhoan.DataIOMethod = DataIOMethod
            mvarTaiKhoan.Load()

            mvarNguoiDung.DBWork = DBWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load()

            mvarNguoiDung2.DBWork = DBWork
            mvarNguoiDung2.DataIOMethod = DataIOMethod
            mvarNguoiDung2.Load()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' mvarID must be set and DBWork must be open before the call. GetObject catches its own errors
    ''' and returns False; errors here show a message, and the function then returns False by
    ''' default.
    ''' </summary>
    Public Overloads Overrides Function Load() As Boolean
        Dim sTbl As String
        Dim myCommand As New SqlCommand
        Dim myReader As SqlDataReader
        Try
            sTbl = TableName & "_Load"
            myCommand.CommandText = sTbl
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same flow as Load, on ACCWork with OLE DB, using the 15-column GetObject.
    ''' </summary>
    Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim sTbl As String
        Dim myCommand As New System.Data.OleDb.OleDbCommand
        Dim myReader As System.Data.OleDb.OleDbDataReader
        Try
            sTbl = TableName & "_Load"
            myCommand.CommandText = sTbl
            myCommand.Connection = ACCWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader
            If Not GetObject(myReader, True) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' [MỚI v2.0] Đồng bộ chi tiết Extra Charge
    ''' Sử dụng SP_ExtraCharge_SyncDetails_v3 nhận Parent ID/GUID + KieuNgay.
    ''' </summary>
    ''' <param name="nExtraID">ID của Extra Charge (Parent Header)</param>
    ''' <param name="gExtraGUID">GUID của Extra Charge Header</param>
    ''' <param name="nTSRoomID">ID Side Room</param>
    ''' <param name="gTSRoomGUID">GUID Side Room</param>
    ''' <param name="nKieuNgay">Kiểu tính ngày mới (Tham số chính)</param>
    ''' <param name="strManualPostDays">Ngày lẻ cụ thể</param>
    ''' <param name="nUserID">Người dùng thực hiện</param>
    ''' <param name="dtDetails">DataTable chứa danh sách ngày</param>
    ''' <param name="strErrorMsg">Message lỗi output</param>
    Public Shared Function SyncExtraChargeDetails(strConnect As String, _
                                                nExtraID As Integer, gExtraGUID As Guid, _
                                                nTSRoomID As Integer, gTSRoomGUID As Guid, _
                                                nKieuNgay As DATA_FOExtraCharge_Cls.TypeKieuNgay, _
                                                strManualPostDays As String, _
                                                nUserID As Integer, _
                                                dtDetails As DataTable, _
                                                ByRef strErrorMsg As String) As Boolean

        ' Either a positive ID or a non-empty GUID is enough; with ID 0 and Guid.Empty it returns
        ' False together with a message.
        If nExtraID <= 0 AndAlso gExtraGUID = Guid.Empty Then
            strErrorMsg = "Thiếu thông tin định danh Extra Charge (ID hoặc GUID)."
            Return False
        End If

        ' An empty connection string returns False without setting strErrorMsg.
        If strConnect.Trim = "" Then Return False

        ' Suppress keeps the new connection out of any ambient transaction, so the sync commits on
        ' its own even when the caller's TransactionScope later rolls back.
        Using scope As New TransactionScope(TransactionScopeOption.Suppress)
            Using cn As New SqlConnection(strConnect)
                Try
                    cn.Open()

                    Using cmd As New SqlCommand("SP_ExtraCharge_SyncDetails_v3", cn)
                        cmd.CommandType = CommandType.StoredProcedure

                        ' 1. NHẬN DIỆN
                        cmd.Parameters.AddWithValue("@ExtraID", nExtraID)
                        ' Guid.Empty is sent as NULL; the same is done for the room GUID below.
                        If gExtraGUID <> Guid.Empty Then
                            cmd.Parameters.AddWithValue("@ExtraGUID", gExtraGUID)
                        Else
                            cmd.Parameters.AddWithValue("@ExtraGUID", DBNull.Value)
                        End If

                        cmd.Parameters.AddWithValue("@TSRoomID", nTSRoomID)
                        If gTSRoomGUID <> Guid.Empty Then
                            cmd.Parameters.AddWithValue("@TSRoomGUID", gTSRoomGUID)
                        Else
                            cmd.Parameters.AddWithValue("@TSRoomGUID", DBNull.Value)
                        End If

                        ' 2. DỮ LIỆU QUYẾT ĐỊNH [STATIC]
                        cmd.Parameters.AddWithValue("@KieuNgay", nKieuNgay)
                        ' A null manual-day string is sent as an empty string, so @ManualPostDays
                        ' is never NULL.
                        cmd.Parameters.AddWithValue("@ManualPostDays", If(String.IsNullOrEmpty(strManualPostDays), "", strManualPostDays))
                        cmd.Parameters.AddWithValue("@UserID", nUserID)
                        ' Both overloads always send 0 here.
                        cmd.Parameters.AddWithValue("@IsForceReset", 0) ' Mặc định

                        ' 3. Table Valued Parameter
                        If dtDetails IsNot Nothing Then
                            ' With no details the @Details parameter is left out entirely, and the
                            ' procedure falls back on whatever default it declares.
                            Dim p As SqlParameter = cmd.Parameters.AddWithValue("@Details", dtDetails)
                            p.SqlDbType = SqlDbType.Structured
                            ' The server must have a table type with this name, and its columns
                            ' must match the DataTable built by ToTVPDataTable.
                            p.TypeName = "TVP_ExtraCharge_Details"
                        End If

                        cmd.ExecuteNonQuery()
                    End Using

                    Return True

                Catch sqlEx As SqlException
                    strErrorMsg = "Lỗi SQL Sync Extra: " & sqlEx.Message
                    Return False
                Catch ex As Exception
                    strErrorMsg = "Lỗi hệ thống Sync Extra: " & ex.Message
                    Return False
                End Try
            End Using
        End Using

    End Function

    ''' <summary>
    ''' [Overload v2.0] Đồng bộ chi tiết trong 1 Transaction
    ''' </summary>
    Public Shared Function SyncExtraChargeDetails(
        conn As SqlConnection,
        trans As SqlTransaction,
        nExtraID As Integer, gExtraGUID As Guid,
        nTSRoomID As Integer, gTSRoomGUID As Guid,
        nKieuNgay As DATA_FOExtraCharge_Cls.TypeKieuNgay,
        strManualPostDays As String,
        nUserID As Integer,
        dtDetails As DataTable,
        ByRef strErrorMsg As String) As Boolean

        ' Uses the caller's connection, which must already be open, and creates no transaction or
        ' scope of its own.
        If nExtraID <= 0 AndAlso gExtraGUID = Guid.Empty Then
            strErrorMsg = "Thiếu thông tin định danh Extra Charge (ID hoặc GUID)."
            Return False
        End If

        Try
            Using cmd As New SqlCommand("SP_ExtraCharge_SyncDetails_v3", conn)
                cmd.CommandType = CommandType.StoredProcedure
                ' When the connection has a pending local transaction, ADO.NET requires the
                ' command to carry it, or ExecuteNonQuery throws.
                If trans IsNot Nothing Then cmd.Transaction = trans

                ' 1. NHẬN DIỆN
                cmd.Parameters.AddWithValue("@ExtraID", nExtraID)
                If gExtraGUID <> Guid.Empty Then
                    cmd.Parameters.AddWithValue("@ExtraGUID", gExtraGUID)
                Else
                    cmd.Parameters.AddWithValue("@ExtraGUID", DBNull.Value)
                End If

                cmd.Parameters.AddWithValue("@TSRoomID", nTSRoomID)
                If gTSRoomGUID <> Guid.Empty Then
                    cmd.Parameters.AddWithValue("@TSRoomGUID", gTSRoomGUID)
                Else
                    cmd.Parameters.AddWithValue("@TSRoomGUID", DBNull.Value)
                End If

                ' 2. DỮ LIỆU QUYẾT ĐỊNH [STATIC]
                cmd.Parameters.AddWithValue("@KieuNgay", nKieuNgay)
                cmd.Parameters.AddWithValue("@ManualPostDays", If(String.IsNullOrEmpty(strManualPostDays), "", strManualPostDays))
                cmd.Parameters.AddWithValue("@UserID", nUserID)
                cmd.Parameters.AddWithValue("@IsForceReset", 0)

                ' 3. Table Valued Parameter
                If dtDetails IsNot Nothing Then
                    Dim p As SqlParameter = cmd.Parameters.AddWithValue("@Details", dtDetails)
                    p.SqlDbType = SqlDbType.Structured
                    p.TypeName = "TVP_ExtraCharge_Details"
                End If

                cmd.ExecuteNonQuery()
            End Using

            Return True

        Catch sqlEx As SqlException
            strErrorMsg = "Lỗi SQL Sync Extra: " & sqlEx.Message
            Return False
        Catch ex As Exception
            strErrorMsg = "Lỗi hệ thống Sync Extra: " & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The audit entry of a save of this charge: an edit (4) or a new charge (1), stamped with the
    ''' server time.
    ''' </summary>
    Private Function NewActionTrace(ByVal bFlagUpdate As Boolean) As BSHotelSercurity.BSTheoDoiHanhDong
        Dim myActionTrace As New BSHotelSercurity.BSTheoDoiHanhDong
        myActionTrace.DBWork = DBWork
        myActionTrace.DataIOMethod = DataIOMethod
        myActionTrace.Parent = mvarNguoiDung
        myActionTrace.ObjectID = mvarID
        If bFlagUpdate Then
            myActionTrace.ActionID = BSHotelSercurity.BSTheoDoiAction.Edit
        Else
            myActionTrace.ActionID = BSHotelSercurity.BSTheoDoiAction.Add
        End If
        myActionTrace.TableID = 114
        BSHotelSercurity.BSHSubFunctions.GetServeDate(myActionTrace.NgayThang, DBWork)
        Return myActionTrace
    End Function

    ''' <summary>
    ''' Three transaction modes. An external transaction is used as given, and this method never
    ''' commits or rolls it back. With neither an external transaction nor Transaction.Current, the
    ''' method begins, commits and rolls back its own. Under an ambient scope no SqlTransaction is
    ''' attached.
    ''' </summary>
    Public Function SaveWithTrans(ByVal externalTrans As System.Data.SqlClient.SqlTransaction) As Boolean
        Dim myUpdateCMD As New SqlCommand
        Dim trans As SqlTransaction = Nothing
        Dim isTransaction As Boolean = False ' <--- CỜ QUAN TRỌNG
        ' Taken before the insert changes mvarID, so the audit entry records Add for a new row and
        ' Edit for an existing one.
        Dim bFlagUpdate As Boolean = (mvarID <> 0)

        If mvarID = 0 Then
            myUpdateCMD.CommandText = TableName & "_Insert"
            myUpdateCMD.Parameters.AddWithValue("@mvarID", mvarID)
            ' The _Insert procedure returns the new ID through this output parameter; it is read
            ' after execution.
            myUpdateCMD.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            myUpdateCMD.CommandText = TableName & "_Update"
            myUpdateCMD.Parameters.AddWithValue("@mvarID", mvarID)
        End If

        myUpdateCMD.Connection = DBWork
        myUpdateCMD.CommandType = CommandType.StoredProcedure

        If externalTrans IsNot Nothing Then
            trans = externalTrans
            myUpdateCMD.Transaction = trans
        Else

            Dim cur As Transaction = Transaction.Current
            If cur Is Nothing Then
                trans = DBWork.BeginTransaction
                myUpdateCMD.Transaction = trans
                isTransaction = True
            Else
                trans = Nothing
            End If
        End If

        myUpdateCMD.Parameters.AddWithValue("@mvarParent", mvarParent)
        myUpdateCMD.Parameters.AddWithValue("@mvarInHouse", mvarInHouse)
        myUpdateCMD.Parameters.AddWithValue("@mvarTaiKhoan", mvarTaiKhoan.ID)
        myUpdateCMD.Parameters.AddWithValue("@mvarMaTK", mvarMaTK)
        myUpdateCMD.Parameters.AddWithValue("@mvarTenTK", mvarTenTK)
        myUpdateCMD.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
        myUpdateCMD.Parameters.AddWithValue("@mvarDonGia", mvarDonGia)
        myUpdateCMD.Parameters.AddWithValue("@mvarThanhTien", mvarThanhTien)
        myUpdateCMD.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        myUpdateCMD.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        ' TGTN goes through GetServeDate on every save, and TGTN2 only on insert below.
        BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
        myUpdateCMD.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        If mvarID = 0 Then
            myUpdateCMD.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
            BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN2, DBWork)
        Else
            myUpdateCMD.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If

        myUpdateCMD.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        myUpdateCMD.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        myUpdateCMD.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        myUpdateCMD.Parameters.AddWithValue("@mvarKieuNgay", mvarKieuNgay)
        myUpdateCMD.Parameters.AddWithValue("@mvarTuNgay", mvarTuNgay)
        myUpdateCMD.Parameters.AddWithValue("@mvarDenNgay", mvarDenNgay)
        myUpdateCMD.Parameters.AddWithValue("@mvarAutoPost", mvarAutoPost)

        Try
            myUpdateCMD.ExecuteNonQuery()

            If mvarID = 0 Then
                ' The new ID must be set before the audit entry and the sync, since both identify
                ' the charge by mvarID.
                mvarID = myUpdateCMD.Parameters("@mvarID").Value
            End If

            If mvarIsSpyAction Then
                ' The audit entry joins the same transaction; under an ambient scope trans is
                ' Nothing.
                NewActionTrace(bFlagUpdate).SaveWithTrans(trans)
            End If

            Dim errorMsg As String = ""
            Dim dtDetails As DataTable = Nothing

            If mvarColDetails IsNot Nothing AndAlso mvarColDetails.Count > 0 Then
                dtDetails = mvarColDetails.ToTVPDataTable()
            End If

            ' Runs on DBWork inside trans and does not use ConnectStringPRIRELORServer. Empty
            ' GUIDs mean the charge is found by mvarID, and mvarInHouse goes in as the room ID.
            DATA_FOExtraCharge_Cls.SyncExtraChargeDetails(DBWork, trans, mvarID, Guid.Empty, mvarInHouse, Guid.Empty, mvarKieuNgay, manualDays, mvarNguoiDung.ID, dtDetails, errorMsg)

            ' The sync reports failure only through errorMsg, so it is turned into an exception
            ' here to reach the rollback in the Catch.
            If errorMsg.Trim <> "" Then
                Throw New System.Exception(errorMsg)
            End If

            ' Commits only a transaction this method began itself.
            If isTransaction AndAlso trans IsNot Nothing Then
                trans.Commit()
            End If

            myUpdateCMD = Nothing
            Return True

        Catch ex As System.Exception
            ' An external transaction is left for the caller to roll back.
            If isTransaction AndAlso trans IsNot Nothing Then
                trans.Rollback()
                ' Không nên MessageBox.Show trong SaveWithTrans nếu nó được gọi từ nhiều nơi khác nhau.
                ' Chỉ throw exception để Caller xử lý (thường action caller là pop-up message)
            End If
            Throw New System.Exception("Lỗi lưu Extra Charge: " & ex.Message)
        End Try
    End Function  ' Save
    ''' <summary>
    ''' Saves without a transaction. The header write is final before the details sync, and that
    ''' sync opens its own connection from ConnectStringPRIRELORServer inside a suppressed scope, so a
    ''' sync failure leaves the header saved. ConnectStringPRIRELORServer must be set, because an empty
    ''' one skips the sync without any error.
    ''' </summary>
    Public Overloads Overrides Function Save() As Boolean
        Dim myUpdateCMD As New SqlCommand
        ' Defaults to False and becomes True only in the update branch, so it tells the audit
        ' entry and the sync guard whether this save was an insert.
        Dim bFlagUpdate As Boolean
        If mvarID = 0 Then
            myUpdateCMD.CommandText = TableName & "_Insert"
            myUpdateCMD.Parameters.AddWithValue("@mvarID", mvarID)
            myUpdateCMD.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            bFlagUpdate = True
            myUpdateCMD.Parameters.AddWithValue("@mvarID", mvarID)
            myUpdateCMD.CommandText = TableName & "_Update"
        End If
        myUpdateCMD.Connection = DBWork
        myUpdateCMD.CommandType = CommandType.StoredProcedure
        myUpdateCMD.Parameters.AddWithValue("@mvarParent", mvarParent)
        myUpdateCMD.Parameters.AddWithValue("@mvarInHouse", mvarInHouse)
        myUpdateCMD.Parameters.AddWithValue("@mvarTaiKhoan", mvarTaiKhoan.ID)
        myUpdateCMD.Parameters.AddWithValue("@mvarMaTK", mvarMaTK)
        myUpdateCMD.Parameters.AddWithValue("@mvarTenTK", mvarTenTK)
        myUpdateCMD.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
        myUpdateCMD.Parameters.AddWithValue("@mvarDonGia", mvarDonGia)
        myUpdateCMD.Parameters.AddWithValue("@mvarThanhTien", mvarThanhTien)
        myUpdateCMD.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        myUpdateCMD.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
        myUpdateCMD.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        If mvarID = 0 Then
            myUpdateCMD.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
            BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN2, DBWork)
        Else
            myUpdateCMD.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If

        myUpdateCMD.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        myUpdateCMD.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        myUpdateCMD.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        myUpdateCMD.Parameters.AddWithValue("@mvarKieuNgay", mvarKieuNgay)
        myUpdateCMD.Parameters.AddWithValue("@mvarTuNgay", mvarTuNgay)
        myUpdateCMD.Parameters.AddWithValue("@mvarDenNgay", mvarDenNgay)
        myUpdateCMD.Parameters.AddWithValue("@mvarAutoPost", mvarAutoPost)
        Try
            myUpdateCMD.ExecuteNonQuery()
            If mvarID = 0 Then
                mvarID = myUpdateCMD.Parameters("@mvarID").Value
            End If
            If mvarIsSpyAction Then
                ' Saved without a transaction, so the audit entry stays even if the details sync
                ' below fails.
                NewActionTrace(bFlagUpdate).Save()
            End If
            myUpdateCMD = Nothing

            ' Logic Sync Details (ĐÃ THÊM BẢO VỆ)
            ' Chỉ Sync chi tiết khi là Insert (bFlagUpdate = False) HOẶC khi IsChangedData = True
            If IsChangedData OrElse (Not bFlagUpdate) Then
                Dim errorMsg As String = ""
                Dim dtDetails As DataTable = Nothing

                ' Chỉ lấy TVP DataTable khi Collection có dữ liệu
                ' Nếu Collection là NULL hoặc có Count = 0, dtDetails sẽ giữ NULL.
                If mvarColDetails IsNot Nothing AndAlso mvarColDetails.Count > 0 Then
                    dtDetails = mvarColDetails.ToTVPDataTable()
                End If

                ' Identified by mvarID, with mvarInHouse as the room ID and empty GUIDs.
                DATA_FOExtraCharge_Cls.SyncExtraChargeDetails(ConnectStringPRIRELORServer, _
                                                                 mvarID, Guid.Empty, _
                                                                 mvarInHouse, Guid.Empty, _
                                                                 mvarKieuNgay, manualDays, _
                                                                 mvarNguoiDung.ID, dtDetails, errorMsg)

                If errorMsg.Trim <> "" Then
                    Throw New System.Exception("Lỗi đồng bộ chi tiết: " & errorMsg)
                End If
            End If
            Return True
        Catch ex As System.Exception
            ' Shows the message and also throws, so a caller that shows errors itself displays the
            ' failure twice.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            myUpdateCMD = Nothing
            Throw New System.Exception("Lỗi khi lưu Extra Charge: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Builds one detail row per night from arrival up to the day before departure. Rows outside
    ''' that range are removed, and missing nights are added from the header values. Existing rows
    ''' get the header quantity, price and total but keep their AutoPost. Example: arrival on the
    ''' 10th and departure on the 13th give rows for the 10th, 11th and 12th.
    ''' </summary>
    Public Sub GenerateDetailsPreview(dArr As Date, dDep As Date)
        If mvarColDetails Is Nothing Then mvarColDetails = New DATA_FOExtraCharge_Details_Coll()

        ' --- CẮT NGÀY DeadLine ---
        Dim myStartDate As Date = dArr.Date
        ' The departure day itself is not a night; arrival and departure on the same day give an
        ' end before the start, which is then clamped to one night.
        Dim myEndDate As Date = dDep.Date.AddDays(-1)
        If myEndDate < myStartDate Then myEndDate = myStartDate
        ' ------------------------------------------

        Dim myBaseDates As New List(Of Date)()
        Dim dCur As Date = myStartDate
        Do While dCur <= myEndDate
            myBaseDates.Add(dCur)
            dCur = dCur.AddDays(1)
        Loop

        ' Tìm và loại bỏ Details cũ
        Dim lstToRemove As New List(Of DATA_FOExtraCharge_Details_Cls)()
        For Each myItem As DATA_FOExtraCharge_Details_Cls In mvarColDetails
            ' Only the date part is compared, so a time of day on a stored row does not cause it
            ' to be removed.
            If Not myBaseDates.Contains(myItem.NgayThang.Date) Then
                lstToRemove.Add(myItem)
            End If
        Next
        ' Removal happens in a second pass, so the collection is not changed while the first For
        ' Each walks it.
        For Each myItem2 As DATA_FOExtraCharge_Details_Cls In lstToRemove
            mvarColDetails.Remove(myItem2)
        Next

        ' Tạo Details mới
        For Each d As Date In myBaseDates
            Dim myItem As DATA_FOExtraCharge_Details_Cls = Nothing
            Dim bFound As Boolean = False

            ' Linear search; if two rows share a date, only the first one found is updated.
            For Each item As DATA_FOExtraCharge_Details_Cls In mvarColDetails
                If item.NgayThang.Date = d Then
                    myItem = item
                    bFound = True
                    Exit For
                End If
            Next

            If Not bFound Then
                Dim newItem As New DATA_FOExtraCharge_Details_Cls()
                newItem.MaTK = mvarMaTK
                newItem.TenTK = mvarTenTK
                newItem.NgayThang = d
                newItem.DonGia = mvarDonGia
                newItem.SoLuong = mvarSoLuong
                newItem.ThanhTien = mvarThanhTien
                ' Gets the date parts of arrival and departure, so the equality tests in
                ' CheckAutoPost ignore time of day.
                newItem.AutoPost = CheckAutoPost(d, dArr.Date, dDep.Date)

                mvarColDetails.Add(newItem)
            Else
                ' Cập nhật giá trị
                myItem.SoLuong = mvarSoLuong
                ' AutoPost of an existing row is left unchanged, even when KieuNgay has changed
                ' since the row was made.
                myItem.DonGia = mvarDonGia
                myItem.ThanhTien = mvarThanhTien
            End If
        Next

    End Sub

    ''' <summary>
    ''' The deadline is the last night, the day before departure. For arrival on the 10th and
    ''' departure on the 13th: FirstNight marks the 10th, LastNight the 12th, FirstNightLastNight
    ''' the 10th and 12th, AllExceptFirstNight the 11th and 12th, and AllExceptLastNight the 10th
    ''' and 11th. NightExactly and the modes without a case mark none.
    ''' </summary>
    Private Function CheckAutoPost(theDate As Date, dArr As Date, dDep As Date) As Boolean
        Dim result As Boolean = False

        ' For a one-night stay (10th to 11th) the deadline equals arrival, so AllExceptFirstNight
        ' and AllExceptLastNight mark nothing. For a same-day stay the deadline falls before the
        ' only row, so LastNight marks nothing.
        Dim myDeadlineDate As Date = dDep.AddDays(-1)

        Select Case mvarKieuNgay
            Case TypeKieuNgay.AllNights
                result = True
            Case TypeKieuNgay.FirstNight
                If theDate = dArr Then result = True
            Case TypeKieuNgay.LastNight
                If theDate = myDeadlineDate Then result = True
            Case TypeKieuNgay.FirstNightLastNight
                If theDate = dArr OrElse theDate = myDeadlineDate Then result = True
            Case TypeKieuNgay.AllExceptFirstNight
                If theDate <> dArr Then result = True
            Case TypeKieuNgay.AllExceptLastNight
                If theDate <> myDeadlineDate Then result = True
            Case TypeKieuNgay.NightExactly
                result = False
        End Select

        Return result
    End Function


    ''' <summary>
    ''' Every instance raises the shared counter and starts on the DATA_FOExtraCharge procedures
    ''' (_Load, _Insert, _Update, _Delete).
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        TableName = "DATA_FOExtraCharge"

    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        TableName = "DATA_FOExtraCharge"
        ' Replaces the default just set, so every procedure name is built from the given table
        ' name.
        TableName = Table
    End Sub

    ''' <summary>
    ''' Runs TableName_Delete for mvarID on DBWork. On an error it shows a message and then returns
    ''' False by default.
    ''' </summary>
    Public Overloads Overrides Function Delete() As Boolean
        Dim myDeleteCMD As New SqlCommand
        If mvarID = 0 Then
            Return True
        Else
            myDeleteCMD = New SqlCommand
            myDeleteCMD.CommandText = TableName & "_Delete"
            myDeleteCMD.Connection = DBWork
            myDeleteCMD.CommandType = CommandType.StoredProcedure
            myDeleteCMD.Parameters.AddWithValue("@mvarID", mvarID)
            Try
                myDeleteCMD.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        myDeleteCMD = Nothing
    End Function

    ''' <summary>
    ''' OLE DB twin on ACCWork; on an error it shows a message and returns False explicitly.
    ''' </summary>
    Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim myDeleteCMD As New System.Data.OleDb.OleDbCommand
        If mvarID = 0 Then
            Return True
        Else
            myDeleteCMD = New System.Data.OleDb.OleDbCommand
            myDeleteCMD.CommandText = TableName & "_Delete"
            myDeleteCMD.Connection = ACCWork
            myDeleteCMD.CommandType = CommandType.StoredProcedure
            myDeleteCMD.Parameters.AddWithValue("@mvarID", mvarID)
            Try
                myDeleteCMD.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
        End If
        myDeleteCMD = Nothing
    End Function

    ''' <summary>
    ''' Deletes every row of the table with this object's Parent. The guard tests mvarID, not
    ''' mvarParent, so the object must itself be stored for the delete to run.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim myDeleteCMD As New SqlCommand
        If mvarID = 0 Then
            Return True
        Else
            myDeleteCMD = New SqlCommand
            myDeleteCMD.CommandText = TableName & "_Delete_ByParent"
            myDeleteCMD.Connection = DBWork
            myDeleteCMD.CommandType = CommandType.StoredProcedure
            myDeleteCMD.Parameters.AddWithValue("@mvarParent", mvarParent)
            Try
                myDeleteCMD.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        myDeleteCMD = Nothing
    End Function
    ''' <summary>
    ''' OLE DB twin of DeleteByParent on ACCWork, with the same mvarID guard.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim myDeleteCMD As New System.Data.OleDb.OleDbCommand
        If mvarID = 0 Then
            Return True
        Else
            myDeleteCMD = New System.Data.OleDb.OleDbCommand
            myDeleteCMD.CommandText = TableName & "_Delete_ByParent"
            myDeleteCMD.Connection = ACCWork
            myDeleteCMD.CommandType = CommandType.StoredProcedure
            myDeleteCMD.Parameters.AddWithValue("@mvarParent", mvarParent)
            Try
                myDeleteCMD.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
        End If
        myDeleteCMD = Nothing
    End Function
    ''' <summary>
    ''' Uses the caller's connection, which must be open. The scalar is converted to Integer: no row
    ''' gives 0, and a NULL or any other error is swallowed by the empty Catch, which also gives 0.
    ''' </summary>
    Public Shared Function CountExtraBed(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date) As Integer
        Try
            Dim myCommand As New SqlCommand
            Dim sTbl As String
            sTbl = "ExtraBed_Count_InDay"
            myCommand.CommandText = sTbl
            myCommand.Connection = DBW
            myCommand.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            myCommand.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            myCommand.CommandType = CommandType.StoredProcedure
            Return myCommand.ExecuteScalar
        Catch ex As Exception
        End Try
    End Function

End Class
