' Loads a room's guest transactions for a date range into this collection. A stored procedure is
' read into buffered rows first, and only then is each row turned into a BFOGiaoDichKhach. Each
' object gets this collection's connection and settings, has its customer and user loaded, and has
' its four detail collections loaded by the new ID. Errors are shown in a message box instead of
' being thrown.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BNH_SECURYTY05.BSNguoiDung
Imports GiaoDichNhaHang.BFOColGiaoDichNhaHang


Partial Public Class BFOColGiaoDichKhach
    Inherits BLData60.BNHBaseDataClass


    ''' <summary>
    ''' Returns True only if every row was built and added; the ByRef arguments are only read, never
    ''' reassigned.
    ''' </summary>
    Public Function LoadBySoPhong(ByRef So As String, ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim Results As Boolean
        Dim oBFOGiaoDichKhach As BFOGiaoDichKhach
        Dim sqlCom As SqlCommand

        Dim sqlItem As SqlDataReader = Nothing
        Dim ArrItem As ArrayList
        Dim strCommandText As String
        Dim objItem As Object
        Dim objArr() As Object
        Dim objErr As Exception

        Try
            sqlCom = New SqlClient.SqlCommand
            ' The procedure name comes from TableName, so TableName "X" calls "X_Load_BySoPhong".
            strCommandText = TableName & "_Load_BySoPhong"
            sqlCom.CommandText = strCommandText
            sqlCom.Connection = DBWork
            sqlCom.Parameters.Add("@mvarSoPhong", So)
            sqlCom.Parameters.Add("@mvarNgayDau", NgayDau)
            sqlCom.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            sqlCom.CommandType = CommandType.StoredProcedure
            sqlItem = sqlCom.ExecuteReader
            ArrItem = New ArrayList
            Do While sqlItem.Read
                ' ReDim creates a new array for each row. The list then holds a separate array per
                ' row, and clearing objArr afterwards does not touch the stored arrays.
                ReDim objArr(sqlItem.FieldCount - 1)
                sqlItem.GetValues(objArr)
                ArrItem.Add(objArr)
                objArr = Nothing
            Loop
            ' All rows are buffered and the reader is closed before the per-row loads below, which
            ' run on the same DBWork connection.
            sqlItem.Close()
            For Each objItem In ArrItem
                oBFOGiaoDichKhach = New BFOGiaoDichKhach
                oBFOGiaoDichKhach.DBWork = DBWork
                oBFOGiaoDichKhach.Title = Title
                oBFOGiaoDichKhach.TableName = TableName
                oBFOGiaoDichKhach.DataIOMethod = DataIOMethod

                ' Optional names such as ReportFileName and the child table names are copied only
                ' when set, so an unset value leaves the child's own value in place.
                If Not (ReportFileName Is Nothing) Then oBFOGiaoDichKhach.ReportFileName = ReportFileName


                ' Columns are read by position 0 through 16, so the procedure must return at least
                ' 17 columns in this order. A NULL becomes 0, an empty string or the default Date
                ' value.
                oBFOGiaoDichKhach.ID = CType(IIf(Not IsDBNull(objItem(0)), objItem(0), 0), Int32)
                oBFOGiaoDichKhach.Parent = CType(IIf(Not IsDBNull(objItem(1)), objItem(1), 0), Int32)
                oBFOGiaoDichKhach.Ma = CType(IIf(Not IsDBNull(objItem(2)), objItem(2), ""), String)
                oBFOGiaoDichKhach.NgayThang = CType(IIf(Not IsDBNull(objItem(3)), objItem(3), Nothing), Date)

                ' Only the customer's ID is taken from the row; the full customer record is loaded
                ' later in this loop.
                oBFOGiaoDichKhach.KhachHang.ID = CType(IIf(Not IsDBNull(objItem(4)), objItem(4), 0), Int32)
                oBFOGiaoDichKhach.TSTienPhong = CType(IIf(Not IsDBNull(objItem(5)), objItem(5), 0), Double)

                oBFOGiaoDichKhach.TSTienNhaHang = CType(IIf(Not IsDBNull(objItem(6)), objItem(6), 0), Double)
                oBFOGiaoDichKhach.TSTienKhac = CType(IIf(Not IsDBNull(objItem(7)), objItem(7), 0), Double)

                oBFOGiaoDichKhach.TSTienDienThoai = CType(IIf(Not IsDBNull(objItem(8)), objItem(8), 0), Double)
                oBFOGiaoDichKhach.TyLeGiam = CType(IIf(Not IsDBNull(objItem(9)), objItem(9), 0), Int32)
                oBFOGiaoDichKhach.SoTienGiam = CType(IIf(Not IsDBNull(objItem(10)), objItem(10), 0), Double)

                oBFOGiaoDichKhach.TongSoTien = CType(IIf(Not IsDBNull(objItem(11)), objItem(11), 0), Double)
                oBFOGiaoDichKhach.GhiChu = CType(IIf(Not IsDBNull(objItem(12)), objItem(12), ""), String)
                ' The numeric column is cast straight to the TypeFlag enum, so a NULL maps to the
                ' enum member whose value is 0.
                oBFOGiaoDichKhach.FlagType = CType(IIf(Not IsDBNull(objItem(13)), objItem(13), 0), BFOGiaoDichKhach.TypeFlag)

                oBFOGiaoDichKhach.NguoiDung.ID = CType(IIf(Not IsDBNull(objItem(14)), objItem(14), 0), Int32)

                oBFOGiaoDichKhach.CapDo = CType(IIf(Not IsDBNull(objItem(15)), objItem(15), 0), Int32)
                oBFOGiaoDichKhach.TGTN = CType(IIf(Not IsDBNull(objItem(16)), objItem(16), Nothing), Date)

                ' The child objects get the connection and IO method before their Load calls,
                ' because those calls use whatever DBWork they hold at that moment.
                oBFOGiaoDichKhach.KhachHang.DBWork = DBWork
                oBFOGiaoDichKhach.KhachHang.DataIOMethod = DataIOMethod
                If Not (TableNameKhachHang Is Nothing) Then oBFOGiaoDichKhach.KhachHang.TableName = TableNameKhachHang

                oBFOGiaoDichKhach.KhachHang.Load()

                oBFOGiaoDichKhach.NguoiDung.DBWork = DBWork
                oBFOGiaoDichKhach.NguoiDung.DataIOMethod = DataIOMethod
                If Not (TableNameNguoiDung Is Nothing) Then oBFOGiaoDichKhach.NguoiDung.TableName = TableNameNguoiDung
                oBFOGiaoDichKhach.NguoiDung.Load()

                oBFOGiaoDichKhach.ChiTietGiayTo.DBWork = DBWork
                oBFOGiaoDichKhach.ChiTietGiayTo.DataIOMethod = DataIOMethod
                If Not (TableNameChiTietGiayTo Is Nothing) Then oBFOGiaoDichKhach.ChiTietGiayTo.TableName = TableNameChiTietGiayTo

                ' LoadByParent needs the ID read from column 0, which is why the detail
                ' collections load after the scalar fields are set.
                oBFOGiaoDichKhach.ChiTietGiayTo.LoadByParent(oBFOGiaoDichKhach.ID)

                oBFOGiaoDichKhach.ChiTietPhong.DBWork = DBWork
                oBFOGiaoDichKhach.ChiTietPhong.DataIOMethod = DataIOMethod
                If Not (TableNameChiTietPhong Is Nothing) Then oBFOGiaoDichKhach.ChiTietPhong.TableName = TableNameChiTietPhong

                oBFOGiaoDichKhach.ChiTietPhong.LoadByParent(oBFOGiaoDichKhach.ID)

                oBFOGiaoDichKhach.ChiTietNhaHang.DBWork = DBWork
                oBFOGiaoDichKhach.ChiTietNhaHang.DataIOMethod = DataIOMethod
                If Not (TableNameChiTietNhaHang Is Nothing) Then oBFOGiaoDichKhach.ChiTietNhaHang.TableName = TableNameChiTietNhaHang

                oBFOGiaoDichKhach.ChiTietNhaHang.LoadByParent(oBFOGiaoDichKhach.ID)

                oBFOGiaoDichKhach.ChiTietGiaoDichKhac.DBWork = DBWork
                oBFOGiaoDichKhach.ChiTietGiaoDichKhac.DataIOMethod = DataIOMethod
                If Not (TableNameChiTietGiaoDichKhac Is Nothing) Then oBFOGiaoDichKhach.ChiTietGiaoDichKhac.TableName = TableNameChiTietGiaoDichKhac

                oBFOGiaoDichKhach.ChiTietGiaoDichKhac.LoadByParent(oBFOGiaoDichKhach.ID)

                ' Each object is added as soon as it is built, so a failure on a later row leaves
                ' the earlier objects in the collection.
                Me.Add(oBFOGiaoDichKhach)
                oBFOGiaoDichKhach = Nothing

            Next


            Results = True

        Catch objErr
            ' If the failure happened while reading, the reader is still open and is closed here.
            ' After the early close, IsClosed skips this step.
            If Not sqlItem Is Nothing AndAlso Not sqlItem.IsClosed Then sqlItem.Close()
            System.Windows.Forms.MessageBox.Show(objErr.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
        ' Results stays False unless the Try block reached its end.
        Return Results

    End Function
End Class
