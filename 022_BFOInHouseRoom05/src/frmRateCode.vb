' Edits one BFORateCode record through text boxes, user and market combo boxes, two date pickers
' and a list view of rate code details. ShowObject copies the object into the controls, and
' TakeObject copies them back when cmdOk_Click runs after CheckValid. The caller sets mObject,
' Col, UserLogin, ColMarket, InputData and IsSaveInput, and calls PrepareControls before
' ShowObject so the market name can be matched. With InputData set, each accepted record is added
' to Col, optionally saved first, and a fresh object is shown so several records can be entered in
' one session; otherwise OK just closes the dialog. Edits and combo changes enable Ok.
Option Compare Text
Imports System.Data.SqlClient
Imports BNH_SECURYTY05
Imports BLData60
Imports BSHotelSercurity.BSHSubFunctions
Imports BLKhachHang1.BLKhachHang
Imports BSHotelSercurity
Partial Friend Class frmRateCode
    ''' <summary>
    ''' Target collection in input mode; its DBWork, DataIOMethod, TableName and Title are copied
    ''' onto every record added and onto each fresh replacement.
    ''' </summary>
    Private mvarCol As BFOColRateCode
    ''' <summary>
    ''' Selects multi-entry mode: cmdNone is shown, and Ok adds the record to mvarCol and keeps the
    ''' form open instead of closing it.
    ''' </summary>
    Private mvarInputData As Boolean
    ''' <summary>
    ''' The record shown and edited; txt_KeyChange is the only handler that checks it for Nothing,
    ''' so it must be set before the form shows or raises events.
    ''' </summary>
    Private mvarObjCurrent As BFORateCode
    ''' <summary>
    ''' When True each accepted record is saved to the database before being added to mvarCol; when
    ''' False it is only added to the collection.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    Private mvarColNguoiDung As BSColNguoiDung
    Private mvarUserLogin As BSNguoiDung
    ''' <summary>
    ''' Source list for cboMarket; when Nothing, PrepareControls leaves the combo empty and
    ''' ShowObject cannot match a market.
    ''' </summary>
    Private mvarColMarket As BLColMaTenParent

    Public Property ColNguoiDung() As BSColNguoiDung
        Get
            ColNguoiDung = mvarColNguoiDung
        End Get
        Set(ByVal Value As BSColNguoiDung)
            mvarColNguoiDung = Value
        End Set
    End Property

    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    Public Property UserLogin() As BSNguoiDung
        Get
            UserLogin = mvarUserLogin
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the same field as mvarObjCurrent, so after an input-mode Ok it returns the new blank
    ''' record, not the one just added.
    ''' </summary>
    Public Property mObject() As BFORateCode
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BFORateCode)
            mvarObjCurrent = Value
        End Set
    End Property
    ''' <summary>
    ''' A read-only object, or any exception while checking it, gives False, which makes cmdOk_Click
    ''' stop before TakeObject changes anything.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch E As Exception
            MessageBox.Show(E.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True
    End Function
    Public Property ColMarket() As BLColMaTenParent
        Get
            ColMarket = mvarColMarket
        End Get
        Set(ByVal value As BLColMaTenParent)
            mvarColMarket = value
        End Set
    End Property
    'Dùng cho trường hợp Input, lúc này cần biết hỏi Title
    Public Property Col() As BFOColRateCode
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BFOColRateCode)
            mvarCol = Value
        End Set
    End Property

    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    ''' <summary>
    ''' Enables Ok once any listed box holds non-blank text on an editable object; it never disables
    ''' Ok, so clearing a box leaves it enabled. sender is Object, so .text is resolved at run time.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParrent.TextChanged, txtMa.TextChanged, txtTen.TextChanged, txtGhiChu.TextChanged, txtDiscountFB.TextChanged, txtDiscountLaundry.TextChanged, txtDiscountOther.TextChanged, txtDiscountMinibar.TextChanged, txtCapDo.TextChanged, txtTGTN.TextChanged, txtTGTN2.TextChanged
        If Not (mvarObjCurrent Is Nothing) Then
            If Not mvarObjCurrent.IsReadOnly Then
                If sender.text.trim <> "" Then
                    cmdOk.Enabled = True
                End If
            End If
        End If
    End Sub

    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtParrent.KeyDown, txtMa.KeyDown, txtTen.KeyDown, txtGhiChu.KeyDown, txtDiscountFB.KeyDown, txtDiscountLaundry.KeyDown, txtDiscountOther.KeyDown, txtDiscountMinibar.KeyDown, txtCapDo.KeyDown, txtTGTN.KeyDown, txtTGTN2.KeyDown
        ' Enter is turned into a Tab keystroke, moving focus to the next control in tab order.
        If e.KeyCode = Keys.Enter Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParrent.GotFocus, txtMa.GotFocus, txtTen.GotFocus, txtGhiChu.GotFocus, txtDiscountFB.GotFocus, txtDiscountLaundry.GotFocus, txtDiscountOther.GotFocus, txtDiscountMinibar.GotFocus, txtCapDo.GotFocus, txtTGTN.GotFocus, txtTGTN2.GotFocus
        ' Only editable boxes turn yellow on focus, and txt_UnHilight turns them white again, so
        ' read-only boxes keep their own colour.
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtParrent.LostFocus, txtMa.LostFocus, txtTen.LostFocus, txtGhiChu.LostFocus, txtDiscountFB.LostFocus, txtDiscountLaundry.LostFocus, txtDiscountOther.LostFocus, txtDiscountMinibar.LostFocus, txtCapDo.LostFocus, txtTGTN.LostFocus, txtTGTN2.LostFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' CheckValid must pass before TakeObject, and TakeObject before anything is copied or
        ' saved; a failed conversion in TakeObject leaves earlier fields already assigned but
        ' stops here.
        If CheckValid() Then
            If TakeObject() Then
                If mvarInputData Then
                    'Thêm mới như update, để báo là đã cập nhật vô col bên ngoài
                    mvarObjCurrent.DBWork = mvarCol.DBWork
                    mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                    mvarObjCurrent.TableName = mvarCol.TableName
                    mvarObjCurrent.Title = mvarCol.Title
                    ' NguoiDung2 is set from the login only for a new record (ID 0), while
                    ' NguoiDung is set on every Ok, replacing any user picked in cboNguoiDung.
                    If mvarObjCurrent.ID = 0 Then
                        mvarObjCurrent.NguoiDung2 = mvarUserLogin
                    End If
                    mvarObjCurrent.NguoiDung = mvarUserLogin

                    ' Save runs before Add, so with IsSaveInput the record is stored before the
                    ' collection holds it; without it the caller must persist mvarCol.
                    If mvarIsSaveInput Then mvarObjCurrent.Save()
                    mvarCol.Add(mvarObjCurrent)
                    ' A new instance replaces the added one so further edits do not change the
                    ' object now held by mvarCol.
                    mvarObjCurrent = New BFORateCode(mvarCol.TableName)
                    'Đặc biệt phải cho ra connection, thực hiện Work
                    mvarObjCurrent.DBWork = mvarCol.DBWork
                    mvarObjCurrent.ACCWork = mvarCol.ACCWork
                    mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                    mvarObjCurrent.Title = mvarCol.Title
                    mvarObjCurrent.TableName = mvarCol.TableName
                    ' ShowObject sets text boxes and combos, whose change events enable Ok, so Ok
                    ' is disabled afterwards; Cancel is disabled too, leaving cmdNone as the way
                    ' out once a record is added.
                    ShowObject()
                    cmdOk.Enabled = False
                    cmdCancel.Enabled = False
                Else
                    ' Outside input mode the dialog closes with OK and the caller reads mObject,
                    ' which TakeObject has already filled.
                    DialogResult = DialogResult.OK
                End If
            End If
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' Closes with OK without taking the controls; in input mode the accepted records are
        ' already in mvarCol.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmRateCode_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' NotifyDefault(True) draws Ok as the default button; Ok starts disabled and is enabled by
        ' the first edit.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' Ok moves to Cancel's spot before Cancel moves to cmdNone's, so the hidden cmdNone
            ' leaves no gap; reversing the two lines would put both buttons in the same place.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    ''' <summary>
    ''' Disables Ok and None for a read-only object but leaves the text boxes editable; on an
    ''' exception the function returns the Boolean default, False.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            End If
            Return True
        Catch E As Exception
            MessageBox.Show(E.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtParrent.KeyPress, txtDiscountFB.KeyPress, txtDiscountLaundry.KeyPress, txtDiscountOther.KeyPress, txtDiscountMinibar.KeyPress, txtCapDo.KeyPress
        ' Keys that BNHDataLibrary.IsNumber rejects are marked Handled so the character is not
        ' inserted; only the numeric boxes listed in Handles are filtered.
        If Not BNHDataLibrary.IsNumber(e) Then
            e.Handled = True
        End If
    End Sub
    Friend Function ShowObject() As Boolean
        Try
            With mvarObjCurrent
                ' A new record gets the login user as both NguoiDung and NguoiDung2 before the
                ' combos are matched, so both combos show that user.
                If .ID = 0 Then
                    'Các trường tự phát
                    .NguoiDung = mvarUserLogin
                    .NguoiDung2 = mvarUserLogin
                End If

                ' A zero value shows as 0 and any other value is formatted with FORMAT_NUMBER; IIf
                ' evaluates both branches before choosing.
                txtParrent.Text = IIf(.Parrent <> 0, .Parrent.ToString(FORMAT_NUMBER), 0)
                txtMa.Text = .Ma
                txtTen.Text = .Ten
                txtGhiChu.Text = .GhiChu
                txtDiscountFB.Text = IIf(.DiscountFB <> 0, .DiscountFB.ToString(FORMAT_NUMBER), 0)
                txtDiscountLaundry.Text = IIf(.DiscountLaundry <> 0, .DiscountLaundry.ToString(FORMAT_NUMBER), 0)
                txtDiscountOther.Text = IIf(.DiscountOther <> 0, .DiscountOther.ToString(FORMAT_NUMBER), 0)
                txtDiscountMinibar.Text = IIf(.DiscountMinibar <> 0, .DiscountMinibar.ToString(FORMAT_NUMBER), 0)
                ' FindStringExact returns -1 when no name matches, clearing the selection; a
                ' change of index raises Combo_SelectedIndexChanged, which writes SelectedItem
                ' back into the object.
                cboNguoiDung.SelectedIndex = cboNguoiDung.FindStringExact(.NguoiDung.UserName.Trim)
                txtCapDo.Text = IIf(.CapDo <> 0, .CapDo.ToString(FORMAT_NUMBER), 0)
                ' Shows the stored time unless it equals BNH_MIN_DATE, else the current time;
                ' TakeObject never reads this box back.
                txtTGTN.Text = IIf(.TGTN <> BNH_MIN_DATE, .TGTN, Date.Now)

                cboNguoiDung2.SelectedIndex = cboNguoiDung2.FindStringExact(.NguoiDung2.UserName.Trim)

                txtTGTN2.Text = IIf(.TGTN2 <> BNH_MIN_DATE, .TGTN2, Date.Now)
                'Ngày 
                Dim dNgay As Date
                Try
                    ' The server date is preferred; if fetching it fails, the local clock is used.
                    Call BSHSubFunctions.GetServeDate(dNgay, mvarObjCurrent.DBWork)
                Catch E As Exception
                    dNgay = Now() ' Mặc nhiên , không hiểu sao vô đây có DBWork bị thay đổi
                End Try

                ' Unset dates default from the server day D: Arrival becomes D and Departure
                ' becomes D plus one year, both without a time part.
                If mvarObjCurrent.DateFrom > BNH_MIN_DATE Then
                    dtpArrival.Value = mvarObjCurrent.DateFrom
                Else
                    dtpArrival.Value = dNgay.Date
                End If
                If mvarObjCurrent.DateTo > BNH_MIN_DATE Then
                    dtpDeparture.Value = mvarObjCurrent.DateTo
                Else
                    dtpDeparture.Value = dNgay.AddYears(1).Date
                End If
                ShowRateCodeDetails()
                ' The market is matched by its Ten; setting the index raises
                ' cboMarket_SelectedIndexChanged, which assigns the selected item to Market again.
                cboMarket.SelectedIndex = cboMarket.FindStringExact(.Market.Ten.Trim)

            End With
            Return True
        Catch E As Exception
            MessageBox.Show(E.Message.ToString, "Show Object", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Lists mvarObjCurrent.RateCodeDetails into this form's list view with AddNew True; the
    ''' overload below targets any list view and passes AddNew through.
    ''' </summary>
    Public Function ShowRateCodeDetails() As Boolean
        Try
            Call BFORateCodeDetails_Ctrl.ShowToListView(mvarObjCurrent.RateCodeDetails, Me.lvListview, True)
        Catch E As Exception
            MessageBox.Show(E.Message.ToString, "Show Details", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function ShowRateCodeDetails(ByRef Lv As ListView, Optional ByRef AddNew As Boolean = True) As Boolean
        Try
            Call BFORateCodeDetails_Ctrl.ShowToListView(mvarObjCurrent.RateCodeDetails, Lv, AddNew)
        Catch E As Exception
            MessageBox.Show(E.Message.ToString, "Show Details", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Friend Function TakeObject() As Boolean
        Try
            With mvarObjCurrent
                ' Blank boxes become 0; CInt and CDbl use the current culture, and CInt rounds
                ' halves to even, so 2.5 gives 2 and 3.5 gives 4.
                .Parrent = If(txtParrent.Text.Trim <> "", CInt(txtParrent.Text.Trim), 0)
                .Ma = txtMa.Text.Trim
                .Ten = txtTen.Text.Trim
                .GhiChu = txtGhiChu.Text.Trim
                .DiscountFB = If(txtDiscountFB.Text.Trim <> "", CDbl(txtDiscountFB.Text.Trim), 0)
                .DiscountLaundry = If(txtDiscountLaundry.Text.Trim <> "", CDbl(txtDiscountLaundry.Text.Trim), 0)
                .DiscountOther = If(txtDiscountOther.Text.Trim <> "", CDbl(txtDiscountOther.Text.Trim), 0)
                .DiscountMinibar = If(txtDiscountMinibar.Text.Trim <> "", CDbl(txtDiscountMinibar.Text.Trim), 0)
                .CapDo = If(txtCapDo.Text.Trim <> "", CInt(txtCapDo.Text.Trim), 0)
                ' TGTN becomes the current time on every save and TGTN2, the creation time, only on
                ' a new record, so text typed into txtTGTN and txtTGTN2 is never read back.
                .TGTN = Date.Now
                If .ID = 0 Then .TGTN2 = Date.Now
                ' Only the date part of each picker is stored.
                .DateFrom = dtpArrival.Value.Date
                .DateTo = dtpDeparture.Value.Date
            End With
            ' Any conversion failure is reported and the function returns the Boolean default,
            ' False, so cmdOk_Click stops.
            Return True
        Catch E As Exception
            MessageBox.Show(E.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function PrepareControls() As Boolean
        Try
            If Not (mvarColMarket Is Nothing) Then
                ' Must run before ShowObject, which looks the market up by name in this combo.
                mvarColMarket.ShowToComboBox(Me.cboMarket)
            End If
            Return True
        Catch E As Exception
            MessageBox.Show(E.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    'Function cho phép tạo các header cho Listview tùy thuộc hoàn toàn theo mục đích sử dụng
    Public Function CreateHeaderListview() As Boolean
        'Với mỗi Listview, cần tạo ra các Colum khác nhau, có thể set ở đây
        'Dùng để tham khảo cách tạo headercolumn cho Listview
        'mục đích sử dụng cho listview Details
        'Tìm ColumnWidth
        Dim nColumnWidth As Integer
        nColumnWidth = lvListview.Width
        lvListview.View = View.Details
        Try
            ' Widths are quarter fractions of the list view width: at 400 pixels the columns are
            ' 100, 100 and 150, using 350 of the 400.
            lvListview.Columns.Add("Room Type", CInt(1 * nColumnWidth / 4), HorizontalAlignment.Left)
            lvListview.Columns.Add("Rate", CInt(1 * nColumnWidth / 4), HorizontalAlignment.Left)
            lvListview.Columns.Add("Benefits", CInt(1.5 * nColumnWidth / 4), HorizontalAlignment.Left)
            Return True
        Catch E As Exception
            MessageBox.Show(E.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ' ResetControls 
    Protected Friend Function ResetControls() As Boolean
        Try
            ' Numeric boxes get 0 and the rest are cleared; the date pickers, market combo and
            ' list view are left as they are. Each assignment raises TextChanged, so the 0 values
            ' enable Ok on an editable object.
            txtParrent.Text = "0"
            txtMa.Text = ""
            txtTen.Text = ""
            txtGhiChu.Text = ""
            txtDiscountFB.Text = "0"
            txtDiscountLaundry.Text = "0"
            txtDiscountOther.Text = "0"
            txtDiscountMinibar.Text = "0"
            cboNguoiDung.Text = ""
            txtCapDo.Text = "0"
            txtTGTN.Text = ""
            cboNguoiDung2.Text = ""
            txtTGTN2.Text = ""
            Return True
        Catch E As Exception
            MessageBox.Show(E.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles cboNguoiDung.SelectedIndexChanged, cboNguoiDung2.SelectedIndexChanged
        Try
            ' Select Case True runs the first branch whose condition is True, here the one naming
            ' the combo that raised the event.
            Select Case True
                Case sender Is cboNguoiDung
                    ' SelectedItem is assigned directly, so an index of -1 sets the user to
                    ' Nothing.
                    mvarObjCurrent.NguoiDung = cboNguoiDung.SelectedItem
                Case sender Is cboNguoiDung2
                    mvarObjCurrent.NguoiDung2 = cboNguoiDung2.SelectedItem

            End Select
            If Not mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an empty detail collection on the current record's DBWork with AutoIncrement IO and
    ''' opens the InputData dialog on it. If that dialog returns True and mColAdd is given, each
    ''' entered item is appended to mColAdd. The new collection is returned either way; after an
    ''' exception the function returns Nothing.
    ''' </summary>
    Public Function CreateInputRateCode(Optional ByRef mColAdd As BFOColRateCodeDetails = Nothing) As BFOColRateCodeDetails
        'Tạo col dữ liệu rỗng, cần phân biệt col nào thao tác ở server và col nào ở client
        Dim mColRateCodeDetails As BFOColRateCodeDetails
        Try
            mColRateCodeDetails = New BFOColRateCodeDetails
            mColRateCodeDetails.Title = "Rate Code Details"

            mColRateCodeDetails.DBWork = mvarObjCurrent.DBWork
            'DataIOMethod là setting thuần túy ở server
            mColRateCodeDetails.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.AutoIncrement

            If BFORateCodeDetails_Ctrl.InputData(mvarObjCurrent.DBWork, mColRateCodeDetails, mvarUserLogin, "New Rate Code", True) Then
                If Not mColAdd Is Nothing Then

                    For Each RCTChild As BFORateCodeDetails In mColRateCodeDetails
                        mColAdd.Add(RCTChild)
                        RCTChild = Nothing
                    Next

                End If
            End If
            'Đưa giá trị cột rỗng về kết quả
            Return mColRateCodeDetails
        Catch E As Exception
            MessageBox.Show(E.Message.ToString, "New Rate Code Details", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub lvListview_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListview.DoubleClick
        Try
            If lvListview.SelectedItems(0) Is Nothing Then Exit Sub

            ' An item whose Tag is a String starts entry of new details, which CreateInputRateCode
            ' appends to the current record's details. Only the new items are then listed, with
            ' AddNew False.
            If TypeOf (lvListview.SelectedItems(0).Tag) Is String Then
                Dim cColKhach As New BFOColRateCodeDetails
                cColKhach = CreateInputRateCode(mvarObjCurrent.RateCodeDetails)
                If Not cColKhach Is Nothing Then
                    If cColKhach.Count > 0 Then
                        Call BFORateCodeDetails_Ctrl.ShowToListView(cColKhach, Me.lvListview, False)
                        cmdOk.Enabled = True
                        cmdNone.Enabled = True
                    End If
                End If
            Else
                Dim ctRateCodeDetails As BFORateCodeDetails
                ' Any other Tag is taken to be an existing detail, edited in a dialog, saved, and
                ' redrawn at the same row index; Ok is enabled after the dialog even when Save
                ' returns False.
                ctRateCodeDetails = lvListview.SelectedItems(0).Tag

                If Not ctRateCodeDetails.IsReadOnly Then
                    If BFORateCodeDetails_Ctrl.Show(ctRateCodeDetails, "Edit", mvarUserLogin) = True Then
                        If ctRateCodeDetails.Save Then
                            BFORateCodeDetails_Ctrl.ShowToListView(ctRateCodeDetails, lvListview, lvListview.SelectedItems(0).Index)
                        End If
                        cmdOk.Enabled = True
                    End If
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cboMarket_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMarket.SelectedIndexChanged
        ' Unlike the user combos, this enables Ok without checking IsReadOnly; CheckValid still
        ' blocks saving a read-only record.
        mvarObjCurrent.Market = cboMarket.SelectedItem
        cmdOk.Enabled = True
    End Sub

    Private Sub lvListview_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListview.SelectedIndexChanged

    End Sub

End Class
