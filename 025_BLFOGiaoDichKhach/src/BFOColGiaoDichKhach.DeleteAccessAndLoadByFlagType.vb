' Loads and deletes customer transaction records held in this collection. Delete has each item
' delete itself, then empties the list. LoadByFlagType calls a stored procedure to fetch the rows
' matching a flag value and buffers them all. It then builds one BFOGiaoDichKhach per row and
' loads each item's customer, user and four child detail collections over the same connection.
' Both methods show errors in a message box and return False instead of throwing.
Imports System.Data.SqlClient
Partial Public Class BFOColGiaoDichKhach
    Inherits BLData60.BNHBaseDataClass : Implements System.Collections.IEnumerable

    'User edited and additional methods here...


    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            ' Each item receives the same IsAccess variable by reference, so a change one item
            ' makes to it is seen by the next item.
            For Each vItem As BFOGiaoDichKhach In Me
                vItem.Delete(IsAccess)
            Next
            ' This runs only if every item's Delete returned without throwing. If one throws, the
            ' items before it have already run Delete but stay in the list, and the function
            ' returns the Boolean default, False.
            RemoveAll()
            Return True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByFlagType(ByRef Flag As BFOGiaoDichKhach.TypeFlag) As Boolean
        Dim dr As SqlClient.SqlDataReader = Nothing
        Try
            Dim cmd As New SqlClient.SqlCommand

            ' The procedure name comes from TableName, e.g. "GiaoDichKhach" gives
            ' "GiaoDichKhach_Load_ByFlagType".
            cmd.CommandText = Me.TableName & "_Load_ByFlagType"
            cmd.Connection = Me.DBWork
            cmd.Parameters.Add("@mvarFlagType", Flag)
            cmd.CommandType = CommandType.StoredProcedure

            ' All rows are buffered and the reader is closed before any item is built. The Load
            ' and LoadByParent calls below reuse DBWork, and a SqlConnection normally allows only
            ' one open data reader at a time.
            dr = cmd.ExecuteReader()
            Dim items As New ArrayList
            Dim Values() As Object
            While dr.Read
                ' ReDim makes a fresh array for each row, so the buffered rows never share
                ' storage.
                ReDim Values(dr.FieldCount - 1)
                dr.GetValues(Values)
                items.Add(Values)
                Values = Nothing
            End While
            dr.Close()

            For Each item As Object In items
                Dim oItem As New BFOGiaoDichKhach

                oItem.DBWork = Me.DBWork
                oItem.Title = Me.Title
                oItem.TableName = Me.TableName
                oItem.DataIOMethod = Me.DataIOMethod
                If Not Me.ReportFileName Is Nothing Then oItem.ReportFileName = Me.ReportFileName
                With oItem
                    ' Columns are read by position 0 to 16, so the procedure's column order must
                    ' match these indexes. A NULL becomes 0, "" or Nothing; e.g. a NULL in column
                    ' 3 leaves NgayThang as Nothing.
                    .ID = IIf(Not IsDBNull(item(0)), item(0), 0)
                    .Parent = IIf(Not IsDBNull(item(1)), item(1), 0)
                    .Ma = IIf(Not IsDBNull(item(2)), item(2), "")
                    .NgayThang = IIf(Not IsDBNull(item(3)), item(3), Nothing)
                    .KhachHang.ID = IIf(Not IsDBNull(item(4)), item(4), 0)
                    .TSTienPhong = IIf(Not IsDBNull(item(5)), item(5), 0)
                    .TSTienNhaHang = IIf(Not IsDBNull(item(6)), item(6), 0)
                    .TSTienKhac = IIf(Not IsDBNull(item(7)), item(7), 0)
                    .TSTienDienThoai = IIf(Not IsDBNull(item(8)), item(8), 0)
                    .TyLeGiam = IIf(Not IsDBNull(item(9)), item(9), 0)
                    .SoTienGiam = IIf(Not IsDBNull(item(10)), item(10), 0)
                    .TongSoTien = IIf(Not IsDBNull(item(11)), item(11), 0)
                    .GhiChu = IIf(Not IsDBNull(item(12)), item(12), "")
                    .FlagType = IIf(Not IsDBNull(item(13)), item(13), 0)
                    .NguoiDung.ID = IIf(Not IsDBNull(item(14)), item(14), 0)
                    .CapDo = IIf(Not IsDBNull(item(15)), item(15), 0)
                    .TGTN = IIf(Not IsDBNull(item(16)), item(16), Nothing)
                    ' KhachHang.ID was set above, so Load fetches that customer. The table name is
                    ' replaced only when this collection has its own name set.
                    .KhachHang.DBWork = Me.DBWork
                    .KhachHang.DataIOMethod = Me.DataIOMethod
                    If Not Me.TableNameKhachHang Is Nothing Then
                        .KhachHang.TableName = Me.TableNameKhachHang
                    End If
                    .KhachHang.Load()
                    .NguoiDung.DBWork = Me.DBWork
                    .NguoiDung.DataIOMethod = Me.DataIOMethod
                    If Not Me.TableNameNguoiDung Is Nothing Then
                        .NguoiDung.TableName = Me.TableNameNguoiDung
                    End If
                    .NguoiDung.Load()

                    .ChiTietGiayTo.DBWork = Me.DBWork
                    .ChiTietGiayTo.DataIOMethod = Me.DataIOMethod
                    If Not Me.TableNameChiTietGiayTo Is Nothing Then
                        .ChiTietGiayTo.TableName = Me.TableNameChiTietGiayTo
                    End If
                    ' The child collections are filtered by the .ID read from column 0, so ID must
                    ' be assigned before these calls.
                    .ChiTietGiayTo.LoadByParent(.ID)

                    .ChiTietPhong.DBWork = Me.DBWork
                    .ChiTietPhong.DataIOMethod = Me.DataIOMethod
                    If Not Me.TableNameChiTietPhong Is Nothing Then
                        .ChiTietPhong.TableName = Me.TableNameChiTietPhong
                    End If
                    .ChiTietPhong.LoadByParent(.ID)

                    .ChiTietNhaHang.DBWork = Me.DBWork
                    .ChiTietNhaHang.DataIOMethod = Me.DataIOMethod
                    If Not Me.TableNameChiTietNhaHang Is Nothing Then
                        .ChiTietNhaHang.TableName = Me.TableNameChiTietNhaHang
                    End If
                    .ChiTietNhaHang.LoadByParent(.ID)

                    .ChiTietGiaoDichKhac.DBWork = Me.DBWork
                    .ChiTietGiaoDichKhac.DataIOMethod = Me.DataIOMethod
                    If Not Me.TableNameChiTietGiaoDichKhac Is Nothing Then
                        .ChiTietGiaoDichKhac.TableName = Me.TableNameChiTietGiaoDichKhac
                    End If
                    .ChiTietGiaoDichKhac.LoadByParent(.ID)

                    ' Items are appended to whatever the collection already holds, so calling this
                    ' twice without clearing gives duplicates.
                    Me.Add(oItem)
                End With
            Next
            Return True
        Catch ex As Exception
            ' An exception inside the read loop can leave the reader open; closing it frees the
            ' connection for later commands.
            If Not dr Is Nothing AndAlso Not dr.IsClosed Then dr.Close()
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
