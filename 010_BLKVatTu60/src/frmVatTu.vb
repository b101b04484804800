' Shows a data-entry form whose OK button stays disabled until both the code and name boxes hold
' non-blank text. When InputData is set, OK builds a BLVatTu from the controls with the assigned
' NhomHang and saves it using Col's DBWork and TableName. It then adds the record to Col and
' clears the form, which stays open for the next entry. When InputData is not set, OK only closes
' the form with OK. Callers must set InputData and Col before showing the form, since Load and OK
' read them.
Option Strict Off
Option Explicit On 
Imports LorreVia
Imports BERPLIB05.BERPConst
Friend Class frmVatTu
    Inherits System.Windows.Forms.Form
    Private mvarCol As BLColVatTu
    Private mvarInputData As Boolean
    Private mvarNhomHang As LorreVia.BLNhomHang
        Private Function CheckValid() As Boolean
        Return True
    End Function
    Public Property Col() As BLColVatTu
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BLColVatTu)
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
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then Exit Sub
        If mvarInputData Then
            Dim Obj As New BLVatTu
            Obj.NhomHang = mvarNhomHang
            Obj.SetControlToObject(Me)
            Obj.TakeObject()
            Obj.DBWork = mvarCol.DBWork
            Obj.TableName = mvarCol.TableName
            ' The record is added to Col and the form reset only after a successful Save; on
            ' failure the entered values remain for correction.
            If Obj.Save Then
                mvarCol.Add(Obj)
                Obj.ResetControls(Me)
                ' OK is disabled again so that a new code and name must be typed before the next
                ' save.
                cmdOk.Enabled = False
                txtMa.Select()
            End If
            Obj = Nothing
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub
    ''' <summary>
    ''' Closes with OK without saving anything, so the caller cannot tell this apart from OK in
    ''' non-input mode.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub frmVatTu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            Me.cmdNone.Enabled = True
            Me.cmdNone.Visible = True
        Else
            Me.cmdNone.Enabled = False
            Me.cmdNone.Visible = False
            ' With the None button hidden, OK takes Cancel's place and Cancel takes None's,
            ' closing the gap. This must run before Cancel is moved.
            Me.cmdOk.Location = Me.cmdCancel.Location
            Me.cmdCancel.Location = Me.cmdNone.Location
        End If
    End Sub
    Public Property NhomHang() As LorreVia.BLNhomHang
        Get
            NhomHang = mvarNhomHang
        End Get
        Set(ByVal Value As LorreVia.BLNhomHang)
            mvarNhomHang = Value
        End Set
    End Property
    ''' <summary>
    ''' One handler serves both boxes, so editing either one re-checks the pair.
    ''' </summary>
    Private Sub txtMa_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTen.TextChanged, txtMa.TextChanged
        If txtMa.Text.Trim <> "" And txtTen.Text.Trim <> "" Then
            cmdOk.Enabled = True
        Else
            cmdOk.Enabled = False
        End If

    End Sub

End Class
