' Shows one car-pickup record in a dialog and returns the edits to it. The record is a
' DMUC_CHCarPickup_Cls set through mObject. ShowObject copies the record's fields into the text
' boxes, and TakeObject copies the trimmed text back. cmdOk_Click runs CheckValid, then
' TakeObject, then acts on InputData. In input mode it stamps the record with the settings of the
' DMUC_CHCarPickup_Coll in Col, may save it, adds it and starts a fresh record. In choose mode it
' just closes with OK. Callers set mObject, and Col as well in input mode, before the user presses
' OK.
Option Compare Text
Option Explicit On
Imports BLData60.BNHDataLibrary
Friend Class DMUC_CHCarPickup_Frm
    Inherits System.Windows.Forms.Form

    Private mvarCol As DMUC_CHCarPickup_Coll

    ''' <summary>
    ''' True means entry mode: each OK adds a record to the collection and opens a blank one. False
    ''' means choose mode: OK only closes the dialog with DialogResult OK.
    ''' </summary>
    Private mvarInputData As Boolean
    Private mvarObjCurrent As DMUC_CHCarPickup_Cls
    ''' <summary>
    ''' Used only in entry mode. It decides whether each record calls Save() before it is added to
    ''' the collection.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
#Region " Windows Form Designer generated code "
    Private mvarColNguoiDung As BNH_SECURYTY05.BSColNguoiDung
    Private mvarUserLogin As BNH_SECURYTY05.BSNguoiDung
#End Region
    Public Property ColNguoiDung() As BNH_SECURYTY05.BSColNguoiDung
        Get
            Return mvarColNguoiDung
        End Get
        Set(ByVal value As BNH_SECURYTY05.BSColNguoiDung)
            mvarColNguoiDung = value
        End Set
    End Property

    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal value As Boolean)
            mvarIsSaveInput = value
        End Set
    End Property
    Public Property UserLogin() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarUserLogin
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property
    Public Property mObject() As DMUC_CHCarPickup_Cls
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As DMUC_CHCarPickup_Cls)
            mvarObjCurrent = Value
        End Set
    End Property
    ''' <summary>
    ''' Rejects a read-only record with a message. Any exception raised while checking is also shown
    ''' and counted as invalid.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Return True
    End Function


    Public Property Col() As DMUC_CHCarPickup_Coll
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As DMUC_CHCarPickup_Coll)
            mvarCol = value
        End Set
    End Property

    Public Property InputData() As Boolean
        Get
            Return mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = value
        End Set
    End Property




    ''' <summary>
    ''' Enables OK once any watched box holds non-blank text. Nothing here disables it again, so
    ''' clearing the text leaves OK enabled. The late-bound sender.text call needs Option Strict
    ''' Off.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As System.Object, _
  ByVal e As System.EventArgs) Handles txtMa.TextChanged, txtBienSo.TextChanged _
  , txtLaiXeTen.TextChanged, txtDienThoai.TextChanged, txtDienThoai2.TextChanged, txtGhiChu.TextChanged, txtGhiChu2.TextChanged _
  , txtStatus.TextChanged

        If mvarObjCurrent Is Nothing Then Exit Sub
        If mvarObjCurrent.IsReadOnly Then Exit Sub


        If sender.text.trim() <> "" Then cmdOk.Enabled = True

    End Sub

    Private Sub txt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtMa.KeyDown, txtBienSo.KeyDown, txtLaiXeTen.KeyDown _
        , txtDienThoai.KeyDown, txtDienThoai2.KeyDown, txtGhiChu.KeyDown, txtGhiChu2.KeyDown _
        , txtStatus.KeyDown
        ' Enter is turned into Tab, so pressing Enter in a field moves focus to the next control.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_Hilight(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles txtMa.GotFocus, txtBienSo.GotFocus _
    , txtLaiXeTen.GotFocus, txtDienThoai.GotFocus, txtDienThoai2.GotFocus, txtGhiChu.GotFocus, txtGhiChu2.GotFocus _
    , txtStatus.GotFocus

        ' Only editable boxes turn yellow, so read-only boxes keep their color. txt_UnHilight sets
        ' editable boxes back to white.
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow

    End Sub

    Private Sub txt_UnHilight(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles txtMa.LostFocus, txtBienSo.LostFocus _
    , txtLaiXeTen.LostFocus, txtDienThoai.LostFocus, txtDienThoai2.LostFocus, txtGhiChu.LostFocus, txtGhiChu2.LostFocus _
    , txtStatus.LostFocus

        If Not sender.ReadOnly Then sender.BackColor = Color.White

    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles cmdOk.Click

        ' Validity is checked before TakeObject, so the text boxes never overwrite a read-only
        ' record.
        If Not CheckValid() Then Exit Sub
        ' Save to the object
        If Not TakeObject() Then Exit Sub

        If mvarInputData Then

            'Save Object before save to collection

            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            ' NguoiDung2 is set only while the record is new (ID 0), but NguoiDung is replaced by
            ' the login user on every OK.
            If mvarObjCurrent.ID = 0 Then mvarObjCurrent.NguoiDung2 = mvarUserLogin
            mvarObjCurrent.NguoiDung = mvarUserLogin
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName

            ' With IsSaveInput False the record is only added to the collection, and persisting it
            ' is left to whoever owns Col.
            If mvarIsSaveInput Then
                mvarObjCurrent.Save()
            End If

            ' Add New Object to collection

            mvarCol.Add(mvarObjCurrent)

            ' Prepare for new Object
            mvarObjCurrent = New DMUC_CHCarPickup_Cls(mvarCol.TableName)
            ' The next record takes DBWork, ACCWork, DataIOMethod, Title and TableName from the
            ' collection. ReportFileName is copied again on its own OK.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName

            ' Update controls data
            ShowObject()
            ' After each add, OK stays disabled until a text box changes. Cancel is never
            ' re-enabled here, so cmdNone, which is visible in entry mode, is the way out.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            ' For Choose ONE only
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Closes with OK without calling TakeObject, so any text still in the boxes is not copied to
    ''' the record.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdNone.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub


    Private Sub DMUC_CHCarPickup_Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Makes OK look like the default button.
        cmdOk.NotifyDefault(True)

        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' In choose mode cmdNone is hidden, so OK takes Cancel's place and Cancel takes None's
            ' place. The order matters: Cancel's old location must be read before Cancel is moved.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location

        End If

    End Sub

    ''' <summary>
    ''' Disables OK and None for a read-only record. If an exception occurs, it shows the message
    ''' and the function falls through to its default result, False.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            End If
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub Check_NumberData(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.KeyPressEventArgs) _
         Handles txtStatus.KeyPress

        ' A key that IsNumber rejects is swallowed by setting Handled, so txtStatus accepts only
        ' the keystrokes IsNumber allows.
        If Not IsNumber(e) Then
            e.Handled = True
        End If
    End Sub

    Friend Function ShowObject() As Boolean
        Try
            With mvarObjCurrent
                ' A new record (ID 0) has both user fields stamped with the login user before it
                ' is displayed.
                If .ID = 0 Then
                    .NguoiDung = mvarUserLogin
                    .NguoiDung2 = mvarUserLogin
                End If
                txtMa.Text = .Ma
                txtBienSo.Text = .BienSo
                txtLaiXeTen.Text = .LaiXeTen
                txtDienThoai.Text = .DienThoai
                txtDienThoai2.Text = .DienThoai2
                txtGhiChu.Text = .GhiChu
                txtGhiChu2.Text = .GhiChu2
                txtStatus.Text = CStr(.Status)

            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Car Pickup", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Friend Function TakeObject() As Boolean
        Try
            With mvarObjCurrent
                .Ma = txtMa.Text.Trim()
                .BienSo = txtBienSo.Text.Trim()
                .LaiXeTen = txtLaiXeTen.Text.Trim()
                .DienThoai = txtDienThoai.Text.Trim()
                .DienThoai2 = txtDienThoai2.Text.Trim()
                .GhiChu = txtGhiChu.Text.Trim()
                .GhiChu2 = txtGhiChu2.Text.Trim()
                ' Val reads only the leading number. For example, "12abc" gives 12, and an empty
                ' box gives 0.
                .Status = Val(txtStatus.Text.Trim())
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Does no setup and returns True, so callers may invoke it without effect.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Protected Friend Function ResetControls() As Boolean
        Try
            txtMa.Text = ""
            txtBienSo.Text = ""
            txtLaiXeTen.Text = ""
            txtDienThoai.Text = ""
            txtDienThoai2.Text = ""
            txtGhiChu.Text = ""
            txtGhiChu2.Text = ""
            ' Status resets to "0", not to empty, which matches what Val would read from an empty
            ' box. The record itself is not changed here.
            txtStatus.Text = "0"
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
