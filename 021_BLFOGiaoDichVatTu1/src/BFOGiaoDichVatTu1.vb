''' <summary>
''' One minibar or other-services charge of an in-house guest (a row of TableName, default
''' DATA_FOGiaoDichHangHoaMiniBar) with its detail lines in ColChiTiet.
''' </summary>
Public Class BFOGiaoDichVatTu1
    Inherits BLData60.BNHBaseDataClass

    ''' <summary>
    ''' Kind of charge; the value is stored as the folio line's FlagParent, so it keeps the numbers
    ''' of IxdaLio.BHMDefineTypeObject.TypeFlagParent (eMiniBar 2, Laundry 3, PhoneFax 4). The folio
    ''' counts PhoneFax lines as other charges, so OtherCharge shares its 4.
    ''' </summary>
    Public Enum TypeFlagParent
        ''' <summary>
        ''' Because two names share 4, a Select Case over this enum matches whichever of the
        ''' TelephoneCharge and OtherCharge cases comes first for that value.
        ''' </summary>
        MiniBarCharge = 2
        LaundryCharge = 3
        TelephoneCharge = 4
        OtherCharge = 4
    End Enum

    ''' <summary>
    ''' Charged or free, as stored in the FreeCharge column.
    ''' </summary>
    Public Enum TypeStatusCharge
        Charge = 0
        FreeCharge = 1
    End Enum

    Private mvarID As Integer
    Private mvarParent As Integer
    ''' <summary>
    ''' This default stands for a date not yet set and is what Save sends when NgayThang was never
    ''' set; unlike Date.MinValue it lies inside the SQL Server datetime range.
    ''' </summary>
    Private mvarNgayThang As Date = #1/1/1900#
    Private mvarSo As String = ""
    ''' <summary>
    ''' ThanhTien, TyLeGiamTru, SoTienGiamTru and TongSoTien are kept as the caller sets them;
    ''' nothing in this class derives one from another, and ThanhTien is not taken from
    ''' ColChiTiet.TongSoTien.
    ''' </summary>
    Private mvarThanhTien As Double
    Private mvarTyLeGiamTru As Double
    Private mvarSoTienGiamTru As Double
    Private mvarTongSoTien As Double
    Private mvarGhiChu As String = ""
    Private mvarNguoiDung As New BNH_SECURYTY05.BSNguoiDung
    Private mvarCapDo As Integer
    ''' <summary>
    ''' TGTN is not passed by Save, so it is held only in memory by this class.
    ''' </summary>
    Private mvarTGTN As Date = #1/1/1900#
    ''' <summary>
    ''' Created with the charge because Save passes Guest.ID; if Guest is set to Nothing, Save ends
    ''' in its error message and returns False.
    ''' </summary>
    Private mvarGuest As New BFOGuest05.BFOGuest
    Private mvarFreeCharge As Boolean
    Private mvarStatus As Integer
    Private mvarServicesCharge As Double
    Private mvarVATCharge As Double
    Private mvarNightAuditorRun As Integer
    ''' <summary>
    ''' Save does not pass IsChangePrice or ReportFileName; both are held only in memory here.
    ''' </summary>
    Private mvarIsChangePrice As Boolean
    Private mvarReportFileName As String
    ''' <summary>
    ''' Created with the charge and pointing at the detail table by default; Save and Delete pass
    ''' this charge's connection to it.
    ''' </summary>
    Private mvarColChiTiet As New BFOColChiTietGiaoDichVatTu1

    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    ''' <summary>
    ''' The in-house stay (BFOInHouseMini.ID) the charge belongs to.
    ''' </summary>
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

    Public Property So() As String
        Get
            So = mvarSo
        End Get
        Set(ByVal Value As String)
            mvarSo = Value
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

    Public Property TyLeGiamTru() As Double
        Get
            TyLeGiamTru = mvarTyLeGiamTru
        End Get
        Set(ByVal Value As Double)
            mvarTyLeGiamTru = Value
        End Set
    End Property

    Public Property SoTienGiamTru() As Double
        Get
            SoTienGiamTru = mvarSoTienGiamTru
        End Get
        Set(ByVal Value As Double)
            mvarSoTienGiamTru = Value
        End Set
    End Property

    Public Property TongSoTien() As Double
        Get
            TongSoTien = mvarTongSoTien
        End Get
        Set(ByVal Value As Double)
            mvarTongSoTien = Value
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

    Public Property Guest() As BFOGuest05.BFOGuest
        Get
            Guest = mvarGuest
        End Get
        Set(ByVal Value As BFOGuest05.BFOGuest)
            mvarGuest = Value
        End Set
    End Property

    Public Property FreeCharge() As Boolean
        Get
            FreeCharge = mvarFreeCharge
        End Get
        Set(ByVal Value As Boolean)
            mvarFreeCharge = Value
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

    Public Property ServicesCharge() As Double
        Get
            ServicesCharge = mvarServicesCharge
        End Get
        Set(ByVal Value As Double)
            mvarServicesCharge = Value
        End Set
    End Property

    Public Property VATCharge() As Double
        Get
            VATCharge = mvarVATCharge
        End Get
        Set(ByVal Value As Double)
            mvarVATCharge = Value
        End Set
    End Property

    Public Property NightAuditorRun() As Integer
        Get
            NightAuditorRun = mvarNightAuditorRun
        End Get
        Set(ByVal Value As Integer)
            mvarNightAuditorRun = Value
        End Set
    End Property

    Public Property IsChangePrice() As Boolean
        Get
            IsChangePrice = mvarIsChangePrice
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangePrice = Value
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

    Public Property ColChiTiet() As BFOColChiTietGiaoDichVatTu1
        Get
            ColChiTiet = mvarColChiTiet
        End Get
        Set(ByVal Value As BFOColChiTietGiaoDichVatTu1)
            mvarColChiTiet = Value
        End Set
    End Property

    ''' <summary>
    ''' The table of the detail lines, held by ColChiTiet; Nothing keeps its default.
    ''' </summary>
    Public Property TableNameColChiTiet() As String
        Get
            ' Reads through to the collection, so replacing ColChiTiet also changes what this
            ' returns.
            TableNameColChiTiet = mvarColChiTiet.TableName
        End Get
        Set(ByVal Value As String)
            ' Nothing is ignored, leaving the collection's current table in place.
            If Value IsNot Nothing Then mvarColChiTiet.TableName = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        ' TableName prefixes the procedures Save and Delete call, here
        ' DATA_FOGiaoDichHangHoaMiniBar_Insert, _Update and _Delete.
        TableName = "DATA_FOGiaoDichHangHoaMiniBar"
    End Sub

    Public Sub New(ByVal Table As String)
        MyBase.New()
        ' Table is another charge table with the same procedure suffixes, so New("X") makes Save
        ' call X_Insert; the detail lines keep their default table unless TableNameColChiTiet is
        ' set.
        TableName = Table
    End Sub

    ''' <summary>
    ''' Inserts (ID 0, the new ID comes back in @mvarID) or updates the charge, then saves its
    ''' detail lines under the charge's ID.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Try
            cmd.Connection = DBWork
            cmd.CommandType = CommandType.StoredProcedure
            ' ID 0 marks an unsaved charge: the insert procedure returns the new ID through the
            ' output parameter.
            If mvarID = 0 Then
                cmd.CommandText = TableName & "_Insert"
                cmd.Parameters.AddWithValue("@mvarID", mvarID).Direction = ParameterDirection.Output
            Else
                cmd.CommandText = TableName & "_Update"
                cmd.Parameters.AddWithValue("@mvarID", mvarID)
            End If
            cmd.Parameters.AddWithValue("@mvarParent", mvarParent)
            cmd.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
            cmd.Parameters.AddWithValue("@mvarSo", mvarSo)
            cmd.Parameters.AddWithValue("@mvarThanhTien", mvarThanhTien)
            cmd.Parameters.AddWithValue("@mvarTyLeGiamTru", mvarTyLeGiamTru)
            cmd.Parameters.AddWithValue("@mvarSoTienGiamTru", mvarSoTienGiamTru)
            cmd.Parameters.AddWithValue("@mvarTongSoTien", mvarTongSoTien)
            cmd.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
            cmd.Parameters.AddWithValue("@mvarNguoiDung", IIf(mvarNguoiDung Is Nothing, 0, mvarNguoiDung.ID))
            cmd.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
            cmd.Parameters.AddWithValue("@mvarGuest", mvarGuest.ID)
            cmd.Parameters.AddWithValue("@mvarFreeCharge", mvarFreeCharge)
            cmd.Parameters.AddWithValue("@mvarStatus", mvarStatus)
            cmd.Parameters.AddWithValue("@mvarServicesCharge", mvarServicesCharge)
            cmd.Parameters.AddWithValue("@mvarVATCharge", mvarVATCharge)
            cmd.Parameters.AddWithValue("@mvarNightAuditorRun", mvarNightAuditorRun)
            cmd.ExecuteNonQuery()
            ' The new ID is read before the lines are saved, because every line needs it as its
            ' Parent.
            If mvarID = 0 Then mvarID = CInt(cmd.Parameters("@mvarID").Value)

            ' The collection's Save passes this connection and the collection's own table on to
            ' each line.
            mvarColChiTiet.DBWork = DBWork
            mvarColChiTiet.DataIOMethod = DataIOMethod
            Dim mObj As BFOChiTietGiaoDichVatTu1
            ' Every line is pointed at this charge, including lines loaded earlier, so a line
            ' moved in from another charge is saved under this one.
            For Each mObj In mvarColChiTiet
                mObj.Parent = mvarID
            Next
            ' The result is the lines' result: when a line fails, the charge row and the lines
            ' before it are already stored.
            Return mvarColChiTiet.Save()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes the detail lines, then the charge.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim cmd As New SqlClient.SqlCommand
        ' A charge never saved has no rows, and ColChiTiet is left as it is.
        If mvarID = 0 Then Return True
        Try
            ' The collection passes this connection to each line, and each line deletes by its own
            ' ID.
            mvarColChiTiet.DBWork = DBWork
            mvarColChiTiet.Delete()
            cmd.Connection = DBWork
            cmd.CommandType = CommandType.StoredProcedure
            ' The charge row is deleted after its lines.
            cmd.CommandText = TableName & "_Delete"
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends one row: number, date, amount, grand total, note; the row's Tag is the charge.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView) As Boolean
        Dim vItem As ListViewItem = Lv.Items.Add(mvarSo)
        ' Day, month, year; the "/" in a custom format is replaced by the current culture's date
        ' separator.
        vItem.SubItems.Add(mvarNgayThang.ToString("dd/MM/yyyy"))
        ' Two decimals with group separators, so 1500 shows as 1,500.00 and 0 as 0.00.
        vItem.SubItems.Add(mvarThanhTien.ToString("###,###,###,##0.00"))
        vItem.SubItems.Add(mvarTongSoTien.ToString("###,###,###,##0.00"))
        vItem.SubItems.Add(mvarGhiChu)
        ' The Tag carries the charge, so a selected row leads back to this object.
        vItem.Tag = Me
        Return True
    End Function

End Class
