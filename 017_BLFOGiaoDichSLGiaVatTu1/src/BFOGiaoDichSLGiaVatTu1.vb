' Holds one stock-item transaction row (date, item, quantity as text, unit price, amount, discount
' rate and amount, total, note) and moves it between a modal edit form, ListView rows and a
' database through stored procedures named after TableName. Show builds the form, wires its
' controls into this object's WithEvents fields with SetControlToObject, fills them with
' ShowObject and, when the dialog ends with OK, reads them back with TakeObject. Each database
' operation has two overloads: the parameterless one uses SqlClient on DBWork, and the one taking
' IsAccess uses OleDb on ACCWork. The wired controls are shared state for the form methods and
' event handlers, so SetControlToObject must run before any of them.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Data.OleDb
Public Class BFOGiaoDichSLGiaVatTu1
    Inherits BLData60.BNHBaseDataClass
#Region " Class member declarations "
    ''' <summary>
    ''' Shared by all instances; each constructor adds one and no code here decrements it, so it
    ''' counts objects constructed, not live ones.
    ''' </summary>
    Private Shared mintCount As Integer
    Dim mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    Private WithEvents cmdOK As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents cmdNone As System.Windows.Forms.Button
    Private WithEvents cmdPrint As System.Windows.Forms.Button
    Private WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Private WithEvents cboHangHoa As System.Windows.Forms.ComboBox
    Private WithEvents txtSoLuong As System.Windows.Forms.TextBox
    Private WithEvents txtDonGia As System.Windows.Forms.TextBox
    Private WithEvents txtThanhTien As System.Windows.Forms.TextBox
    Private WithEvents txtTyLeGiamTru As System.Windows.Forms.TextBox
    Private WithEvents txtSoTienGiamTru As System.Windows.Forms.TextBox
    Private WithEvents txtTongSoTien As System.Windows.Forms.TextBox
    Private WithEvents txtGhiChu As System.Windows.Forms.TextBox

    Dim mvarID As Integer
    Dim mvarParent As Integer
    ''' <summary>
    ''' A DateTime field starts as DateTime.MinValue; Load also stores that value for a NULL date,
    ''' and ShowObject then shows today's date instead.
    ''' </summary>
    Dim mvarNgayThang As DateTime
    ''' <summary>
    ''' Created up front so ShowObject and ShowToListView can read Ten before any load; Load fills
    ''' only its ID and then asks it to load itself.
    ''' </summary>
    Dim mvarHangHoa As New BLKVatTu60.BLVatTu1
    ''' <summary>
    ''' Quantity is kept and saved as free text, not a number, and the keypress number filter does
    ''' not cover its box.
    ''' </summary>
    Dim mvarSoLuong As String = ""
    Dim mvarDonGia As Double
    Dim mvarThanhTien As Double
    Dim mvarTyLeGiamTru As Double
    Dim mvarSoTienGiamTru As Double
    Dim mvarTongSoTien As Double
    Dim mvarGhiChu As String = ""
#End Region

#Region " Class member declarations --> property declarations "
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get

        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property Parent() As Integer
        Get
            Return mvarParent
        End Get

        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property

    Public Property NgayThang() As DateTime
        Get
            Return mvarNgayThang
        End Get

        Set(ByVal Value As DateTime)
            mvarNgayThang = Value
        End Set
    End Property

    Public Property HangHoa() As BLKVatTu60.BLVatTu1
        Get
            Return mvarHangHoa
        End Get

        Set(ByVal Value As BLKVatTu60.BLVatTu1)
            mvarHangHoa = Value
        End Set
    End Property

    Public Property SoLuong() As String
        Get
            Return mvarSoLuong
        End Get

        Set(ByVal Value As String)
            mvarSoLuong = Value
        End Set
    End Property

    Public Property DonGia() As Double
        Get
            Return mvarDonGia
        End Get

        Set(ByVal Value As Double)
            mvarDonGia = Value
        End Set
    End Property

    Public Property ThanhTien() As Double
        Get
            Return mvarThanhTien
        End Get

        Set(ByVal Value As Double)
            mvarThanhTien = Value
        End Set
    End Property

    Public Property TyLeGiamTru() As Double
        Get
            Return mvarTyLeGiamTru
        End Get

        Set(ByVal Value As Double)
            mvarTyLeGiamTru = Value
        End Set
    End Property

    Public Property SoTienGiamTru() As Double
        Get
            Return mvarSoTienGiamTru
        End Get

        Set(ByVal Value As Double)
            mvarSoTienGiamTru = Value
        End Set
    End Property

    Public Property TongSoTien() As Double
        Get
            Return mvarTongSoTien
        End Get

        Set(ByVal Value As Double)
            mvarTongSoTien = Value
        End Set
    End Property

    Public Property GhiChu() As String
        Get
            Return mvarGhiChu
        End Get

        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property

#End Region

#Region " Form show "
    ' Basic form, without collection navigator
    Public Function Show(ByRef mColVatTu1 As BLKVatTu60.BLColVatTu1, Optional ByRef frmCaption As String = "") As Boolean
        Dim frm As New frmGiaoDichSLGiaVatTu1
        Try
            With frm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                ' The form gets a reference back to this object and the item collection before its
                ' controls are prepared and filled.
                .mObject = Me
                .ColHangHoa = mColVatTu1
                ' Order matters: SetControlToObject must come before ShowObject, which writes
                ' through the wired fields, and ShowObject runs after PrepareControls so the item
                ' combo lookup sees whatever items that call loaded.
                SetControlToObject(frm)
                .PrepareControls()
                ShowObject()
                .ShowDialog()
                ' Only OK copies the controls back; any other result leaves every field as it was.
                ' If TakeObject meets a bad date or number it returns False and so does Show,
                ' though fields before the failing one were already updated.
                If .DialogResult = DialogResult.OK Then
                    Show = TakeObject()
                Else
                    Show = False
                End If
            End With
            frm.Dispose()
            frm = Nothing
            Return Show
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function
#End Region

#Region " Form methods "
    ' Map the form control to save object values
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            ' mForm is late bound, so a form lacking any of these members raises a missing-member
            ' error at run time, shown in a box and returned as False. Because the fields are
            ' WithEvents, each assignment also attaches this class's Handles procedures to the
            ' form's controls, which is how highlighting, Enter-to-Tab, the number filter and OK
            ' enabling reach the form.
            With Me
                .txtNgayThang = mForm.txtNgayThang
                .cboHangHoa = mForm.cboHangHoa
                .txtSoLuong = mForm.txtSoLuong
                .txtDonGia = mForm.txtDonGia
                .txtThanhTien = mForm.txtThanhTien
                .txtTyLeGiamTru = mForm.txtTyLeGiamTru
                .txtSoTienGiamTru = mForm.txtSoTienGiamTru
                .txtTongSoTien = mForm.txtTongSoTien
                .txtGhiChu = mForm.txtGhiChu
                .cmdOK = mForm.cmdOK
                .cmdCancel = mForm.cmdCancel
                .cmdNone = mForm.cmdNone
                .cmdPrint = mForm.cmdPrint
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        ' mForm is not read; the method works through the wired fields. Setting text raises
        ' TextChanged, so the "0" values below enable OK through txt_KeyChange.
        Try
            txtNgayThang.Text = ""
            cboHangHoa.Text = ""
            ' The previous item object is dropped, not cleared, so code still holding it is
            ' unaffected.
            HangHoa = New BLKVatTu60.BLVatTu1
            txtSoLuong.Text = ""
            ' Numeric boxes get "0" rather than empty, so a later TakeObject reads 0 for them,
            ' while the empty date box makes CDate fail.
            txtDonGia.Text = "0"
            txtThanhTien.text = "0"
            txtTyLeGiamTru.Text = "0"
            txtSoTienGiamTru.Text = "0"
            txtTongSoTien.Text = "0"
            txtGhiChu.Text = ""
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ' Move datas from object to form
    Public Function ShowObject() As Boolean
        Try
            With Me
                ' IIf evaluates both branches and returns Object; the chosen Date becomes text
                ' with the current culture. A freshly constructed object (MinValue) shows today's
                ' date, a loaded one its stored date.
                txtNgayThang.Text = IIf(Me.mvarNgayThang <> Nothing, Me.mvarNgayThang, Date.Today)
                ' FindStringExact returns -1 when no entry matches the item name, for example for
                ' a new object whose item has no name, and SelectedIndex -1 leaves nothing
                ' selected.
                cboHangHoa.SelectedIndex = cboHangHoa.FindStringExact(Me.mvarHangHoa.Ten)
                txtSoLuong.Text = Me.mvarSoLuong
                ' The value is shown in full with no grouping (12500.6 shows as "12500.6"), and
                ' zero is written as "0". TakeObject reads the number back from this text, so the
                ' value shown is what OK stores.
                txtDonGia.Text = IIf(Me.mvarDonGia <> 0, Me.mvarDonGia.ToString(), 0)
                txtThanhTien.Text = IIf(Me.mvarThanhTien <> 0, Me.mvarThanhTien.ToString(), 0)
                txtTyLeGiamTru.Text = IIf(Me.mvarTyLeGiamTru <> 0, Me.mvarTyLeGiamTru.ToString(), 0)
                txtSoTienGiamTru.Text = IIf(Me.mvarSoTienGiamTru <> 0, Me.mvarSoTienGiamTru.ToString(), 0)
                txtTongSoTien.Text = IIf(Me.mvarTongSoTien <> 0, Me.mvarTongSoTien.ToString(), 0)
                txtGhiChu.Text = Me.mvarGhiChu
                ' A never-saved object (ID 0) cannot be printed; this line only disables, so a
                ' form opened with a saved object keeps Print enabled.
                If Me.ID = 0 Then cmdPrint.Enabled = False
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ' Move datas from form to object
    Friend Function TakeObject() As Boolean
        Try
            ' CDate and the number conversions parse with the current culture. Fields are assigned in order, so a
            ' parse failure leaves earlier fields updated and later ones unchanged.
            mvarNgayThang = CDate(Me.txtNgayThang.Text.Trim)
            ' Quantity is stored as typed, trimmed, with no numeric check.
            mvarSoLuong = Me.txtSoLuong.Text.Trim

            ' The IIf result is an Object holding the trimmed text or 0 and is converted to Double
            ' on assignment: "12.5" becomes 12.5 under a culture with a dot decimal separator,
            ' empty text becomes 0, and text such as "1,2,3" throws and ends the method.
            mvarDonGia = IIf(Me.txtDonGia.Text.Trim <> "", Me.txtDonGia.Text.Trim, 0)
            mvarThanhTien = IIf(Me.txtThanhTien.Text.Trim <> "", Me.txtThanhTien.Text.Trim, 0)
            mvarTyLeGiamTru = IIf(Me.txtTyLeGiamTru.Text.Trim <> "", Me.txtTyLeGiamTru.Text.Trim, 0)
            mvarSoTienGiamTru = IIf(Me.txtSoTienGiamTru.Text.Trim <> "", Me.txtSoTienGiamTru.Text.Trim, 0)
            mvarTongSoTien = IIf(Me.txtTongSoTien.Text.Trim <> "", Me.txtTongSoTien.Text.Trim, 0)
            mvarGhiChu = Me.txtGhiChu.Text.Trim
            Return True
        Catch ex As Exception
            ' After the message the function ends without a Return, so it yields False, which Show
            ' passes on.
            MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region " Form events "
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.TextChanged, txtSoLuong.TextChanged, txtDonGia.TextChanged, txtThanhTien.TextChanged, txtTyLeGiamTru.TextChanged, txtSoTienGiamTru.TextChanged, txtTongSoTien.TextChanged, txtGhiChu.TextChanged
        ' Điều khiển Enable/Disable nút Đồng ý/Thực hiện
        With Me
            ' Only ever turns OK on: any listed box with non-blank text enables it, and clearing
            ' the boxes afterwards does not disable it. sender is late bound, so one handler
            ' serves all of them.
            If sender.text.trim <> "" Then cmdOK.Enabled = True
        End With
    End Sub

    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtNgayThang.KeyDown, txtSoLuong.KeyDown, txtDonGia.KeyDown, txtThanhTien.KeyDown, txtTyLeGiamTru.KeyDown, txtSoTienGiamTru.KeyDown, txtTongSoTien.KeyDown, txtGhiChu.KeyDown
        ' When press ENTER, use SendKeys to "tab" to next control
        If e.KeyCode = Keys.Enter Then
            ' SendKeys posts the Tab to the active window, so focus moves in tab order and Enter
            ' on the last box goes to whatever control follows it.
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.GotFocus, txtSoLuong.GotFocus, txtDonGia.GotFocus, txtThanhTien.GotFocus, txtTyLeGiamTru.GotFocus, txtSoTienGiamTru.GotFocus, txtTongSoTien.GotFocus, txtGhiChu.GotFocus
        ' Read-only boxes are left alone so their colour is not overwritten.
        If sender.ReadOnly = True Then Exit Sub
        sender.BackColor = Color.Yellow
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.LostFocus, txtSoLuong.LostFocus, txtDonGia.LostFocus, txtThanhTien.LostFocus, txtTyLeGiamTru.LostFocus, txtSoTienGiamTru.LostFocus, txtTongSoTien.LostFocus, txtGhiChu.LostFocus
        If sender.ReadOnly = True Then Exit Sub
        ' Leaving a box always sets white, not the colour it had before focus.
        sender.BackColor = Color.White
    End Sub
#End Region

#Region " Class Initialize "
    ' Base Class Initialize 
    Public Sub New()
        MyBase.New()
        mintCount += 1
        ' Stored procedure names are built from TableName: with this default, Load calls
        ' "DATA_FOGiaoDichHangHoaMiniBar_Load" and Save on a new object calls
        ' "DATA_FOGiaoDichHangHoaMiniBar_Insert".
        TableName = "DATA_FOGiaoDichHangHoaMiniBar"
    End Sub

    Public Sub New(ByVal Table As String)
        MyBase.New()
        mintCount += 1
        TableName = "DATA_FOGiaoDichHangHoaMiniBar"
        ' The default from the line above is overwritten straight away, so the Table argument
        ' decides the procedure prefix, e.g. "X" makes Delete call "X_Delete".
        TableName = Table
    End Sub
#End Region

#Region " DB Server Calls "
    Private Sub Check_NumberData(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDonGia.KeyPress, txtThanhTien.KeyPress, txtTyLeGiamTru.KeyPress, txtSoTienGiamTru.KeyPress, txtTongSoTien.KeyPress
        ' Keys that mLib.IsNumber rejects are swallowed by setting Handled, so they never reach
        ' the box. Only the five amount and rate boxes use this filter; date, quantity and note
        ' accept any key.
        If mLib.IsNumber(e) = False Then
            e.Handled = True
        End If
    End Sub

    ' Show data on ListView 
    Public Overloads Function ShowToListView(ByRef Lv As Object) As Boolean
        Dim vlistview As ListView
        Dim vlistitem As ListViewItem
        Try
            ' Lv may be a ListView or one of its items; anything else fails the late-bound
            ' assignment below and is reported with a False result.
            If TypeOf (Lv) Is ListView Then
                vlistview = Lv
                ' Add data into new line on listview
                vlistitem = vlistview.Items.Add("")
                ' Add SubItems for the columns
                Dim N As Integer
                ' One subitem per column on top of the item's own text, which is SubItems(0): with
                ' 6 columns the new row holds 7 subitems, indexes 0 to 6, so every index the
                ' Select writes exists.
                For N = 1 To vlistview.Columns.Count
                    vlistitem.SubItems.Add("")
                Next
            Else
                ' Display Data in current line on ListView
                vlistitem = Lv
                ' An existing item is filled in place without adding subitems, so it must already
                ' have one per column written below, otherwise SubItems(n) throws and the method
                ' returns False. An item in no ListView has a Nothing ListView and fails on the
                ' column count.
                vlistview = vlistitem.ListView
            End If
            With vlistitem
                ' Tag keeps a reference to this object so the row can be mapped back to it.
                .Tag = Me
                ' The column count decides how many fields appear, in the order date, item name,
                ' quantity, unit price, amount, total. The discount fields are never shown, and
                ' more than six columns fill the first six.
                Select Case vlistview.Columns.Count
                    Case Is = 1
                        ' Date and Double values become text by implicit conversion with the
                        ' current culture; with zero columns only Tag is set.
                        .Text = mvarNgayThang
                    Case Is = 2
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarHangHoa.Ten
                    Case Is = 3
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarHangHoa.Ten
                        .SubItems(2).Text = mvarSoLuong
                    Case Is = 4
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarHangHoa.Ten
                        .SubItems(2).Text = mvarSoLuong
                        .SubItems(3).Text = mvarDonGia
                    Case Is = 5
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarHangHoa.Ten
                        .SubItems(2).Text = mvarSoLuong
                        .SubItems(3).Text = mvarDonGia
                        .SubItems(4).Text = mvarThanhTien
                    Case Is >= 6
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarHangHoa.Ten
                        .SubItems(2).Text = mvarSoLuong
                        .SubItems(3).Text = mvarDonGia
                        .SubItems(4).Text = mvarThanhTien
                        .SubItems(5).Text = mvarTongSoTien
                End Select
            End With
            vlistitem = Nothing
            vlistview = Nothing
            Return True
        Catch ex As Exception
            ' The function ends without a Return here, so any failure yields False.
            MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function

    ' Đưa dữ liệu lên ListView tại Item xác định
    Public Overloads Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim vlistview As ListView
        Dim vlistitem As ListViewItem
        Try
            If TypeOf (Lv) Is ListView Then
                ' nPos is a zero-based index into Items; a value outside 0 to Count-1 throws and
                ' is reported, returning False. Unlike the other overload no subitems are added,
                ' so the row at nPos must already have them.
                vlistview = Lv
                ' Lấy ra dòng hiện thời trên listview
                vlistitem = vlistview.Items.Item(nPos)
            Else
                ' When Lv is an item, nPos is ignored.
                vlistitem = Lv
                vlistview = vlistitem.ListView
            End If
            ' Sét giá trị tại dòng hiện thời của ListView 
            With vlistitem
                .Tag = Me
                Select Case vlistview.Columns.Count
                    Case Is = 1
                        .Text = mvarNgayThang
                    Case Is = 2
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarHangHoa.Ten
                    Case Is = 3
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarHangHoa.Ten
                        .SubItems(2).Text = mvarSoLuong
                    Case Is = 4
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarHangHoa.Ten
                        .SubItems(2).Text = mvarSoLuong
                        .SubItems(3).Text = mvarDonGia
                    Case Is = 5
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarHangHoa.Ten
                        .SubItems(2).Text = mvarSoLuong
                        .SubItems(3).Text = mvarDonGia
                        .SubItems(4).Text = mvarThanhTien
                    Case Is >= 6
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarHangHoa.Ten
                        .SubItems(2).Text = mvarSoLuong
                        .SubItems(3).Text = mvarDonGia
                        .SubItems(4).Text = mvarThanhTien
                        .SubItems(5).Text = mvarTongSoTien
                End Select
            End With
            vlistitem = Nothing
            vlistview = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function

    ' Load Object where ID = mvarID
    Public Overrides Function Load() As Boolean
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Try
            ' The procedure name is TableName plus "_Load"; the connection is used as given, so
            ' DBWork must already be open and mvarID set to the wanted row.
            cmd.CommandText = TableName & "_Load"
            cmd.Connection = DBWork
            cmd.Parameters.Add("@mvarID", mvarID)
            cmd.CommandType = CommandType.StoredProcedure
            dr = cmd.ExecuteReader()
            ' If no row comes back the fields keep their current values and the method still
            ' returns True; only the first row is read.
            If dr.Read() Then
                ' Columns are read by ordinal, so the procedure must return them in this order:
                ' ID, parent, date, item ID, quantity, unit price, amount, discount rate, discount
                ' amount, total, note. Each NULL becomes 0, "" or, for the date, Nothing, which is
                ' DateTime.MinValue.
                mvarID = IIf(dr.IsDBNull(0), 0, dr.GetValue(0))
                mvarParent = IIf(dr.IsDBNull(1), 0, dr.GetValue(1))
                mvarNgayThang = IIf(dr.IsDBNull(2), Nothing, dr.GetValue(2))
                mvarHangHoa.ID = IIf(dr.IsDBNull(3), 0, dr.GetValue(3))
                mvarSoLuong = IIf(dr.IsDBNull(4), "", dr.GetValue(4))
                mvarDonGia = IIf(dr.IsDBNull(5), 0, dr.GetValue(5))
                mvarThanhTien = IIf(dr.IsDBNull(6), 0, dr.GetValue(6))
                mvarTyLeGiamTru = IIf(dr.IsDBNull(7), 0, dr.GetValue(7))
                mvarSoTienGiamTru = IIf(dr.IsDBNull(8), 0, dr.GetValue(8))
                mvarTongSoTien = IIf(dr.IsDBNull(9), 0, dr.GetValue(9))
                mvarGhiChu = IIf(dr.IsDBNull(10), "", dr.GetValue(10))
            End If
            ' The reader is closed before the item loads because a SqlConnection allows one open
            ' reader at a time unless multiple active result sets are enabled, and the item load
            ' reuses DBWork.
            dr.Close()
            ' The item gets this object's connection and I/O method before loading, so the item
            ' name shown in the form and ListView comes from the same database.
            mvarHangHoa.DBWork = DBWork
            mvarHangHoa.DataIOMethod = DataIOMethod
            mvarHangHoa.Load()
            cmd = Nothing
            Return True
        Catch ex As Exception
            ' Load = False is the result once the Catch ends; the reader is closed here if the
            ' failure came while it was open.
            Load = False
            If Not dr Is Nothing AndAlso Not dr.IsClosed Then dr.Close()
            MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function

    ' Load Object where ID = mvarID
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        ' The IsAccess value is not read; passing it only picks this OleDb overload, which follows
        ' the same steps as Load above on ACCWork and loads the item through Load(True).
        Dim cmd As New OleDbCommand
        Dim dr As OleDbDataReader = Nothing
        Try
            cmd.CommandText = TableName & "_Load"
            cmd.Connection = ACCWork
            ' OleDb binds stored procedure parameters by position, not by name, so the order they
            ' are added must match the procedure.
            cmd.Parameters.Add("@mvarID", mvarID)
            cmd.CommandType = CommandType.StoredProcedure
            dr = cmd.ExecuteReader()
            If dr.Read() Then
                mvarID = IIf(dr.IsDBNull(0), 0, dr.GetValue(0))
                mvarParent = IIf(dr.IsDBNull(1), 0, dr.GetValue(1))
                mvarNgayThang = IIf(dr.IsDBNull(2), Nothing, dr.GetValue(2))
                mvarHangHoa.ID = IIf(dr.IsDBNull(3), 0, dr.GetValue(3))
                mvarSoLuong = IIf(dr.IsDBNull(4), "", dr.GetValue(4))
                mvarDonGia = IIf(dr.IsDBNull(5), 0, dr.GetValue(5))
                mvarThanhTien = IIf(dr.IsDBNull(6), 0, dr.GetValue(6))
                mvarTyLeGiamTru = IIf(dr.IsDBNull(7), 0, dr.GetValue(7))
                mvarSoTienGiamTru = IIf(dr.IsDBNull(8), 0, dr.GetValue(8))
                mvarTongSoTien = IIf(dr.IsDBNull(9), 0, dr.GetValue(9))
                mvarGhiChu = IIf(dr.IsDBNull(10), "", dr.GetValue(10))
            End If
            dr.Close()
            mvarHangHoa.ACCWork = ACCWork
            mvarHangHoa.DataIOMethod = DataIOMethod
            mvarHangHoa.Load(True)
            cmd = Nothing
            Return True
        Catch ex As Exception
            Load = False
            If Not dr Is Nothing AndAlso Not dr.IsClosed Then dr.Close()
            MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function

    ' Save Object, insert when ID = 0 else update
    Public Overrides Function Save() As Boolean
        Dim cmd As New SqlCommand
        ' A zero ID means the object has never been saved: it goes to "_Insert" with @mvarID as an
        ' output parameter the procedure must fill; any other ID goes to "_Update" as an input
        ' key.
        If mvarID = 0 Then
            cmd.CommandText = TableName & "_Insert"
            cmd.Parameters.Add("@mvarID", mvarID)
            cmd.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            cmd.Parameters.Add("@mvarID", mvarID)
            cmd.CommandText = TableName & "_Update"
        End If
        cmd.Connection = DBWork
        cmd.CommandType = CommandType.StoredProcedure
        ' Pass parameters to store
        cmd.Parameters.Add("@mvarParent", mvarParent)
        cmd.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        cmd.Parameters.Add("@mvarHangHoa", mvarHangHoa.ID)
        cmd.Parameters.Add("@mvarSoLuong", mvarSoLuong)
        cmd.Parameters.Add("@mvarDonGia", mvarDonGia)
        cmd.Parameters.Add("@mvarThanhTien", mvarThanhTien)
        cmd.Parameters.Add("@mvarTyLeGiamTru", mvarTyLeGiamTru)
        cmd.Parameters.Add("@mvarSoTienGiamTru", mvarSoTienGiamTru)
        cmd.Parameters.Add("@mvarTongSoTien", mvarTongSoTien)
        cmd.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        Try
            cmd.ExecuteNonQuery()
            ' After an insert the new key is read from the output parameter, so a second Save
            ' updates that row instead of inserting again. Example: a new object whose procedure
            ' returns 57 gets mvarID 57, and its next Save calls "_Update" with 57.
            If mvarID = 0 Then mvarID = cmd.Parameters("@mvarID").Value
            Save = True
        Catch ex As Exception
            ' A failed command shows the error and returns False with mvarID unchanged.
            MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Save = False
        End Try
        cmd = Nothing
    End Function

    ' Save Object, insert when ID = 0 else update
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDbCommand
        ' Insert sends no ID parameter and update sends it first; because OleDb binds by position,
        ' the update procedure's first parameter must be the ID and the insert procedure's first
        ' must be the parent.
        If mvarID = 0 Then
            cmd.CommandText = TableName & "_Insert"
        Else
            cmd.Parameters.Add("@mvarID", mvarID)
            cmd.CommandText = TableName & "_Update"
        End If
        cmd.Connection = ACCWork
        cmd.CommandType = CommandType.StoredProcedure
        ' Pass parameters to store
        cmd.Parameters.Add("@mvarParent", mvarParent)
        cmd.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        cmd.Parameters.Add("@mvarHangHoa", mvarHangHoa.ID)
        cmd.Parameters.Add("@mvarSoLuong", mvarSoLuong)
        cmd.Parameters.Add("@mvarDonGia", mvarDonGia)
        cmd.Parameters.Add("@mvarThanhTien", mvarThanhTien)
        cmd.Parameters.Add("@mvarTyLeGiamTru", mvarTyLeGiamTru)
        cmd.Parameters.Add("@mvarSoTienGiamTru", mvarSoTienGiamTru)
        cmd.Parameters.Add("@mvarTongSoTien", mvarTongSoTien)
        cmd.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        Try
            cmd.ExecuteNonQuery()
            If mvarID = 0 Then
                ' Get the ID of the inserted object
                Dim cmdID As New OleDbCommand
                cmdID.Connection = ACCWork
                ' @@IDENTITY returns the last autonumber generated on this connection, so it must
                ' run on ACCWork right after the insert.
                cmdID.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = cmdID.ExecuteScalar()
                    cmdID = Nothing
                Catch exID As Exception
                    cmdID = Nothing
                    ' If this step fails the row is already inserted, yet the method returns False
                    ' and mvarID stays 0.
                    MessageBox.Show(exID.Message.ToString & "Can't get object's ID after inserted to database", Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Save = False
        End Try
        cmd = Nothing
    End Function

    ' Copy Object
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BFOGiaoDichSLGiaVatTu1
        Try
            ' This construction runs the constructor and increments the instance count; the next
            ' line replaces the object with a clone, and MemberwiseClone runs no constructor and
            ' carries TableName over with every other field.
            Dim objBFO As New BFOGiaoDichSLGiaVatTu1
            ' The copy is shallow: HangHoa and the wired control fields refer to the same objects
            ' as the original, so changing the copy's item object changes the original's too.
            objBFO = CType(Me.MemberwiseClone(), BFOGiaoDichSLGiaVatTu1)
            ' A zero ID makes the next Save insert a new row instead of updating the original's.
            objBFO.ID = 0
            If IsSave = True Then
                If IsAccess = False Then
                    ' The result of Save is not checked; after a failed save the returned copy
                    ' keeps ID 0. If an exception occurs the function returns Nothing.
                    objBFO.Save()
                Else
                    objBFO.Save(True)
                End If
            End If
            Copy = objBFO
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function

    ' Delete Object where ID = mvarID
    Public Overrides Function Delete() As Boolean
        Dim cmd As New SqlCommand
        ' Only delete object is saved in database. ID >0 
        If mvarID = 0 Then Return True

        cmd = New SqlCommand
        cmd.CommandText = TableName & "_Delete"
        cmd.Connection = DBWork
        cmd.CommandType = CommandType.StoredProcedure
        ' Pass parameters to store
        cmd.Parameters.Add("@mvarID", mvarID)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ' The function ends without a Return after the message, so a failed delete yields
            ' False.
            MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
        cmd = Nothing
    End Function

    ' Delete Object where ID = mvarID
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDbCommand

        ' Only delete object is saved in database. ID >0 
        If mvarID = 0 Then Return True

        cmd = New OleDbCommand
        cmd.CommandText = TableName & "_Delete"
        cmd.Connection = ACCWork
        cmd.CommandType = CommandType.StoredProcedure
        ' Pass parameters to store
        cmd.Parameters.Add("@mvarID", mvarID)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
        cmd = Nothing
    End Function

    ' Delete Object theo Parent
    Public Overloads Function DeleteByParent() As Boolean
        Dim cmd As New SqlCommand
        ' Only delete object is saved in database. ID >0 
        If mvarID = 0 Then Return True

        cmd = New SqlCommand
        ' Removes every row whose parent equals mvarParent, not just this row. The guard above
        ' tests this object's own ID, so an unsaved object deletes nothing even when Parent is
        ' set.
        cmd.CommandText = TableName & "_Delete_ByParent"
        cmd.Connection = DBWork
        cmd.CommandType = CommandType.StoredProcedure
        ' Pass parameters to store
        cmd.Parameters.Add("@mvarParent", mvarParent)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
        cmd = Nothing
    End Function

    ' Delete Object theo Parent
    Public Overloads Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDbCommand

        ' Only delete object is saved in database. ID >0 
        If mvarID = 0 Then Return True

        cmd = New OleDbCommand
        ' Same steps on ACCWork; the single @mvarParent parameter is bound by position.
        cmd.CommandText = TableName & "_Delete_ByParent"
        cmd.Connection = ACCWork
        cmd.CommandType = CommandType.StoredProcedure
        ' Pass parameters to store
        cmd.Parameters.Add("@mvarParent", mvarParent)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
        cmd = Nothing
    End Function
#End Region

End Class
