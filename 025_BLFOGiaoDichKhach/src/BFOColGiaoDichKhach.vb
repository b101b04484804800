' Loads customer transaction objects from the database into the inherited keyed collection, and
' lets callers add them one at a time. LoadAll runs one stored procedure and buffers every row.
' For each row it builds a BFOGiaoDichKhach that shares this collection's DBWork connection,
' DataIOMethod and Title. It then loads that object's customer, its user and four detail
' collections, using the optional table-name properties as overrides. Errors are caught and shown
' in a message box rather than raised. Option Strict Off is what lets the Object results of IIf
' and of the buffered rows be assigned to typed properties without explicit casts.
Option Strict Off
Option Explicit On

Imports BLFOGiaoDichSLGiaVatTu1
Imports GiaoDichNhaHang
Imports BL05KhachHang1
Imports BNH_SECURYTY05
Imports ThongTinGiayTo
Imports BLFOGiaoDichPhong
Imports BLData60

Partial Public Class BFOColGiaoDichKhach
    Inherits BNHBaseDataClass
    Implements IEnumerable

    Private mvarIsSaveInput As Boolean
    Private mvarReportFileName As String
    ''' <summary>
    ''' The table-name overrides below are copied onto each loaded object's related parts only when
    ''' they are not Nothing; otherwise each part keeps whatever table name it already has.
    ''' </summary>
    Private mvarTableNameKhachHang As String
    Private mvarTableNameNguoiDung As String
    Private mvarTableNameChiTietGiayTo As String
    Private mvarTableNameChiTietPhong As String
    Private mvarTableNameChiTietNhaHang As String
    Private mvarTableNameChiTietGiaoDichKhac As String


    Public Sub Add(ByRef mObj As BFOGiaoDichKhach)
        Try
            ' Keys are one more than the largest key present (0 when empty), so rows added only
            ' through this overload get keys 0, 1, 2… and enumerate in insertion order. A
            ' SortedList throws on a duplicate key, and here that is caught and shown, so the
            ' object is silently left out. Mixing these Integer keys with keys of another type in
            ' the same list makes the comparison throw.
            mCol.Add(If(mCol.Count = 0, 0, CInt(mCol.GetKey(mCol.Count - 1)) + 1), mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The caller picks the key. A key of a different type from the existing keys, or a duplicate
    ''' key, fails inside the Try, so the object is not added and the message is shown.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOGiaoDichKhach, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Selected by passing a Boolean; the object is keyed by its own ID, so two objects with the
    ''' same ID cannot both be held.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOGiaoDichKhach, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Appends to whatever the collection already holds, since nothing clears it first. If an
    ''' exception occurs, the function ends without reaching Return True and so returns False.
    ''' Objects added before the failing row stay in the collection.
    ''' </summary>
    Public Function LoadAll() As Boolean
        '-------------------------------------
        'Purpose: Load all objects into the collection
        'Return:  True if Load completed, otherwise return false
        'Date: Fri. 9/8/2003
        '-------------------------------------
        Dim mCommand As New SQLClient.SqlCommand
        Dim mReader As SQLClient.SqlDataReader
        Dim mSQL As String
        Dim mElement As Object

        Try
            'Prepare command object
            mSQL = TableName & "_Load_All"
            mCommand.CommandText = mSQL
            mCommand.Connection = DBWork
            mCommand.CommandType = CommandType.StoredProcedure

            'Get data from database throught DataReader
            mReader = mCommand.ExecuteReader
            ' Every row is copied into memory before any object is built, because the per-row
            ' child loads below reuse the same DBWork connection. A SqlConnection without multiple
            ' active result sets cannot run them while this reader is still open.
            Dim mData As ArrayList = New ArrayList

            Do While mReader.Read
                ' The upper bound is FieldCount - 1, so the array holds exactly one slot per
                ' column. A new array is made for each row, so the buffered rows never share
                ' storage.
                Dim SData(mReader.FieldCount - 1) As Object
                mReader.GetValues(SData)
                mData.Add(SData)
                SData = Nothing
            Loop
            ' Closing the reader here frees the connection for the child queries in the loop
            ' below.
            mReader.Close()
            'Populate into Col
            For Each mElement In mData
                ' Columns are read by position 0 to 16, so the stored procedure's column order
                ' must match this mapping. A DBNull becomes 0, "" or Date.MinValue according to
                ' the field.
                Dim Obj As New BFOGiaoDichKhach
                'create DBConn
                Obj.DBWork = DBWork
                'set tablename
                Obj.TableName = Me.TableName
                ' Set DataIOMethod
                Obj.DataIOMethod = Me.DataIOMethod
                Obj.Title = Title
                ' ReportFileName is passed on only when set, leaving the new object's own value
                ' otherwise.
                If Not (Me.ReportFileName Is Nothing) Then
                    Obj.ReportFileName = ReportFileName
                End If
                '-------------------------------------------------------
                'Truong du lieu 0 la : id
                '-------------------------------------------------------
                Obj.ID = IIf(Not IsDBNull(mElement(0)), mElement(0), 0)
                '-------------------------------------------------------
                'Truong du lieu 1 la : parent
                '-------------------------------------------------------
                Obj.Parent = IIf(Not IsDBNull(mElement(1)), mElement(1), 0)
                '-------------------------------------------------------
                'Truong du lieu 2 la : ma
                '-------------------------------------------------------
                Obj.Ma = IIf(Not IsDBNull(mElement(2)), mElement(2), "")
                '-------------------------------------------------------
                'Truong du lieu 3 la : ngaythang
                '-------------------------------------------------------
                Obj.NgayThang = IIf(Not IsDBNull(mElement(3)), mElement(3), Date.MinValue)
                '-------------------------------------------------------
                'Truong du lieu 4 la : khachhang
                '-------------------------------------------------------
                Obj.KhachHang.ID = IIf(Not IsDBNull(mElement(4)), mElement(4), 0)
                '-------------------------------------------------------
                'Truong du lieu 5 la : tstienphong
                '-------------------------------------------------------
                Obj.TSTienPhong = IIf(Not IsDBNull(mElement(5)), mElement(5), 0)
                '-------------------------------------------------------
                'Truong du lieu 6 la : tstiennhahang
                '-------------------------------------------------------
                Obj.TSTienNhaHang = IIf(Not IsDBNull(mElement(6)), mElement(6), 0)

                '-------------------------------------------------------
                'Truong du lieu 7 la : tstienkhac
                '-------------------------------------------------------
                Obj.TSTienKhac = IIf(Not IsDBNull(mElement(7)), mElement(7), 0)
                '-------------------------------------------------------
                'Truong du lieu 8 la : tstiendienthoai
                '-------------------------------------------------------
                Obj.TSTienDienThoai = IIf(Not IsDBNull(mElement(8)), mElement(8), 0)

                '-------------------------------------------------------
                'Truong du lieu 9 la : tyleGiam
                '-------------------------------------------------------
                Obj.TyLeGiam = IIf(Not IsDBNull(mElement(9)), mElement(9), 0)

                '-------------------------------------------------------
                'Truong du lieu 10 la : sotiengiam
                '-------------------------------------------------------
                Obj.SoTienGiam = IIf(Not IsDBNull(mElement(10)), mElement(10), 0)

                '-------------------------------------------------------
                'Truong du lieu 11 la : tongsotien
                '-------------------------------------------------------
                Obj.TongSoTien = IIf(Not IsDBNull(mElement(11)), mElement(11), 0)

                '-------------------------------------------------------
                'Truong du lieu 12 la : ghichu
                '-------------------------------------------------------
                Obj.GhiChu = IIf(Not IsDBNull(mElement(12)), mElement(12), "")

                '-------------------------------------------------------
                'Truong du lieu 13 la : flagtype
                '-------------------------------------------------------
                Obj.FlagType = IIf(Not IsDBNull(mElement(13)), mElement(13), 0)

                '-------------------------------------------------------
                'Truong du lieu 14 la : NguoiDung
                '-------------------------------------------------------
                Obj.NguoiDung.ID = IIf(Not IsDBNull(mElement(14)), mElement(14), 0)

                '-------------------------------------------------------
                'Truong du lieu 15 la : CapDo
                '-------------------------------------------------------
                Obj.CapDo = IIf(Not IsDBNull(mElement(15)), mElement(15), 0)

                '-------------------------------------------------------
                'Truong du lieu 16 la : tgtn
                '-------------------------------------------------------
                Obj.TGTN = IIf(Not IsDBNull(mElement(16)), mElement(16), Date.MinValue)

                ' The customer is loaded after its ID has been set from column 4, so it uses the
                ' value read for this row.
                Obj.KhachHang.DBWork = Me.DBWork
                Obj.KhachHang.DataIOMethod = Me.DataIOMethod
                If Not (Me.TableNameKhachHang Is Nothing) Then
                    Obj.KhachHang.TableName = TableNameKhachHang
                End If
                Obj.KhachHang.Load()
                ' The user is loaded the same way, after its ID has been set from column 14.
                Obj.NguoiDung.DBWork = Me.DBWork
                Obj.NguoiDung.DataIOMethod = Me.DataIOMethod
                If Not (Me.TableNameNguoiDung Is Nothing) Then
                    Obj.NguoiDung.TableName = TableNameNguoiDung
                End If
                Obj.NguoiDung.Load()
                ' Each detail collection is loaded by parent using Obj.ID. A null ID column
                ' therefore loads details for parent 0. Each row costs four LoadByParent calls
                ' plus the two Load calls.
                Obj.ChiTietGiayTo.DBWork = Me.DBWork
                Obj.ChiTietGiayTo.DataIOMethod = Me.DataIOMethod
                If Not (Me.TableNameChiTietGiayTo Is Nothing) Then
                    Obj.ChiTietGiayTo.TableName = TableNameChiTietGiayTo
                End If
                Obj.ChiTietGiayTo.LoadByParent(Obj.ID)
                Obj.ChiTietPhong.DBWork = Me.DBWork
                Obj.ChiTietPhong.DataIOMethod = Me.DataIOMethod
                If Not (Me.TableNameChiTietPhong Is Nothing) Then
                    Obj.ChiTietPhong.TableName = TableNameChiTietPhong
                End If
                Obj.ChiTietPhong.LoadByParent(Obj.ID)
                Obj.ChiTietNhaHang.DBWork = Me.DBWork
                Obj.ChiTietNhaHang.DataIOMethod = Me.DataIOMethod
                If Not (Me.TableNameChiTietNhaHang Is Nothing) Then
                    Obj.ChiTietNhaHang.TableName = TableNameChiTietNhaHang
                End If
                Obj.ChiTietNhaHang.LoadByParent(Obj.ID)

                ' The other-charges details follow the same pattern as the room and restaurant
                ' details above.
                Obj.ChiTietGiaoDichKhac.DBWork = Me.DBWork
                Obj.ChiTietGiaoDichKhac.DataIOMethod = Me.DataIOMethod
                If Not (Me.TableNameChiTietGiaoDichKhac Is Nothing) Then
                    Obj.ChiTietGiaoDichKhac.TableName = TableNameChiTietGiaoDichKhac
                End If
                Obj.ChiTietGiaoDichKhac.LoadByParent(Obj.ID)

                ' This uses the sequential-key overload, so loaded objects are keyed by load order
                ' and not by their ID. Because the collection is not cleared, a second LoadAll
                ' continues the numbering after the existing keys.
                Me.Add(Obj)
                Obj = Nothing
            Next
            Return True
        Catch ex As Exception
            ' An exception on any row ends the whole loop; later rows are not loaded.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The reader is still open only if the failure came before the explicit Close above;
            ' this closes it in that case.
            If Not (mReader Is Nothing) Then
                If Not mReader.IsClosed Then mReader.Close()
            End If
        End Try
    End Function

#Region "Properties"
    ''' <summary>
    ''' The flag is stored and returned here; LoadAll does not read it.
    ''' </summary>
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    ''' <summary>
    ''' When set, this is copied onto every object that LoadAll creates.
    ''' </summary>
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Overrides the table name of each loaded object's customer before its Load call.
    ''' </summary>
    Public Property TableNameKhachHang() As String
        Get
            TableNameKhachHang = mvarTableNameKhachHang
        End Get
        Set(ByVal Value As String)
            mvarTableNameKhachHang = Value
        End Set
    End Property

    ''' <summary>
    ''' Overrides the table name of each loaded object's user before its Load call.
    ''' </summary>
    Public Property TableNameNguoiDung() As String
        Get
            TableNameNguoiDung = mvarTableNameNguoiDung
        End Get
        Set(ByVal Value As String)
            mvarTableNameNguoiDung = Value
        End Set
    End Property

    ''' <summary>
    ''' Overrides the table name of each object's document-details collection before LoadByParent.
    ''' </summary>
    Public Property TableNameChiTietGiayTo() As String
        Get
            TableNameChiTietGiayTo = mvarTableNameChiTietGiayTo
        End Get
        Set(ByVal Value As String)
            mvarTableNameChiTietGiayTo = Value
        End Set
    End Property


    ''' <summary>
    ''' Overrides the table name of each object's room-details collection before LoadByParent.
    ''' </summary>
    Public Property TableNameChiTietPhong() As String
        Get
            TableNameChiTietPhong = mvarTableNameChiTietPhong
        End Get
        Set(ByVal Value As String)
            mvarTableNameChiTietPhong = Value
        End Set
    End Property

    ''' <summary>
    ''' Overrides the table name of each object's restaurant-details collection before LoadByParent.
    ''' </summary>
    Public Property TableNameChiTietNhaHang() As String
        Get
            TableNameChiTietNhaHang = mvarTableNameChiTietNhaHang
        End Get
        Set(ByVal Value As String)
            mvarTableNameChiTietNhaHang = Value
        End Set
    End Property


    ''' <summary>
    ''' Overrides the table name of each object's other-transaction-details collection before
    ''' LoadByParent.
    ''' </summary>
    Public Property TableNameChiTietGiaoDichKhac() As String
        Get
            TableNameChiTietGiaoDichKhac = mvarTableNameChiTietGiaoDichKhac
        End Get
        Set(ByVal Value As String)
            mvarTableNameChiTietGiaoDichKhac = Value
        End Set
    End Property

#End Region
End Class
