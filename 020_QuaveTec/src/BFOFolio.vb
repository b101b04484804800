Imports System.Data.SqlClient
Imports IxdaLio.BHMDefineTypeObject
Imports BSHotelSercurity.BSHSubFunctions

''' <summary>
''' One line of a guest folio (table DATA_FOFolio): a charge posted by a module (FlagParent: receipt,
''' minibar, laundry, phone, restaurant, ...) or a credit posted by a payment (FlagType CR), inside a
''' bill (Parent = DATA_FOGroupFolio.ID) of a stay (InHouse). ParentRoot is the ID of the record that
''' posted the line (the payment, the minibar or laundry voucher). Every procedure is
''' TableName &amp; suffix; the reader takes the columns in the order of BFOColFolio's long layout.
''' </summary>
Public Class BFOFolio
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Shared by every BFOFolio in the process. Each constructor and each Copy adds one, so
    ''' mvarCountMe numbers instances in creation order: the third line created gets 3.
    ''' </summary>
    Private Shared mintCount As Integer
    Private mvarCountMe As Integer
    Private mvarID As Integer
    Private mvarParent As Integer
    ''' <summary>
    ''' A date of 1900-01-01 is the "no date" marker. GetObject writes it for a null column, and
    ''' Save replaces it with the server time on NgayThang and DateCreate.
    ''' </summary>
    Private mvarNgayThang As Date = #1/1/1900#
    Private mvarInHouse As Integer
    Private mvarInHouseFrom As Integer
    Private mvarParentRoot As Integer
    Private mvarFlagParent As TypeFlagParent
    Private mvarAudited As Boolean
    Private mvarDateCreate As Date = #1/1/1900#
    Private mvarMa As String = ""
    Private mvarDienGiai As String = ""
    Private mvarDonVi As String = ""
    Private mvarDonGia As Double
    Private mvarSoLuong As Double
    Private mvarThanhTien As Double
    Private mvarStatus As Integer
    ''' <summary>
    ''' The user objects are created with the line, so GetObject and Save can read and set their ID
    ''' without checking for Nothing.
    ''' </summary>
    Private mvarNguoiDung As BNH_SECURYTY05.BSNguoiDung = New BNH_SECURYTY05.BSNguoiDung
    Private mvarTGTN As Date = #1/1/1900#
    Private mvarCapDo As Integer
    Private mvarTag As TypeTagDetailsObject
    Private mvarFlagType As TypeFlagTypePost
    Private mvarParentMe As Integer
    Private mvarGuest As Integer
    Private mvarSoPhong As String = ""
    Private mvarLocation As Integer
    Private mvarRebate As Boolean
    Private mvarMaTK As String = ""
    Private mvarThanhTien1 As Double
    Private mvarIDChild As Integer
    Private mvarCondense As Boolean
    Private mvarSuplement As String = ""
    Private mvarAdjustment As String = ""
    Private mvarTransferToAR As Boolean
    Private mvarNguoiDung2 As BNH_SECURYTY05.BSNguoiDung = New BNH_SECURYTY05.BSNguoiDung
    Private mvarDebitor As Integer
    Private mvarTransferToAC As Boolean
    Private mvarInHouseOrigin As Integer
    Private mvarThanhTienVND As Double
    Private mvarThanhTien1VND As Double
    Private mvarTyGia As Double
    Private mvarRecID_PH11 As Integer
    Private mvarRecID_PH15 As Integer
    Private mvarFlagType2 As Integer
    Private mvarGUID As System.Guid
    Private mvarParentGUID As System.Guid
    Private mvarInHouseOriginGUID As System.Guid
    Private mvarInHouseGUID As System.Guid
    Private mvarInHouseFromGUID As System.Guid
    Private mvarParentRootGUID As System.Guid
    Private mvarHotelID As Integer
    Private mvarHotelGUID As System.Guid
    Private mvarOutletCode As String = ""
    Private mvarDockGUID As System.Guid
    Private mvarPackageCode As String = ""
    Private mvarReportFileNameDraft As String = ""
    Private mvarReportFileNameFolio As String = ""

    ''' <summary>Creation order of this instance (debug counter).</summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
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
    Public Property InHouse() As Integer
        Get
            InHouse = mvarInHouse
        End Get
        Set(ByVal Value As Integer)
            mvarInHouse = Value
        End Set
    End Property
    Public Property InHouseFrom() As Integer
        Get
            InHouseFrom = mvarInHouseFrom
        End Get
        Set(ByVal Value As Integer)
            mvarInHouseFrom = Value
        End Set
    End Property
    Public Property ParentRoot() As Integer
        Get
            ParentRoot = mvarParentRoot
        End Get
        Set(ByVal Value As Integer)
            mvarParentRoot = Value
        End Set
    End Property
    Public Property FlagParent() As TypeFlagParent
        Get
            FlagParent = mvarFlagParent
        End Get
        Set(ByVal Value As TypeFlagParent)
            mvarFlagParent = Value
        End Set
    End Property
    Public Property Audited() As Boolean
        Get
            Audited = mvarAudited
        End Get
        Set(ByVal Value As Boolean)
            mvarAudited = Value
        End Set
    End Property
    Public Property DateCreate() As Date
        Get
            DateCreate = mvarDateCreate
        End Get
        Set(ByVal Value As Date)
            mvarDateCreate = Value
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
    Public Property DienGiai() As String
        Get
            DienGiai = mvarDienGiai
        End Get
        Set(ByVal Value As String)
            mvarDienGiai = Value
        End Set
    End Property
    Public Property DonVi() As String
        Get
            DonVi = mvarDonVi
        End Get
        Set(ByVal Value As String)
            mvarDonVi = Value
        End Set
    End Property
    Public Property DonGia() As Double
        Get
            DonGia = mvarDonGia
        End Get
        Set(ByVal Value As Double)
            mvarDonGia = Value
        End Set
    End Property
    Public Property SoLuong() As Double
        Get
            SoLuong = mvarSoLuong
        End Get
        Set(ByVal Value As Double)
            mvarSoLuong = Value
        End Set
    End Property
    Public Property ThanhTien() As Double
        Get
            ThanhTien = mvarThanhTien
        End Get
        Set(ByVal Value As Double)
            mvarThanhTien = Value
        End Set
    End Property
    Public Property Status() As Integer
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As Integer)
            mvarStatus = Value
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
    Public Property CapDo() As Integer
        Get
            CapDo = mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property
    Public Property Tag() As TypeTagDetailsObject
        Get
            Tag = mvarTag
        End Get
        Set(ByVal Value As TypeTagDetailsObject)
            mvarTag = Value
        End Set
    End Property
    Public Property FlagType() As TypeFlagTypePost
        Get
            FlagType = mvarFlagType
        End Get
        Set(ByVal Value As TypeFlagTypePost)
            mvarFlagType = Value
        End Set
    End Property
    Public Property ParentMe() As Integer
        Get
            ParentMe = mvarParentMe
        End Get
        Set(ByVal Value As Integer)
            mvarParentMe = Value
        End Set
    End Property
    Public Property Guest() As Integer
        Get
            Guest = mvarGuest
        End Get
        Set(ByVal Value As Integer)
            mvarGuest = Value
        End Set
    End Property
    Public Property SoPhong() As String
        Get
            SoPhong = mvarSoPhong
        End Get
        Set(ByVal Value As String)
            mvarSoPhong = Value
        End Set
    End Property
    Public Property Location() As Integer
        Get
            Location = mvarLocation
        End Get
        Set(ByVal Value As Integer)
            mvarLocation = Value
        End Set
    End Property
    Public Property Rebate() As Boolean
        Get
            Rebate = mvarRebate
        End Get
        Set(ByVal Value As Boolean)
            mvarRebate = Value
        End Set
    End Property
    Public Property MaTK() As String
        Get
            MaTK = mvarMaTK
        End Get
        Set(ByVal Value As String)
            mvarMaTK = Value
        End Set
    End Property
    Public Property ThanhTien1() As Double
        Get
            ThanhTien1 = mvarThanhTien1
        End Get
        Set(ByVal Value As Double)
            mvarThanhTien1 = Value
        End Set
    End Property
    Public Property IDChild() As Integer
        Get
            IDChild = mvarIDChild
        End Get
        Set(ByVal Value As Integer)
            mvarIDChild = Value
        End Set
    End Property
    Public Property Condense() As Boolean
        Get
            Condense = mvarCondense
        End Get
        Set(ByVal Value As Boolean)
            mvarCondense = Value
        End Set
    End Property
    Public Property Suplement() As String
        Get
            Suplement = mvarSuplement
        End Get
        Set(ByVal Value As String)
            mvarSuplement = Value
        End Set
    End Property
    Public Property Adjustment() As String
        Get
            Adjustment = mvarAdjustment
        End Get
        Set(ByVal Value As String)
            mvarAdjustment = Value
        End Set
    End Property
    Public Property TransferToAR() As Boolean
        Get
            TransferToAR = mvarTransferToAR
        End Get
        Set(ByVal Value As Boolean)
            mvarTransferToAR = Value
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
    Public Property Debitor() As Integer
        Get
            Debitor = mvarDebitor
        End Get
        Set(ByVal Value As Integer)
            mvarDebitor = Value
        End Set
    End Property
    Public Property TransferToAC() As Boolean
        Get
            TransferToAC = mvarTransferToAC
        End Get
        Set(ByVal Value As Boolean)
            mvarTransferToAC = Value
        End Set
    End Property
    Public Property InHouseOrigin() As Integer
        Get
            InHouseOrigin = mvarInHouseOrigin
        End Get
        Set(ByVal Value As Integer)
            mvarInHouseOrigin = Value
        End Set
    End Property
    Public Property ThanhTienVND() As Double
        Get
            ThanhTienVND = mvarThanhTienVND
        End Get
        Set(ByVal Value As Double)
            mvarThanhTienVND = Value
        End Set
    End Property
    Public Property ThanhTien1VND() As Double
        Get
            ThanhTien1VND = mvarThanhTien1VND
        End Get
        Set(ByVal Value As Double)
            mvarThanhTien1VND = Value
        End Set
    End Property
    Public Property TyGia() As Double
        Get
            TyGia = mvarTyGia
        End Get
        Set(ByVal Value As Double)
            mvarTyGia = Value
        End Set
    End Property
    Public Property RecID_PH11() As Integer
        Get
            RecID_PH11 = mvarRecID_PH11
        End Get
        Set(ByVal Value As Integer)
            mvarRecID_PH11 = Value
        End Set
    End Property
    Public Property RecID_PH15() As Integer
        Get
            RecID_PH15 = mvarRecID_PH15
        End Get
        Set(ByVal Value As Integer)
            mvarRecID_PH15 = Value
        End Set
    End Property
    Public Property FlagType2() As Integer
        Get
            FlagType2 = mvarFlagType2
        End Get
        Set(ByVal Value As Integer)
            mvarFlagType2 = Value
        End Set
    End Property
    Public Property GUID() As System.Guid
        Get
            GUID = mvarGUID
        End Get
        Set(ByVal Value As System.Guid)
            mvarGUID = Value
        End Set
    End Property
    Public Property ParentGUID() As System.Guid
        Get
            ParentGUID = mvarParentGUID
        End Get
        Set(ByVal Value As System.Guid)
            mvarParentGUID = Value
        End Set
    End Property
    Public Property InHouseOriginGUID() As System.Guid
        Get
            InHouseOriginGUID = mvarInHouseOriginGUID
        End Get
        Set(ByVal Value As System.Guid)
            mvarInHouseOriginGUID = Value
        End Set
    End Property
    Public Property InHouseGUID() As System.Guid
        Get
            InHouseGUID = mvarInHouseGUID
        End Get
        Set(ByVal Value As System.Guid)
            mvarInHouseGUID = Value
        End Set
    End Property
    Public Property InHouseFromGUID() As System.Guid
        Get
            InHouseFromGUID = mvarInHouseFromGUID
        End Get
        Set(ByVal Value As System.Guid)
            mvarInHouseFromGUID = Value
        End Set
    End Property
    Public Property ParentRootGUID() As System.Guid
        Get
            ParentRootGUID = mvarParentRootGUID
        End Get
        Set(ByVal Value As System.Guid)
            mvarParentRootGUID = Value
        End Set
    End Property
    Public Property HotelID() As Integer
        Get
            HotelID = mvarHotelID
        End Get
        Set(ByVal Value As Integer)
            mvarHotelID = Value
        End Set
    End Property
    Public Property HotelGUID() As System.Guid
        Get
            HotelGUID = mvarHotelGUID
        End Get
        Set(ByVal Value As System.Guid)
            mvarHotelGUID = Value
        End Set
    End Property
    Public Property OutletCode() As String
        Get
            OutletCode = mvarOutletCode
        End Get
        Set(ByVal Value As String)
            mvarOutletCode = Value
        End Set
    End Property
    Public Property DockGUID() As System.Guid
        Get
            DockGUID = mvarDockGUID
        End Get
        Set(ByVal Value As System.Guid)
            mvarDockGUID = Value
        End Set
    End Property
    Public Property PackageCode() As String
        Get
            PackageCode = mvarPackageCode
        End Get
        Set(ByVal Value As String)
            mvarPackageCode = Value
        End Set
    End Property
    Public Property ReportFileNameDraft() As String
        Get
            ReportFileNameDraft = mvarReportFileNameDraft
        End Get
        Set(ByVal Value As String)
            mvarReportFileNameDraft = Value
        End Set
    End Property
    Public Property ReportFileNameFolio() As String
        Get
            ReportFileNameFolio = mvarReportFileNameFolio
        End Get
        Set(ByVal Value As String)
            mvarReportFileNameFolio = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        ' The counter goes up before it is copied, so the first instance gets 1, not 0.
        mintCount += 1
        mvarCountMe = mintCount
        Me.TableName = "DATA_FOFolio"
    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mintCount += 1
        mvarCountMe = mintCount
        ' Every procedure name is built from TableName, so a line made with another table name
        ' reads and writes through that table's _Insert, _Update, _Delete and load procedures.
        Me.TableName = Table
    End Sub
    ''' <summary>A separate object with this line's fields and its own count; the ID is kept.</summary>
    Public Function Copy() As BFOFolio
        mintCount += 1
        ' MemberwiseClone copies the fields as they are. The two user objects are therefore shared
        ' with the original, and changing Copy.NguoiDung.ID changes the original's user too.
        ' Because ID is kept, saving the copy updates the same row unless ID is set to 0 first.
        Copy = CType(Me.MemberwiseClone(), BFOFolio)
        ' The clone carries the original's number, so it is replaced with the counter just raised.
        Copy.mvarCountMe = mintCount
    End Function

    ''' <summary>
    ''' Reads the first row of the reader in the long column layout, then loads both users. With no
    ''' row the fields keep their values (ID stays 0 on a new line).
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                ' The column indexes 0 to 53 must match the select list of every procedure whose
                ' reader comes here. A column added or moved in a procedure shifts every index
                ' after it. Each null column gets the type's empty value: 0, False, "", 1900-01-01
                ' or Guid.Empty.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarNgayThang = IIf(myReader.IsDBNull(2), #1/1/1900#, myReader.GetValue(2))
                mvarInHouse = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarInHouseFrom = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarParentRoot = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                ' The stored number is turned straight into the enum, so it takes no check against
                ' the values TypeFlagParent defines.
                mvarFlagParent = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarAudited = IIf(myReader.IsDBNull(7), False, myReader.GetValue(7))
                mvarDateCreate = IIf(myReader.IsDBNull(8), #1/1/1900#, myReader.GetValue(8))
                mvarMa = IIf(myReader.IsDBNull(9), "", myReader.GetValue(9))
                mvarDienGiai = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarDonVi = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                mvarDonGia = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarSoLuong = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
                mvarThanhTien = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarStatus = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
                ' Only the user's ID comes from the row; the rest of the user is filled by the
                ' Load after the reader is closed.
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
                mvarTGTN = IIf(myReader.IsDBNull(17), #1/1/1900#, myReader.GetValue(17))
                mvarCapDo = IIf(myReader.IsDBNull(18), 0, myReader.GetValue(18))
                mvarTag = IIf(myReader.IsDBNull(19), 0, myReader.GetValue(19))
                mvarFlagType = IIf(myReader.IsDBNull(20), 0, myReader.GetValue(20))
                mvarParentMe = IIf(myReader.IsDBNull(21), 0, myReader.GetValue(21))
                mvarGuest = IIf(myReader.IsDBNull(22), 0, myReader.GetValue(22))
                mvarSoPhong = IIf(myReader.IsDBNull(23), "", myReader.GetValue(23))
                mvarLocation = IIf(myReader.IsDBNull(24), 0, myReader.GetValue(24))
                mvarRebate = IIf(myReader.IsDBNull(25), False, myReader.GetValue(25))
                mvarMaTK = IIf(myReader.IsDBNull(26), "", myReader.GetValue(26))
                mvarThanhTien1 = IIf(myReader.IsDBNull(27), 0, myReader.GetValue(27))
                mvarIDChild = IIf(myReader.IsDBNull(28), 0, myReader.GetValue(28))
                mvarCondense = IIf(myReader.IsDBNull(29), False, myReader.GetValue(29))
                mvarSuplement = IIf(myReader.IsDBNull(30), "", myReader.GetValue(30))
                mvarAdjustment = IIf(myReader.IsDBNull(31), "", myReader.GetValue(31))
                mvarTransferToAR = IIf(myReader.IsDBNull(32), False, myReader.GetValue(32))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(33), 0, myReader.GetValue(33))
                mvarDebitor = IIf(myReader.IsDBNull(34), 0, myReader.GetValue(34))
                mvarTransferToAC = IIf(myReader.IsDBNull(35), False, myReader.GetValue(35))
                mvarInHouseOrigin = IIf(myReader.IsDBNull(36), 0, myReader.GetValue(36))
                mvarThanhTienVND = IIf(myReader.IsDBNull(37), 0, myReader.GetValue(37))
                mvarThanhTien1VND = IIf(myReader.IsDBNull(38), 0, myReader.GetValue(38))
                mvarTyGia = IIf(myReader.IsDBNull(39), 0, myReader.GetValue(39))
                mvarRecID_PH11 = IIf(myReader.IsDBNull(40), 0, myReader.GetValue(40))
                mvarRecID_PH15 = IIf(myReader.IsDBNull(41), 0, myReader.GetValue(41))
                mvarFlagType2 = IIf(myReader.IsDBNull(42), 0, myReader.GetValue(42))
                ' A null GUID column leaves Guid.Empty, which makes Save create a new GUID for the
                ' line on its next write.
                mvarGUID = IIf(myReader.IsDBNull(43), System.Guid.Empty, myReader.GetValue(43))
                mvarParentGUID = IIf(myReader.IsDBNull(44), System.Guid.Empty, myReader.GetValue(44))
                mvarInHouseOriginGUID = IIf(myReader.IsDBNull(45), System.Guid.Empty, myReader.GetValue(45))
                mvarInHouseGUID = IIf(myReader.IsDBNull(46), System.Guid.Empty, myReader.GetValue(46))
                mvarInHouseFromGUID = IIf(myReader.IsDBNull(47), System.Guid.Empty, myReader.GetValue(47))
                mvarParentRootGUID = IIf(myReader.IsDBNull(48), System.Guid.Empty, myReader.GetValue(48))
                mvarHotelID = IIf(myReader.IsDBNull(49), 0, myReader.GetValue(49))
                mvarHotelGUID = IIf(myReader.IsDBNull(50), System.Guid.Empty, myReader.GetValue(50))
                mvarOutletCode = IIf(myReader.IsDBNull(51), "", myReader.GetValue(51))
                mvarDockGUID = IIf(myReader.IsDBNull(52), System.Guid.Empty, myReader.GetValue(52))
                mvarPackageCode = IIf(myReader.IsDBNull(53), "", myReader.GetValue(53))
            End If
            ' The reader must be closed before the users load, because those loads run on the same
            ' connection, and a SqlConnection serves one open reader at a time unless multiple
            ' active result sets are enabled.
            myReader.Close()
            ' The first user is loaded in every case, with whatever ID the row or the earlier
            ' state left. The second is loaded only when a row gave it an ID above 0.
            mvarNguoiDung.DBWork = Me.DBWork
            mvarNguoiDung.Load()
            If mvarNguoiDung2.ID > 0 Then
                mvarNguoiDung2.DBWork = Me.DBWork
                mvarNguoiDung2.Load()
            End If
            ' True also when the reader had no row, so the caller tells "found" from "not found"
            ' by ID, not by the return value.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Finds the line a module posted for its record: ParentRoot and FlagParent are set first. ID
    ''' stays 0 when the record has no line yet.
    ''' </summary>
    Public Function LoadByParentRootAndFlagParent() As Boolean
        Dim CMD As New SqlCommand
        Try
            CMD.CommandText = Me.TableName & "_Load_ByParentRootAndFlagParent"
            CMD.Connection = Me.DBWork
            CMD.CommandType = CommandType.StoredProcedure
            ' The key comes from the fields, so ParentRoot and FlagParent must be set before the
            ' call. A line left over from an earlier load keeps its old fields when nothing
            ' matches.
            CMD.Parameters.AddWithValue("@mvarParentRoot", mvarParentRoot)
            CMD.Parameters.AddWithValue("@mvarFlagParent", mvarFlagParent)
            ' GetObject closes the reader it is handed, so the command's reader does not stay open
            ' on DBWork.
            Return GetObject(CMD.ExecuteReader)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' ID 0 inserts (the new ID comes back in @mvarID), any other ID updates. TGTN takes the server
    ''' time, and so do a date and a creation date still at 1900/01/01 (no date, as frmFolio shows
    ''' it); a line without GUID gets one. A payment's line (FlagParent Payment) carries its credit
    ''' (ThanhTien1, BFOPayment.Cast) also as its amount, which is what the folio's totals read.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim CMD As New SqlCommand
        ' ID 0 picks the insert procedure. Any other ID updates that row, so a line copied or
        ' loaded keeps updating its own row.
        If mvarID = 0 Then
            CMD.CommandText = Me.TableName & "_Insert"
            CMD.Parameters.AddWithValue("@mvarID", mvarID)
            ' On insert the ID goes as an output parameter; its value 0 is only a placeholder that
            ' the procedure fills.
            CMD.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            CMD.CommandText = Me.TableName & "_Update"
            CMD.Parameters.AddWithValue("@mvarID", mvarID)
        End If
        CMD.Connection = Me.DBWork
        CMD.CommandType = CommandType.StoredProcedure
        ' GetServeDate writes the server's time into mvarTGTN. The two defaults below then copy
        ' that same value, so a new line with no dates gets NgayThang = DateCreate = TGTN.
        GetServeDate(mvarTGTN, Me.DBWork)
        ' A date the user or a module set is kept; only the 1900 marker is replaced. On later
        ' saves the date stays what the first save gave it.
        If mvarNgayThang = #1/1/1900# Then mvarNgayThang = mvarTGTN
        If mvarDateCreate = #1/1/1900# Then mvarDateCreate = mvarTGTN
        ' Example: a payment line with ThanhTien1 = 500 and ThanhTien = 0 is written with
        ' ThanhTien = 500 too. With ThanhTien1 = 0 the amount is left as it was. Other FlagParent
        ' values never take this copy.
        If mvarFlagParent = TypeFlagParent.Payment AndAlso mvarThanhTien1 <> 0 Then mvarThanhTien = mvarThanhTien1
        ' The GUID is made once. Later saves send the same value, so it stays stable across
        ' updates.
        If mvarGUID = System.Guid.Empty Then mvarGUID = System.Guid.NewGuid()
        ' The names must match the parameters of both _Insert and _Update, since the same list is
        ' sent to whichever was chosen above.
        CMD.Parameters.AddWithValue("@mvarParent", mvarParent)
        CMD.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        CMD.Parameters.AddWithValue("@mvarInHouse", mvarInHouse)
        CMD.Parameters.AddWithValue("@mvarInHouseFrom", mvarInHouseFrom)
        CMD.Parameters.AddWithValue("@mvarParentRoot", mvarParentRoot)
        CMD.Parameters.AddWithValue("@mvarFlagParent", mvarFlagParent)
        CMD.Parameters.AddWithValue("@mvarAudited", mvarAudited)
        CMD.Parameters.AddWithValue("@mvarDateCreate", mvarDateCreate)
        CMD.Parameters.AddWithValue("@mvarMa", mvarMa)
        CMD.Parameters.AddWithValue("@mvarDienGiai", mvarDienGiai)
        CMD.Parameters.AddWithValue("@mvarDonVi", mvarDonVi)
        CMD.Parameters.AddWithValue("@mvarDonGia", mvarDonGia)
        CMD.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
        CMD.Parameters.AddWithValue("@mvarThanhTien", mvarThanhTien)
        CMD.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        ' Only the user's ID is stored; an unloaded user with ID 0 writes 0.
        CMD.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        CMD.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        CMD.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        CMD.Parameters.AddWithValue("@mvarTag", mvarTag)
        CMD.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        CMD.Parameters.AddWithValue("@mvarParentMe", mvarParentMe)
        CMD.Parameters.AddWithValue("@mvarGuest", mvarGuest)
        CMD.Parameters.AddWithValue("@mvarSoPhong", mvarSoPhong)
        CMD.Parameters.AddWithValue("@mvarLocation", mvarLocation)
        CMD.Parameters.AddWithValue("@mvarRebate", mvarRebate)
        CMD.Parameters.AddWithValue("@mvarMaTK", mvarMaTK)
        CMD.Parameters.AddWithValue("@mvarThanhTien1", mvarThanhTien1)
        CMD.Parameters.AddWithValue("@mvarIDChild", mvarIDChild)
        CMD.Parameters.AddWithValue("@mvarCondense", mvarCondense)
        CMD.Parameters.AddWithValue("@mvarSuplement", mvarSuplement)
        CMD.Parameters.AddWithValue("@mvarAdjustment", mvarAdjustment)
        CMD.Parameters.AddWithValue("@mvarTransferToAR", mvarTransferToAR)
        CMD.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        CMD.Parameters.AddWithValue("@mvarDebitor", mvarDebitor)
        CMD.Parameters.AddWithValue("@mvarTransferToAC", mvarTransferToAC)
        CMD.Parameters.AddWithValue("@mvarInHouseOrigin", mvarInHouseOrigin)
        CMD.Parameters.AddWithValue("@mvarThanhTienVND", mvarThanhTienVND)
        CMD.Parameters.AddWithValue("@mvarThanhTien1VND", mvarThanhTien1VND)
        CMD.Parameters.AddWithValue("@mvarTyGia", mvarTyGia)
        CMD.Parameters.AddWithValue("@mvarRecID_PH11", mvarRecID_PH11)
        CMD.Parameters.AddWithValue("@mvarRecID_PH15", mvarRecID_PH15)
        CMD.Parameters.AddWithValue("@mvarFlagType2", mvarFlagType2)
        CMD.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        CMD.Parameters.AddWithValue("@mvarParentGUID", mvarParentGUID)
        CMD.Parameters.AddWithValue("@mvarInHouseOriginGUID", mvarInHouseOriginGUID)
        CMD.Parameters.AddWithValue("@mvarInHouseGUID", mvarInHouseGUID)
        CMD.Parameters.AddWithValue("@mvarInHouseFromGUID", mvarInHouseFromGUID)
        CMD.Parameters.AddWithValue("@mvarParentRootGUID", mvarParentRootGUID)
        CMD.Parameters.AddWithValue("@mvarHotelID", mvarHotelID)
        CMD.Parameters.AddWithValue("@mvarHotelGUID", mvarHotelGUID)
        CMD.Parameters.AddWithValue("@mvarOutletCode", mvarOutletCode)
        CMD.Parameters.AddWithValue("@mvarDockGUID", mvarDockGUID)
        CMD.Parameters.AddWithValue("@mvarPackageCode", mvarPackageCode)
        ' The defaults set above stay in the fields even when the write fails, so a retry sends
        ' the same TGTN-based dates unless they are reset.
        Try
            CMD.ExecuteNonQuery()
            ' The new ID is taken only after an insert, from the output parameter. From then on
            ' the line updates instead of inserting again.
            If mvarID = 0 Then mvarID = CInt(CMD.Parameters("@mvarID").Value)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The same write on ACCWork. OleDb binds by position, so the parameters follow the procedure's
    ''' order; on insert no ID is sent and the new one is read with @@IDENTITY.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim CMD As New OleDb.OleDbCommand
        If mvarID = 0 Then
            CMD.CommandText = Me.TableName & "_Insert"
        Else
            CMD.CommandText = Me.TableName & "_Update"
            ' OleDb binds parameters by position, so on update the ID must come first, ahead of
            ' the field list. On insert the list starts with Parent.
            CMD.Parameters.AddWithValue("@mvarID", mvarID)
        End If
        CMD.Connection = Me.ACCWork
        CMD.CommandType = CommandType.StoredProcedure
        ' This write stamps TGTN with the local clock, not the server's. Unlike the SQL Server
        ' Save, it does not replace 1900 dates and does not copy ThanhTien1 into ThanhTien for
        ' payment lines.
        mvarTGTN = Now()
        If mvarGUID = System.Guid.Empty Then mvarGUID = System.Guid.NewGuid()
        ' The order of these lines is the order the Access procedure expects. Moving one shifts
        ' every value after it into the wrong parameter.
        CMD.Parameters.AddWithValue("@mvarParent", mvarParent)
        CMD.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        CMD.Parameters.AddWithValue("@mvarInHouse", mvarInHouse)
        CMD.Parameters.AddWithValue("@mvarInHouseFrom", mvarInHouseFrom)
        CMD.Parameters.AddWithValue("@mvarParentRoot", mvarParentRoot)
        CMD.Parameters.AddWithValue("@mvarFlagParent", mvarFlagParent)
        CMD.Parameters.AddWithValue("@mvarAudited", mvarAudited)
        CMD.Parameters.AddWithValue("@mvarDateCreate", mvarDateCreate)
        CMD.Parameters.AddWithValue("@mvarMa", mvarMa)
        CMD.Parameters.AddWithValue("@mvarDienGiai", mvarDienGiai)
        CMD.Parameters.AddWithValue("@mvarDonVi", mvarDonVi)
        CMD.Parameters.AddWithValue("@mvarDonGia", mvarDonGia)
        CMD.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
        CMD.Parameters.AddWithValue("@mvarThanhTien", mvarThanhTien)
        CMD.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        CMD.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        CMD.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        CMD.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        CMD.Parameters.AddWithValue("@mvarTag", mvarTag)
        CMD.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        CMD.Parameters.AddWithValue("@mvarParentMe", mvarParentMe)
        CMD.Parameters.AddWithValue("@mvarGuest", mvarGuest)
        CMD.Parameters.AddWithValue("@mvarSoPhong", mvarSoPhong)
        CMD.Parameters.AddWithValue("@mvarLocation", mvarLocation)
        CMD.Parameters.AddWithValue("@mvarRebate", mvarRebate)
        CMD.Parameters.AddWithValue("@mvarMaTK", mvarMaTK)
        CMD.Parameters.AddWithValue("@mvarThanhTien1", mvarThanhTien1)
        CMD.Parameters.AddWithValue("@mvarIDChild", mvarIDChild)
        CMD.Parameters.AddWithValue("@mvarCondense", mvarCondense)
        CMD.Parameters.AddWithValue("@mvarSuplement", mvarSuplement)
        CMD.Parameters.AddWithValue("@mvarAdjustment", mvarAdjustment)
        CMD.Parameters.AddWithValue("@mvarTransferToAR", mvarTransferToAR)
        CMD.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        CMD.Parameters.AddWithValue("@mvarDebitor", mvarDebitor)
        CMD.Parameters.AddWithValue("@mvarTransferToAC", mvarTransferToAC)
        CMD.Parameters.AddWithValue("@mvarInHouseOrigin", mvarInHouseOrigin)
        CMD.Parameters.AddWithValue("@mvarThanhTienVND", mvarThanhTienVND)
        CMD.Parameters.AddWithValue("@mvarThanhTien1VND", mvarThanhTien1VND)
        CMD.Parameters.AddWithValue("@mvarTyGia", mvarTyGia)
        CMD.Parameters.AddWithValue("@mvarRecID_PH11", mvarRecID_PH11)
        CMD.Parameters.AddWithValue("@mvarRecID_PH15", mvarRecID_PH15)
        CMD.Parameters.AddWithValue("@mvarFlagType2", mvarFlagType2)
        CMD.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        CMD.Parameters.AddWithValue("@mvarParentGUID", mvarParentGUID)
        CMD.Parameters.AddWithValue("@mvarInHouseOriginGUID", mvarInHouseOriginGUID)
        CMD.Parameters.AddWithValue("@mvarInHouseGUID", mvarInHouseGUID)
        CMD.Parameters.AddWithValue("@mvarInHouseFromGUID", mvarInHouseFromGUID)
        CMD.Parameters.AddWithValue("@mvarParentRootGUID", mvarParentRootGUID)
        CMD.Parameters.AddWithValue("@mvarHotelID", mvarHotelID)
        CMD.Parameters.AddWithValue("@mvarHotelGUID", mvarHotelGUID)
        CMD.Parameters.AddWithValue("@mvarOutletCode", mvarOutletCode)
        CMD.Parameters.AddWithValue("@mvarDockGUID", mvarDockGUID)
        CMD.Parameters.AddWithValue("@mvarPackageCode", mvarPackageCode)
        Try
            CMD.ExecuteNonQuery()
            ' @@IDENTITY returns the last identity made on this connection, so it must run on
            ' ACCWork right after the insert, before anything else inserts there.
            If mvarID = 0 Then mvarID = CInt(New OleDb.OleDbCommand("SELECT @@IDENTITY", Me.ACCWork).ExecuteScalar())
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
        ' A line never saved has no row, so Delete reports success without touching the database.
        If mvarID = 0 Then Return True
        Return Execute(False, Me.TableName & "_Delete", "@mvarID", mvarID)
    End Function

    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        If mvarID = 0 Then Return True
        Return Execute(True, Me.TableName & "_Delete", "@mvarID", mvarID)
    End Function

    ''' <summary>Deletes every line of this line's bill (Parent).</summary>
    Public Function DeleteByParent() As Boolean
        ' Every line with this Parent goes, this one included. Only Parent is used, so ID may be
        ' 0.
        Return Execute(False, Me.TableName & "_Delete_ByParent", "@mvarParent", mvarParent)
    End Function

    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Return Execute(True, Me.TableName & "_Delete_ByParent", "@mvarParent", mvarParent)
    End Function

    ''' <summary>
    ''' Moves the saved line to the bill in Parent; the user who moved it is kept in NguoiDung2. The
    ''' line belongs to its bill's stay (BFOGroupFolio.GetInHouseID, when the bill has one); a line
    ''' entered without a user or a kind (frmFolio hands on only the amounts) takes this user and
    ''' eDraft, the charge kind no posting module writes.
    ''' </summary>
    Public Function UpdateParent(ByVal NguoiDungID As Integer) As Boolean
        ' Parent must already hold the target bill. When GetInHouseID gives 0 (a bill without a
        ' stay), the line keeps its old InHouse.
        Dim nInHouse As Integer = BFOGroupFolio.GetInHouseID(Me.DBWork, mvarParent)
        If nInHouse <> 0 Then mvarInHouse = nInHouse
        ' An existing author is kept; only a line without one takes the mover as its author. The
        ' mover is always written to NguoiDung2.
        If mvarNguoiDung.ID = 0 Then mvarNguoiDung.ID = NguoiDungID
        ' Example: a line typed in frmFolio with FlagParent 0 is written as eDraft, while a
        ' minibar line keeps its kind. These defaults stay in the fields even if the write fails.
        If mvarFlagParent = 0 Then mvarFlagParent = TypeFlagParent.eDraft
        Return Execute(False, Me.TableName & "_UpdateParent", "@mvarID", mvarID, "@mvarParent", mvarParent, "@mvarInHouse", mvarInHouse, _
            "@mvarFlagParent", mvarFlagParent, "@mvarNguoiDung", mvarNguoiDung.ID, "@mvarNguoiDung2", NguoiDungID)
    End Function

    ''' <summary>
    ''' Runs one procedure with its parameters given as name, value, name, value ... on DBWork, or on
    ''' ACCWork when IsAccess.
    ''' </summary>
    Private Function Execute(ByVal IsAccess As Boolean, ByVal sStore As String, ByVal ParamArray aThamSo() As Object) As Boolean
        ' The command is typed as IDbCommand, so one body serves both SqlCommand and OleDbCommand.
        Dim CMD As IDbCommand
        Try
            If IsAccess Then
                ' The connection is used as it is, not opened here, so it must be open before the
                ' call.
                CMD = New OleDb.OleDbCommand(sStore, Me.ACCWork)
            Else
                CMD = New SqlCommand(sStore, Me.DBWork)
            End If
            CMD.CommandType = CommandType.StoredProcedure
            ' Arguments come as pairs: name at an even index, value after it. Example: four items
            ' run i = 0 and 2. An odd last name has no value and is skipped, and an empty list
            ' sends the procedure with no parameters.
            For i As Integer = 0 To aThamSo.Length - 2 Step 2
                If IsAccess Then
                    ' For OleDb only the order of the pairs binds, so they must follow the
                    ' procedure's parameter order; for SqlClient the names must match.
                    CMD.Parameters.Add(New OleDb.OleDbParameter(CStr(aThamSo(i)), aThamSo(i + 1)))
                Else
                    CMD.Parameters.Add(New SqlParameter(CStr(aThamSo(i)), aThamSo(i + 1)))
                End If
            Next
            CMD.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds a row for this line to a ListView (or refills the ListViewItem given), Tag = the line:
    ''' description, date, code, debit (ThanhTien), credit (ThanhTien1), as far as the list has
    ''' columns.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Try
            Dim Item As ListViewItem
            Dim nCot As Integer
            ' Any other object fails the cast in the Else branch; the message box then shows and
            ' the result is False.
            If TypeOf Lv Is ListView Then
                Item = CType(Lv, ListView).Items.Add("")
                nCot = CType(Lv, ListView).Columns.Count
            Else
                Item = CType(Lv, ListViewItem)
                ' A refilled item takes its column count from the ListView it belongs to, so it
                ' must already be in a list.
                nCot = Item.ListView.Columns.Count
            End If
            ' Five values at most, in this column order. The amounts use two decimals with group
            ' separators.
            Dim aCot() As String = {mvarDienGiai, mvarNgayThang.ToString("dd/MM/yyyy"), mvarMa, _
                mvarThanhTien.ToString("#,##0.00"), mvarThanhTien1.ToString("#,##0.00")}
            ' Tag holds the line itself, so a caller reading a selected row gets the BFOFolio
            ' object back.
            Item.Tag = Me
            Item.Text = aCot(0)
            ' Example: a list with 3 columns fills the description and subitems 1 and 2 (date and
            ' code). With 7 columns it stops at subitem 4, the credit. A one-column list gets only
            ' the description.
            For i As Integer = 1 To Math.Min(nCot, aCot.Length) - 1
                ' A new item has no subitems yet, so each is added before it is written. A
                ' refilled item keeps any extra subitems unchanged.
                If Item.SubItems.Count <= i Then Item.SubItems.Add("")
                Item.SubItems(i).Text = aCot(i)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the folio-line dialog on this line and returns True when it closes with OK. In edit
    ''' mode the amounts are taken back. In correction mode (IsCorrection) the amounts are shown and
    ''' the description can be changed; confirming the correction marks the line Correction and
    ''' takes the new description. The caller saves.
    ''' </summary>
    Public Overridable Function Show(Optional ByRef frmCaption As String = "", Optional ByVal IsCorrection As Boolean = False) As Boolean
        Dim frm As New frmFolio
        Try
            With frm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                ' The dialog works on this object itself, not a copy, so whatever frmFolio writes
                ' back is already in the fields when it closes.
                .mObject = Me
                .IsCorrection = IsCorrection
                ' The fields go into the controls before the controls are prepared and their state
                ' is set. The order follows what frmFolio expects.
                .ShowObject()
                .PrepareControls()
                .SetStatusControls()
                .ShowDialog()
                ' Any result other than OK leaves Show False, its default, and in correction mode
                ' leaves Status and DienGiai unchanged.
                If .DialogResult = DialogResult.OK Then
                    If IsCorrection Then
                        ' Only a confirmed correction changes Status and the description. Nothing
                        ' is saved here, so the caller must call Save to keep them.
                        mvarStatus = TypeStatus.Correction
                        mvarDienGiai = .txtDienGiai.Text.Trim
                    End If
                    Show = True
                End If
                ' Dispose is inside the Try, so an error from the dialog skips it and returns
                ' False after the message.
                .Dispose()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rewrites code, credit amount (ThanhTien1) and description of the line a module posted for its
    ''' record (ParentRoot, FlagParent) at a location; used when a payment is changed.
    ''' </summary>
    Public Shared Function UpdateMaThanhTien1DienGiaiByParentRootAndFlagParentAndLocation(ByRef DBW As SqlConnection, ByVal Ma As String, ByVal ThanhTien1 As Double, ByVal DienGiai As String, ByVal ParentRoot As Integer, ByVal FlagParent As TypeFlagParent, ByVal Location As Integer, ByVal NguoiDungID As Integer) As Boolean
        ' The procedure names are fixed to DATA_FOFolio whatever TableName a line carries, and
        ' they run on the connection passed in, which must be open.
        Return CapNhat(DBW, "DATA_FOFolio_UpdateMaThanhTien1DienGiai_ByParentRootAndFlagParentAndLocation", "@mvarMa", Ma, "@mvarThanhTien1", ThanhTien1, "@mvarDienGiai", DienGiai, _
            "@mvarParentRoot", ParentRoot, "@mvarFlagParent", FlagParent, "@mvarLocation", Location, "@mvarNguoiDung", NguoiDungID)
    End Function

    ''' <summary>
    ''' As above for a line whose amount is in ThanhTien (a correction line).
    ''' </summary>
    Public Shared Function UpdateMaThanhTienDienGiaiByParentRootAndFlagParentAndLocation(ByRef DBW As SqlConnection, ByVal Ma As String, ByVal ThanhTien As Double, ByVal DienGiai As String, ByVal ParentRoot As Integer, ByVal FlagParent As TypeFlagParent, ByVal Location As Integer, ByVal NguoiDungID As Integer) As Boolean
        Return CapNhat(DBW, "DATA_FOFolio_UpdateMaThanhTienDienGiai_ByParentRootAndFlagParentAndLocation", "@mvarMa", Ma, "@mvarThanhTien", ThanhTien, "@mvarDienGiai", DienGiai, _
            "@mvarParentRoot", ParentRoot, "@mvarFlagParent", FlagParent, "@mvarLocation", Location, "@mvarNguoiDung", NguoiDungID)
    End Function

    ''' <summary>
    ''' Rewrites code and amount of the line a module posted for its record (ParentRoot, FlagParent);
    ''' used when a minibar or laundry voucher is changed.
    ''' </summary>
    Public Shared Function UpdateMaThanhTienByParentRootAndFlagParent(ByRef DBW As SqlConnection, ByVal Ma As String, ByVal ThanhTien As Double, ByVal ParentRoot As Integer, ByVal FlagParent As TypeFlagParent, ByVal NguoiDungID As Integer) As Boolean
        Return CapNhat(DBW, "DATA_FOFolio_UpdateMaThanhTien_ByParentRootAndFlagParent", "@mvarMa", Ma, "@mvarThanhTien", ThanhTien, _
            "@mvarParentRoot", ParentRoot, "@mvarFlagParent", FlagParent, "@mvarNguoiDung", NguoiDungID)
    End Function

    Private Shared Function CapNhat(ByVal DBW As SqlConnection, ByVal sStore As String, ByVal ParamArray aThamSo() As Object) As Boolean
        Try
            Dim CMD As New SqlCommand(sStore, DBW)
            CMD.CommandType = CommandType.StoredProcedure
            For i As Integer = 0 To aThamSo.Length - 2 Step 2
                ' Names sit at the even positions and values after them, as in Execute. An odd
                ' last name is dropped.
                CMD.Parameters.AddWithValue(aThamSo(i), aThamSo(i + 1))
            Next
            CMD.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ' A Shared method has no instance Title, so the message box uses a fixed caption.
            MessageBox.Show(ex.Message.ToString, "Folio", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Class
