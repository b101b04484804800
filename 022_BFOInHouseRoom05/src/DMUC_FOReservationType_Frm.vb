' Provides a dialog for entering or editing one reservation-type record, with a name, a code and a
' confirm flag. The caller sets mObject, Col, InputData and IsSaveInput before showing it. On OK,
' CheckValid and TakeObject copy the controls into the current record. In input mode the record
' may be saved, is added to Col, and is replaced by a blank record that ShowObject displays for
' the next entry. Otherwise OK just closes with an OK result. Option Compare Text makes string
' comparisons here case-insensitive.
Option Compare Text

Imports BNH_SECURYTY05


Friend Class DMUC_FOReservationType_Frm
  Private mvarCol As DMUC_FOReservationType_Coll
  ''' <summary>
  ''' When True, the form stays open to take several records into mvarCol. When False, it acts as a
  ''' single-record edit dialog.
  ''' </summary>
  Private mvarInputData As Boolean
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
  Public Property mObject() As DMUC_FOReservationType_Cls
    Get
      mObject = mvarObjCurrent
    End Get
    Set(Value As DMUC_FOReservationType_Cls)
      mvarObjCurrent = Value
    End Set
  End Property
  ''' <summary>
  ''' Rejects a read-only record. Any exception, such as no record having been set, is shown and
  ''' also yields False.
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
  Public Property Col() As DMUC_FOReservationType_Coll
    Get
      Col = mvarCol
    End Get
    Set(Value As DMUC_FOReservationType_Coll)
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
  ''' The record the controls are loaded from and written to. In input mode it is replaced after
  ''' each add.
  ''' </summary>
  Dim mvarObjCurrent As DMUC_FOReservationType_Cls
  ''' <summary>
  ''' When True, each entered record is written through Save before it joins the collection.
  ''' </summary>
  Dim mvarIsSaveInput As Boolean
  Dim mvarColNguoiDung As BSColNguoiDung
  Dim mvarUserLogin As BSNguoiDung
  ''' <summary>
  ''' Only ever enables OK and never disables it, so clearing a box afterwards leaves OK enabled.
  ''' The sender is accessed late-bound.
  ''' </summary>
  Private Sub txt_KeyChange(sender As Object, e As EventArgs) Handles txtTen.TextChanged, txtMa.TextChanged
    If mvarObjCurrent Is Nothing Then Exit Sub
    If mvarObjCurrent.IsReadOnly Then Exit Sub
    If sender.text.trim <> "" Then
      Me.cmdOk.Enabled = True
    End If
  End Sub
  ''' <summary>
  ''' Enter moves focus to the next control instead of pressing the default OK button.
  ''' </summary>
  Private Sub txt_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTen.KeyDown, txtMa.KeyDown
    If e.KeyCode = Keys.Enter Then
      SendKeys.Send("{TAB}")
    End If
  End Sub
  ''' <summary>
  ''' Read-only boxes keep their own colour, both here and in the LostFocus handler.
  ''' </summary>
  Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.GotFocus, txtMa.GotFocus
    If Not sender.ReadOnly Then
      sender.BackColor = Color.Yellow
    End If
  End Sub

  Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.LostFocus, txtMa.LostFocus
    If Not sender.ReadOnly Then
      sender.BackColor = Color.White
    End If
  End Sub
  
  Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
    ' The order is validate, then copy the controls into the record, then add or close; a False
    ' from either step leaves the form unchanged.
    If Not Me.CheckValid() Then Exit Sub

    If Not Me.TakeObject() Then Return

    If mvarInputData Then
      ' The record takes the collection's storage settings so that Save writes to the same table
      ' through the same connection.
      mvarObjCurrent.DBWork = mvarCol.DBWork
      mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
      mvarObjCurrent.TableName = mvarCol.TableName
      mvarObjCurrent.Title = mvarCol.Title
      Dim mID As Integer = mvarObjCurrent.ID
      mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
      If mvarIsSaveInput Then mvarObjCurrent.Save()
      mvarCol.Add(mvarObjCurrent)
      ' The fresh record gets the collection's settings, including ACCWork, so the next entry
      ' behaves like the last one.
      mvarObjCurrent = New DMUC_FOReservationType_Cls(mvarCol.TableName)
      mvarObjCurrent.DBWork = mvarCol.DBWork
      mvarObjCurrent.ACCWork = mvarCol.ACCWork
      mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
      mvarObjCurrent.Title = mvarCol.Title
      mvarObjCurrent.TableName = mvarCol.TableName

      ' Shows the blank record. OK stays off until text is typed again, and Cancel is disabled
      ' once a record has been added.
      Me.ShowObject()
      Me.cmdOk.Enabled = False
      Me.cmdCancel.Enabled = False
    Else
      Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End If

  End Sub

  ''' <summary>
  ''' Gives the same OK result that the OK button gives outside input mode, ending an input session.
  ''' </summary>
  Private Sub cmdNone_Click(sender As Object, e As EventArgs) Handles cmdNone.Click
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
  End Sub

  Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
  End Sub

  Private Sub DMUC_FOReservationType_Frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Me.cmdOk.NotifyDefault(True)
    Me.cmdOk.Enabled = False
    ' The Done button only makes sense in input mode. Otherwise it is hidden, and its spot is
    ' reused.
    If mvarInputData Then
      Me.cmdNone.Enabled = True
      Me.cmdNone.Visible = True
    Else
      Me.cmdNone.Enabled = False
      Me.cmdNone.Visible = False
      ' Order matters: OK takes Cancel's spot before Cancel moves to the hidden Done spot, so the
      ' two do not end up in the same place.
      Me.cmdOk.Location = Me.cmdCancel.Location
      Me.cmdCancel.Location = Me.cmdNone.Location
    End If
  End Sub
  ''' <summary>
  ''' Returns False, the function default, when an exception is caught.
  ''' </summary>
  Friend Function SetStatusControls() As Boolean
    Try
      If mvarObjCurrent.IsReadOnly Then
        Me.cmdOk.Enabled = False
        Me.cmdNone.Enabled = False
      End If
      Return True
    Catch ex As Exception
      MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Function
  ''' <summary>
  ''' An ID of 0 disables Print; nothing here enables it again.
  ''' </summary>
  Friend Function ShowObject() As Boolean
    Try
      With mvarObjCurrent
        Dim mID As Integer = .ID
        txtTen.Text = .Ten
        chkIsConfirm.Checked = .IsConfirm
        txtMa.Text = .Ma
        If .ID = 0 Then Me.cmdPrint.Enabled = False
      End With
      Return True
    Catch ex As Exception
      MessageBox.Show(ex.Message.ToString, "Resevation Type", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return False
    End Try
  End Function
  ''' <summary>
  ''' Stores trimmed text. On an exception it returns False by default, which stops cmdOk_Click.
  ''' </summary>
  Friend Function TakeObject() As Boolean
    Try
      With mvarObjCurrent
        .Ten = txtTen.Text.Trim
        .IsConfirm = chkIsConfirm.Checked
        .Ma = txtMa.Text.Trim
      End With
      Return True
    Catch ex As Exception
      MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Function
  ''' <summary>
  ''' Currently always returns True.
  ''' </summary>
  Public Function PrepareControls() As Boolean
    Try
      Return True
    Catch ex As Exception
      MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Function
  ''' <summary>
  ''' Clears only the two text boxes; the confirm checkbox keeps its state.
  ''' </summary>
  Protected Friend Function ResetControls() As Boolean
    Try
      txtTen.Text = ""
      txtMa.Text = ""
      Return True
    Catch ex As Exception
      MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return False
    End Try
  End Function
End Class
