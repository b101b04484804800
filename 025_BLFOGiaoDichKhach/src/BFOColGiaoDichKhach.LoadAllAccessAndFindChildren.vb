' Loads every customer transaction row through the table's load-all stored procedure into this
' collection, then fills each transaction's linked customer, user and four child detail
' collections through their own loads. All rows are buffered into an array list and the reader is
' closed before any linked load runs, so those queries never run on the shared ACCWork connection
' while this reader is open. FindAllChildrent filters only what is already in the collection, so
' LoadAll or another fill must come first. Errors are shown in a message box, not thrown.
#Region " Imports "

Imports System.Data.OleDb
Imports System.Windows.Forms
Imports BLData60
Imports BNH_SECURYTY05.BSNguoiDung
Imports GiaoDichNhaHang.BFOColGiaoDichNhaHang
Imports BLFOGiaoDichPhong.BFOColGiaoDichPhong
Imports BL05KhachHang1.BLKhachHang1
Imports ThongTinGiayTo.BLColThongTinGiayTo
Imports BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1

#End Region

Partial Public Class BFOColGiaoDichKhach
    Inherits BNHBaseDataClass

#Region " Methods "

    ''' <summary>
    ''' Returns True once every row is added; on any exception it shows the message and returns the
    ''' Boolean default False, keeping the rows added so far.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim command As New OleDbCommand
        Dim dataread As OleDbDataReader = Nothing
        Try

            'LoadAll method for table GiaoDichKhach
            'Khai bao bien

            Dim temp As BFOGiaoDichKhach

            'End khai bao bien

            Dim strProcName As String = TableName & "_Load_All"

            ' The procedure name is derived from the table name, e.g. TableName GiaoDichKhach
            ' calls GiaoDichKhach_Load_All.
            command.CommandText = strProcName

            command.Connection = ACCWork
            command.CommandType = CommandType.StoredProcedure

            dataread = command.ExecuteReader
            Dim ob As Object
            Dim arr As New ArrayList
            While dataread.Read()
                ' The upper bound FieldCount - 1 gives exactly FieldCount slots, and a new array
                ' per row is needed because arr keeps references; reusing one array would leave
                ' every entry holding the last row.
                Dim ob1(dataread.FieldCount - 1) As Object
                dataread.GetValues(ob1)
                arr.Add(ob1)
                ob1 = Nothing
            End While
            ' Closing here, before the linked loads below, frees the connection for their queries.
            dataread.Close()

            ''''''''''''''for if readed ''''''''''''''''''''''''''''''
            For Each ob In arr

                ' Each item inherits the collection's connection, table name, IO method and title;
                ' ReportFileName is copied only when set, otherwise the item keeps its own.
                temp = New BFOGiaoDichKhach

                temp.ACCWork = ACCWork
                temp.TableName = TableName
                temp.DataIOMethod = DataIOMethod
                temp.Title = Title
                If ReportFileName IsNot Nothing Then
                    temp.ReportFileName = ReportFileName
                End If

                ' Columns are read by position 0 to 16, so the procedure's column order must
                ' match; DBNull becomes 0, an empty string, or the default Date for the date
                ' columns.
                temp.ID = CType(IIf(Not IsDBNull(ob(0)), ob(0), 0), Integer)
                temp.Parent = CType(IIf(Not IsDBNull(ob(1)), ob(1), 0), Integer)
                temp.Ma = CType(IIf(Not IsDBNull(ob(2)), ob(2), ""), String)
                temp.NgayThang = CType(IIf(Not IsDBNull(ob(3)), ob(3), Nothing), Date)
                ' Only the key is set here; the full customer record is filled by the Load call
                ' further down.
                temp.KhachHang.ID = CType(IIf(Not IsDBNull(ob(4)), ob(4), 0), Integer)
                temp.TSTienPhong = CType(IIf(Not IsDBNull(ob(5)), ob(5), 0), Double)
                temp.TSTienNhaHang = CType(IIf(Not IsDBNull(ob(6)), ob(6), 0), Double)
                temp.TSTienKhac = CType(IIf(Not IsDBNull(ob(7)), ob(7), 0), Double)
                temp.TSTienDienThoai = CType(IIf(Not IsDBNull(ob(8)), ob(8), 0), Double)
                temp.TyLeGiam = CType(IIf(Not IsDBNull(ob(9)), ob(9), 0), Integer)
                temp.SoTienGiam = CType(IIf(Not IsDBNull(ob(10)), ob(10), 0), Double)
                temp.TongSoTien = CType(IIf(Not IsDBNull(ob(11)), ob(11), 0), Double)
                temp.GhiChu = CType(IIf(Not IsDBNull(ob(12)), ob(12), ""), String)
                temp.FlagType = CType(IIf(Not IsDBNull(ob(13)), ob(13), 0), BFOGiaoDichKhach.TypeFlag)
                temp.NguoiDung.ID = CType(IIf(Not IsDBNull(ob(14)), ob(14), 0), Integer)
                temp.CapDo = CType(IIf(Not IsDBNull(ob(15)), ob(15), 0), Integer)
                temp.TGTN = CType(IIf(Not IsDBNull(ob(16)), ob(16), Nothing), Date)

                temp.KhachHang.ACCWork = ACCWork
                temp.KhachHang.DataIOMethod = DataIOMethod
                ' The linked table name is overridden only when this collection has one set.
                If Not TableNameKhachHang Is Nothing Then temp.KhachHang.TableName = TableNameKhachHang
                temp.KhachHang.Load(True)

                temp.NguoiDung.ACCWork = ACCWork
                temp.NguoiDung.DataIOMethod = DataIOMethod
                If Not TableNameNguoiDung Is Nothing Then temp.NguoiDung.TableName = TableNameNguoiDung
                temp.NguoiDung.Load(True)

                temp.ChiTietGiayTo.ACCWork = ACCWork
                temp.ChiTietGiayTo.DataIOMethod = DataIOMethod
                If Not TableNameChiTietGiayTo Is Nothing Then temp.ChiTietGiayTo.TableName = TableNameChiTietGiayTo
                ' Child details are looked up by temp.ID, so a row whose ID was null loads the
                ' children of parent 0.
                temp.ChiTietGiayTo.LoadByParent(temp.ID, True)


                temp.ChiTietPhong.ACCWork = ACCWork
                temp.ChiTietPhong.DataIOMethod = DataIOMethod
                If Not TableNameChiTietPhong Is Nothing Then temp.ChiTietPhong.TableName = TableNameChiTietPhong
                temp.ChiTietPhong.LoadByParent(temp.ID, True)

                temp.ChiTietNhaHang.ACCWork = ACCWork
                temp.ChiTietNhaHang.DataIOMethod = DataIOMethod
                If Not TableNameChiTietNhaHang Is Nothing Then temp.ChiTietNhaHang.TableName = TableNameChiTietNhaHang
                temp.ChiTietNhaHang.LoadByParent(temp.ID, True)

                temp.ChiTietGiaoDichKhac.ACCWork = ACCWork
                temp.ChiTietGiaoDichKhac.DataIOMethod = DataIOMethod
                If Not TableNameChiTietGiaoDichKhac Is Nothing Then temp.ChiTietGiaoDichKhac.TableName = TableNameChiTietGiaoDichKhac
                temp.ChiTietGiaoDichKhac.LoadByParent(temp.ID, True)

                ' The item is added only after all its linked data has loaded.
                Add(temp)

                temp = Nothing
            Next

            ''''''''''''''end for if readed ''''''''''''''''''''''''''''''

            'End load all method for table GiaoDichKhach

            Return True
        Catch ex As Exception
            ' The reader may already be closed if the failure came during the linked loads, hence
            ' the IsClosed check.
            If Not dataread Is Nothing AndAlso Not dataread.IsClosed Then dataread.Close()

            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    ''' <summary>
    ''' Returns a new collection of the loaded items whose Parent equals ParentID, empty when none
    ''' match; after an exception it returns what was gathered so far.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As BFOColGiaoDichKhach
        Try
            FindAllChildrent = New BFOColGiaoDichKhach
            For Each temp As BFOGiaoDichKhach In mCol.Values
                If temp.Parent = ParentID Then
                    FindAllChildrent.Add(temp)
                End If
            Next
            Return FindAllChildrent
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

#Region " Properties "

#End Region

End Class
