''' <summary>
''' Entry dialog of one dispatch method (Ten). From BLPhuongThucXuatHang.Show it edits that record. From
''' BLColPhuongThucXuatHang.InputData each OK saves a new record into Col and clears the box for the next
''' one, until Dừng ends the entry.
''' </summary>
Partial Friend Class frmPhuongThucXuatHang

    Private mvarCol As BLColPhuongThucXuatHang
    Public Property Col() As BLColPhuongThucXuatHang
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BLColPhuongThucXuatHang)
            mvarCol = Value
        End Set
    End Property

    Private mvarInputData As Boolean
    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If mvarInputData Then
            Dim objNew As New BLPhuongThucXuatHang
            objNew.SetControlToObject(Me)
            objNew.TakeObject()
            ' The new record saves to the same database and table as the list.
            objNew.DBWork = mvarCol.DBWork
            objNew.TableName = mvarCol.TableName
            objNew.DataIOMethod = mvarCol.DataIOMethod
            ' The record joins the list only if Save succeeds; otherwise the typed values stay
            ' for another try.
            If objNew.Save() Then
                mvarCol.Add(objNew)
                txtTen.Text = ""
                cmdOK.Enabled = False
                cmdCancel.Enabled = False
                txtTen.Select()
            End If
            objNew = Nothing
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' In entry mode this ends the entry session.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmPhuongThucXuatHang_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdOK.NotifyDefault(True)
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' OK takes Cancel's slot before Cancel takes the stop button's, so the pair stays
            ' right-aligned.
            cmdOK.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub

    Private Sub txtTen_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTen.TextChanged
        ' OK needs a name that is not blank.
        cmdOK.Enabled = txtTen.Text.Trim <> ""
    End Sub
End Class
