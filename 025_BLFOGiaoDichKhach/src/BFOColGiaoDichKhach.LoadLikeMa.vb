' Loads the transaction records that a stored procedure matches against the given Ma, and appends
' one BFOGiaoDichKhach per returned row to this collection. All rows are buffered first and the
' reader is closed before any object is built. The children then load their own data over the same
' DBWork connection. Each new object takes the collection's connection, title, table name and IO
' method, then loads its customer, its user and four detail lists keyed on its own ID. Any error
' is shown in a message box and the function returns False.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Partial Public Class BFOColGiaoDichKhach
    Inherits BLData60.BNHBaseDataClass

    ''' <summary>
    ''' Returns True only when every row and all of its children load. The collection is not cleared
    ''' here, so repeated calls append.
    ''' </summary>
    Public Function LoadLikeMa(ByRef Ma As String) As Boolean
        Dim cmd As New SqlCommand
        Dim objFOGiaoDichKhach As BFOGiaoDichKhach
        Dim rowData As SqlDataReader = Nothing
        Try

            Dim strSQL As String
            Dim row As Object
            Dim arr As New ArrayList


            ' The procedure name is built from TableName, e.g. TableName "FOGiaoDichKhach" calls
            ' "FOGiaoDichKhach_Load_LikeMa".
            strSQL = TableName + "_Load_LikeMa"

            cmd.CommandText = strSQL
            cmd.Connection = DBWork
            ' Ma is only passed as @mvarMa; how it is matched is decided inside the stored
            ' procedure.
            cmd.Parameters.Add("@mvarMa", Ma)

            cmd.CommandType = CommandType.StoredProcedure
            rowData = cmd.ExecuteReader

            Do While rowData.Read
                ' A fresh array is made for each row so every entry in arr keeps its own values;
                ' one reused array would leave every entry holding the last row.
                Dim r(0 To rowData.FieldCount - 1) As Object
                rowData.GetValues(r)
                arr.Add(r)
                r = Nothing
            Loop
            ' Closing here, before any child Load or LoadByParent, frees the shared connection for
            ' their commands.
            rowData.Close()
            For Each row In arr
                objFOGiaoDichKhach = New BFOGiaoDichKhach
                objFOGiaoDichKhach.DBWork = DBWork
                objFOGiaoDichKhach.Title = Title
                objFOGiaoDichKhach.TableName = TableName
                objFOGiaoDichKhach.DataIOMethod = DataIOMethod

                ' ReportFileName is copied only when set, so the child otherwise keeps its own
                ' value.
                If Not ReportFileName Is Nothing Then
                    objFOGiaoDichKhach.ReportFileName = ReportFileName
                End If

                ' Columns are read by position, so the procedure's column order must match these
                ' indexes. NULL becomes 0, "" or an empty date.
                objFOGiaoDichKhach.ID = IIf(Not IsDBNull(row(0)), row(0), 0)

                objFOGiaoDichKhach.Parent = IIf(Not IsDBNull(row(1)), row(1), 0)

                objFOGiaoDichKhach.Ma = IIf(Not IsDBNull(row(2)), row(2), "")

                objFOGiaoDichKhach.NgayThang = IIf(Not IsDBNull(row(3)), row(3), Nothing)

                objFOGiaoDichKhach.KhachHang.ID = IIf(Not IsDBNull(row(4)), row(4), 0)

                objFOGiaoDichKhach.TSTienPhong = IIf(Not IsDBNull(row(5)), row(5), 0)

                objFOGiaoDichKhach.TSTienNhaHang = IIf(Not IsDBNull(row(6)), row(6), 0)

                objFOGiaoDichKhach.TSTienKhac = IIf(Not IsDBNull(row(7)), row(7), 0)

                objFOGiaoDichKhach.TSTienDienThoai = IIf(Not IsDBNull(row(8)), row(8), 0)

                objFOGiaoDichKhach.TyLeGiam = IIf(Not IsDBNull(row(9)), row(9), 0)

                objFOGiaoDichKhach.SoTienGiam = IIf(Not IsDBNull(row(10)), row(10), 0)

                objFOGiaoDichKhach.TongSoTien = IIf(Not IsDBNull(row(11)), row(11), 0)

                objFOGiaoDichKhach.GhiChu = IIf(Not IsDBNull(row(12)), row(12), "")

                objFOGiaoDichKhach.FlagType = IIf(Not IsDBNull(row(13)), row(13), 0)

                objFOGiaoDichKhach.NguoiDung.ID = IIf(Not IsDBNull(row(14)), row(14), 0)

                objFOGiaoDichKhach.CapDo = IIf(Not IsDBNull(row(15)), row(15), 0)

                objFOGiaoDichKhach.TGTN = IIf(Not IsDBNull(row(16)), row(16), Nothing)

                ' Each child gets this collection's connection and IO method; its table name is
                ' replaced only when the matching TableName property is set. KhachHang.Load relies
                ' on the ID assigned from column 4 just above.
                objFOGiaoDichKhach.KhachHang.DBWork = Me.DBWork
                objFOGiaoDichKhach.KhachHang.DataIOMethod = Me.DataIOMethod
                If Not Me.TableNameKhachHang Is Nothing Then
                    objFOGiaoDichKhach.KhachHang.TableName = Me.TableNameKhachHang
                End If
                objFOGiaoDichKhach.KhachHang.Load()
                objFOGiaoDichKhach.NguoiDung.DBWork = Me.DBWork
                objFOGiaoDichKhach.NguoiDung.DataIOMethod = Me.DataIOMethod
                If Not Me.TableNameNguoiDung Is Nothing Then
                    objFOGiaoDichKhach.NguoiDung.TableName = Me.TableNameNguoiDung
                End If
                objFOGiaoDichKhach.NguoiDung.Load()
                objFOGiaoDichKhach.ChiTietGiayTo.DBWork = Me.DBWork
                objFOGiaoDichKhach.ChiTietGiayTo.DataIOMethod = Me.DataIOMethod
                If Not Me.TableNameChiTietGiayTo Is Nothing Then
                    objFOGiaoDichKhach.ChiTietGiayTo.TableName = Me.TableNameChiTietGiayTo
                End If
                ' The detail lists are keyed on the ID from column 0, which is 0 when that column
                ' was NULL.
                objFOGiaoDichKhach.ChiTietGiayTo.LoadByParent(objFOGiaoDichKhach.ID)
                objFOGiaoDichKhach.ChiTietPhong.DBWork = Me.DBWork
                objFOGiaoDichKhach.ChiTietPhong.DataIOMethod = Me.DataIOMethod
                If Not Me.TableNameChiTietPhong Is Nothing Then
                    objFOGiaoDichKhach.ChiTietPhong.TableName = Me.TableNameChiTietPhong
                End If
                objFOGiaoDichKhach.ChiTietPhong.LoadByParent(objFOGiaoDichKhach.ID)
                objFOGiaoDichKhach.ChiTietNhaHang.DBWork = Me.DBWork
                objFOGiaoDichKhach.ChiTietNhaHang.DataIOMethod = Me.DataIOMethod
                If Not Me.TableNameChiTietNhaHang Is Nothing Then
                    objFOGiaoDichKhach.ChiTietNhaHang.TableName = Me.TableNameChiTietNhaHang
                End If
                objFOGiaoDichKhach.ChiTietNhaHang.LoadByParent(objFOGiaoDichKhach.ID)
                objFOGiaoDichKhach.ChiTietGiaoDichKhac.DBWork = Me.DBWork
                objFOGiaoDichKhach.ChiTietGiaoDichKhac.DataIOMethod = Me.DataIOMethod
                If Not Me.TableNameChiTietGiaoDichKhac Is Nothing Then
                    objFOGiaoDichKhach.ChiTietGiaoDichKhac.TableName = Me.TableNameChiTietGiaoDichKhac
                End If
                objFOGiaoDichKhach.ChiTietGiaoDichKhac.LoadByParent(objFOGiaoDichKhach.ID)


                ' The object is added only after all its children have loaded. If one throws, this
                ' row and all later rows are skipped, while earlier rows stay in the collection.
                Me.Add(objFOGiaoDichKhach)
                objFOGiaoDichKhach = Nothing
            Next

            LoadLikeMa = True
        Catch ex As Exception
            ' The reader is still open if the failure happened while reading, so it is closed here
            ' to avoid leaving the connection busy.
            If Not rowData Is Nothing AndAlso Not rowData.IsClosed Then rowData.Close()
            ' The error is shown rather than rethrown, so callers see only the False result.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

End Class
