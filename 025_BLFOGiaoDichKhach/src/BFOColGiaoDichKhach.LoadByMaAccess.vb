' Loads every customer transaction record matching a code through a stored procedure and adds one
' object per row to this collection. All rows are first copied into memory and the reader is
' closed. Each row then becomes an object that copies the collection's connection, title, table
' name, IO method and optional report and child table names. Each object then loads its customer
' and user records and four child collections over the same connection. The method returns True on
' success. On failure it closes a still-open reader, shows the error in a message box and returns
' the default False.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports BLData60
Imports BNH_SECURYTY05.BSNguoiDung
Imports BL05KhachHang1.BLKhachHang1
Imports ThongTinGiayTo.BLColThongTinGiayTo
Imports BLFOGiaoDichKhach.BFOColGiaoDichKhach
Imports BLFOGiaoDichKhach.BFOGiaoDichKhach
Imports BLFOGiaoDichPhong.BFOColGiaoDichPhong
Imports BLFOGiaoDichPhong.BFOGiaoDichPhong
Imports GiaoDichNhaHang.BFOColGiaoDichNhaHang
Imports GiaoDichNhaHang.BFOGiaoDichNhaHang
Imports BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1
Imports BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1

Partial Public Class BFOColGiaoDichKhach
    Inherits BNHBaseDataClass
    Implements IEnumerable

    'Them vao danh sach
    Public Function LoadByMa(ByRef Ma As String, _
                ByRef IsAccess As Boolean) As Boolean
        Dim TmpObject As BFOGiaoDichKhach
        Dim TmpCommand As New OleDbCommand
        Dim TmpReader As OleDbDataReader = Nothing
        Dim TmpSQL As String
        Dim TmpArray As ArrayList
        Dim TmpRowArray() As Object
        Dim e As Exception
        Try
            ' The procedure name is derived from the table name, so a TableName of "X" calls
            ' "X_Load_ByMa".
            TmpSQL = TableName & "_Load_ByMa"
            TmpCommand.CommandText = TmpSQL
            TmpCommand.Connection = ACCWork
            ' OleDb binds stored procedure parameters by position rather than by name, so this
            ' single parameter must match the procedure's first argument.
            TmpCommand.Parameters.Add("@mvarMa", Ma)
            TmpCommand.CommandType = CommandType.StoredProcedure
            TmpReader = TmpCommand.ExecuteReader
            'Khoi tao doi tuong
            TmpArray = New ArrayList
            ' Rows are fully buffered and the reader closed before any child loads run, because
            ' those loads issue further commands on this same connection while a reader would
            ' still be open on it.
            While TmpReader.Read
                ' ReDim makes a fresh array for each row, so every ArrayList entry holds its own
                ' values rather than one shared buffer.
                ReDim TmpRowArray(TmpReader.FieldCount - 1)
                TmpReader.GetValues(TmpRowArray)
                TmpArray.Add(TmpRowArray)
                TmpRowArray = Nothing
            End While
            TmpReader.Close()
            'Xu ly du lieu
            For Each TmpRow As Object In TmpArray
                'Khai bao doi tuong
                TmpObject = New BFOGiaoDichKhach
                TmpObject.ACCWork = Me.ACCWork
                TmpObject.Title = Me.Title
                TmpObject.TableName = Me.TableName
                TmpObject.DataIOMethod = Me.DataIOMethod
                'Thuoc tinh Report
                 If Not Me.ReportFileName Is Nothing Then
                    TmpObject.ReportFileName = Me.ReportFileName
                 End If

                'Dua gia tri Vao
                TmpObject.ID = IIf(Not IsDBNull(TmpRow(0)), TmpRow(0), 0)
                TmpObject.Parent = IIf(Not IsDBNull(TmpRow(1)), TmpRow(1), 0)
                TmpObject.Ma = IIf(Not IsDBNull(TmpRow(2)), TmpRow(2), "")
                TmpObject.NgayThang = CDate(IIf(Not IsDBNull(TmpRow(3)), TmpRow(3), Date.MinValue))
                TmpObject.KhachHang.ID = IIf(Not IsDBNull(TmpRow(4)), TmpRow(4), 0)
                TmpObject.TSTienPhong = CDbl(IIf(Not IsDBNull(TmpRow(5)), TmpRow(5), 0))
                TmpObject.TSTienNhaHang = CDbl(IIf(Not IsDBNull(TmpRow(6)), TmpRow(6), 0))
                TmpObject.TSTienKhac = CDbl(IIf(Not IsDBNull(TmpRow(7)), TmpRow(7), 0))
                TmpObject.TSTienDienThoai = CDbl(IIf(Not IsDBNull(TmpRow(8)), TmpRow(8), 0))
                ' The discount rate is truncated to an integer by CInt, while the amounts stay
                ' Double.
                TmpObject.TyLeGiam = CInt(IIf(Not IsDBNull(TmpRow(9)), TmpRow(9), 0))
                TmpObject.SoTienGiam = CDbl(IIf(Not IsDBNull(TmpRow(10)), TmpRow(10), 0))
                TmpObject.TongSoTien = CDbl(IIf(Not IsDBNull(TmpRow(11)), TmpRow(11), 0))
                TmpObject.GhiChu = CStr(IIf(Not IsDBNull(TmpRow(12)), TmpRow(12), ""))
                TmpObject.FlagType = IIf(Not IsDBNull(TmpRow(13)), TmpRow(13), 0)
                TmpObject.NguoiDung.ID = IIf(Not IsDBNull(TmpRow(14)), TmpRow(14), 0)
                TmpObject.CapDo = IIf(Not IsDBNull(TmpRow(15)), TmpRow(15), 0)
                TmpObject.TGTN = IIf(Not IsDBNull(TmpRow(16)), TmpRow(16), Date.MinValue)

                'Khach Hang
                TmpObject.KhachHang.ACCWork = Me.ACCWork
                TmpObject.KhachHang.DataIOMethod = Me.DataIOMethod
                If Not Me.TableNameKhachHang Is Nothing Then
                    TmpObject.KhachHang.TableName = Me.TableNameKhachHang
                End If

                ' This load must run after the customer ID is set from column 4, since it is the
                ' key being looked up.
                TmpObject.KhachHang.Load(True)

                'Nguoi Dung
                TmpObject.NguoiDung.ACCWork = Me.ACCWork
                TmpObject.NguoiDung.DataIOMethod = Me.DataIOMethod
                If Not Me.TableNameNguoiDung Is Nothing Then
                    TmpObject.NguoiDung.TableName = Me.TableNameNguoiDung
                End If

                ' As with the customer, the user record is fetched by the ID taken from column 14.
                TmpObject.NguoiDung.Load(True)

                'Chi Tiết Giay To
                TmpObject.ChiTietGiayTo.ACCWork = Me.ACCWork
                TmpObject.ChiTietGiayTo.DataIOMethod = Me.DataIOMethod
                If Not Me.TableNameChiTietGiayTo Is Nothing Then
                    TmpObject.ChiTietGiayTo.TableName = Me.TableNameChiTietGiayTo
                End If

                ' The child collections are keyed by the transaction ID from column 0. A null ID
                ' becomes 0 and would load children with parent 0.
                TmpObject.ChiTietGiayTo.LoadByParent(TmpObject.ID, True)

                'Chi Tiết Phong
                TmpObject.ChiTietPhong.ACCWork = Me.ACCWork
                TmpObject.ChiTietPhong.DataIOMethod = Me.DataIOMethod
                If Not Me.TableNameChiTietPhong Is Nothing Then
                    TmpObject.ChiTietPhong.TableName = Me.TableNameChiTietPhong
                End If

                TmpObject.ChiTietPhong.LoadByParent(TmpObject.ID, True)

                'Chi Tiết Tien NH
                TmpObject.ChiTietNhaHang.ACCWork = Me.ACCWork
                TmpObject.ChiTietNhaHang.DataIOMethod = Me.DataIOMethod
                If Not Me.TableNameChiTietNhaHang Is Nothing Then
                    TmpObject.ChiTietNhaHang.TableName = Me.TableNameChiTietNhaHang
                End If

                TmpObject.ChiTietNhaHang.LoadByParent(TmpObject.ID, True)
                'Chi tiet Giao Dich Khac
                TmpObject.ChiTietGiaoDichKhac.ACCWork = Me.ACCWork
                TmpObject.ChiTietGiaoDichKhac.DataIOMethod = Me.DataIOMethod
                If Not Me.TableNameChiTietGiaoDichKhac Is Nothing Then
                    TmpObject.ChiTietGiaoDichKhac.TableName = Me.TableNameChiTietGiaoDichKhac
                End If
                TmpObject.ChiTietGiaoDichKhac.LoadByParent(TmpObject.ID, True)

                ' An object is added only after all its child loads finish. If one throws, that
                ' object is dropped, but objects added on earlier rows stay in the collection.
                Me.Add(TmpObject)
                TmpObject = Nothing
            Next
            ' The result is True only when every row was processed. Any exception leaves it at
            ' False.
            LoadByMa = True
        Catch e
            ' The reader may already be closed when the failure happens after buffering, so it is
            ' closed only if it is still open.
            If Not TmpReader Is Nothing AndAlso Not TmpReader.IsClosed Then TmpReader.Close()
            MessageBox.Show(e.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class 'END CLASS DEFINITION BFOColGiaoDichKhach
