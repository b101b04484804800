''' <summary>
''' Entry dialog of one product quality class (Ma, Ten, GhiChu). From BLPhanLoaiSanPham.Show it edits that
''' record. From BLColPhanLoaiSanPham.InputData each OK saves a new record, under mObject when given,
''' into Col and clears the boxes for the next one, until Dừng ends the entry.
''' </summary>
Partial Friend Class frmPhanLoaiSanPham

    Private mvarCol As BLColPhanLoaiSanPham
    Public Property Col() As BLColPhanLoaiSanPham
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BLColPhanLoaiSanPham)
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

    Private mvarObjParent As BLPhanLoaiSanPham
    ''' <summary>
    ''' The parent of the records entered; Nothing enters them at the top level.
    ''' </summary>
    Public Property mObject() As BLPhanLoaiSanPham
        Get
            Return mvarObjParent
        End Get
        Set(ByVal value As BLPhanLoaiSanPham)
            mvarObjParent = value
        End Set
    End Property

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If mvarInputData Then
            Dim objNew As New BLPhanLoaiSanPham
            objNew.SetControlToObject(Me)
            objNew.TakeObject()
            ' The new record saves to the same database and table as the list.
            objNew.DBWork = mvarCol.DBWork
            objNew.TableName = mvarCol.TableName
            objNew.DataIOMethod = mvarCol.DataIOMethod
            If mObject IsNot Nothing Then
                objNew.Parent = mObject.ID
            End If
            ' The record joins the list only if Save succeeds; otherwise the typed values stay
            ' for another try.
            If objNew.Save() Then
                mvarCol.Add(objNew)
                objNew.ResetControls(Me)
                cmdOK.Enabled = False
                cmdCancel.Enabled = False
                txtMa.Select()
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

    Private Sub frmPhanLoaiSanPham_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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

    Private Sub txtMa_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTen.TextChanged, txtMa.TextChanged
        ' OK needs a code or a name that is not blank.
        cmdOK.Enabled = txtMa.Text.Trim <> "" Or txtTen.Text.Trim <> ""
    End Sub
End Class
