' Builds the data for a guest transaction invoice and opens it in a preview window. LOADDATA turns
' the rooms, restaurant orders and other goods of ObjectPrint into rows of a details table. It
' sums their amounts into a one-row header table holding the customer's data, adds a one-row table
' of fixed seller values, and returns all three in one DataSet. PrintReport hands this instance to
' frmPreview, so ObjectPrint must be set before it runs. Option Strict Off lets the untyped arrays
' below be filled and summed through late binding.
Option Strict Off
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BLData60
Imports PRINT_Reports
Friend Class BFOPrintGiaoDich
    Inherits ClsBasePrintPreview
    Public AdoOpen As SqlConnection
    ''' <summary>
    ''' Source transaction read by LOADDATA. Its ChiTietPhong, ChiTietNhaHang, ChiTietGiaoDichKhac
    ''' and KhachHang members are all used, so it must be set first.
    ''' </summary>
    Public ObjectPrint As BFOGiaoDichKhach
    Dim tblPara As DataTable = New DataTable
    Dim tblHoaDon As DataTable = New DataTable
    Dim tblHoaDon_Details As DataTable = New DataTable
    ''' <summary>
    ''' Creates fresh class-level tables and adds their columns, so LOADDATA can be called
    ''' again on the same instance.
    ''' </summary>
    Private Function CreateTables() As Boolean
        tblPara = New DataTable
        tblHoaDon = New DataTable
        tblHoaDon_Details = New DataTable
        ' Rows are later added from object arrays, which fill columns by position, so the order of
        ' these Add calls must match the array slots in LOADDATA.
        tblPara.Columns.Add("Company", GetType(String))
        tblPara.Columns.Add("DiaChiCongTy", GetType(String))
        tblPara.Columns.Add("MaSoThueBan", GetType(String))
        tblHoaDon.Columns.Add("HoTen", GetType(String))
        tblHoaDon.Columns.Add("CoQuan", GetType(String))
        tblHoaDon.Columns.Add("DiaChi", GetType(String))
        tblHoaDon.Columns.Add("MaSoThue", GetType(String))
        tblHoaDon.Columns.Add("HinhThucTT", GetType(String))
        tblHoaDon.Columns.Add("TongSoTien", GetType(Double))
        tblHoaDon.Columns.Add("TongSoTienChu", GetType(String))
        tblHoaDon_Details.Columns.Add("Ma", GetType(String))
        tblHoaDon_Details.Columns.Add("Ten", GetType(String))
        tblHoaDon_Details.Columns.Add("DonVi", GetType(String))
        tblHoaDon_Details.Columns.Add("SoLuong", GetType(Double))
        tblHoaDon_Details.Columns.Add("DonGia", GetType(Double))
        tblHoaDon_Details.Columns.Add("ThanhTien", GetType(Double))

    End Function
    Public Function LOADDATA() As DataSet
        Try
            Dim dsChungTu As New DataSet
            Call CreateTables()
            'load bang tblHoaDon_Details'**********************************************************************************************
            Dim vPhong As BLFOGiaoDichPhong.BFOGiaoDichPhong
            Dim i As Byte
            Dim dTongSoTien As Double = 0
            ' Six slots, indexes 0 to 5, one per details column. Slot 0 (Ma) is never set, so that
            ' column stays empty on every row.
            Dim arrObj(5)
            For Each vPhong In ObjectPrint.ChiTietPhong
                arrObj(1) = "Tiền phòng"
                arrObj(2) = "Phòng"
                arrObj(3) = vPhong.SoNgayThue
                arrObj(4) = vPhong.DonGia
                arrObj(5) = vPhong.TongSoTien
                ' The running total takes each row's ThanhTien. For example, a room with
                ' SoNgayThue 2, DonGia 300000 and TongSoTien 600000 adds 600000.
                dTongSoTien += arrObj(5)
                tblHoaDon_Details.Rows.Add(arrObj)
                tblHoaDon_Details.AcceptChanges()
            Next
            ' Clearing the array keeps room values such as DonVi and SoLuong from carrying over
            ' into restaurant rows, which set only slots 1, 4 and 5.
            For i = 0 To 5
                arrObj(i) = Nothing
            Next
            Dim vddh As GiaoDichNhaHang.BFOGiaoDichNhaHang
            For Each vddh In ObjectPrint.ChiTietNhaHang
                arrObj(1) = vddh.NgayThang & " - " & vddh.NhaHang.Ten
                arrObj(4) = vddh.DonGia
                arrObj(5) = vddh.TongSoTien
                dTongSoTien += arrObj(5)
                tblHoaDon_Details.Rows.Add(arrObj)
                tblHoaDon_Details.AcceptChanges()
            Next
            For i = 0 To 5
                arrObj(i) = Nothing
            Next
            Dim vddvkhac As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1
            For Each vddvkhac In ObjectPrint.ChiTietGiaoDichKhac
                arrObj(1) = vddvkhac.NgayThang & " - " & vddvkhac.HangHoa.Ten
                arrObj(2) = vddvkhac.HangHoa.DonViTinh
                arrObj(3) = vddvkhac.SoLuong
                arrObj(4) = vddvkhac.DonGia
                arrObj(5) = vddvkhac.TongSoTien
                dTongSoTien += arrObj(5)
                tblHoaDon_Details.Rows.Add(arrObj)
                tblHoaDon_Details.AcceptChanges()
            Next
            For i = 0 To 5
                arrObj(i) = Nothing
            Next
            dsChungTu.Tables.Add(tblHoaDon_Details)
            'load tblHoaDon'*********************************************************************************************************
            dsChungTu.AcceptChanges()
            Dim sp As New BLSpeller
            Dim arrObj1(6)
            ' Slots follow tblHoaDon's column order: HoTen gets the transacting person, CoQuan the
            ' customer name, and HinhThucTT is left as an empty string.
            arrObj1(0) = ObjectPrint.KhachHang.NguoiGiaoDich
            arrObj1(1) = ObjectPrint.KhachHang.Ten
            arrObj1(2) = ObjectPrint.KhachHang.DiaChiText
            arrObj1(3) = ObjectPrint.KhachHang.MaSoThue
            arrObj1(4) = ""
            arrObj1(5) = dTongSoTien
            ' TongSoTienChu holds the text ReadNum returns for the same total, followed by the
            ' currency word.
            arrObj1(6) = sp.ReadNum(dTongSoTien) & " đồng"
            tblHoaDon.Rows.Add(arrObj1)
            tblHoaDon.AcceptChanges()
            dsChungTu.Tables.Add(tblHoaDon)
            'load bang Para'***********************************************************************************************************
            Dim arrObj3(2)
            ' Seller name, address and tax number are fixed literals, not read from ObjectPrint or
            ' the connection.
            arrObj3(0) = "Nhà nghỉ Ánh Dương"
            arrObj3(1) = "12 Đường Ví Dụ, Tỉnh Mẫu"
            arrObj3(2) = "0123456789"
            tblPara.Rows.Add(arrObj3)
            tblPara.AcceptChanges()
            dsChungTu.Tables.Add(tblPara)
            dsChungTu.AcceptChanges()
            Return dsChungTu
        Catch ex As Exception
            ' On any error the message is shown and the function falls through, returning Nothing
            ' to the caller.
            MessageBox.Show(ex.Message.ToString(), Me.GetType().ToString(), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
    Public Function GETPARA() As Boolean
    End Function
    Public Function PrintReport() As Boolean
        ' The preview form gets this instance through mObjPara. ShowDialog blocks until the user
        ' closes it, after which the form is disposed. The function returns False because no value
        ' is assigned.
        Dim frm As New frmPreview
        frm.mObjPara = Me
        frm.ViewReport()
        frm.ShowDialog()
        frm.Close()
        frm.Dispose()
        frm = Nothing
    End Function
End Class
