''' <summary>
''' Runs a modal dialog for entering or editing a BFOGiaoDichKhach and its four detail collections:
''' ChiTietGiayTo, ChiTietPhong, ChiTietNhaHang and ChiTietGiaoDichKhac. Before showing the form,
''' the caller sets the lookup collections, Col, mObject and InputData. InputData decides what OK
''' does: it either closes the dialog with the edited mObject, or commits the entry into Col and
''' starts a fresh one in place. Double-clicking a detail list either opens an input for new details
''' (row Tag is a String) or edits the tagged detail object. Each path rewrites a subtotal box,
''' whose TextChanged handler recomputes TongSoTien, which in turn refreshes lblSpell.
''' </summary>
Friend Class frmGiaoDichKhach

#Region " Private Data Variables "

    'Output parameters
    Private mvarCol As BFOColGiaoDichKhach
    ''' <summary>
    ''' Mode switch. True keeps the dialog open and appends each committed entry to mvarCol; False
    ''' edits mvarObjCurrent alone and closes on OK. It also decides whether child objects take
    ''' DBWork and DataIOMethod from mvarCol or from mvarObjCurrent.
    ''' </summary>
    Private mvarInputData As Boolean
    'Input parameters
    Private mvarColPhanLoaiKhach As BLData60.BLColIndex
    ''' <summary>
    ''' Set by NewCustomer_Click so that txtMaKH_TextChanged skips its lookup by code; nothing in
    ''' this class sets it back to False.
    ''' </summary>
    Private bFlagNewCustomer As Boolean

    ''' <summary>
    ''' The lookup collections held in these fields are only handed to the child Show and InputData
    ''' dialogs; this class never changes their contents.
    ''' </summary>
    Private mvarColNhaHang As GiaoDichNhaHang.BFOColNhaHang
    ''' <summary>
    ''' Passed to the room dialogs when creating a BFOGiaoDichPhong, while Nothing is passed in its
    ''' place when an existing row is edited.
    ''' </summary>
    Private mvarPhongNgamDinh As BLFOPhong05.BFOPhong

    ''' <summary>
    ''' When True, OK starts enabled on load; otherwise it stays disabled until a combo selection, a
    ''' detail double-click or a customer change enables it.
    ''' </summary>
    Public bIsEndSession As Boolean = False

    ''' <summary>
    ''' The entry bound to the controls. In input mode it is replaced by a new object after each
    ''' commit, so a reference taken earlier points to the committed entry.
    ''' </summary>
    Private mvarObjCurrent As BFOGiaoDichKhach
    ''' <summary>
    ''' Read only in input mode: when True, each committed entry is saved before it is added to
    ''' mvarCol.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    Private mvarColHangHoa As BLKVatTu60.BLColVatTu1
    Private mvarColDichVu As BLKVatTu60.BLColVatTu1
    Private mvarColPhong As BLFOPhong05.BFOColPhong
    Private mvarColPhanLoaiGiayTo As BLData60.BLColIndex

    Public Property PhongNgamDinh() As BLFOPhong05.BFOPhong
        Get
            Return mvarPhongNgamDinh
        End Get
        Set(ByVal Value As BLFOPhong05.BFOPhong)
            mvarPhongNgamDinh = Value
        End Set
    End Property

    Public Property ColNhaHang() As GiaoDichNhaHang.BFOColNhaHang
        Get
            Return mvarColNhaHang
        End Get
        Set(ByVal Value As GiaoDichNhaHang.BFOColNhaHang)
            mvarColNhaHang = Value
        End Set
    End Property

    Public Property ColPhanLoaiKhach() As BLData60.BLColIndex
        Get
            Return mvarColPhanLoaiKhach
        End Get
        Set(ByVal Value As BLData60.BLColIndex)
            mvarColPhanLoaiKhach = Value
        End Set
    End Property

#End Region

#Region " Constructor and Shared Methods "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region " Public Properties and Read-only Properties "

    Public Property ColPhanLoaiGiayTo() As BLData60.BLColIndex
        Get
            Return mvarColPhanLoaiGiayTo
        End Get
        Set(ByVal Value As BLData60.BLColIndex)
            mvarColPhanLoaiGiayTo = Value
        End Set
    End Property

    Public Property ColPhong() As BLFOPhong05.BFOColPhong
        Get
            Return mvarColPhong
        End Get
        Set(ByVal Value As BLFOPhong05.BFOColPhong)
            mvarColPhong = Value
        End Set
    End Property

    Public Property ColDichVu() As BLKVatTu60.BLColVatTu1
        Get
            Return mvarColDichVu
        End Get
        Set(ByVal Value As BLKVatTu60.BLColVatTu1)
            mvarColDichVu = Value
        End Set
    End Property

    Public Property ColHangHoa() As BLKVatTu60.BLColVatTu1
        Get
            Return mvarColHangHoa
        End Get
        Set(ByVal Value As BLKVatTu60.BLColVatTu1)
            mvarColHangHoa = Value
        End Set
    End Property

    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    ''' <summary>
    ''' Wraps the same field as mvarObjCurrent, so after an input-mode commit it returns the fresh
    ''' blank entry, not the one just added to Col.
    ''' </summary>
    Public Property mObject() As BFOGiaoDichKhach
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As BFOGiaoDichKhach)
            mvarObjCurrent = Value
        End Set
    End Property

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Only txtTGTN is checked: its trimmed text must convert with CDate under the current culture.
    ''' Blank or unparsable text jumps to Invalid, shows the error with Col.Title as caption and
    ''' returns False; the parsed value itself is discarded.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim sMsg As String
        Try
            Dim t As Date = CDate(Me.txtTGTN.Text.Trim)
        Catch oE As Exception
            sMsg = "TGTN sai"
            GoTo Invalid
        End Try
        Return True
Invalid:
        MessageBox.Show(sMsg, Col.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function

#End Region

    ''' <summary>
    ''' Besides receiving entries, Col supplies DBWork, DataIOMethod, TableName, Title and
    ''' ReportFileName to each entry in input mode.
    ''' </summary>
    Public Property Col() As BFOColGiaoDichKhach
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BFOColGiaoDichKhach)
            mvarCol = Value
        End Set
    End Property
    Public Property InputData() As Boolean
        Get
            Return mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Validation runs before either branch, so a bad txtTGTN blocks both the commit and the OK
        ' close.
        If Not CheckValid() Then Exit Sub
        ' In input mode the dialog stays open for entering several transactions into Col.
        ' Otherwise it edits the single mObject and closes with OK. An entry that cannot be read
        ' back stays in the dialog.
        If mvarInputData Then
            If Not mvarObjCurrent.TakeObject() Then Exit Sub

            ' The collection's settings are copied before Save, so the stored entry uses the same
            ' DBWork, DataIOMethod and TableName as mvarCol; ReportFileName is copied only here,
            ' at commit time.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            If mvarIsSaveInput Then mvarObjCurrent.Save()
            ' The entry is added whether or not it was saved, so with IsSaveInput False it exists
            ' only in mvarCol.
            mvarCol.Add(mvarObjCurrent)

            ' The replacement entry gets the same settings plus ACCWork, then is bound to this
            ' form, cleared and displayed, in that order.
            mvarObjCurrent = New BFOGiaoDichKhach(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName

            mvarObjCurrent.SetControlToObject(Me)
            mvarObjCurrent.ResetControls(Me)
            mvarObjCurrent.ShowObject()
            ' Both buttons are disabled until the next selection or edit re-enables OK; no handler
            ' in this class re-enables Cancel.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            ' TakeObject and Save are not called in this branch; the changes the handlers already
            ' wrote into mvarObjCurrent are left to the caller.
            Me.DialogResult = DialogResult.OK
        End If

    End Sub


    ''' <summary>
    ''' Closes with OK without validation or commit. The button is shown only in input mode, where
    ''' it ends the session, keeping only the entries already added to Col.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmGiaoDichKhach_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' NotifyDefault(True) makes cmdOk draw as the form's default button.
        Me.cmdOk.NotifyDefault(True)

        If bIsEndSession Then
            Me.cmdOk.Enabled = True
        Else
            Me.cmdOk.Enabled = False
        End If

        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' The order of these two moves matters. cmdOk first takes cmdCancel's old spot, then
            ' cmdCancel takes cmdNone's; reversed, both buttons would end at cmdNone's location.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    Public Function PrepareControls() As Boolean
        Try

            PrepareControls = True
            Exit Function
        Catch oE As Exception
            MessageBox.Show(oE.Message.ToString, Me.mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Function

    ''' <summary>
    ''' A selection writes the chosen item straight into mvarObjCurrent, so in edit mode the change
    ''' is live before OK. Any selection in either combo enables OK.
    ''' </summary>
    Public Sub Combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboKhachHang.SelectedIndexChanged, cboNguoiDung.SelectedIndexChanged
        Try
            Select Case True
                Case sender Is Me.cboKhachHang
                    mvarObjCurrent.KhachHang = cboKhachHang.SelectedItem
                Case sender Is Me.cboNguoiDung
                    mvarObjCurrent.NguoiDung = cboNguoiDung.SelectedItem
            End Select
            cmdOk.Enabled = True
        Catch oE As Exception
            MessageBox.Show(oE.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Each list's width is split into equal units, columns take multiples of them, and 5 pixels
    ''' are trimmed from some columns. For a 600-pixel lvChiTietGiayTo the unit is 100, giving
    ''' columns of 295, 150 and 150. Each call appends another set of columns.
    ''' </summary>
    Friend Function CreateHeaderListview()
        Try
            Dim nWidth As Single

            nWidth = lvChiTietGiayTo.Width / 6
            lvChiTietGiayTo.Columns.Add("Tên", CInt(3 * nWidth - 5), HorizontalAlignment.Right)
            lvChiTietGiayTo.Columns.Add("Số", CInt(1.5 * nWidth), HorizontalAlignment.Left)
            lvChiTietGiayTo.Columns.Add("Ngày tháng", CInt(1.5 * nWidth), HorizontalAlignment.Left)

            ' lvChiTietPhong uses eighths: at 800 pixels its columns are 200, 200, 195 and 195.
            nWidth = lvChiTietPhong.Width / 8
            lvChiTietPhong.Columns.Add("Số phòng", CInt(2 * nWidth), HorizontalAlignment.Left)
            lvChiTietPhong.Columns.Add("Ngày đặt", CInt(2 * nWidth), HorizontalAlignment.Left)
            lvChiTietPhong.Columns.Add("Ngày trả", CInt(2 * nWidth - 5), HorizontalAlignment.Right)
            lvChiTietPhong.Columns.Add("Thành tiền", CInt(2 * nWidth - 5), HorizontalAlignment.Right)

            nWidth = lvChiTietNhaHang.Width / 6
            lvChiTietNhaHang.Columns.Add("Ngày tháng", CInt(1.5 * nWidth), HorizontalAlignment.Left)
            lvChiTietNhaHang.Columns.Add("Nhà hàng", CInt(3 * nWidth), HorizontalAlignment.Left)
            lvChiTietNhaHang.Columns.Add("Số tiền", CInt(1.5 * nWidth - 5), HorizontalAlignment.Left)

            nWidth = lvChiTietGiaoDichKhac.Width / 6
            lvChiTietGiaoDichKhac.Columns.Add("Ngày tháng", CInt(1.5 * nWidth), HorizontalAlignment.Left)
            lvChiTietGiaoDichKhac.Columns.Add("Dịch vụ", CInt(3 * nWidth), HorizontalAlignment.Left)
            lvChiTietGiaoDichKhac.Columns.Add("Số tiền", CInt(1.5 * nWidth - 5), HorizontalAlignment.Left)

        Catch oE As Exception
            MessageBox.Show(oE.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function



    Private Sub NewCustomer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNewCustomer.Click
        Dim oObj As BL05KhachHang1.BLKhachHang1
        Try
            ' The flag is raised first, so the txtMaKH.Text assignment below does not start a
            ' lookup by code.
            bFlagNewCustomer = True

            oObj = New BL05KhachHang1.BLKhachHang1(TABLE_KhachHang)
            oObj.Title = "Thêm khách hàng"
            ' Same rule for every child object in this form: DBWork and DataIOMethod come from
            ' mvarCol in input mode and from mvarObjCurrent otherwise.
            If mvarInputData Then
                oObj.DBWork = mvarCol.DBWork
                oObj.DataIOMethod = mvarCol.DataIOMethod
            Else
                oObj.DBWork = mvarObjCurrent.DBWork
                oObj.DataIOMethod = mvarObjCurrent.DataIOMethod
            End If
            ' The new customer is saved only when its dialog is accepted. KhachHang is assigned
            ' before cboKhachHang.Text, so cboKhachHang_TextChanged copies this customer's Ma into
            ' txtMaKH.
            If oObj.Show(mvarColPhanLoaiKhach, oObj.Title) Then
                oObj.Save()
                mvarObjCurrent.KhachHang = oObj
                cboKhachHang.Text = oObj.Ten.Trim
                Me.txtMaKH.Text = oObj.Ma.Trim
                cmdOk.Enabled = True
            End If
        Catch oE As Exception
            MessageBox.Show(oE.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtMaKH_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaKH.TextChanged
        Dim oObj As BL05KhachHang1.BLKhachHang1
        Try
            ' Runs on each change of txtMaKH unless the flag is set, loading a customer by the
            ' trimmed code.
            If bFlagNewCustomer Then Exit Sub
            oObj = New BL05KhachHang1.BLKhachHang1(TABLE_KhachHang)
            oObj.Title = "Thêm khách hàng"
            If mvarInputData Then
                oObj.DBWork = mvarCol.DBWork
                oObj.DataIOMethod = mvarCol.DataIOMethod
            Else
                oObj.DBWork = mvarObjCurrent.DBWork
                oObj.DataIOMethod = mvarObjCurrent.DataIOMethod
            End If
            oObj.Ma = Me.txtMaKH.Text.Trim
            oObj.LoadByMa()
            ' An ID of 0 after LoadByMa counts as not found: the old KhachHang is kept and focus
            ' returns to the box.
            If oObj.ID = 0 Then
                MessageBox.Show("Không tìm thấy khách hàng này trong cơ sở dữ liệu!", "Tìm khách hàng", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtMaKH.Select()
                Exit Sub
            End If
            mvarObjCurrent.KhachHang = oObj
            ' Setting cboKhachHang.Text raises cboKhachHang_TextChanged, which writes KhachHang.Ma
            ' back into txtMaKH.
            cboKhachHang.Text = oObj.Ten.Trim
        Catch oE As Exception
            MessageBox.Show(oE.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all four detail lists, using late binding on sender. A selected row whose
    ''' Tag is a String acts as the add row and opens an input for new details; any other Tag is
    ''' taken as the detail object shown on that row and opened for editing.
    ''' </summary>
    Private Sub lvChiTietGiayTo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvChiTietGiayTo.DoubleClick, lvChiTietPhong.DoubleClick, lvChiTietNhaHang.DoubleClick, lvChiTietGiaoDichKhac.DoubleClick
        Try
            ' A double-click with no selected row does nothing.
            If sender.SelectedItems.Count = 0 Then Exit Sub
            Dim vTag
            vTag = sender.SelectedItems(0).Tag
            If TypeOf vTag Is String Then
                Select Case True
                    Case sender Is Me.lvChiTietGiayTo
                        ' The Create function adds new details to mvarObjCurrent's own collection
                        ' before they are appended to the list; an empty result or Nothing leaves
                        ' the list as it was.
                        Dim colNew As ThongTinGiayTo.BLColThongTinGiayTo = Me.CreateInputThongTinGiayTo(mvarObjCurrent.ChiTietGiayTo)
                        If Not colNew Is Nothing AndAlso colNew.Count > 0 Then
                            colNew.ShowToListView(sender, False)
                        End If
                    Case sender Is Me.lvChiTietPhong
                        Dim colNew As BLFOGiaoDichPhong.BFOColGiaoDichPhong = Me.CreateInputGiaoDichPhong(mvarObjCurrent.ChiTietPhong)
                        If Not colNew Is Nothing AndAlso colNew.Count > 0 Then
                            colNew.ShowToListView(sender, False)
                            ' Writing the subtotal box raises txtTSTienPhong_TextChanged, which
                            ' recomputes TongSoTien.
                            Me.txtTSTienPhong.Text = mvarObjCurrent.ChiTietPhong.TinhTienPhong.ToString
                        End If
                    Case sender Is Me.lvChiTietGiaoDichKhac
                        Dim colNew As BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1 = Me.CreateInputGiaoDichKhac(mvarObjCurrent.ChiTietGiaoDichKhac)
                        If Not colNew Is Nothing AndAlso colNew.Count > 0 Then
                            colNew.ShowToListView(sender, False)
                            Me.txtTSTienKhac.Text = mvarObjCurrent.ChiTietGiaoDichKhac.TinhTongSoTien.ToString
                        End If
                    Case sender Is Me.lvChiTietNhaHang
                        ' These are added one at a time. The Create function returns the object
                        ' even when its dialog was cancelled, and only one with an ID above zero
                        ' is shown and totalled.
                        Dim oNewNhaHang As GiaoDichNhaHang.BFOGiaoDichNhaHang = Me.CreateNewGiaoDichNhaHang(mvarObjCurrent.ChiTietNhaHang)
                        If Not oNewNhaHang Is Nothing AndAlso oNewNhaHang.ID > 0 Then
                            oNewNhaHang.ShowToListView(sender)
                            Me.txtTSTienNhaHang.Text = mvarObjCurrent.ChiTietNhaHang.TinhTongSoTien
                        End If
                End Select
            Else
                Dim oGt As ThongTinGiayTo.BLThongTinGiayTo
                Dim oPhong As BLFOGiaoDichPhong.BFOGiaoDichPhong
                Dim oDichVu As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1
                Dim oNhaHang As GiaoDichNhaHang.BFOGiaoDichNhaHang
                Select Case True
                    Case sender Is Me.lvChiTietGiayTo
                        ' The row is redrawn at its own index only when both the dialog and the
                        ' Save succeed.
                        oGt = sender.SelectedItems(0).Tag
                        If oGt.Show(mvarColPhanLoaiGiayTo, "", "Cập nhật") Then
                            If oGt.Save Then
                                oGt.ShowToListView(sender, sender.SelectedItems(0).Index)
                            End If
                        End If
                    Case sender Is Me.lvChiTietPhong
                        oPhong = sender.SelectedItems(0).Tag
                        ' Nothing is passed where the create path passes mvarPhongNgamDinh.
                        If oPhong.Show(mvarColPhong, mvarColHangHoa, mvarColDichVu, Nothing, "Cập nhật") Then
                            If oPhong.Save Then
                                oPhong.ShowToListView(sender, sender.SelectedItems(0).Index)
                            End If
                        End If
                        ' The subtotal is recomputed even when the edit was cancelled or not
                        ' saved.
                        Me.txtTSTienPhong.Text = mvarObjCurrent.ChiTietPhong.TinhTienPhong.ToString
                    Case sender Is Me.lvChiTietGiaoDichKhac
                        oDichVu = sender.SelectedItems(0).Tag
                        If oDichVu.Show(mvarColDichVu, "Cập nhật") Then
                            If oDichVu.Save Then
                                oDichVu.ShowToListView(sender, sender.SelectedItems(0).Index)
                            End If
                        End If
                        Me.txtTSTienKhac.Text = mvarObjCurrent.ChiTietGiaoDichKhac.TinhTongSoTien.ToString
                    Case sender Is Me.lvChiTietNhaHang
                        oNhaHang = sender.SelectedItems(0).Tag
                        If oNhaHang.Show(mvarColNhaHang, "Cập nhật") Then
                            If oNhaHang.Save Then
                                oNhaHang.ShowToListView(sender, sender.SelectedItems(0).Index)
                            End If
                        End If
                        Me.txtTSTienNhaHang.Text = mvarObjCurrent.ChiTietNhaHang.TinhTongSoTien
                End Select
            End If
            ' Any branch that finishes without an exception enables OK, whether or not anything
            ' changed.
            cmdOk.Enabled = True

            vTag = Nothing
        Catch oE As Exception
            MessageBox.Show(oE.Message.ToString, Me.mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Opens an input for new BLThongTinGiayTo objects under the customer's NguoiGiaoDich, or under
    ''' Ten when that is Nothing or blank. Every resulting object is then copied into mColAdd. After
    ''' an exception, the message is shown and the function returns Nothing, which the caller's
    ''' Nothing check covers.
    ''' </summary>
    Private Function CreateInputThongTinGiayTo(Optional ByRef mColAdd As ThongTinGiayTo.BLColThongTinGiayTo = Nothing) As ThongTinGiayTo.BLColThongTinGiayTo
        Dim obj As ThongTinGiayTo.BLThongTinGiayTo
        Dim oCol As ThongTinGiayTo.BLColThongTinGiayTo
        Dim sTen As String
        Try
            oCol = New ThongTinGiayTo.BLColThongTinGiayTo
            oCol.Title = "Quản lý giấy tờ"
            If mvarInputData Then
                oCol.DBWork = mvarCol.DBWork
                oCol.DataIOMethod = mvarCol.DataIOMethod
            Else
                oCol.DBWork = mvarObjCurrent.DBWork
                oCol.DataIOMethod = mvarObjCurrent.DataIOMethod
            End If
            If Not mvarObjCurrent.KhachHang.NguoiGiaoDich Is Nothing AndAlso mvarObjCurrent.KhachHang.NguoiGiaoDich.Trim <> "" Then
                sTen = mvarObjCurrent.KhachHang.NguoiGiaoDich
            Else
                sTen = mvarObjCurrent.KhachHang.Ten
            End If
            oCol.InputData(mvarColPhanLoaiGiayTo, sTen, oCol.Title, True)

            If Not mColAdd Is Nothing Then
                For Each obj In oCol
                    mColAdd.Add(obj)
                    obj = Nothing
                Next
            End If
            CreateInputThongTinGiayTo = oCol
            Exit Function

        Catch oE As Exception
            MessageBox.Show(oE.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Asks for confirmation with Cancel as the default button; Cancel returns False without
    ''' deleting. An object leaves mColEffect only when its Delete succeeds, but mColDel is emptied
    ''' at the end in every case, and True is returned.
    ''' </summary>
    Private Function DeleteThongTinGiayTo(ByRef mColDel As ThongTinGiayTo.BLColThongTinGiayTo, Optional ByRef mColEffect As ThongTinGiayTo.BLColThongTinGiayTo = Nothing, Optional ByRef lvShow As ListView = Nothing) As Boolean
        Dim obj As ThongTinGiayTo.BLThongTinGiayTo
        Try

            Dim sQuestion As String = "Xoá các giấy tờ phòng này?" & vbCr _
                                     & vbCr _
                                     & "Nếu xoá sẽ không có cách nào khôi phục lại được!"
            If MessageBox.Show(sQuestion, "Xoá đối tượng", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then Exit Function

            For Each obj In mColDel
                If obj.Delete Then
                    If Not mColEffect Is Nothing Then
                        mColEffect.Remove(obj)
                    End If
                End If
                If Not lvShow Is Nothing Then lvShow.Items.RemoveAt(lvShow.SelectedItems(0).Index)

                obj = Nothing
            Next
            mColDel.RemoveAll()
            DeleteThongTinGiayTo = True
            Exit Function
        Catch oE As Exception
            MessageBox.Show(oE.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Creates one BLThongTinGiayTo under the customer's Ten. It is saved and added to mColAdd only
    ''' if its dialog is accepted, yet the object is returned either way.
    ''' </summary>
    Private Function CreateNewThongTinGiayTo(Optional ByRef mColAdd As ThongTinGiayTo.BLColThongTinGiayTo = Nothing) As ThongTinGiayTo.BLThongTinGiayTo
        Dim obj As ThongTinGiayTo.BLThongTinGiayTo
        Try
            obj = New ThongTinGiayTo.BLThongTinGiayTo
            If mvarInputData Then
                obj.DBWork = mvarCol.DBWork
                obj.DataIOMethod = mvarCol.DataIOMethod
            Else
                obj.DBWork = mvarObjCurrent.DBWork
                obj.DataIOMethod = mvarObjCurrent.DataIOMethod
            End If
            obj.Title = "Quản lý giấy tờ"
            If obj.Show(mvarColPhanLoaiGiayTo, mvarObjCurrent.KhachHang.Ten, obj.Title) Then
                obj.Save()
                If Not mColAdd Is Nothing Then mColAdd.Add(obj)
            End If
            CreateNewThongTinGiayTo = obj
            Exit Function

        Catch oE As Exception
            MessageBox.Show(oE.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as CreateInputThongTinGiayTo for BFOGiaoDichPhong: every object from the input
    ''' is copied into mColAdd, and the collection is returned, or Nothing after an exception.
    ''' </summary>
    Private Function CreateInputGiaoDichPhong(Optional ByRef mColAdd As BLFOGiaoDichPhong.BFOColGiaoDichPhong = Nothing) As BLFOGiaoDichPhong.BFOColGiaoDichPhong
        Dim obj As BLFOGiaoDichPhong.BFOGiaoDichPhong
        Dim oCol As BLFOGiaoDichPhong.BFOColGiaoDichPhong
        Try

            oCol = New BLFOGiaoDichPhong.BFOColGiaoDichPhong
            oCol.Title = "Quản lý phòng"
            If mvarInputData Then
                oCol.DBWork = mvarCol.DBWork
                oCol.DataIOMethod = mvarCol.DataIOMethod
            Else
                oCol.DBWork = mvarObjCurrent.DBWork
                oCol.DataIOMethod = mvarObjCurrent.DataIOMethod
            End If

            oCol.InputData(mvarColPhong, mvarColHangHoa, mvarColDichVu, mvarPhongNgamDinh, oCol.Title, True)

            If Not mColAdd Is Nothing Then
                For Each obj In oCol
                    mColAdd.Add(obj)
                    obj = Nothing
                Next
            End If
            CreateInputGiaoDichPhong = oCol
            Exit Function

        Catch oE As Exception
            MessageBox.Show(oE.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Mirrors DeleteThongTinGiayTo: confirmation defaults to Cancel, mColEffect loses only objects
    ''' whose Delete succeeded, and mColDel is cleared at the end.
    ''' </summary>
    Private Function DeleteGiaoDichPhong(ByRef mColDel As BLFOGiaoDichPhong.BFOColGiaoDichPhong, Optional ByRef mColEffect As BLFOGiaoDichPhong.BFOColGiaoDichPhong = Nothing, Optional ByRef lvShow As ListView = Nothing) As Boolean
        Dim obj As BLFOGiaoDichPhong.BFOGiaoDichPhong
        Try

            Dim sQuestion As String = "Xoá các giao dịch phòng này?" & vbCr _
                                     & vbCr _
                                     & "Nếu xoá sẽ không có cách nào khôi phục lại được!"
            If MessageBox.Show(sQuestion, "Xoá đối tượng", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then Exit Function
            For Each obj In mColDel
                If obj.Delete Then
                    If Not mColEffect Is Nothing Then
                        mColEffect.Remove(obj)
                    End If
                End If
                If Not lvShow Is Nothing Then lvShow.Items.RemoveAt(lvShow.SelectedItems(0).Index)

                obj = Nothing
            Next
            mColDel.RemoveAll()
            DeleteGiaoDichPhong = True
            Exit Function
        Catch oE As Exception
            MessageBox.Show(oE.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Single BFOGiaoDichPhong: Show receives mvarPhongNgamDinh, and Save plus the add to mColAdd
    ''' happen only when the dialog is accepted.
    ''' </summary>
    Private Function CreateNewGiaoDichPhong(Optional ByRef mColAdd As BLFOGiaoDichPhong.BFOColGiaoDichPhong = Nothing) As BLFOGiaoDichPhong.BFOGiaoDichPhong
        Dim obj As BLFOGiaoDichPhong.BFOGiaoDichPhong

        Try
            obj = New BLFOGiaoDichPhong.BFOGiaoDichPhong
            If mvarInputData Then
                obj.DBWork = mvarCol.DBWork
                obj.DataIOMethod = mvarCol.DataIOMethod
            Else
                obj.DBWork = mvarObjCurrent.DBWork
                obj.DataIOMethod = mvarObjCurrent.DataIOMethod
            End If
            obj.Title = "Giao dịch phòng"

            If obj.Show(mvarColPhong, mvarColHangHoa, mvarColDichVu, mvarPhongNgamDinh, obj.Title) Then
                obj.Save()
                If Not mColAdd Is Nothing Then mColAdd.Add(obj)
            End If
            CreateNewGiaoDichPhong = obj
            Exit Function

        Catch oE As Exception
            MessageBox.Show(oE.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same confirm, delete and clear sequence as the other Delete functions, for
    ''' BFOGiaoDichNhaHang objects.
    ''' </summary>
    Private Function DeleteGiaoDichNhaHang(ByRef mColDel As GiaoDichNhaHang.BFOColGiaoDichNhaHang, Optional ByRef mColEffect As GiaoDichNhaHang.BFOColGiaoDichNhaHang = Nothing, Optional ByRef lvShow As ListView = Nothing) As Boolean
        Dim obj As GiaoDichNhaHang.BFOGiaoDichNhaHang
        Try

            Dim sQuestion As String = "Xoá các giao dịch nhà hàng này?" & vbCr _
                                     & vbCr _
                                     & "Nếu xoá sẽ không có cách nào khôi phục lại được!"
            If MessageBox.Show(sQuestion, "Xoá đối tượng", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then Exit Function
            For Each obj In mColDel
                If obj.Delete Then
                    If Not mColEffect Is Nothing Then
                        mColEffect.Remove(obj)
                    End If
                End If
                If Not lvShow Is Nothing Then lvShow.Items.RemoveAt(lvShow.SelectedItems(0).Index)

                obj = Nothing
            Next
            mColDel.RemoveAll()
            DeleteGiaoDichNhaHang = True
            Exit Function
        Catch oE As Exception
            MessageBox.Show(oE.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The object is returned even when its dialog is cancelled; the double-click handler shows it
    ''' only when its ID is above zero.
    ''' </summary>
    Private Function CreateNewGiaoDichNhaHang(Optional ByRef mColAdd As GiaoDichNhaHang.BFOColGiaoDichNhaHang = Nothing) As GiaoDichNhaHang.BFOGiaoDichNhaHang
        Dim obj As GiaoDichNhaHang.BFOGiaoDichNhaHang

        Try
            obj = New GiaoDichNhaHang.BFOGiaoDichNhaHang
            If mvarInputData Then
                obj.DBWork = mvarCol.DBWork
                obj.DataIOMethod = mvarCol.DataIOMethod
            Else
                obj.DBWork = mvarObjCurrent.DBWork
                obj.DataIOMethod = mvarObjCurrent.DataIOMethod
            End If
            obj.Title = "Giao dịch nhà hàng"

            If obj.Show(mvarColNhaHang, obj.Title) Then
                obj.Save()
                If Not mColAdd Is Nothing Then mColAdd.Add(obj)
            End If
            CreateNewGiaoDichNhaHang = obj
            Exit Function

        Catch oE As Exception
            MessageBox.Show(oE.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other inputs, items are copied into mColAdd only when InputData returns True. The
    ''' collection is returned either way, so the caller's Count check decides whether the list
    ''' changes.
    ''' </summary>
    Private Function CreateInputGiaoDichKhac(Optional ByRef mColAdd As BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1 = Nothing) As BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1
        Dim obj As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1
        Dim oCol As BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1
        Try
            oCol = New BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1(TABLE_GiaoDichHHDV_KhachHang)
            oCol.Title = "Dịch vụ khác"
            If mvarInputData Then
                oCol.DBWork = mvarCol.DBWork
                oCol.DataIOMethod = mvarCol.DataIOMethod
            Else
                oCol.DBWork = mvarObjCurrent.DBWork
                oCol.DataIOMethod = mvarObjCurrent.DataIOMethod
            End If

            If oCol.InputData(mvarColDichVu, oCol.Title, True) Then
                If Not mColAdd Is Nothing Then
                    For Each obj In oCol
                        mColAdd.Add(obj)
                        obj = Nothing
                    Next
                End If
            End If
            CreateInputGiaoDichKhac = oCol
            Exit Function

        Catch oE As Exception
            MessageBox.Show(oE.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Works on BLColVatTu1 collections of BLVatTu1 objects, with the same confirm, delete and
    ''' clear sequence as the other Delete functions.
    ''' </summary>
    Private Function DeleteGiaoDichKhac(ByRef mColDel As BLKVatTu60.BLColVatTu1, Optional ByRef mColEffect As BLKVatTu60.BLColVatTu1 = Nothing, Optional ByRef lvShow As ListView = Nothing) As Boolean
        Dim obj As BLKVatTu60.BLVatTu1
        Try

            Dim sQuestion As String = "Xoá các dịch vụ này?" & vbCr _
                                     & vbCr _
                                     & "Nếu xoá sẽ không có cách nào khôi phục lại được!"
            If MessageBox.Show(sQuestion, "Xoá đối tượng", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then Exit Function

            For Each obj In mColDel
                If obj.Delete Then
                    If Not mColEffect Is Nothing Then
                        mColEffect.Remove(obj)
                    End If
                End If
                If Not lvShow Is Nothing Then lvShow.Items.RemoveAt(lvShow.SelectedItems(0).Index)
                obj = Nothing
            Next
            mColDel.RemoveAll()
            DeleteGiaoDichKhac = True
            Exit Function
        Catch oE As Exception
            MessageBox.Show(oE.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub txtTSTienPhong_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTSTienPhong.TextChanged, txtTSTienNhaHang.TextChanged, txtTSTienKhac.TextChanged

        ' Shared by all three subtotal boxes: each box is converted with CDbl and TongSoTien
        ' becomes their sum, so 100, 50 and 25 give 175. Under On Error Resume Next, a box that
        ' CDbl rejects leaves that field's previous value, and the remaining lines still run.
        ' Writing txtTongSoTien then refreshes lblSpell.
        On Error Resume Next
        mvarObjCurrent.TSTienPhong = CDbl(Me.txtTSTienPhong.Text)
        mvarObjCurrent.TSTienNhaHang = CDbl(Me.txtTSTienNhaHang.Text)
        mvarObjCurrent.TSTienKhac = CDbl(Me.txtTSTienKhac.Text)
        mvarObjCurrent.TongSoTien = mvarObjCurrent.TSTienKhac + mvarObjCurrent.TSTienNhaHang + mvarObjCurrent.TSTienPhong
        Me.txtTongSoTien.Text = mvarObjCurrent.TongSoTien

    End Sub

    Private Sub cboKhachHang_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboKhachHang.TextChanged
        Try
            ' Any change of the combo text, typed or set in code, copies the current KhachHang's
            ' Ma into txtMaKH, which can in turn raise txtMaKH_TextChanged.
            Me.txtMaKH.Text = mvarObjCurrent.KhachHang.Ma
        Catch oE As Exception
            MessageBox.Show(oE.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtTongSoTien_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTongSoTien.TextChanged
        Try
            ' The label shows BLSpeller.ReadNum of TongSoTien in parentheses; any exception is
            ' ignored, leaving the label's previous text.
            Dim oSpell As New BLData60.BLSpeller
            lblSpell.Text = "(" & oSpell.ReadNum(mvarObjCurrent.TongSoTien) & ")"
        Catch oE As Exception
        End Try


    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Try
            ' The wait cursor is restored on both the success and the error path.
            Me.Cursor = Cursors.WaitCursor
            mvarObjCurrent.Print()
            Me.Cursor = Cursors.Default
        Catch oE As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(oE.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdShowCumtomer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShowCumtomer.Click
        Try
            ' Edits the current customer in place, saves it only when its dialog is accepted, and
            ' then enables OK.
            If mvarObjCurrent.KhachHang.Show(mvarColPhanLoaiKhach, "Khách hàng") Then
                mvarObjCurrent.KhachHang.Save()
                cmdOk.Enabled = True
            End If
        Catch oE As Exception
            MessageBox.Show(oE.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
