''' <summary>
''' Edit dialog of one room type (BFORoomType_Ctrl.Show): code, name and rate. OK copies the boxes
''' into mObject and closes with OK; the caller saves it.
''' </summary>
Friend Class frmBFORoomType
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Must be set by the caller before ShowObject and SetStatusControls, since both read it.
    ''' </summary>
    Private mvarObjCurrent As BFORoomType

    Public Sub New()
        InitializeComponent()
    End Sub
    Public Property mObject() As BFORoomType
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As BFORoomType)
            mvarObjCurrent = Value
        End Set
    End Property
    ''' <summary>
    ''' Nothing to fill on this form; it only returns True.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Return True
    End Function
    Friend Function ShowObject() As Boolean
        Try
            txtMa.Text = mvarObjCurrent.Ma
            txtTen.Text = mvarObjCurrent.Ten
            txtDonGia.Text = mvarObjCurrent.DonGia.ToString()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>A read-only room type keeps OK disabled.</summary>
    Friend Function SetStatusControls() As Boolean
        cmdOk.Enabled = Not mvarObjCurrent.IsReadOnly
        Return True
    End Function
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            ' A blank code shows an error and keeps the dialog open with the object unchanged.
            If txtMa.Text.Trim = "" Then
                MessageBox.Show("Mã loại phòng không được để trống!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtMa.Focus()
                Exit Sub
            End If
            mvarObjCurrent.Ma = txtMa.Text.Trim
            mvarObjCurrent.Ten = txtTen.Text.Trim
            ' A blank rate is stored as 0. Text that CDbl cannot read throws into the catch, which
            ' shows the message and leaves the dialog open, with Ma and Ten already written.
            mvarObjCurrent.DonGia = CDbl(IIf(txtDonGia.Text.Trim <> "", txtDonGia.Text.Trim, 0))
            ' Setting DialogResult closes the modal dialog and makes ShowDialog return OK to the
            ' caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
