' Loads every customer transaction whose code matches a given value through a stored procedure
' named after the collection's table, and appends one fully populated BFOGiaoDichKhach per row to
' this collection. Rows are first buffered into an ArrayList and the reader is closed, and only
' then are the child objects loaded, because each child load runs its own command on the same
' DBWork connection. Each item inherits the collection's connection, title, table name and I/O
' settings, then loads its customer, user and four detail collections.
Imports System.Data.SqlClient

Imports ZENLETEC_SECURYTY05
Imports BLData60

Imports BL05KhachHang1
Imports BLFOGiaoDichSLGiaVatTu1
Imports BLFOGiaoDichPhong
Imports GiaoDichNhaHang


Partial Public Class BFOColGiaoDichKhach
    Inherits BNHBaseDataClass
    Implements IEnumerable

    Public Function LoadByMa(ByRef Ma As String) As Boolean
        Dim SqlCmdTmp As New SqlCommand
        Dim dbReader As SqlDataReader = Nothing
        Dim strProcName As String
        Dim TempObject As Object
        Dim alValue As ArrayList
        Dim arrValue() As Object
        Try
            ' The procedure name follows the table name, so a TableName of "X" calls
            ' "X_Load_ByMa".
            strProcName = TableName + "_Load_ByMa"
            SqlCmdTmp.CommandText = strProcName
            SqlCmdTmp.Connection = DBWork
            SqlCmdTmp.Parameters.Add("@mvarMa", Ma)
            SqlCmdTmp.CommandType = CommandType.StoredProcedure
            ' The reader holds the connection until it is closed, so no other command may run on
            ' DBWork before the close below.
            dbReader = SqlCmdTmp.ExecuteReader
            alValue = New ArrayList
            Do While dbReader.Read
                ' A new array sized to the row's column count is allocated for every row, so each
                ' ArrayList entry keeps its own values.
                ReDim arrValue(dbReader.FieldCount - 1)
                dbReader.GetValues(arrValue)
                alValue.Add(arrValue)
                arrValue = Nothing
            Loop
            ' The reader must be closed here, before the loop below reuses DBWork for child loads.
            dbReader.Close()
            Dim objTmp As BFOGiaoDichKhach
            For Each TempObject In alValue
                objTmp = New BFOGiaoDichKhach
                objTmp.DBWork = Me.DBWork
                objTmp.Title = Me.Title
                objTmp.TableName = Me.TableName

                objTmp.DataIOMethod = DataIOMethod
                If Not ReportFileName Is Nothing Then
                    objTmp.ReportFileName = ReportFileName
                End If
                ' Columns are read by position 0 to 16, so the procedure's column order must match
                ' these assignments; DBNull becomes Nothing, or "" for the two text fields.
                objTmp.ID = IIf(IsDBNull(TempObject(0)), Nothing, TempObject(0))
                objTmp.Parent = IIf(IsDBNull(TempObject(1)), Nothing, TempObject(1))
                objTmp.Ma = IIf(IsDBNull(TempObject(2)), "", TempObject(2))
                objTmp.NgayThang = IIf(IsDBNull(TempObject(3)), Nothing, TempObject(3))
                ' Only the customer ID is set from the row; Load further down fills in the rest of
                ' the customer record.
                objTmp.KhachHang.ID = IIf(IsDBNull(TempObject(4)), Nothing, TempObject(4))
                objTmp.TSTienPhong = IIf(IsDBNull(TempObject(5)), Nothing, TempObject(5))
                objTmp.TSTienNhaHang = IIf(IsDBNull(TempObject(6)), Nothing, TempObject(6))
                objTmp.TSTienKhac = IIf(IsDBNull(TempObject(7)), Nothing, TempObject(7))
                objTmp.TSTienDienThoai = IIf(IsDBNull(TempObject(8)), Nothing, TempObject(8))
                objTmp.TyLeGiam = IIf(IsDBNull(TempObject(9)), Nothing, TempObject(9))
                objTmp.SoTienGiam = IIf(IsDBNull(TempObject(10)), Nothing, TempObject(10))
                objTmp.TongSoTien = IIf(IsDBNull(TempObject(11)), Nothing, TempObject(11))
                objTmp.GhiChu = IIf(IsDBNull(TempObject(12)), "", TempObject(12))
                objTmp.FlagType = IIf(IsDBNull(TempObject(13)), Nothing, TempObject(13))
                objTmp.NguoiDung.ID = IIf(IsDBNull(TempObject(14)), Nothing, TempObject(14))
                objTmp.CapDo = IIf(IsDBNull(TempObject(15)), Nothing, TempObject(15))
                objTmp.TGTN = IIf(IsDBNull(TempObject(16)), Nothing, TempObject(16))
                ' A child takes the collection's table name only when one is set, otherwise it
                ' keeps its own.
                objTmp.KhachHang.DBWork = Me.DBWork
                objTmp.KhachHang.DataIOMethod = Me.DataIOMethod
                If Not TableNameKhachHang Is Nothing Then
                    objTmp.KhachHang.TableName = TableNameKhachHang
                End If
                objTmp.KhachHang.Load()
                objTmp.NguoiDung.DBWork = Me.DBWork
                objTmp.NguoiDung.DataIOMethod = Me.DataIOMethod
                If Not TableNameNguoiDung Is Nothing Then
                    objTmp.NguoiDung.TableName = TableNameNguoiDung
                End If
                objTmp.NguoiDung.Load()
                objTmp.ChiTietGiayTo.DBWork = Me.DBWork
                objTmp.ChiTietGiayTo.DataIOMethod = Me.DataIOMethod
                If Not TableNameChiTietGiayTo Is Nothing Then
                    objTmp.ChiTietGiayTo.TableName = TableNameChiTietGiayTo
                End If
                ' The detail collections are keyed by the ID read from column 0, so ID must be
                ' assigned before these calls.
                objTmp.ChiTietGiayTo.LoadByParent(objTmp.ID)
                objTmp.ChiTietPhong.DBWork = Me.DBWork
                objTmp.ChiTietPhong.DataIOMethod = Me.DataIOMethod
                If Not TableNameChiTietPhong Is Nothing Then
                    objTmp.ChiTietPhong.TableName = TableNameChiTietPhong
                End If
                objTmp.ChiTietPhong.LoadByParent(objTmp.ID)
                objTmp.ChiTietNhaHang.DBWork = Me.DBWork
                objTmp.ChiTietNhaHang.DataIOMethod = Me.DataIOMethod
                If Not TableNameChiTietNhaHang Is Nothing Then
                    objTmp.ChiTietNhaHang.TableName = TableNameChiTietNhaHang
                End If
                objTmp.ChiTietNhaHang.LoadByParent(objTmp.ID)
                objTmp.ChiTietGiaoDichKhac.DBWork = Me.DBWork
                objTmp.ChiTietGiaoDichKhac.DataIOMethod = Me.DataIOMethod
                If Not TableNameChiTietGiaoDichKhac Is Nothing Then
                    objTmp.ChiTietGiaoDichKhac.TableName = TableNameChiTietGiaoDichKhac
                End If
                objTmp.ChiTietGiaoDichKhac.LoadByParent(objTmp.ID)
                ' Items are appended, so rows already in the collection are kept.
                Add(objTmp)
                objTmp = Nothing
            Next
            Return True
        Catch objException As Exception
            ' With no Return in this branch, the function gives False after the message box, which
            ' uses Title as its caption.
            If Not dbReader Is Nothing AndAlso Not dbReader.IsClosed Then dbReader.Close()
            MessageBox.Show(objException.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
