''' <summary>
''' Prepares the data for printing an in-house room invoice through the print-preview base class.
''' Callers set AdoOpen, NgayTinh, ObjectPrint, the InChiTiet switches and CacDoiTuongIn, whose
''' setter turns the selected index IDs into private section flags. CreateTables defines the columns
''' of a parameter table, an invoice header table and an invoice detail table. PrintReport then
''' passes the object itself to a preview form, calls ViewReport and shows the form modally.
''' </summary>
Friend Class BFOPrintInHouseRoom
    Inherits PRINT_Reports.ClsBasePrintPreview

    Public AdoOpen As SqlClient.SqlConnection
    Public NgayTinh As Date
    Public ObjectPrint As BFOInHouseRoom

    Private tblPara As New DataTable
    Private tblHoaDon As New DataTable
    Private tblHoaDon_Details As New DataTable

    Private InPhong As Boolean
    Private InMiniBar As Boolean
    Private InGiatLa As Boolean
    Private InRestaurant As Boolean
    Private InTelephone As Boolean
    Private InKhac As Boolean

    Public InChiTietPhong As Boolean
    Public InChiTietMiniBar As Boolean
    Public InChiTietGiatLa As Boolean
    Public InChiTietRestaurant As Boolean
    Public InChiTietTelephone As Boolean
    Public InChiTietDichVuKhac As Boolean

    Private mvarCacDoiTuongIn As BLData60.BLColIndex
    Public Property CacDoiTuongIn() As BLData60.BLColIndex
        Get
            Return mvarCacDoiTuongIn
        End Get
        Set(ByVal Value As BLData60.BLColIndex)
            ' Each ID from 0 to 5 turns on one private flag; for example, a collection with IDs 0
            ' and 4 sets InPhong and InRestaurant. Flags are only ever set to True here, so
            ' assigning a smaller collection later does not clear flags set by an earlier one. IDs
            ' outside 0 to 5 are ignored.
            mvarCacDoiTuongIn = Value
            Dim tmpIndex As BLData60.BLIndex
            For Each tmpIndex In mvarCacDoiTuongIn
                If tmpIndex.ID = 0 Then InPhong = True
                If tmpIndex.ID = 3 Then InGiatLa = True
                If tmpIndex.ID = 2 Then InMiniBar = True
                If tmpIndex.ID = 5 Then InKhac = True
                If tmpIndex.ID = 4 Then InRestaurant = True
                If tmpIndex.ID = 1 Then InTelephone = True


            Next
        End Set
    End Property

    ''' <summary>
    ''' Adds columns to the three tables, which start out empty. Calling it twice on the same
    ''' instance throws, because a DataTable rejects duplicate column names. The function returns
    ''' the default False.
    ''' </summary>
    Private Function CreateTables() As Boolean

        tblPara.Columns.Add("Company", GetType(System.String))        'tên Công ty
        tblPara.Columns.Add("DiaChiCongTy", GetType(System.String))     'Địa chỉ Công ty
        tblPara.Columns.Add("MaSoThueBan", GetType(System.String))      'Mã số thuế Bên bán

        tblHoaDon.Columns.Add("HoTen", GetType(System.String))    'Họ tên khách hàng
        tblHoaDon.Columns.Add("CoQuan", GetType(System.String))        'Tên cơ quan
        tblHoaDon.Columns.Add("DiaChi", GetType(System.String))         'Địa chỉ 
        tblHoaDon.Columns.Add("MaSoThue", GetType(System.String))      'Mã số thuế
        tblHoaDon.Columns.Add("HinhThucTT", GetType(System.String))    'Hình thức thanh toán
        tblHoaDon.Columns.Add("TongSoTien", GetType(System.Double))        'Tổng số tiền
        tblHoaDon.Columns.Add("TongSoTienChu", GetType(System.String))    'Tổng số tiền (bằng chữ)

        tblHoaDon_Details.Columns.Add("NgayThang", GetType(System.DateTime))        'Ngày tháng
        tblHoaDon_Details.Columns.Add("Ma", GetType(System.String))                 'Mã hàng hóa/dịch vụ
        tblHoaDon_Details.Columns.Add("Ten", GetType(System.String))            'Tên hàng hóa/dịch vụ
        tblHoaDon_Details.Columns.Add("DonVi", GetType(System.String))      'Đơn vị
        tblHoaDon_Details.Columns.Add("SoLuong", GetType(System.Double))        'Số lượng
        tblHoaDon_Details.Columns.Add("DonGia", GetType(System.Double))      'Đơn giá
        tblHoaDon_Details.Columns.Add("ThanhTien", GetType(System.Double))      'Thành tiền
    End Function

    ''' <summary>
    ''' Any exception, such as ObjectPrint being Nothing, is shown in a message box titled with the
    ''' object's runtime type name.
    ''' </summary>
    Private Function InTienPhong() As Boolean
        Try
            Dim tmpNum As Integer = ObjectPrint.DepartureDate.Day - ObjectPrint.ArrivalDate.Day
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Me.GetType.ToString, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
        End Try
    End Function

    Public Function GETPARA() As Boolean

    End Function

    ''' <summary>
    ''' Passes this object as mObjPara so the preview form can read its settings. ViewReport runs
    ''' before ShowDialog, which blocks until the user closes the preview, and then the form is
    ''' closed. The function returns the default False.
    ''' </summary>
    Public Function PrintReport() As Boolean
        Dim fPreview As New PRINT_Reports.frmPreview
        fPreview.mObjPara = Me
        fPreview.ViewReport()
        fPreview.ShowDialog()
        fPreview.Close()

    End Function

End Class
