' Loads the customer transactions dated between two dates into this collection, using a stored
' procedure whose name is built from TableName. All result rows are first copied into an ArrayList
' and the reader is closed, and only then is each row turned into a BFOGiaoDichKhach. Each item's
' customer, user and four detail collections are then loaded over the same DBWork connection, one
' after another. A SqlConnection without multiple active result sets allows only one open reader,
' so the order of reading, closing and then loading matters. Returns True on success; on error it
' shows a message box and returns False.
Imports BLData60
Imports BNH_SECURYTY05
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BL05KhachHang1
Imports ThongTinGiayTo
Imports BLFOGiaoDichPhong
Imports GiaoDichNhaHang
Imports BLFOGiaoDichSLGiaVatTu1
Imports BLKVT60

Partial Public Class BFOColGiaoDichKhach
    Inherits BNHBaseDataClass
    Implements System.Collections.IEnumerable
#Region " Các property khai báo kiểu dữ liệu khác "
    ''' <summary>
    ''' The dates are passed ByRef but are only read, as the values of the two procedure parameters.
    ''' </summary>
    Public Overloads Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim ICmd As New SqlClient.SqlCommand
        Dim IRder As SqlClient.SqlDataReader = Nothing
        Dim MStrSp As String
        Dim objItem As Object
        Dim arrKetQua As ArrayList
        Dim arrData() As Object
        Try
            ' For example, with TableName "ABC" the procedure called is "ABC_Load_ByNgayThang".
            MStrSp = TableName & "_Load_ByNgayThang"
            ICmd.CommandText = MStrSp
            ICmd.Connection = DBWork
            ICmd.Parameters.Add("@mvarNgayDau", NgayDau)
            ICmd.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            'Cấp phát kiểu đối tượng trên serve và cấp phát tham số
            ICmd.CommandType = CommandType.StoredProcedure
            IRder = ICmd.ExecuteReader()
            arrKetQua = New ArrayList
            While IRder.Read
                ' ReDim makes a new array for each row, so each ArrayList entry keeps its own
                ' values rather than sharing one buffer.
                ReDim arrData(IRder.FieldCount - 1)
                IRder.GetValues(arrData)
                arrKetQua.Add(arrData)
                arrData = Nothing
            End While
            ' The reader is closed before any child loads, because those loads run further
            ' commands on the same connection.
            IRder.Close()
            'Mỗi bản ghi trong CSDL được đưa vào mảng temp
            For Each objItem In arrKetQua
                ' Each item copies the collection's connection, title, table name and IO method so
                ' that its own later calls use the same settings.
                Dim item As New BFOGiaoDichKhach
                item.DBWork = DBWork
                item.Title = Title
                item.TableName = TableName
                item.DataIOMethod = DataIOMethod
                ' ReportFileName is copied only when the collection has one, so a Nothing here
                ' leaves the item's own value unchanged.
                If Not Me.ReportFileName Is Nothing Then
                    item.ReportFileName = Me.ReportFileName
                End If
                With item
                    ' Positions 0 to 16 must match the column order returned by the stored
                    ' procedure. A null becomes 0, an empty string or Date.MinValue.
                    .ID = IIf(Not IsDBNull(objItem(0)), objItem(0), 0)
                    .Parent = IIf(Not IsDBNull(objItem(1)), objItem(1), 0)
                    .Ma = IIf(Not IsDBNull(objItem(2)), objItem(2), "")
                    .NgayThang = IIf(Not IsDBNull(objItem(3)), objItem(3), Date.MinValue)
                    ' Only the customer ID is taken from the row here; the rest of the customer
                    ' record is filled by the Load call further down.
                    .KhachHang.ID = IIf(Not IsDBNull(objItem(4)), objItem(4), 0)
                    .TSTienPhong = IIf(Not IsDBNull(objItem(5)), objItem(5), 0)
                    .TSTienNhaHang = IIf(Not IsDBNull(objItem(6)), objItem(6), 0)
                    .TSTienKhac = IIf(Not IsDBNull(objItem(7)), objItem(7), 0)
                    .TSTienDienThoai = IIf(Not IsDBNull(objItem(8)), objItem(8), 0)
                    .TyLeGiam = IIf(Not IsDBNull(objItem(9)), objItem(9), 0)
                    .SoTienGiam = IIf(Not IsDBNull(objItem(10)), objItem(10), 0)
                    .TongSoTien = IIf(Not IsDBNull(objItem(11)), objItem(11), 0)
                    .GhiChu = IIf(Not IsDBNull(objItem(12)), objItem(12), "")
                    .FlagType = IIf(Not IsDBNull(objItem(13)), objItem(13), 0)
                    .NguoiDung.ID = IIf(Not IsDBNull(objItem(14)), objItem(14), 0)
                    .CapDo = IIf(Not IsDBNull(objItem(15)), objItem(15), 0)
                    .TGTN = IIf(Not IsDBNull(objItem(16)), objItem(16), Date.MinValue)
                    'Load thông tin đối tượng cha
                    .KhachHang.DBWork = Me.DBWork
                    .KhachHang.DataIOMethod = Me.DataIOMethod
                    ' As with the other related objects, the table name is overridden only when
                    ' the collection sets one; otherwise the object keeps its own default.
                    If Not Me.TableNameKhachHang Is Nothing Then
                        .KhachHang.TableName = Me.TableNameKhachHang
                    End If
                    .KhachHang.Load()
                    'Load thông tin đối tượng cha: Người dùng
                    .NguoiDung.DBWork = Me.DBWork
                    .NguoiDung.DataIOMethod = Me.DataIOMethod
                    If Not Me.TableNameNguoiDung Is Nothing Then
                        .NguoiDung.TableName = Me.TableNameNguoiDung
                    End If
                    .NguoiDung.Load()
                    'Load các đối tượng con,,,
                    'Load thông tin các đối tượng con: Chi tiết giấy tờ
                    .ChiTietGiayTo.DBWork = Me.DBWork
                    .ChiTietGiayTo.DataIOMethod = Me.DataIOMethod
                    If Not Me.TableNameChiTietGiayTo Is Nothing Then
                        .ChiTietGiayTo.TableName = Me.TableNameChiTietGiayTo
                    End If
                    ' Detail rows are looked up by the transaction ID, so a row with a null ID
                    ' becomes 0 and is loaded with parent 0.
                    .ChiTietGiayTo.LoadByParent(.ID)
                    'Load thông tin các đối tượng con: Chi tiết phòng
                    .ChiTietPhong.DBWork = Me.DBWork
                    .ChiTietPhong.DataIOMethod = Me.DataIOMethod
                    If Not Me.TableNameChiTietPhong Is Nothing Then
                        .ChiTietPhong.TableName = Me.TableNameChiTietPhong
                    End If
                    .ChiTietPhong.LoadByParent(.ID)
                    'Load thông tin các đối tượng con: Chi tiết nhà hàng
                    .ChiTietNhaHang.DBWork = Me.DBWork
                    .ChiTietNhaHang.DataIOMethod = Me.DataIOMethod
                    If Not Me.TableNameChiTietNhaHang Is Nothing Then
                        .ChiTietNhaHang.TableName = Me.TableNameChiTietNhaHang
                    End If
                    .ChiTietNhaHang.LoadByParent(.ID)
                    'Load thông tin các đối tượng con: Chi tiết giao dịch khác
                    .ChiTietGiaoDichKhac.DBWork = Me.DBWork
                    .ChiTietGiaoDichKhac.DataIOMethod = Me.DataIOMethod
                    If Not Me.TableNameChiTietGiaoDichKhac Is Nothing Then
                        .ChiTietGiaoDichKhac.TableName = Me.TableNameChiTietGiaoDichKhac
                    End If
                    .ChiTietGiaoDichKhac.LoadByParent(.ID)
                    ' The item is added only after all of its related loads succeed, so an
                    ' exception part-way leaves the earlier items in the collection and drops the
                    ' current one.
                    Me.Add(item)
                End With
                item = Nothing
            Next
            Return True
        Catch objExp As Exception
            ' The reader is Nothing if ExecuteReader failed, and already closed if the failure
            ' came during the child loads.
            If Not IRder Is Nothing AndAlso Not IRder.IsClosed Then
                IRder.Close()
            End If
            ' The error goes to the user and is not rethrown; the function then ends without a
            ' Return and yields False.
            MessageBox.Show(objExp.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

End Class
