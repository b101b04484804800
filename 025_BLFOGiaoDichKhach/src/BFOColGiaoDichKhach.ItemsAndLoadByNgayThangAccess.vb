' Keeps a sorted collection of customer transaction objects and fills it for a date range from a
' stored procedure run over an OleDb connection. Rows are first copied into a list and the reader
' is closed, and only then is each object built and its customer, user and four detail collections
' loaded on the same connection. Save and Delete pass each held item to its own Save or Delete,
' chosen by its data I/O method, and Delete then empties the collection. Items are read by key or
' by position, enumerated by value, shown in a ListView or ComboBox, or entered through a modal
' form.
Imports BLData60.BNHEnumData
Partial Public Class BFOColGiaoDichKhach
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable

    ''' <summary>
    ''' Values are kept in ascending key order, so the positional Item and every enumeration here
    ''' follow key order rather than load order.
    ''' </summary>
    Private mCol As New SortedList

    ''' <summary>
    ''' Loaded objects are appended to what is already held. Returns True only when every row and
    ''' nested load completes; on any exception the result stays False, and items added before the
    ''' failure remain.
    ''' </summary>
    Public Overloads Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDb.OleDbCommand   'Command
        Dim rdr As OleDb.OleDbDataReader = Nothing   'Reader
        Dim strSQL As String                'Chuỗi SQL

        Dim Info As BFOGiaoDichKhach

        Try

            ' The procedure name comes from TableName; with the default table the command runs
            ' "DATA_FOGiaoDichKhach_Load_ByNgayThang".
            strSQL = TableName & "_Load_ByNgayThang"
            cmd.CommandText = strSQL
            cmd.Connection = ACCWork
            ' OleDb binds parameters by position, so the start date must be added before the end
            ' date.
            cmd.Parameters.Add("@mvarNgayDau", NgayDau)
            cmd.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            cmd.CommandType = CommandType.StoredProcedure
            'Đọc dữ liệu từ SQL

            rdr = cmd.ExecuteReader
            'Lưu vào ArrayList
            Dim Record As Object
            Dim ArrList As ArrayList = New ArrayList

            While rdr.Read
                ' The bound is FieldCount - 1, so a 17-column row gets ar(0) to ar(16). The array
                ' is declared inside the loop, so each buffered row gets its own array.
                Dim ar(rdr.FieldCount - 1) As Object
                rdr.GetValues(ar)
                ArrList.Add(ar)
                ar = Nothing
            End While
            ' The reader is closed here, before the nested Load and LoadByParent calls below reuse
            ' the same connection.
            rdr.Close()

            For Each Record In ArrList
                Info = New BFOGiaoDichKhach
                'Kiểm tra IsDBNull
                'Đưa dữ liệu vào đối tượng
                With Info
                    ' Each child takes this collection's connection, title, table and I/O method,
                    ' so its own loads and saves use the same settings.
                    .ACCWork = Me.ACCWork
                    .Title = Me.Title
                    .TableName = Me.TableName
                    .DataIOMethod = Me.DataIOMethod
                    If ReportFileName IsNot Nothing Then .ReportFileName = ReportFileName
                    ' Columns are read by position 0 to 16, so the procedure's select list must
                    ' keep this order. A DBNull value becomes 0, "" for text fields or Date.MinValue.
                    .ID = IIf((Not IsDBNull(Record(0))), Record(0), 0)
                    .Parent = IIf((Not IsDBNull(Record(1))), Record(1), 0)
                    .Ma = IIf((Not IsDBNull(Record(2))), Record(2), "")
                    .NgayThang = IIf((Not IsDBNull(Record(3))), Record(3), Date.MinValue)
                    ' Only the customer ID is set here; the customer's other fields are filled by
                    ' the Load call further down, after this assignment.
                    .KhachHang.ID = IIf((Not IsDBNull(Record(4))), Record(4), 0)
                    .TSTienPhong = IIf((Not IsDBNull(Record(5))), Record(5), 0)
                    .TSTienNhaHang = IIf((Not IsDBNull(Record(6))), Record(6), 0)
                    .TSTienKhac = IIf((Not IsDBNull(Record(7))), Record(7), 0)
                    .TSTienDienThoai = IIf((Not IsDBNull(Record(8))), Record(8), 0)
                    .TyLeGiam = IIf((Not IsDBNull(Record(9))), Record(9), 0)
                    .SoTienGiam = IIf((Not IsDBNull(Record(10))), Record(10), 0)
                    .TongSoTien = IIf((Not IsDBNull(Record(11))), Record(11), 0)
                    .GhiChu = IIf((Not IsDBNull(Record(12))), Record(12), "")
                    .FlagType = IIf((Not IsDBNull(Record(13))), Record(13), 0)
                    .NguoiDung.ID = IIf((Not IsDBNull(Record(14))), Record(14), 0)
                    .CapDo = IIf((Not IsDBNull(Record(15))), Record(15), 0)
                    .TGTN = IIf((Not IsDBNull(Record(16))), Record(16), Date.MinValue)

                    'Đưa thông tin khách hàng
                    .KhachHang.ACCWork = Me.ACCWork
                    .KhachHang.DataIOMethod = Me.DataIOMethod
                    If Me.TableNameKhachHang IsNot Nothing Then .KhachHang.TableName = Me.TableNameKhachHang
                    ' This runs after the customer ID from column 4 has been assigned.
                    .KhachHang.Load(True)


                    .NguoiDung.ACCWork = Me.ACCWork
                    .NguoiDung.DataIOMethod = Me.DataIOMethod
                    If Me.TableNameNguoiDung IsNot Nothing Then .NguoiDung.TableName = Me.TableNameNguoiDung
                    .NguoiDung.Load(True)

                    'Đưa thông tin chi tiết giấy tờ
                    .ChiTietGiayTo.ACCWork = Me.ACCWork
                    .ChiTietGiayTo.DataIOMethod = Me.DataIOMethod
                    If Me.TableNameChiTietGiayTo IsNot Nothing Then
                        .ChiTietGiayTo.TableName = Me.TableNameChiTietGiayTo
                    End If
                    ' The parent key is the transaction ID from column 0, which is 0 when that
                    ' column was DBNull.
                    .ChiTietGiayTo.LoadByParent(.ID, True)

                    'Đưa thông tin chi tiết phòng
                    .ChiTietPhong.ACCWork = Me.ACCWork
                    .ChiTietPhong.DataIOMethod = Me.DataIOMethod
                    If Me.TableNameChiTietPhong IsNot Nothing Then
                        .ChiTietPhong.TableName = Me.TableNameChiTietPhong
                    End If
                    .ChiTietPhong.LoadByParent(.ID, True)

                    'Đưa thông tin chi tiết NHÀ HÀNG 
                    .ChiTietNhaHang.ACCWork = Me.ACCWork
                    .ChiTietNhaHang.DataIOMethod = Me.DataIOMethod
                    If Me.TableNameChiTietNhaHang IsNot Nothing Then
                        .ChiTietNhaHang.TableName = Me.TableNameChiTietNhaHang
                    End If
                    .ChiTietNhaHang.LoadByParent(.ID, True)

                    'Đưa thông tin chi tiết Giao Dich Khac
                    .ChiTietGiaoDichKhac.ACCWork = Me.ACCWork
                    .ChiTietGiaoDichKhac.DataIOMethod = Me.DataIOMethod
                    If Me.TableNameChiTietGiaoDichKhac IsNot Nothing Then
                        .ChiTietGiaoDichKhac.TableName = Me.TableNameChiTietGiaoDichKhac
                    End If
                    .ChiTietGiaoDichKhac.LoadByParent(.ID, True)

                    ' Add decides the key under which the object is stored.
                    Me.Add(Info)
                End With   'Info
                Info = Nothing
            Next Record
            LoadByNgayThang = True
        Catch ex As Exception
            If rdr IsNot Nothing AndAlso Not rdr.IsClosed Then rdr.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' An item whose I/O method matches neither branch is not deleted in the database but is still
    ''' dropped by RemoveAll. If any item's Delete throws, RemoveAll is not reached and the result
    ''' is False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim Info As BFOGiaoDichKhach
        Try
            For Each Info In mCol.Values
                If Info.DataIOMethod = BNHDatabeseIOMethod.DataByADOClass Then
                    Info.Delete(True)
                ElseIf Info.DataIOMethod = BNHDatabeseIOMethod.DataByStoredProcedure Then
                    Info.Delete()
                End If
            Next Info
            ' Clearing happens after the loop so the list is not changed while its values are
            ' being enumerated.
            RemoveAll()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Items are saved in key order. An item with an unmatched I/O method is skipped, and the first
    ''' exception stops the loop and leaves the result False.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim Info As BFOGiaoDichKhach
        Try
            For Each Info In mCol.Values
                If Info.DataIOMethod = BNHDatabeseIOMethod.DataByADOClass Then
                    Info.Save(True)
                ElseIf Info.DataIOMethod = BNHDatabeseIOMethod.DataByStoredProcedure Then
                    Info.Save()
                End If
            Next
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' For a key that is not present, SortedList returns Nothing. A Nothing key throws; the message
    ''' is shown and Nothing is returned. An Integer argument binds to the positional overload
    ''' below, so an Integer key must be passed typed as Object.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal vntIndexKey As Object) As BFOGiaoDichKhach
        Get
            Try
                Item = mCol(vntIndexKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Position 0 is the item with the smallest key. An out-of-range position throws; the message
    ''' is shown and Nothing is returned.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nPos As Integer) As BFOGiaoDichKhach
        Get
            Try
                Item = mCol.GetByIndex(nPos)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    ''' <summary>
    ''' This enumerator is what For Each over Me uses, for example in Save(IsAccess).
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function

    Public Sub Remove(ByRef mObj As BFOGiaoDichKhach)
        ' Removal finds the item itself among the values, so it works for either key scheme.
        ' An object not held here falls back to looking up its ID as the key.
        Dim idx As Integer = mCol.IndexOfValue(mObj)
        If idx >= 0 Then
            mCol.RemoveAt(idx)
        Else
            ' SortedList.Remove ignores an absent key, so an unknown object leaves the collection
            ' unchanged.
            mCol.Remove(mObj.ID)
        End If
    End Sub

    ''' <summary>
    ''' A Nothing key makes SortedList throw; the error is shown instead of being raised.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub New()
        MyBase.New()
        TableName = "DATA_FOGiaoDichKhach"
    End Sub
    ''' <summary>
    ''' The given table becomes TableName, and so also the prefix of the load procedure name.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        TableName = "DATA_FOGiaoDichKhach"
        TableName = Table
    End Sub

    ''' <summary>
    ''' Returns True only when the form closes with OK. The form receives this collection and the
    ''' lookup collections, and it edits a new object built with this collection's table name.
    ''' </summary>
    Public Function InputData(ByRef mColNhaHang As GiaoDichNhaHang.BFOColNhaHang, ByRef mColHangHoa As BLKVatTu60.BLColVatTu1, ByRef mColDichVu As BLKVatTu60.BLColVatTu1, ByRef mColPhong As BLFOPhong05.BFOColPhong, ByRef mColPhanLoaiGiayTo As BLData60.BLColIndex, ByRef mColPhanLoai As BLData60.BLColIndex, Optional ByRef mPhongNgamDinh As BLFOPhong05.BFOPhong = Nothing, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frm As New frmGiaoDichKhach
        Try
            With frm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .ColDichVu = mColDichVu
                .ColHangHoa = mColHangHoa
                .ColPhanLoaiKhach = mColPhanLoai
                .ColPhong = mColPhong
                .ColPhanLoaiGiayTo = mColPhanLoaiGiayTo
                .ColNhaHang = mColNhaHang
                .PhongNgamDinh = mPhongNgamDinh
                ' The object must exist before SetControlToObject links it to the form's controls.
                .mObject = New BFOGiaoDichKhach(Me.TableName)
                .mObject.SetControlToObject(frm)
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .CreateHeaderListview()
                .PrepareControls()
                .mObject.ShowObject()
                .ShowDialog()
                ' The form's InputData flag is reused to carry the dialog outcome back to the
                ' caller.
                If .DialogResult = DialogResult.OK Then
                    .InputData = True

                Else : .InputData = False
                End If
            End With
            ' The result is read before Dispose, while the form is still usable.
            InputData = frm.InputData
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            If frm IsNot Nothing Then frm.Dispose()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Existing rows are not cleared, so new rows follow whatever the ListView already holds.
    ''' </summary>
    Public Overloads Function ShowToListView(ByVal Lv As System.Windows.Forms.ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        Dim i As Integer
        Dim Info As BFOGiaoDichKhach
        Dim vntObject As Object

        If Lv IsNot Nothing Then Lv.ListViewItemSorter = Nothing
        If AddItem Then
            Dim vntItem As System.Windows.Forms.ListViewItem
            vntItem = New System.Windows.Forms.ListViewItem
            vntItem.Text = "<Thêm mới...>"
            ' The "BNH_ADDNEW" tag lets callers tell the add-new row apart from data rows.
            vntItem.Tag = "BNH_ADDNEW"
            Lv.Items.Add(vntItem)
            ' A ListViewItem already has one subitem for its Text, so with 5 columns this row ends
            ' up with 6 subitems.
            For i = 1 To Lv.Columns.Count
                vntItem.SubItems.Add("")
            Next
            vntItem.Font = New Font(vntItem.Font, CType(vntItem.Font.Style Or FontStyle.Bold, FontStyle))
        End If
        For Each Info In mCol.Values
            ' Lv goes through an Object variable and is read back, so whatever the item's method
            ' leaves there becomes Lv for the next item.
            vntObject = Lv
            Info.ShowToListView(vntObject)
            Lv = vntObject
            Info = Nothing
        Next Info
        Return True
    End Function

    Public Function ShowToComboBox(ByRef cbShow As System.Windows.Forms.ComboBox) As Boolean
        Dim Info As BFOGiaoDichKhach
        Try
            ' The list is cleared first, and the objects themselves are added, so each entry's
            ' display text comes from its ToString.
            cbShow.Items.Clear()
            For Each Info In Me.mCol.Values
                cbShow.Items.Add(Info)
                Info = Nothing
            Next
            ShowToComboBox = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Sub RemoveAll()
        ' This only empties the in-memory list; nothing is deleted in the database.
        mCol.Clear()
    End Sub


    ''' <summary>
    ''' Every item gets the same IsAccess flag regardless of its own I/O method, unlike the
    ''' parameterless Save.
    ''' </summary>
    Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim Info As BFOGiaoDichKhach
            For Each Info In Me
                Info.Save(IsAccess)
            Next Info
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
