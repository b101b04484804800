' Loads every customer transaction returned by a stored procedure that matches a code, and appends
' each one to this collection. The procedure name is built from TableName, and it runs on the
' shared ACCWork connection. All rows are buffered first and the reader is closed. Each row then
' becomes a BFOGiaoDichKhach that inherits this collection's connection and settings. For each
' one, the customer and user records are loaded by ID, and four child collections are loaded by
' the transaction's ID.
Imports BLFOGiaoDichPhong
Imports GiaoDichNhaHang
Imports BLFOGiaoDichSLGiaVatTu1
Imports BL05KhachHang1
Imports BLData60
Imports ThongTinGiayTo
Imports System.Data.OleDb


Partial Public Class BFOColGiaoDichKhach
    Inherits BNHBaseDataClass
    Implements collections.IEnumerable

#Region "Public LoadLikeMa"

    Public Function LoadLikeMa(ByRef Ma As String, ByRef IsAccess As Boolean) As Boolean
        Dim Comm As New OleDb.OleDbCommand
        Dim DtReader As OleDb.OleDbDataReader = Nothing
        Dim IsSuccess As Boolean
        Try
            Dim myGiaoDichKhach As BFOGiaoDichKhach
            ' For example, a TableName of "T" calls the procedure "T_Load_LikeMa", so each table
            ' needs its own procedure under that naming pattern.
            Dim sSql As String = TableName & "_" & "Load_LikeMa"
            Comm.CommandText = sSql
            Comm.Connection = ACCWork
            Comm.Parameters.Add("@mvarMa", Ma)
            Comm.CommandType = CommandType.StoredProcedure
            ' The reader is opened on ACCWork. The nested loads below reuse ACCWork, so the reader
            ' must be closed before any of them runs, because an OleDb connection allows only one
            ' open reader.
            DtReader = Comm.ExecuteReader
            Dim arrGiaoDichKhach As New ArrayList
            Dim DataArray() As Object
            While DtReader.Read
                ' A new array is allocated for every row because GetValues fills the array it is
                ' given. Reusing one array would leave every list entry pointing at the last row's
                ' values.
                ReDim DataArray(DtReader.FieldCount - 1)
                DtReader.GetValues(DataArray)
                arrGiaoDichKhach.Add(DataArray)
                DataArray = Nothing
            End While

            ' After this close, the rest of the method works only on the buffered arrays, which
            ' frees the connection for the per-row loads.
            DtReader.Close()
            For Each objGiaoDichKhach As Object In arrGiaoDichKhach
                myGiaoDichKhach = New BFOGiaoDichKhach
                ' Each item gets the same connection, title, table name and IO method as the
                ' collection, so its own later loads and saves hit the same database.
                myGiaoDichKhach.ACCWork = ACCWork
                myGiaoDichKhach.Title = Title
                myGiaoDichKhach.TableName = TableName
                myGiaoDichKhach.DataIOMethod = DataIOMethod
                ' ReportFileName is copied only when it is set; otherwise the item keeps its own
                ' value.
                If Not ReportFileName Is Nothing Then myGiaoDichKhach.ReportFileName = ReportFileName
                ' Columns are read by position, so the procedure must return these 17 fields in
                ' this order; DBNull becomes 0, "" or Date.MinValue.
                myGiaoDichKhach.ID = IIf(Not IsDBNull(objGiaoDichKhach(0)), objGiaoDichKhach(0), 0)
                myGiaoDichKhach.Parent = IIf(Not IsDBNull(objGiaoDichKhach(1)), objGiaoDichKhach(1), 0)
                myGiaoDichKhach.Ma = IIf(Not IsDBNull(objGiaoDichKhach(2)), objGiaoDichKhach(2), "")
                myGiaoDichKhach.NgayThang = IIf(Not IsDBNull(objGiaoDichKhach(3)), objGiaoDichKhach(3), Date.MinValue)
                ' Only the customer's ID is known at this point. The full customer record is
                ' filled in further down, after its connection is assigned.
                myGiaoDichKhach.KhachHang.ID = IIf(Not IsDBNull(objGiaoDichKhach(4)), objGiaoDichKhach(4), 0)
                myGiaoDichKhach.TSTienPhong = IIf(Not IsDBNull(objGiaoDichKhach(5)), objGiaoDichKhach(5), 0)
                myGiaoDichKhach.TSTienNhaHang = IIf(Not IsDBNull(objGiaoDichKhach(6)), objGiaoDichKhach(6), 0)
                myGiaoDichKhach.TSTienKhac = IIf(Not IsDBNull(objGiaoDichKhach(7)), objGiaoDichKhach(7), 0)
                myGiaoDichKhach.TSTienDienThoai = IIf(Not IsDBNull(objGiaoDichKhach(8)), objGiaoDichKhach(8), 0)
                myGiaoDichKhach.TyLeGiam = IIf(Not IsDBNull(objGiaoDichKhach(9)), objGiaoDichKhach(9), 0)
                myGiaoDichKhach.SoTienGiam = IIf(Not IsDBNull(objGiaoDichKhach(10)), objGiaoDichKhach(10), 0)
                myGiaoDichKhach.TongSoTien = IIf(Not IsDBNull(objGiaoDichKhach(11)), objGiaoDichKhach(11), 0)
                myGiaoDichKhach.GhiChu = IIf(Not IsDBNull(objGiaoDichKhach(12)), objGiaoDichKhach(12), "")
                myGiaoDichKhach.FlagType = IIf(Not IsDBNull(objGiaoDichKhach(13)), objGiaoDichKhach(13), 0)
                myGiaoDichKhach.NguoiDung.ID = IIf(Not IsDBNull(objGiaoDichKhach(14)), objGiaoDichKhach(14), 0)
                myGiaoDichKhach.CapDo = IIf(Not IsDBNull(objGiaoDichKhach(15)), objGiaoDichKhach(15), 0)
                myGiaoDichKhach.TGTN = IIf(Not IsDBNull(objGiaoDichKhach(16)), objGiaoDichKhach(16), Date.MinValue)
                myGiaoDichKhach.KhachHang.ACCWork = ACCWork
                myGiaoDichKhach.KhachHang.DataIOMethod = DataIOMethod
                If Not TableNameKhachHang Is Nothing Then myGiaoDichKhach.KhachHang.TableName = TableNameKhachHang
                ' Load runs after ACCWork, DataIOMethod and the optional table name are set,
                ' because it needs all three. It depends on the ID assigned above.
                myGiaoDichKhach.KhachHang.Load(True)

                myGiaoDichKhach.NguoiDung.ACCWork = ACCWork
                myGiaoDichKhach.NguoiDung.DataIOMethod = DataIOMethod
                If Not TableNameNguoiDung Is Nothing Then myGiaoDichKhach.NguoiDung.TableName = TableNameNguoiDung
                myGiaoDichKhach.NguoiDung.Load(True)

                myGiaoDichKhach.ChiTietGiayTo.ACCWork = ACCWork
                myGiaoDichKhach.ChiTietGiayTo.DataIOMethod = DataIOMethod
                If Not TableNameChiTietGiayTo Is Nothing Then myGiaoDichKhach.ChiTietGiayTo.TableName = TableNameChiTietGiayTo
                ' The child collections are keyed by the ID mapped from column 0. A row with a
                ' null ID therefore loads children of parent 0.
                myGiaoDichKhach.ChiTietGiayTo.LoadByParent(myGiaoDichKhach.ID, True)

                myGiaoDichKhach.ChiTietPhong.ACCWork = ACCWork
                myGiaoDichKhach.ChiTietPhong.DataIOMethod = DataIOMethod
                If Not TableNameChiTietPhong Is Nothing Then myGiaoDichKhach.ChiTietPhong.TableName = TableNameChiTietPhong
                myGiaoDichKhach.ChiTietPhong.LoadByParent(myGiaoDichKhach.ID, True)

                myGiaoDichKhach.ChiTietNhaHang.ACCWork = ACCWork
                myGiaoDichKhach.ChiTietNhaHang.DataIOMethod = DataIOMethod
                If Not TableNameChiTietNhaHang Is Nothing Then myGiaoDichKhach.ChiTietNhaHang.TableName = TableNameChiTietNhaHang
                myGiaoDichKhach.ChiTietNhaHang.LoadByParent(myGiaoDichKhach.ID, True)


                myGiaoDichKhach.ChiTietGiaoDichKhac.ACCWork = ACCWork
                myGiaoDichKhach.ChiTietGiaoDichKhac.DataIOMethod = DataIOMethod
                If Not TableNameChiTietGiaoDichKhac Is Nothing Then myGiaoDichKhach.ChiTietGiaoDichKhac.TableName = TableNameChiTietGiaoDichKhac
                myGiaoDichKhach.ChiTietGiaoDichKhac.LoadByParent(myGiaoDichKhach.ID, True)

                ' The item is added only after all its nested loads finish, so a failure partway
                ' leaves this row out. Items from earlier rows stay in the collection.
                Add(myGiaoDichKhach)
                myGiaoDichKhach = Nothing
            Next
            IsSuccess = True
        Catch e As Exception
            ' The reader may already be closed if the failure happened after the buffering loop,
            ' so it is checked before closing.
            If Not DtReader Is Nothing AndAlso Not DtReader.IsClosed Then DtReader.Close()
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The result is True only when every row and every nested load completed. Otherwise it
        ' stays False after the error message is shown.
        Return IsSuccess
    End Function
#End Region

End Class
