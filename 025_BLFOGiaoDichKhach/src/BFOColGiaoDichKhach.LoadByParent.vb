' Loads every customer transaction that belongs to one parent ID and adds each one to this
' collection. It does this in two passes over a stored procedure's result set. The first pass
' copies all rows into memory and closes the reader. The second pass builds a BFOGiaoDichKhach per
' row, gives it the collection's connection and settings, and loads its customer, its user and its
' four detail collections through further queries on the same DBWork connection. Failures are
' reported in a message box and not rethrown.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Partial Public Class BFOColGiaoDichKhach
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Returns True when every row and its children load. On any exception it shows the message and
    ''' returns the default False. Items added before the failure stay in the collection, so the
    ''' load can be partial.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim strProcName As String
        Dim Item As Object
        Dim ListObj As ArrayList
        Dim Values() As Object
        Dim strExceptionMessage As String
        Dim tmpBFOGiaoDichKhach As BFOGiaoDichKhach
        Try
            ' The procedure name comes from the current TableName. For example, a TableName of X
            ' calls X_Load_ByParent, with the parent ID passed as @mvarParent.
            strProcName = TableName + "_Load_ByParent"
            cmd.CommandText = strProcName
            cmd.Connection = DBWork
            cmd.Parameters.Add("@mvarParent", Parent)
            cmd.CommandType = CommandType.StoredProcedure
            dr = cmd.ExecuteReader
            ListObj = New ArrayList
            Do While dr.Read() = True
                ' ReDim without Preserve makes a new array for each row. Because of this, every
                ' list entry holds its own values instead of all entries sharing one array.
                ReDim Values(dr.FieldCount - 1)
                dr.GetValues(Values)
                ListObj.Add(Values)
                Values = Nothing
            Loop
            ' The reader must be closed before the second pass. A connection normally allows only
            ' one open data reader, and the child Load and LoadByParent calls below query the same
            ' DBWork connection.
            dr.Close()
            For Each Item In ListObj
                tmpBFOGiaoDichKhach = New BFOGiaoDichKhach
                tmpBFOGiaoDichKhach.DBWork = Me.DBWork
                tmpBFOGiaoDichKhach.Title = Me.Title
                tmpBFOGiaoDichKhach.TableName = Me.TableName
                tmpBFOGiaoDichKhach.DataIOMethod = Me.DataIOMethod
                ' ReportFileName is copied only when the collection has one, so the item otherwise
                ' keeps its own value.
                If Not Me.ReportFileName Is Nothing Then
                    tmpBFOGiaoDichKhach.ReportFileName = Me.ReportFileName
                End If
                ' Columns are read by position, so this order must match the stored procedure's
                ' result set. NULL becomes 0, an empty string or, for dates, the default date.
                tmpBFOGiaoDichKhach.ID = IIf(Not IsDBNull(Item(0)), Item(0), 0)
                tmpBFOGiaoDichKhach.Parent = IIf(Not IsDBNull(Item(1)), Item(1), 0)
                tmpBFOGiaoDichKhach.Ma = IIf(Not IsDBNull(Item(2)), Item(2), "")
                tmpBFOGiaoDichKhach.NgayThang = IIf(Not IsDBNull(Item(3)), Item(3), Nothing)
                ' Only the customer's and the user's IDs come from the row. Their full data is
                ' fetched by the Load calls further down, which depend on these IDs.
                tmpBFOGiaoDichKhach.KhachHang.ID = IIf(Not IsDBNull(Item(4)), Item(4), 0)
                tmpBFOGiaoDichKhach.TSTienPhong = IIf(Not IsDBNull(Item(5)), Item(5), 0)
                tmpBFOGiaoDichKhach.TSTienNhaHang = IIf(Not IsDBNull(Item(6)), Item(6), 0)
                tmpBFOGiaoDichKhach.TSTienKhac = IIf(Not IsDBNull(Item(7)), Item(7), 0)
                tmpBFOGiaoDichKhach.TSTienDienThoai = IIf(Not IsDBNull(Item(8)), Item(8), 0)
                tmpBFOGiaoDichKhach.TyLeGiam = IIf(Not IsDBNull(Item(9)), Item(9), 0)
                tmpBFOGiaoDichKhach.SoTienGiam = IIf(Not IsDBNull(Item(10)), Item(10), 0)
                tmpBFOGiaoDichKhach.TongSoTien = IIf(Not IsDBNull(Item(11)), Item(11), 0)
                tmpBFOGiaoDichKhach.GhiChu = IIf(Not IsDBNull(Item(12)), Item(12), "")
                tmpBFOGiaoDichKhach.FlagType = IIf(Not IsDBNull(Item(13)), Item(13), 0)
                tmpBFOGiaoDichKhach.NguoiDung.ID = IIf(Not IsDBNull(Item(14)), Item(14), 0)
                tmpBFOGiaoDichKhach.CapDo = IIf(Not IsDBNull(Item(15)), Item(15), 0)
                tmpBFOGiaoDichKhach.TGTN = IIf(Not IsDBNull(Item(16)), Item(16), Nothing)
                ' Each child object reuses the collection's connection and IO method. Its table
                ' name is overridden only when the collection has a matching TableName property
                ' set.
                tmpBFOGiaoDichKhach.KhachHang.DBWork = Me.DBWork
                tmpBFOGiaoDichKhach.KhachHang.DataIOMethod = Me.DataIOMethod
                If Not Me.TableNameKhachHang Is Nothing Then
                    tmpBFOGiaoDichKhach.KhachHang.TableName = Me.TableNameKhachHang
                End If
                tmpBFOGiaoDichKhach.KhachHang.Load()
                tmpBFOGiaoDichKhach.NguoiDung.DBWork = Me.DBWork
                tmpBFOGiaoDichKhach.NguoiDung.DataIOMethod = Me.DataIOMethod
                If Not Me.TableNameNguoiDung Is Nothing Then
                    tmpBFOGiaoDichKhach.NguoiDung.TableName = Me.TableNameNguoiDung
                End If
                tmpBFOGiaoDichKhach.NguoiDung.Load()
                tmpBFOGiaoDichKhach.ChiTietGiayTo.DBWork = Me.DBWork
                tmpBFOGiaoDichKhach.ChiTietGiayTo.DataIOMethod = Me.DataIOMethod
                If Not Me.TableNameChiTietGiayTo Is Nothing Then
                    tmpBFOGiaoDichKhach.ChiTietGiayTo.TableName = Me.TableNameChiTietGiayTo
                End If
                ' The detail collections are keyed by this item's ID, so this call must stay after
                ' ID is assigned from column 0. A NULL ID gives 0 here.
                tmpBFOGiaoDichKhach.ChiTietGiayTo.LoadByParent(tmpBFOGiaoDichKhach.ID)
                tmpBFOGiaoDichKhach.ChiTietPhong.DBWork = Me.DBWork
                tmpBFOGiaoDichKhach.ChiTietPhong.DataIOMethod = Me.DataIOMethod
                If Not Me.TableNameChiTietPhong Is Nothing Then
                    tmpBFOGiaoDichKhach.ChiTietPhong.TableName = Me.TableNameChiTietPhong
                End If
                tmpBFOGiaoDichKhach.ChiTietPhong.LoadByParent(tmpBFOGiaoDichKhach.ID)
                tmpBFOGiaoDichKhach.ChiTietNhaHang.DBWork = Me.DBWork
                tmpBFOGiaoDichKhach.ChiTietNhaHang.DataIOMethod = Me.DataIOMethod
                If Not Me.TableNameChiTietNhaHang Is Nothing Then
                    tmpBFOGiaoDichKhach.ChiTietNhaHang.TableName = Me.TableNameChiTietNhaHang
                End If
                tmpBFOGiaoDichKhach.ChiTietNhaHang.LoadByParent(tmpBFOGiaoDichKhach.ID)
                tmpBFOGiaoDichKhach.ChiTietGiaoDichKhac.DBWork = Me.DBWork
                tmpBFOGiaoDichKhach.ChiTietGiaoDichKhac.DataIOMethod = Me.DataIOMethod
                If Not Me.TableNameChiTietGiaoDichKhac Is Nothing Then
                    tmpBFOGiaoDichKhach.ChiTietGiaoDichKhac.TableName = Me.TableNameChiTietGiaoDichKhac
                End If
                tmpBFOGiaoDichKhach.ChiTietGiaoDichKhac.LoadByParent(tmpBFOGiaoDichKhach.ID)
                ' The item is added only after all of its children have loaded. An exception in a
                ' child load therefore leaves this item out.
                Add(tmpBFOGiaoDichKhach)
                tmpBFOGiaoDichKhach = Nothing
            Next
            Return True
        Catch Exce As Exception
            ' An error raised while reading can leave the reader open. Closing it frees the shared
            ' connection for later calls.
            If Not dr Is Nothing AndAlso Not dr.IsClosed Then dr.Close()
            strExceptionMessage = Exce.Message.ToString
            MessageBox.Show(strExceptionMessage, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
