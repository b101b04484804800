' Loads customer transactions of one flag type from the database into this collection by calling
' the table's "_Load_ByFlagType" stored procedure on the shared ACCWork connection. Every row is
' first buffered into memory and the reader is closed. Each buffered row is then turned into a
' BFOGiaoDichKhach that inherits this collection's connection and settings. That object then loads
' its customer, its user and its four child detail lists keyed by its ID. Errors are shown in a
' message box instead of being raised.
Imports BLData60.BNHBaseDataClass
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports ThongTinGiayTo
Imports BLFOGiaoDichPhong
Imports BNH_SECURYTY05
Imports BL05KhachHang1
Imports System.Collections.ArrayList
Imports GiaoDichNhaHang
Imports BLFOGiaoDichSLGiaVatTu1

Partial Public Class BFOColGiaoDichKhach
    Inherits BLData60.BNHBaseDataClass

#Region " - Cac ham cua lop - "

    'Doc cac ban ghi theo loai
    Public Function LoadByFlagType(ByRef Flag As BFOGiaoDichKhach.TypeFlag, ByRef IsAccess As Boolean) As Boolean
        Dim CMD As New OleDbCommand
        Dim DR As OleDbDataReader = Nothing
        Try

            ' The procedure name is built from TableName, so a collection pointed at another table
            ' calls that table's procedure.
            CMD.CommandText = TableName & "_Load_ByFlagType"
            CMD.Connection = ACCWork
            CMD.Parameters.Add("@mvarFlagType", Flag)
            CMD.CommandType = CommandType.StoredProcedure
            DR = CMD.ExecuteReader
            Dim objList As New ArrayList
            Dim arrValues() As Object
            While DR.Read()
                ' Sizing to FieldCount gives each row its own new array, so the buffered rows
                ' never share storage.
                ReDim arrValues(DR.FieldCount - 1)
                DR.GetValues(arrValues)
                objList.Add(arrValues)
                arrValues = Nothing
            End While
            ' The reader is closed before any child Load or LoadByParent call, because those calls
            ' reuse the same ACCWork connection while the reader would still hold it.
            DR.Close()
            For Each objVals In objList
                Dim objNew As New BFOGiaoDichKhach
                objNew.ACCWork = ACCWork
                objNew.Title = Title
                objNew.TableName = TableName
                objNew.DataIOMethod = DataIOMethod
                If ReportFileName IsNot Nothing Then objNew.ReportFileName = ReportFileName
                ' Columns are read by position in the order 0 to 16, so the procedure's column
                ' order must match these assignments. A NULL becomes 0, an empty string or the
                ' default Date value.
                objNew.ID = CInt(IIf(Not IsDBNull(objVals(0)), objVals(0), 0))
                objNew.Parent = CInt(IIf(Not IsDBNull(objVals(1)), objVals(1), 0))
                objNew.Ma = CStr(IIf(Not IsDBNull(objVals(2)), objVals(2), ""))
                objNew.NgayThang = CDate(IIf(Not IsDBNull(objVals(3)), objVals(3), Nothing))
                ' Only the key is set here. The full customer record is filled in by the Load call
                ' further down, after its connection and table are set.
                objNew.KhachHang.ID = CInt(IIf(Not IsDBNull(objVals(4)), objVals(4), 0))
                objNew.TSTienPhong = CDbl(IIf(Not IsDBNull(objVals(5)), objVals(5), 0))
                objNew.TSTienNhaHang = CDbl(IIf(Not IsDBNull(objVals(6)), objVals(6), 0))
                objNew.TSTienKhac = CDbl(IIf(Not IsDBNull(objVals(7)), objVals(7), 0))
                objNew.TSTienDienThoai = CDbl(IIf(Not IsDBNull(objVals(8)), objVals(8), 0))
                objNew.TyLeGiam = CInt(IIf(Not IsDBNull(objVals(9)), objVals(9), 0))
                objNew.SoTienGiam = CDbl(IIf(Not IsDBNull(objVals(10)), objVals(10), 0))
                objNew.TongSoTien = CDbl(IIf(Not IsDBNull(objVals(11)), objVals(11), 0))
                objNew.GhiChu = CStr(IIf(Not IsDBNull(objVals(12)), objVals(12), ""))
                ' A NULL flag becomes the enum member with value 0.
                objNew.FlagType = CType(IIf(Not IsDBNull(objVals(13)), objVals(13), 0), BFOGiaoDichKhach.TypeFlag)
                objNew.NguoiDung.ID = CInt(IIf(Not IsDBNull(objVals(14)), objVals(14), 0))
                objNew.CapDo = CInt(IIf(Not IsDBNull(objVals(15)), objVals(15), 0))
                objNew.TGTN = CDate(IIf(Not IsDBNull(objVals(16)), objVals(16), Nothing))
                objNew.KhachHang.ACCWork = ACCWork
                objNew.KhachHang.DataIOMethod = DataIOMethod
                ' The child table name is overridden only when this collection has one set,
                ' otherwise the child keeps its own.
                If TableNameKhachHang IsNot Nothing Then objNew.KhachHang.TableName = TableNameKhachHang
                objNew.KhachHang.Load(True)
                'Doc du lieu NguoiDung
                objNew.NguoiDung.ACCWork = ACCWork
                objNew.NguoiDung.DataIOMethod = DataIOMethod
                If TableNameNguoiDung IsNot Nothing Then objNew.NguoiDung.TableName = TableNameNguoiDung
                objNew.NguoiDung.Load(True)

                objNew.ChiTietGiayTo.ACCWork = ACCWork
                objNew.ChiTietGiayTo.DataIOMethod = DataIOMethod
                If TableNameChiTietGiayTo IsNot Nothing Then objNew.ChiTietGiayTo.TableName = TableNameChiTietGiayTo
                ' The detail lists are loaded by this transaction's ID, so they depend on column 0
                ' having been read first.
                objNew.ChiTietGiayTo.LoadByParent(objNew.ID, True)

                'Phong
                objNew.ChiTietPhong.ACCWork = ACCWork
                objNew.ChiTietPhong.DataIOMethod = DataIOMethod
                If TableNameChiTietPhong IsNot Nothing Then objNew.ChiTietPhong.TableName = TableNameChiTietPhong
                objNew.ChiTietPhong.LoadByParent(objNew.ID, True)
                'NHA HANG
                objNew.ChiTietNhaHang.ACCWork = ACCWork
                objNew.ChiTietNhaHang.DataIOMethod = DataIOMethod
                If TableNameChiTietNhaHang IsNot Nothing Then objNew.ChiTietNhaHang.TableName = TableNameChiTietNhaHang
                objNew.ChiTietNhaHang.LoadByParent(objNew.ID, True)
                'Chi Tiet Giao Dich Khac
                objNew.ChiTietGiaoDichKhac.ACCWork = ACCWork
                objNew.ChiTietGiaoDichKhac.DataIOMethod = DataIOMethod
                If TableNameChiTietGiaoDichKhac IsNot Nothing Then objNew.ChiTietGiaoDichKhac.TableName = TableNameChiTietGiaoDichKhac
                objNew.ChiTietGiaoDichKhac.LoadByParent(objNew.ID, True)


                Me.Add(objNew)
                objNew = Nothing
            Next
            Return True
        Catch ex As Exception
            ' The reader may still be open if the failure happened while reading, so it is closed
            ' here before the error is reported.
            If Not DR Is Nothing AndAlso Not DR.IsClosed Then DR.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region


End Class
