''' <summary>
''' A dialog that edits one BLDinhMucSanPham line held in mvarObjCurrent, with text boxes for the
''' amounts, dates, level and note, and combos for the goods and the two users. The caller sets Col,
''' mObject, UserLogin, InputData and IsSaveInput before showing it. OK runs CheckValid, then
''' TakeObject, which copies the boxes into the object. In input mode the line is stamped with
''' users, saved if IsSaveInput is set, and added to Col; then a fresh object replaces it so the
''' form stays open for the next entry. Otherwise the dialog just closes with OK.
''' </summary>
Public Class frmDinhMucSanPham
    '---------------------------------------------------------------------
    Private mvarCol As BLColDinhMucSanPham
    ''' <summary>
    ''' Picks the mode: True keeps the dialog open and adds each accepted line to Col, and shows
    ''' cmdNone at load. False makes OK close the dialog and hides cmdNone.
    ''' </summary>
    Private mvarInputData As Boolean
    Private mvarColHangHoa As BLKVatTu60.BLColVatTu1
    Private mvarObjectParent As BLKVatTu60.BLVatTu1
    Public Property ColHangHoa() As BLKVatTu60.BLColVatTu1
        Get
            ColHangHoa = mvarColHangHoa
        End Get
        Set(ByVal Value As BLKVatTu60.BLColVatTu1)
            mvarColHangHoa = Value
        End Set
    End Property
    Public Property ObjectParent() As BLKVatTu60.BLVatTu1
        Get
            ObjectParent = mvarObjectParent
        End Get
        Set(ByVal Value As BLKVatTu60.BLVatTu1)
            mvarObjectParent = Value
        End Set
    End Property

    '---------------------------------------------------------------------
    Private mvarColNguoiDung As BNH_SECURYTY05.BSColNguoiDung
    ''' <summary>
    ''' Written onto NguoiDung on every input-mode accept, and also onto NguoiDung2 when the line is
    ''' new (ID 0).
    ''' </summary>
    Private mvarUserLogin As BNH_SECURYTY05.BSNguoiDung
    Public Property ColNguoiDung() As BNH_SECURYTY05.BSColNguoiDung
        Get
            ColNguoiDung = mvarColNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSColNguoiDung)
            mvarColNguoiDung = Value
        End Set
    End Property

    '---------------------------------------------------------------------
    Private mvarIsSaveInput As Boolean
    ''' <summary>
    ''' Read only in input mode; when False the accepted line goes into Col without Save being
    ''' called.
    ''' </summary>
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    '---------------------------------------------------------------------
    Public Property UserLogin() As BNH_SECURYTY05.BSNguoiDung
        Get
            UserLogin = mvarUserLogin
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property

    '---------------------------------------------------------------------
    Private mvarObjCurrent As BLDinhMucSanPham
    ''' <summary>
    ''' In input mode this is swapped for a blank object after each accept, so a caller reading it
    ''' later gets the fresh one, not the line just added.
    ''' </summary>
    Public Property mObject() As BLDinhMucSanPham
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BLDinhMucSanPham)
            mvarObjCurrent = Value
        End Set
    End Property

    '---------------------------------------------------------------------
    Private Function CheckValid() As Boolean
        ' Rejects a read-only object before any field is touched. The date boxes are only parsed
        ' to test them, and empty text passes. The parsed value is not kept, because TakeObject
        ' sets the stamps itself.
        Dim errDescription As String
        Try
            If mvarObjCurrent.IsReadOnly = True Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Try
            ' CDate parses with the current culture; non-empty text that is not a date throws and
            ' jumps to RaiseError with the box's message.
            If txtTGTN.Text.Trim <> "" Then Dim temp As Date = CDate(txtTGTN.Text.Trim)
        Catch ex As Exception
            errDescription = "TGTN sai"
            GoTo RaiseError
        End Try
        Try
            If txtTGTN2.Text.Trim <> "" Then Dim temp As Date = CDate(txtTGTN2.Text.Trim)
        Catch ex As Exception
            errDescription = "TGTN2 sai"
            GoTo RaiseError
        End Try
        Return True
RaiseError:
        ' Uses the collection's Title here, while the other error boxes use the object's Title.
        MessageBox.Show(errDescription, Col.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function

    '---------------------------------------------------------------------
    Public Property Col() As BLColDinhMucSanPham
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BLColDinhMucSanPham)
            mvarCol = Value
        End Set
    End Property

    '---------------------------------------------------------------------
    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    '---------------------------------------------------------------------
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSoLuong.TextChanged, txtDonGia.TextChanged, txtThanhTien.TextChanged, txtStatus.TextChanged, txtFlagType.TextChanged, txtTGTN.TextChanged, txtTGTN2.TextChanged, txtCapDo.TextChanged, txtGhiChu.TextChanged
        ' TextChanged can fire while no object is assigned; leaving early avoids touching a null
        ' object or enabling OK for a read-only one.
        If mvarObjCurrent Is Nothing Then Exit Sub
        If mvarObjCurrent.IsReadOnly = True Then Exit Sub
        ' Only non-empty text enables OK; clearing a box never disables it. sender is late-bound,
        ' so any control with a Text property works.
        If sender.text.trim <> "" Then
            cmdOk.Enabled = True
        End If
    End Sub

    '---------------------------------------------------------------------
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSoLuong.KeyDown, txtDonGia.KeyDown, txtThanhTien.KeyDown, txtStatus.KeyDown, txtFlagType.KeyDown, txtTGTN.KeyDown, txtTGTN2.KeyDown, txtCapDo.KeyDown, txtGhiChu.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus to the next control instead of pressing a button, so data entry
            ' flows box to box.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    '---------------------------------------------------------------------
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSoLuong.GotFocus, txtDonGia.GotFocus, txtThanhTien.GotFocus, txtStatus.GotFocus, txtFlagType.GotFocus, txtTGTN.GotFocus, txtTGTN2.GotFocus, txtCapDo.GotFocus, txtGhiChu.GotFocus
        ' Read-only boxes keep their color, so the yellow marks only fields the user may change.
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub

    '---------------------------------------------------------------------
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSoLuong.LostFocus, txtDonGia.LostFocus, txtThanhTien.LostFocus, txtStatus.LostFocus, txtFlagType.LostFocus, txtTGTN.LostFocus, txtTGTN2.LostFocus, txtCapDo.LostFocus, txtGhiChu.LostFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub

    '---------------------------------------------------------------------
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Validation runs before TakeObject writes anything, so a bad date leaves the object
        ' unchanged. A failed conversion in TakeObject also stops here.
        If CheckValid() = False Then Exit Sub
        If TakeObject() = False Then Exit Sub

        If mvarInputData Then
            ' The collection's database, IO method, table and title are copied first so Save
            ' writes the line to the same place as the collection.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            '---------------------------------------------------------------------
            If mvarObjCurrent.ID = 0 Then mvarObjCurrent.NguoiDung2 = mvarUserLogin
            mvarObjCurrent.NguoiDung = mvarUserLogin
            '---------------------------------------------------------------------
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            '---------------------------------------------------------------------
            If mvarIsSaveInput Then
                mvarObjCurrent.Save()
            End If
            ' Added after the optional Save, so with IsSaveInput False the collection holds lines
            ' that have not been saved.
            mvarCol.Add(mvarObjCurrent)
            '---------------------------------------------------------------------
            mvarObjCurrent = Nothing
            ' The blank replacement gets the same settings from Col, plus ACCWork, and is handed
            ' this form through ShowObject.
            mvarObjCurrent = New BLDinhMucSanPham(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.ShowObject(Me)
            '---------------------------------------------------------------------
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub
    '---------------------------------------------------------------------
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' In input mode this is the way out once entries are done; lines already accepted stay in
        ' Col.
        DialogResult = DialogResult.OK
    End Sub
    '---------------------------------------------------------------------
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    '---------------------------------------------------------------------
    Private Sub frmDinhMucSanPham_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Draws OK as the default button, and it starts disabled until something is typed or
        ' chosen.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' With cmdNone hidden, the buttons shift right into the freed slot. OK moves from x
            ' 290 to 375 and Cancel from 375 to 460.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub

    '---------------------------------------------------------------------
    Friend Function SetStatusControls() As Boolean
        ' Only ever disables buttons; a writable object leaves them as they are. If no object is
        ' set, the exception is caught and False is returned.
        Try
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            Else
            End If
            Return True
        Catch Ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    '---------------------------------------------------------------------
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtSoLuong.KeyPress, txtDonGia.KeyPress, txtThanhTien.KeyPress, txtStatus.KeyPress, txtFlagType.KeyPress, txtCapDo.KeyPress
        ' The library's IsNumber decides each key, and a rejected key is swallowed through
        ' Handled. The date boxes and the note box are left out so dates and free text can be
        ' typed.
        If BLData60.BNHDataLibrary.IsNumber(e) = False Then
            e.Handled = True
        End If
    End Sub

    '---------------------------------------------------------------------
    Friend Function TakeObject() As Boolean
        Try
            ' An empty box becomes 0. CDbl parses with the current culture, for example "12.5"
            ' gives 12.5. Pasted non-numeric text gets past the key filter and throws here.
            mvarObjCurrent.SoLuong = If(txtSoLuong.Text.Trim <> "", CDbl(txtSoLuong.Text.Trim), 0)
            mvarObjCurrent.DonGia = If(txtDonGia.Text.Trim <> "", CDbl(txtDonGia.Text.Trim), 0)
            mvarObjCurrent.ThanhTien = If(txtThanhTien.Text.Trim <> "", CDbl(txtThanhTien.Text.Trim), 0)
            ' CInt rounds halves to even, so "2.5" gives 2 and "3.5" gives 4.
            mvarObjCurrent.Status = If(txtStatus.Text.Trim <> "", CInt(txtStatus.Text.Trim), 0)
            mvarObjCurrent.FlagType = If(txtFlagType.Text.Trim <> "", CInt(txtFlagType.Text.Trim), 0)
            ' The TGTN and TGTN2 boxes are ignored here; TGTN takes the current time on every
            ' accept, TGTN2 (the creation stamp, like NguoiDung2) only on a new line.
            mvarObjCurrent.TGTN = System.DateTime.Now
            If mvarObjCurrent.ID = 0 Then mvarObjCurrent.TGTN2 = System.DateTime.Now
            mvarObjCurrent.CapDo = If(txtCapDo.Text.Trim <> "", CInt(txtCapDo.Text.Trim), 0)
            mvarObjCurrent.GhiChu = (txtGhiChu.Text.Trim)

            Return True
        Catch Ex As Exception
            ' With no Return in this branch the function yields False, so cmdOk_Click stops.
            ' Fields assigned before the failing line stay changed on the object.
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '---------------------------------------------------------------------
    Public Function PrepareControls() As Boolean
        Try

            Return True
        Catch Ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '---------------------------------------------------------------------
    Protected Friend Function ResetControls() As Boolean
        Try
            ' Setting Text raises TextChanged, so the boxes set to "0" turn OK on when the object
            ' is writable.
            cboHangHoa.Text = ""
            txtSoLuong.Text = "0"
            txtDonGia.Text = "0"
            txtThanhTien.Text = "0"
            txtStatus.Text = "0"
            txtFlagType.Text = "0"
            cboNguoiDung.Text = ""
            txtTGTN.Text = ""
            cboNguoiDung2.Text = ""
            txtTGTN2.Text = ""
            txtCapDo.Text = "0"
            txtGhiChu.Text = ""

            Return True
        Catch Ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    '============================================================
    Public Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHangHoa.SelectedIndexChanged, cboNguoiDung.SelectedIndexChanged, cboNguoiDung2.SelectedIndexChanged
        Try
            '==============================================
            ' Select Case True runs the first Case whose expression is True, matching sender by
            ' reference.
            Select Case True
                Case sender Is cboHangHoa
                    ' SelectedItem is assigned late-bound; an item of the wrong type makes the
                    ' property set throw, and the handler below shows the message.
                    mvarObjCurrent.HangHoa = cboHangHoa.SelectedItem
                    Exit Select

                Case sender Is cboNguoiDung
                    mvarObjCurrent.NguoiDung = cboNguoiDung.SelectedItem
                    Exit Select

                Case sender Is cboNguoiDung2
                    mvarObjCurrent.NguoiDung2 = cboNguoiDung2.SelectedItem
                    Exit Select

            End Select
            '==============================================
            If Not mvarObjCurrent.IsReadOnly Then
                ' Any selection in the three combos makes the line acceptable unless the object is
                ' read-only.
                cmdOk.Enabled = True
            End If
        Catch Ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
