' Edits one hotel configuration record in a dialog: ShowObject copies the record held in mObject
' into the text boxes, and OK runs CheckValid, then TakeObject copies the trimmed text back into
' that same record. The caller sets mObject, Col, InputData and IsSaveInput before showing the
' form, because Load and the OK handler read them. With InputData off, OK closes with
' DialogResult.OK and the caller reads the edited mObject. With InputData on, each OK stamps the
' record with Col's settings, may save it, adds it to Col and loads a fresh record, so the dialog
' stays open for the next entry. Option Compare Text makes this file's string comparisons
' case-insensitive.
Option Compare Text
Imports BLData60.BNHDataLibrary
''' <summary>
''' Dialog that edits one ZENNOLIX_DATA_KhachSan_Cls record. When InputData is false, OK hands the
''' edited mObject back to the caller. When it is true, each OK adds a record to Col and starts a
''' fresh one.
''' </summary>
Friend Class ZENNOLIX_DATA_KhachSan_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Supplies the DBWork, DataIOMethod, TableName, Title, ReportFileName and ACCWork copied onto
    ''' records in input mode, so it must be set whenever InputData is true.
    ''' </summary>
    Private mvarCol As ZENNOLIX_DATA_KhachSan_Coll
    Private mvarInputData As Boolean '--> When this property is true then whenever CMDOK is clicked then data will be save in Collection
    ''' <summary>
    ''' Caption for the error box in ShowObject; the other messages use the record's Title instead.
    ''' </summary>
    Private sTitle As String = "TelviBex Config Hotel"
    '----------------> {Form Caption}

    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    ''' <summary>
    ''' In input mode OK replaces this with a fresh record after each add, so once the dialog closes
    ''' it holds the last record, which was never added.
    ''' </summary>
    Public Property mObject() As ZENNOLIX_DATA_KhachSan_Cls
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As ZENNOLIX_DATA_KhachSan_Cls)
            mvarObjCurrent = Value
        End Set
    End Property
    '----------------> [Properties]

    Private Function CheckValid() As Boolean

        Try '--> Check ReadOnly object or not
            ' The read-only test runs first, so a record that cannot change gets no date checks.
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Dim sError As String
        ' A date box may be empty; otherwise CDate must parse it under the current culture. The
        ' first failing box, in the order CreateDate, NgayBatDau, NgayKetThuc, gets focus and its
        ' message, and the boxes after it are not checked.
        Try '--> Check CreateDate
            If txtCreateDate.Text.Trim <> "" Then
                ' dCheck is discarded; only the parse exception matters.
                Dim dCheck As Date = CDate(txtCreateDate.Text.Trim)
            End If
        Catch ex As Exception
            sError = "Invalid  CreateDate!"
            txtCreateDate.Focus()
            GoTo ShowMyError
        End Try
        Try '--> Check NgayBatDau
            If txtNgayBatDau.Text.Trim <> "" Then
                Dim dCheck As Date = CDate(txtNgayBatDau.Text.Trim)
            End If
        Catch ex As Exception
            sError = "Invalid  NgayBatDau!"
            txtNgayBatDau.Focus()
            GoTo ShowMyError
        End Try
        Try '--> Check NgayKetThuc
            If txtNgayKetThuc.Text.Trim <> "" Then
                Dim dCheck As Date = CDate(txtNgayKetThuc.Text.Trim)
            End If
        Catch ex As Exception
            sError = "Invalid  NgayKetThuc!"
            txtNgayKetThuc.Focus()
            GoTo ShowMyError
        End Try

        Return True
' Shared exit for the three date failures; every jump here sets sError first.
ShowMyError:
        MessageBox.Show(sError, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function

    Public Property Col() As ZENNOLIX_DATA_KhachSan_Coll
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As ZENNOLIX_DATA_KhachSan_Coll)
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

    Private mvarObjCurrent As ZENNOLIX_DATA_KhachSan_Cls
    ''' <summary>
    ''' Read only in input mode: when true, OK calls the record's Save before adding it to Col; when
    ''' false the record is only added to the collection.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
txtGUID.TextChanged, _
txtParentGUID.TextChanged, _
txtSequency.TextChanged, _
txtMa.TextChanged, _
txtHotelName.TextChanged, _
txtGhiChu.TextChanged, _
txtDBName.TextChanged, _
txtIPAddress.TextChanged, _
txtIsDeleted.TextChanged, _
txtCreateDate.TextChanged, _
txtUserID.TextChanged, _
txtAutoID.TextChanged, _
txtMELREMEX_DBName.TextChanged, _
txtMELREMEX_IPAddress.TextChanged, _
txtNgayBatDau.TextChanged, _
txtNgayKetThuc.TextChanged

        ' OK starts disabled at Load and is enabled by the first non-empty text typed or loaded
        ' into any box of an editable record; this handler only enables it, so clearing a box
        ' leaves OK enabled.
        If mvarObjCurrent IsNot Nothing Then
            If Not mvarObjCurrent.IsReadOnly Then
                If sender.text.trim <> "" Then
                    cmdOk.Enabled = True
                End If
            End If
        End If
    End Sub
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
txtGUID.KeyDown, _
txtParentGUID.KeyDown, _
txtSequency.KeyDown, _
txtMa.KeyDown, _
txtHotelName.KeyDown, _
txtGhiChu.KeyDown, _
txtDBName.KeyDown, _
txtIPAddress.KeyDown, _
txtIsDeleted.KeyDown, _
txtCreateDate.KeyDown, _
txtUserID.KeyDown, _
txtAutoID.KeyDown, _
txtMELREMEX_DBName.KeyDown, _
txtMELREMEX_IPAddress.KeyDown, _
txtNgayBatDau.KeyDown, _
txtNgayKetThuc.KeyDown

        ' Enter moves focus to the next control in tab order.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
txtGUID.GotFocus, _
txtParentGUID.GotFocus, _
txtSequency.GotFocus, _
txtMa.GotFocus, _
txtHotelName.GotFocus, _
txtGhiChu.GotFocus, _
txtDBName.GotFocus, _
txtIPAddress.GotFocus, _
txtIsDeleted.GotFocus, _
txtCreateDate.GotFocus, _
txtUserID.GotFocus, _
txtAutoID.GotFocus, _
txtMELREMEX_DBName.GotFocus, _
txtMELREMEX_IPAddress.GotFocus, _
txtNgayBatDau.GotFocus, _
txtNgayKetThuc.GotFocus

        ' sender is late-bound; read-only boxes keep their own color, so only editable fields are
        ' highlighted.
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
txtGUID.LostFocus, _
txtParentGUID.LostFocus, _
txtSequency.LostFocus, _
txtMa.LostFocus, _
txtHotelName.LostFocus, _
txtGhiChu.LostFocus, _
txtDBName.LostFocus, _
txtIPAddress.LostFocus, _
txtIsDeleted.LostFocus, _
txtCreateDate.LostFocus, _
txtUserID.LostFocus, _
txtAutoID.LostFocus, _
txtMELREMEX_DBName.LostFocus, _
txtMELREMEX_IPAddress.LostFocus, _
txtNgayBatDau.LostFocus, _
txtNgayKetThuc.LostFocus

        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Validation runs before TakeObject. If TakeObject fails partway, the fields before the
        ' failing one have already been written into the record.
        If Not CheckValid() Then Exit Sub
        If Not TakeObject() Then Exit Sub
        If mvarInputData Then
            ' The record takes Col's DBWork, DataIOMethod, TableName, Title and ReportFileName
            ' before Save is called and before it joins the collection.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            If mvarIsSaveInput Then mvarObjCurrent.Save()
            mvarCol.Add(mvarObjCurrent)
            ' A new object replaces the added one, so the next OK does not add the same instance
            ' twice. It gets ACCWork here but not ReportFileName, which the block above sets
            ' before the next add.
            mvarObjCurrent = New ZENNOLIX_DATA_KhachSan_Cls(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            ' ShowObject's text assignments fire TextChanged, which can re-enable OK, so OK is
            ' disabled only afterwards. Cancel is disabled too, so after the first add the buttons
            ' leave cmdNone to close the dialog.
            ShowObject()
            With cmdOk
                .Enabled = False
            End With
            With cmdCancel
                .Enabled = False
            End With
        Else
            ' Non-input mode: closing with OK lets the caller read the edited mObject.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNone.Click

        ' Closes with OK without validating or taking the boxes; in input mode the records already
        ' added stay in Col and the current typing is dropped.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub ZENNOLIX_DATA_KhachSan_Frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Gives OK the default-button look while it stays disabled until some text changes.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' With None hidden, OK moves into Cancel's slot and Cancel into None's, closing the
            ' gap.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub

    Friend Function SetStatusControls() As Boolean

        Try
            ' A read-only record loses OK and None. After an exception the function returns its
            ' default False.
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles _
txtSequency.KeyPress, _
txtAutoID.KeyPress

        ' IsNumber decides which keys pass; rejected keystrokes are marked handled so they never
        ' reach the box.
        If Not IsNumber(e) Then e.Handled = True
    End Sub

    Friend Function ShowObject() As Boolean

        Try

            With mvarObjCurrent

                ' IIf evaluates both branches. Zero shows as "0"; any other value is formatted
                ' with FORMAT_NUMBER.
                txtSequency.Text = IIf(.Sequency <> 0, .Sequency.ToString(FORMAT_NUMBER), 0)
                txtMa.Text = .Ma
                txtHotelName.Text = .HotelName
                txtGhiChu.Text = .GhiChu
                txtDBName.Text = .DBName
                txtIPAddress.Text = .IPAddress
                ' BNH_MIN_DATE marks an unset date, which is shown as the current date and time.
                ' For a new record, TakeObject then stores that time instead of BNH_MIN_DATE
                ' unless the user clears the box.
                txtCreateDate.Text = IIf(.CreateDate <> BNH_MIN_DATE, .CreateDate, Date.Now)
                txtAutoID.Text = IIf(.AutoID <> 0, .AutoID.ToString(FORMAT_NUMBER), 0)
                txtMELREMEX_DBName.Text = .MELREMEX_DBName
                txtMELREMEX_IPAddress.Text = .MELREMEX_IPAddress
                txtNgayBatDau.Text = IIf(.NgayBatDau <> BNH_MIN_DATE, .NgayBatDau, Date.Now)
                txtNgayKetThuc.Text = IIf(.NgayKetThuc <> BNH_MIN_DATE, .NgayKetThuc, Date.Now)

                ' A record with ID 0 cannot be printed from here.
                If .ID = 0 Then cmdPrint.Enabled = False
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Friend Function TakeObject() As Boolean

        Try

            With mvarObjCurrent

                ' An empty box gives 0 and "25" gives 25. Text CInt cannot convert goes to the
                ' Catch, because CheckValid does not test the number boxes.
                .Sequency = If(txtSequency.Text.Trim <> "", CInt(txtSequency.Text.Trim), 0)
                .Ma = txtMa.Text.Trim
                .HotelName = txtHotelName.Text.Trim
                .GhiChu = txtGhiChu.Text.Trim
                .DBName = txtDBName.Text.Trim
                .IPAddress = txtIPAddress.Text.Trim
                ' An empty date box stores BNH_MIN_DATE, the same value ShowObject treats as
                ' unset.
                If txtCreateDate.Text.Trim <> "" Then
                    .CreateDate = CDate(txtCreateDate.Text.Trim)
                Else
                    .CreateDate = BNH_MIN_DATE
                End If
                .AutoID = If(txtAutoID.Text.Trim <> "", CInt(txtAutoID.Text.Trim), 0)
                .MELREMEX_DBName = txtMELREMEX_DBName.Text.Trim
                .MELREMEX_IPAddress = txtMELREMEX_IPAddress.Text.Trim
                If txtNgayBatDau.Text.Trim <> "" Then
                    .NgayBatDau = CDate(txtNgayBatDau.Text.Trim)
                Else
                    .NgayBatDau = BNH_MIN_DATE
                End If
                If txtNgayKetThuc.Text.Trim <> "" Then
                    .NgayKetThuc = CDate(txtNgayKetThuc.Text.Trim)
                Else
                    .NgayKetThuc = BNH_MIN_DATE
                End If
            End With
            Return True
        Catch ex As Exception
            ' After the message the function returns its default False, so cmdOk_Click stops
            ' before touching Col.
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overloads Function PrepareControls() As Boolean
        Try


            ' Returns True without changing any control.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Protected Friend Function ResetControls() As Boolean

        Try


            ' Unlike ShowObject, this also clears the GUID, ParentGUID, IsDeleted and UserID
            ' boxes. Number boxes get "0" and date boxes become empty, which TakeObject maps to 0
            ' and BNH_MIN_DATE. Each assignment also fires TextChanged.
            txtGUID.Text = ""
            txtParentGUID.Text = ""
            txtSequency.Text = "0"
            txtMa.Text = ""
            txtHotelName.Text = ""
            txtGhiChu.Text = ""
            txtDBName.Text = ""
            txtIPAddress.Text = ""
            txtIsDeleted.Text = ""
            txtCreateDate.Text = ""
            txtUserID.Text = ""
            txtAutoID.Text = "0"
            txtMELREMEX_DBName.Text = ""
            txtMELREMEX_IPAddress.Text = ""
            txtNgayBatDau.Text = ""
            txtNgayKetThuc.Text = ""
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
