Imports System.Data.SqlClient
Imports BLData60
Imports BLFOPhong05
Imports BNH_SECURYTY05
Imports MELREMEX.Coms
Imports BLKVT60

''' <summary>
''' Class ĐỊNH MỨC cho căn phòng (hàng hóa + dịch vụ) dùng trong trình MELREMEX. Add/Update...
''' </summary>
''' <remarks></remarks>
Public Class DMUC_CHDoTieuHaoPhong_Ctrl : Inherits BNHBaseDataClass
    Shared mvarCount As Integer
    Private mvarCountMe As Integer
    Public Sub New()

    End Sub
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property
#Region "ShowToListview..."
    ''' <summary>
    ''' Describe: Đưa Công nợ vào thanh listview. Nếu Lv là ListViewItem chứ không phải là ListView thì chèn vào Item đó.
    ''' </summary>
    ''' <param name="mObj">Công nợ (VND & Loại tiền Mặc định)</param>
    ''' <param name="Lv">Listview hay chính là Listviewitem tại vị trí chèn vào</param>
    ''' <returns>Trả về true nếu đưa được vào listview, false nếu không đưa vào được</returns>
    ''' <remarks></remarks>
    Shared Function ShowToListView(ByRef mObj As DMUC_CHDoTieuHaoPhong_Cls, _
    ByRef Lv As Object) As Boolean
        Dim elvX As ListView = Nothing
        Try
            Dim lvX As ListViewItem
            ' If Lv is neither a ListView nor a ListViewItem, the Else branch throws; the error is
            ' shown and the function returns False.
            If TypeOf (Lv) Is ListView Then
                elvX = Lv
                lvX = elvX.Items.Add("")
                ' The new row gets one blank subitem per column on top of its own text, so
                ' SubItems(1) and SubItems(2) exist below.
                For i As Integer = 1 To elvX.Columns.Count
                    lvX.SubItems.Add("")
                Next
            Else
                lvX = Lv
                elvX = lvX.ListView
            End If
            With lvX
                .Tag = mObj
                ' Lists with one or more columns are filled; with none the row
                ' keeps its Tag but shows blank text.
                Select Case elvX.Columns.Count
                    Case 1
                        .Text = mObj.Ma_VT_MELREMEX
                    Case 2
                        .Text = mObj.Ma_VT_MELREMEX
                        .SubItems(1).Text = mObj.Ten_VT_MELREMEX
                    Case Is >= 3
                        .Text = mObj.Ma_VT_MELREMEX
                        .SubItems(1).Text = mObj.Ten_VT_MELREMEX
                        .SubItems(2).Text = CStr(mObj.SoLuong)
                End Select
            End With
            lvX = Nothing
            elvX = Nothing
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Show To Listview", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Shared Function ShowToListView(ByRef mObj As DMUC_CHDoTieuHaoPhong_Cls, _
    ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim elvX As ListView = Nothing
        Try
            Dim lvX As ListViewItem
            If TypeOf (Lv) Is ListView Then
                elvX = Lv
                ' This overload rewrites an existing row instead of adding one. nPos must be a
                ' valid index, and for two or three columns the row must already hold its
                ' subitems; otherwise the error is shown and False is returned.
                lvX = elvX.Items(nPos)
            Else
                ' When Lv is an item, nPos is ignored.
                lvX = Lv
                elvX = lvX.ListView
            End If
            With lvX
                .Tag = mObj
                Select Case elvX.Columns.Count
                    Case 1
                        .Text = mObj.Ma_VT_MELREMEX
                    Case 2
                        .Text = mObj.Ma_VT_MELREMEX
                        .SubItems(1).Text = mObj.Ten_VT_MELREMEX
                    Case Is >= 3
                        .Text = mObj.Ma_VT_MELREMEX
                        .SubItems(1).Text = mObj.Ten_VT_MELREMEX
                        .SubItems(2).Text = CStr(mObj.SoLuong)
                End Select
            End With
            lvX = Nothing
            elvX = Nothing
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Show To Listview", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Describe: Đưa dữ liệu vào ListView
    ''' </summary>
    ''' <param name="mCol">Collection chứa Công nợ (VND hay loại tiền mặc định)</param>
    ''' <param name="Lv">ListView chứa công nợ</param>
    ''' <returns>Dữ liệu đưa vào Listview</returns>
    ''' <remarks></remarks>
    Shared Function ShowToListView(ByRef mCol As DMUC_CHDoTieuHaoPhong_Col, _
    ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        ' Clearing the sorter keeps rows in insertion order, so the Add New row stays ahead of the
        ' collection rows.
        If Not Lv Is Nothing Then Lv.ListViewItemSorter = Nothing
        Dim mObj As DMUC_CHDoTieuHaoPhong_Cls
        Dim i As Integer
        Dim lvX As ListViewItem
        If AddItem Then
            '' Thêm vào vị trí cuối cùng mục Add New...
            lvX = New ListViewItem
            lvX.Text = "Add New..."
            ' Data rows carry a DMUC_CHDoTieuHaoPhong_Cls in Tag, so this string is what marks the
            ' Add New row.
            lvX.Tag = "BNH_ADDNEW" ''Chuỗi này xác định là mục AddNew...
            Lv.Items.Add(lvX)
            For i = 1 To Lv.Columns.Count
                lvX.SubItems.Add("")
            Next
            lvX.Font = New System.Drawing.Font(lvX.Font, lvX.Font.Style Or FontStyle.Bold)
        End If
        For Each mObj In mCol
            ShowToListView(mObj, Lv)
        Next
        Return True
    End Function
#End Region
    ''' <summary>
    ''' Add/Edit Định mức của một phòng
    ''' </summary>
    ''' <param name="DBW">Kết nối CSDL trình MELREMEX</param>
    ''' <param name="mObj">Đối tượng Định mức (Thông thường chỉ có mã cha)</param>
    ''' <param name="frmCaption">Tiêu đề form</param>
    ''' <param name="mObjLogin">Đối tượng người dùng đăng nhập</param>
    ''' <returns>Có Add/Update thành công hay không?</returns>
    ''' <remarks></remarks>
    Public Shared Function Show(ByRef DBW As SqlConnection, _
    ByRef mObj As DMUC_CHDoTieuHaoPhong_Cls, _
    Optional ByRef frmCaption As String = "", _
    Optional ByRef mObjLogin As BNH_SECURYTY05.BSNguoiDung = Nothing) As Boolean
        Dim frm As New frmChiTietDinhMucAmenitiesMELREMEX
        Try
            With frm
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                If Not mObjLogin Is Nothing Then .UserLogin = mObjLogin
                .mObject = mObj
                ' mObj is the caller's object, so it keeps this connection after the dialog
                ' closes.
                .mObject.DBWork = DBW
                ' This decides the final caption: a non-empty frmCaption becomes the title, and an
                ' empty one gives the room title.
                If frmCaption = "" Then
                    .Text = "Định mức trong phòng " & mObj.RoomNo
                Else
                    .Text = frmCaption
                End If
                ' Keep these assignments ahead of the setup calls below, which run with whatever
                ' the form holds at that moment.
                .ColVatTuMELREMEX = mConts.mColAllNguyenLieu
                .CreateHeaderListview()
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                ' Any result other than OK, such as closing the dialog, leaves Show False.
                If .DialogResult = System.Windows.Forms.DialogResult.OK Then
                    Show = True
                End If
                ' A form shown with ShowDialog is not disposed when it closes, so it is released
                ' here.
                .Dispose()
            End With
            frm = Nothing
        Catch ex As Exception
            If Not frm Is Nothing Then frm.Dispose()
            MessageBox.Show(ex.Message.ToString, "Error", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try
    End Function
    ''' <summary>
    ''' Nhập tạm Định mức của một phòng. Đưa vào Collection DMUC_Col.CollItem
    ''' </summary>
    ''' <param name="DBW">Kết nối CSDL trình MELREMEX</param>
    ''' <param name="mColHangHoa">Tập hợp hàng hóa dịch vụ</param>
    ''' <param name="mCol">Tập hợp định mức của phòng</param>
    ''' <param name="mObjLogin">Đối tượng người dùng đăng nhập</param>
    ''' <param name="frmCaption">Tiêu đề form</param>
    ''' <param name="bIsSaveInput">Có cho phép lưu trong CSDL hay không?</param>
    ''' <returns>Có nộp form này thành công hay không?</returns>
    ''' <remarks></remarks>
    Public Shared Function InputData(ByRef DBW As SqlConnection, _
    ByRef mColHangHoa As MELREMEX_VIEW_DM_NVL_COLL, _
                    ByRef mObjParent As BFOPhong, _
    ByRef mCol As DMUC_CHDoTieuHaoPhong_Col, _
                                     ByRef mObjLogin As BNH_SECURYTY05.BSNguoiDung, _
    Optional ByRef frmCaption As String = "", _
    Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frm As New frmChiTietDinhMucAmenitiesMELREMEX
        Try
            With frm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = mCol
                .ColVatTuMELREMEX = mColHangHoa
                .ObjectParent = mObjParent
                If Not mObjLogin Is Nothing Then .UserLogin = mObjLogin
                ' Provisional entry starts from a blank quota object rather than one supplied by
                ' the caller.
                .mObject = New DMUC_CHDoTieuHaoPhong_Cls
                .mObject.DBWork = DBW
                If frmCaption = "" Then
                    ' mObjParent.Loai must be set; Nothing here throws before the dialog opens,
                    ' and the call returns False.
                    .Text = "Định mức trong phòng " & mObjParent.So & " - " & mObjParent.Loai.Ma
                Else
                    .Text = frmCaption
                End If
                .CreateHeaderListview()
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = System.Windows.Forms.DialogResult.OK Then
                    .InputData = True
                End If
            End With
            ' The result is the form's InputData flag after closing. It was True on entry, so it
            ' is False only if the form cleared it.
            InputData = frm.InputData
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            If Not frm Is Nothing Then frm.Dispose()
            MessageBox.Show(ex.Message.ToString, "Error", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function
End Class
