' Loads every customer transaction under one parent ID through a stored procedure named after the
' table, builds a BFOGiaoDichKhach per row and appends it to this collection. All rows are
' buffered and the reader closed before any child object loads, since the children reuse the same
' ACCWork connection. Each transaction inherits the collection's connection, title, table name and
' data I/O method, then loads its customer, user and four detail collections by its own ID. Option
' Strict Off lets the Object results of IIf be assigned to typed properties without casts.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports BNH_SECURYTY05
Imports ThongTinGiayTo.BLColThongTinGiayTo
Imports BL05KhachHang1.BLKhachHang1
Imports BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1
Imports GiaoDichNhaHang.BFOColGiaoDichNhaHang
Imports BLFOGiaoDichPhong.BFOColGiaoDichPhong
Imports BLData60
Partial Public Class BFOColGiaoDichKhach
    Inherits BNHBaseDataClass
    Implements System.Collections.IEnumerable
#Region " General Public Function"

    ''' <summary>
    ''' Returns True only when every row and all of its children loaded without an exception;
    ''' otherwise it returns False. Rows are appended with Me.Add, and nothing here removes items
    ''' already in the collection.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim ACmd As New OleDbCommand
        Dim ADR As OleDbDataReader = Nothing
        Dim StrSQL As String
        Dim AGiaoDich As Object
        Dim GiaoDich As BFOGiaoDichKhach

        Try
            ' For example, a TableName of "GiaoDichKhach" calls the procedure
            ' "GiaoDichKhach_Load_ByParent".
            StrSQL = TableName & "_Load_ByParent"
            ACmd.CommandText = StrSQL
            ACmd.Connection = ACCWork
            ' The name "@mvarParent" must match the stored procedure's parameter name.
            ACmd.Parameters.Add("@mvarParent", Parent)
            ACmd.CommandType = CommandType.StoredProcedure

            ADR = ACmd.ExecuteReader()
            Dim aListGiaoDich As New ArrayList
            Dim aValues() As Object

            While ADR.Read()
                ' ReDim allocates a new array for each row, so every list entry keeps its own
                ' values instead of sharing one buffer.
                ReDim aValues(ADR.FieldCount - 1)
                ADR.GetValues(aValues)
                aListGiaoDich.Add(aValues)
                aValues = Nothing
            End While
            ' The reader is closed before the loop below, so the child loads on the same
            ' connection never run while it is still open.
            ADR.Close()

            For Each AGiaoDich In aListGiaoDich
                GiaoDich = New BFOGiaoDichKhach
                GiaoDich.ACCWork = Me.ACCWork
                GiaoDich.Title = Me.Title
                GiaoDich.TableName = Me.TableName
                GiaoDich.DataIOMethod = Me.DataIOMethod
                ' ReportFileName is only overwritten when the collection has one, so the new
                ' object's own value is kept otherwise.
                If Me.ReportFileName IsNot Nothing Then GiaoDich.ReportFileName = Me.ReportFileName
                With GiaoDich
                    ' Positions 0 to 16 must match the column order returned by the stored
                    ' procedure. Null columns become 0, an empty string or Date.MinValue.
                    .ID = IIf(Not IsDBNull(AGiaoDich(0)), AGiaoDich(0), 0)
                    .Parent = IIf(Not IsDBNull(AGiaoDich(1)), AGiaoDich(1), 0)
                    .Ma = IIf(Not IsDBNull(AGiaoDich(2)), AGiaoDich(2), "")
                    .NgayThang = IIf(Not IsDBNull(AGiaoDich(3)), AGiaoDich(3), Date.MinValue)
                    ' Only the customer ID is set here. The full customer record is read further
                    ' down, once the connection and table name are assigned.
                    With .KhachHang
                        .ID = IIf(Not IsDBNull(AGiaoDich(4)), AGiaoDich(4), 0)
                    End With
                    .TSTienPhong = IIf(Not IsDBNull(AGiaoDich(5)), AGiaoDich(5), 0)
                    .TSTienNhaHang = IIf(Not IsDBNull(AGiaoDich(6)), AGiaoDich(6), 0)
                    .TSTienKhac = IIf(Not IsDBNull(AGiaoDich(7)), AGiaoDich(7), 0)
                    .TSTienDienThoai = IIf(Not IsDBNull(AGiaoDich(8)), AGiaoDich(8), 0)
                    .TyLeGiam = IIf(Not IsDBNull(AGiaoDich(9)), AGiaoDich(9), 0)
                    .SoTienGiam = IIf(Not IsDBNull(AGiaoDich(10)), AGiaoDich(10), 0)
                    .TongSoTien = IIf(Not IsDBNull(AGiaoDich(11)), AGiaoDich(11), 0)
                    .GhiChu = IIf(Not IsDBNull(AGiaoDich(12)), AGiaoDich(12), "")
                    .FlagType = IIf(Not IsDBNull(AGiaoDich(13)), AGiaoDich(13), 0)
                    With .NguoiDung
                        .ID = IIf(Not IsDBNull(AGiaoDich(14)), AGiaoDich(14), 0)
                    End With
                    .CapDo = IIf(Not IsDBNull(AGiaoDich(15)), AGiaoDich(15), 0)
                    .TGTN = IIf(Not IsDBNull(AGiaoDich(16)), AGiaoDich(16), Date.MinValue)

                    With .KhachHang
                        .ACCWork = Me.ACCWork
                        .DataIOMethod = Me.DataIOMethod
                        ' The child's table name is replaced only when the collection's
                        ' TableNameKhachHang is set. Load(True) then reads by the ID assigned
                        ' above.
                        If TableNameKhachHang IsNot Nothing Then .TableName = TableNameKhachHang
                        .Load(True)
                    End With
                    With .NguoiDung
                        .ACCWork = Me.ACCWork
                        .DataIOMethod = Me.DataIOMethod
                        If TableNameNguoiDung IsNot Nothing Then .TableName = TableNameNguoiDung
                        .Load(True)
                    End With
                    ' The detail collections are keyed by GiaoDich.ID. A row whose ID column is
                    ' null gets 0 and loads the children of parent 0.
                    With .ChiTietGiayTo
                        .ACCWork = Me.ACCWork
                        .DataIOMethod = Me.DataIOMethod
                        If TableNameChiTietGiayTo IsNot Nothing Then .TableName = TableNameChiTietGiayTo
                        .LoadByParent(GiaoDich.ID, True)
                    End With
                    With .ChiTietPhong
                        .ACCWork = Me.ACCWork
                        .DataIOMethod = Me.DataIOMethod
                        If TableNameChiTietPhong IsNot Nothing Then .TableName = TableNameChiTietPhong
                        .LoadByParent(GiaoDich.ID, True)
                    End With
                    With .ChiTietNhaHang
                        .ACCWork = Me.ACCWork
                        .DataIOMethod = Me.DataIOMethod
                        If TableNameChiTietNhaHang IsNot Nothing Then .TableName = TableNameChiTietNhaHang
                        .LoadByParent(GiaoDich.ID, True)
                    End With
                    With .ChiTietGiaoDichKhac
                        .ACCWork = Me.ACCWork
                        .DataIOMethod = Me.DataIOMethod
                        If TableNameChiTietGiaoDichKhac IsNot Nothing Then .TableName = TableNameChiTietGiaoDichKhac
                        .LoadByParent(GiaoDich.ID, True)
                    End With

                    ' The transaction is added only after all of its children have loaded. If any
                    ' child load throws, this row is not added and the loop stops.
                    Me.Add(GiaoDich)
                End With
                GiaoDich = Nothing
            Next AGiaoDich

            LoadByParent = True
        Catch ex As Exception
            ' The reader is still open here only if the failure happened while it was being read.
            If Not ADR Is Nothing AndAlso Not ADR.IsClosed Then ADR.Close()
            ' The error is shown with Title as the caption, and the function returns False.
            ' Transactions added before the failure stay in the collection.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region
End Class
