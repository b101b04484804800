' Edits one BFORateCodeDetails record in a dialog, copying its fields into text boxes and combo
' boxes and reading them back on OK. A caller sets mObject and the other properties, then calls
' PrepareControls to fill the room type list from the record's DBWork, ShowObject to display the
' record and SetStatusControls to lock a read-only one; ShowObject needs the room type list
' already filled to select a match. On OK, CheckValid and TakeObject run in that order. With
' InputData off the dialog then closes with OK; with it on, the record is stamped from Col,
' optionally saved, added to Col and replaced by a blank record for the next entry. Option Compare
' Text makes the string comparisons here case-insensitive.
Option Compare Text

Imports BFOInHouseRoom05.BFOColRateCodeDetails
Imports BLData60
Imports BLFOPhong05
Imports BNH_SECURYTY05
Imports BNH_SECURYTY05.BSColNguoiDung
Imports BNH_SECURYTY05.BSNguoiDung
Imports System.Windows.Forms
Imports System.Windows.Forms.Keys

Friend Class frmRateCodeDetails
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Target collection in entry mode: each entered record copies DBWork, DataIOMethod, TableName,
    ''' Title and ReportFileName from it and is then added to it.
    ''' </summary>
    Dim mvarCol As BFOColRateCodeDetails
    ''' <summary>
    ''' When True the form stays open after each OK for repeated entry and shows cmdNone; when False
    ''' a valid OK closes the dialog.
    ''' </summary>
    Dim mvarInputData As Boolean

    Dim mvarObjCurrent As BFORateCodeDetails
    ''' <summary>
    ''' In entry mode, decides whether each record is saved through Save before it is added to Col;
    ''' otherwise it is only added.
    ''' </summary>
    Dim mvarIsSaveInput As Boolean
    Dim mvarColNguoiDung As BNH_SECURYTY05.BSColNguoiDung
    Dim mvarUserLogin As BSNguoiDung

    Public Property ColNguoiDung() As BSColNguoiDung
        Get
            ColNguoiDung = mvarColNguoiDung
        End Get

        Set(Value As BSColNguoiDung)
            mvarColNguoiDung = Value
        End Set
    End Property

    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get

        Set(Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    Public Property UserLogin() As BSNguoiDung
        Get
            UserLogin = mvarUserLogin
        End Get

        Set(Value As BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property
    Public Property mObject() As BFORateCodeDetails
        Get
            mObject = mvarObjCurrent
        End Get

        Set(Value As BFORateCodeDetails)
            mvarObjCurrent = Value
        End Set
    End Property

    ''' <summary>
    ''' Checks run in order: read-only flag, room type selection, then rate. The first failure shows
    ''' a message and returns False, so the form stays open. A rate of "-5" fails the sign test, and
    ''' a blank or non-numeric rate makes CInt throw and lands in the same message. A Nothing
    ''' mvarObjCurrent makes IsReadOnly throw and is reported through the first Catch.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                CheckValid = False
                Exit Function
            End If
        Catch e As Exception
            MessageBox.Show(e.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CheckValid = False
            Exit Function
        End Try

        If cboRoomType.SelectedIndex < 0 Then
            MessageBox.Show("Invalid Room Type!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CheckValid = False
            Exit Function
        End If

        Try
            If CInt(txtRate.Text.Trim) < 0 Then
                MessageBox.Show("Invalid Room Rate!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                CheckValid = False
                Exit Function
            End If
        Catch e As Exception
            MessageBox.Show("Invalid Room Rate!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CheckValid = False
            Exit Function
        End Try

        CheckValid = True
        Exit Function
    End Function

    Public Property Col() As BFOColRateCodeDetails
        Get
            Col = mvarCol
        End Get

        Set(Value As BFOColRateCodeDetails)
            mvarCol = Value
        End Set
    End Property
    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get

        Set(Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    ''' <summary>
    ''' Enables OK when a box changes to non-blank text on a writable record; nothing here disables
    ''' it again. Text assignments made by ShowObject and ResetControls raise this too.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRoomTypeCode.TextChanged, txtRate.TextChanged, _
                  txtBenefit.TextChanged, txtTGTN2.TextChanged, _
                  txtCapDo.TextChanged, txtTGTN.TextChanged, txtGhiChu.TextChanged

        If mvarObjCurrent Is Nothing = False Then
            If mvarObjCurrent.IsReadOnly = False Then
                'Enable OK if Text Changed!
                If sender.text.trim() <> "" Then
                    cmdOk.Enabled = True
                End If
            End If
        End If

    End Sub

    Private Sub txt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles txtRoomTypeCode.KeyDown, txtRate.KeyDown, txtBenefit.KeyDown, txtTGTN2.KeyDown, txtCapDo.KeyDown, _
        txtTGTN.KeyDown, txtGhiChu.KeyDown

        ' Enter moves focus on to the next control, as Tab would.
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txt_Hilight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRoomTypeCode.GotFocus, _
    txtRate.GotFocus, txtBenefit.GotFocus, _
    txtTGTN2.GotFocus, txtCapDo.GotFocus, txtTGTN.GotFocus, txtGhiChu.GotFocus

        ' Yellow marks the focused editable box; read-only boxes keep their colour.
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub

    Private Sub txt_UnHilight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRoomTypeCode.LostFocus, _
    txtRate.LostFocus, txtBenefit.LostFocus, _
    txtTGTN2.LostFocus, txtCapDo.LostFocus, txtTGTN.LostFocus, txtGhiChu.LostFocus

        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        If Me.CheckValid = False Then
            'Do nothing. Just exit now! Not close current form!
            Exit Sub
        End If

        If Me.TakeObject Then
            'OK. Data is validated. Then Move to Collection or
            'Save the Input Data!
            If mvarInputData = True Then

                'Add this Object to Collection!
                mvarObjCurrent.DBWork = mvarCol.DBWork
                mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                mvarObjCurrent.TableName = mvarCol.TableName
                mvarObjCurrent.Title = mvarCol.Title
                ' NguoiDung2 is stamped only for a record without an ID, so an existing record
                ' keeps its earlier value, while NguoiDung always becomes the logged-in user.
                If mvarObjCurrent.ID = 0 Then mvarObjCurrent.NguoiDung2 = mvarUserLogin
                mvarObjCurrent.NguoiDung = mvarUserLogin
                mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
                If mvarIsSaveInput Then
                    mvarObjCurrent.Save()
                End If
                ' The record is added to the collection whether or not it was saved.
                mvarCol.Add(mvarObjCurrent)

                ' Create a new object in order to input data much more faster!
                mvarObjCurrent = New BFORateCodeDetails(mvarCol.TableName)
                mvarObjCurrent.DBWork = mvarCol.DBWork
                mvarObjCurrent.ACCWork = mvarCol.ACCWork
                mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                mvarObjCurrent.Title = mvarCol.Title
                mvarObjCurrent.TableName = mvarCol.TableName
                ' ShowObject assigns text boxes, which raises txt_KeyChange and enables OK, so OK
                ' is disabled after it. Cancel is also disabled, leaving cmdNone to close the
                ' dialog with OK once entry ends.
                Call Me.ShowObject()
                cmdOk.Enabled = False
                cmdCancel.Enabled = False
            Else
                DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If

    End Sub

    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' Ends entry mode with OK without taking the fields currently on screen.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmRateCodeDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Draws OK as the default button.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData = True Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' In edit mode cmdNone is hidden and the buttons shift: OK takes Cancel's place before
            ' Cancel takes cmdNone's, so these two lines must stay in this order.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the state was applied; on an exception it shows the message and returns
    ''' the default False. For writable records the buttons are left as they are.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly = True Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            End If
            SetStatusControls = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub Check_NumberData(ByVal sender As Object, _
             ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRoomTypeCode.KeyPress, _
             txtRate.KeyPress, txtCapDo.KeyPress

        ' A keypress that IsNumber rejects is marked handled so it never reaches the box.
        If BNHDataLibrary.IsNumber(e) = False Then
            e.Handled = True
        End If

    End Sub
    Friend Function ShowObject() As Boolean
        Try
            With mvarObjCurrent
                ' A new record (ID 0) defaults both user fields to the logged-in user before
                ' display.
                If .ID = 0 Then
                    .NguoiDung = mvarUserLogin
                    .NguoiDung2 = mvarUserLogin
                End If
                ' IIf evaluates both branches, so ToString runs even when the value is zero; a
                ' zero code shows "0".
                txtRoomTypeCode.Text = IIf(.RoomTypeCode <> Nothing, .RoomTypeCode.ToString(FORMAT_NUMBER), 0)
                ' FindStringExact returns -1 when the trimmed name is not listed, which clears the
                ' selection; cboRoomType must already be filled by PrepareControls.
                Me.cboRoomType.SelectedIndex = cboRoomType.FindStringExact(.RoomType.Ten.Trim)
                ' The grouping format turns 1500000 into "1,500,000" under a comma-grouping
                ' culture; zero would format as empty, which is why the zero case shows 0 instead.
                txtRate.Text = IIf(.Rate <> Nothing, .Rate.ToString("###,###,###,###"), 0)
                txtBenefit.Text = .Benefit
                ' When the index changes, Combo_SelectedIndexChanged runs, writes the selected
                ' item back to the record and can enable OK.
                cboNguoiDung.SelectedIndex = cboNguoiDung.FindStringExact(.NguoiDung.UserName.Trim)
                txtCapDo.Text = IIf(.CapDo <> Nothing, .CapDo.ToString(FORMAT_NUMBER), 0)
                ' BNH_MIN_DATE marks an unset time, which is shown as the current time instead.
                txtTGTN.Text = IIf(.TGTN <> BNH_MIN_DATE, .TGTN, Date.Now)
                cboNguoiDung2.SelectedIndex = cboNguoiDung2.FindStringExact(.NguoiDung2.UserName.Trim)
                txtTGTN2.Text = IIf(.TGTN2 <> BNH_MIN_DATE, .TGTN2, Date.Now)
                txtGhiChu.Text = .GhiChu
                If .ID = 0 Then
                    ' Printing is disabled for a record without an ID; nothing in this form
                    ' enables it again.
                    cmdPrint.Enabled = False
                End If
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Show Object Rate Code Details", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function
    Friend Function TakeObject() As Boolean

        Try
            Dim objRoomType As BFORoomType

            ' With no selection objRoomType is Nothing and reading ID throws, which the Catch
            ' reports; CheckValid blocks that case before OK reaches here.
            objRoomType = cboRoomType.SelectedItem
            mvarObjCurrent.RoomTypeCode = objRoomType.ID

            ' A blank rate or level becomes 0; non-numeric text makes CDbl or CInt throw.
            mvarObjCurrent.Rate = If(txtRate.Text.Trim <> "", CDbl(txtRate.Text.Trim), 0)
            mvarObjCurrent.Benefit = txtBenefit.Text.Trim
            mvarObjCurrent.CapDo = If(txtCapDo.Text.Trim <> "", CInt(txtCapDo.Text.Trim), 0)
            ' Both times are read back from txtTGTN and txtTGTN2, and a blank box takes the
            ' current time.
            mvarObjCurrent.TGTN = If(txtTGTN.Text.Trim <> "", CDate(txtTGTN.Text.Trim), Date.Now)
            mvarObjCurrent.TGTN2 = If(txtTGTN2.Text.Trim <> "", CDate(txtTGTN2.Text.Trim), Date.Now)
            mvarObjCurrent.GhiChu = txtGhiChu.Text.Trim()
            TakeObject = True
        Catch e As Exception
            ' On an exception the message is shown and the result stays False, while properties
            ' assigned before the failure keep their new values.
            MessageBox.Show(e.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function PrepareControls() As Boolean
        Try
            ' The room type list is loaded through the current record's DBWork, so mObject must be
            ' set before this runs.
            Dim colRoomType As New BFOColRoomType
            colRoomType.DBWork = mvarObjCurrent.DBWork
            colRoomType.LoadAll()
            colRoomType.ShowToComboBox(cboRoomType)
            PrepareControls = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Protected Friend Function ResetControls() As Boolean
        Try
            ' Numeric boxes reset to "0" and the rest to blank, and cboRoomType is left as is.
            ' Setting "0" raises txt_KeyChange, so OK may become enabled.
            txtRoomTypeCode.Text = "0"
            txtRate.Text = "0"
            txtBenefit.Text = ""
            cboNguoiDung.Text = ""
            txtCapDo.Text = "0"
            txtTGTN.Text = ""
            cboNguoiDung2.Text = ""
            txtTGTN2.Text = ""
            txtGhiChu.Text = ""
            ResetControls = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ResetControls = False
        End Try
    End Function


    Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
         Handles cboNguoiDung.SelectedIndexChanged, cboNguoiDung2.SelectedIndexChanged
        Try
            ' Select Case True picks whichever combo raised the event. The record takes that
            ' combo's SelectedItem directly, which is Nothing when the selection is cleared.
            Select Case True
                Case sender Is cboNguoiDung
                    mvarObjCurrent.NguoiDung = cboNguoiDung.SelectedItem
                Case sender Is cboNguoiDung2
                    mvarObjCurrent.NguoiDung2 = cboNguoiDung2.SelectedItem
            End Select
            If mvarObjCurrent.IsReadOnly = False Then
                cmdOk.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
