' Dialog that either enters new BLKhoHang records into a BLColKhoHang or, when InputData is False,
' just confirms and closes. The caller sets Col and InputData before showing it, since Load reads
' InputData and cmdOk_Click reads Col. In input mode each OK builds an object from the controls,
' saves it through the collection's IO method, adds it to Col and clears the form for the next
' entry. The text handler keeps OK disabled until Ten holds non-blank text.
Option Explicit On 
Option Strict On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BLData60.DBUtils
Imports BLData60.BNHEnumData

Partial Friend Class frmKhoHang

	Public Sub New()
		MyBase.New()

		InitializeComponent()

	End Sub

    Private Function CheckValid() As Boolean
        Return True
    End Function

    Private mvarCol As BLColKhoHang
    Public Property Col() As BLColKhoHang
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BLColKhoHang)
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


    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then
            Return
        End If
        If mvarInputData Then
            Dim objNew As BLKhoHang = New BLKhoHang
            objNew.SetControlToObject(Me)
            objNew.TakeObject()
            ' The table name comes from the collection and is set before any Save runs.
            objNew.TableName = mvarCol.TableName
            Select Case mvarCol.DataIOMethod
                ' ADOUseAPP saves nothing here; the object is only added to Col below.
                Case BNHDatabeseIOMethod.ADOUseAPP
                Case BNHDatabeseIOMethod.ADOUseACC
                    objNew.ACCWork = mvarCol.ACCWork
                    objNew.Save(True)
                Case BNHDatabeseIOMethod.ADOUseDB
                    objNew.DBWork = mvarCol.DBWork
                    objNew.Save()
            End Select
            mvarCol.Add(objNew)
            objNew.ResetControls(Me)
            ' Only the text handler re-enables OK, and no handler here re-enables Cancel, so after
            ' the first save the dialog is closed through cmdNone.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
            txtMa.Select()
            objNew = Nothing
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Ends an input session with the same OK result that cmdOk gives in non-input mode.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmKhoHang_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            Me.cmdNone.Enabled = True
            Me.cmdNone.Visible = True
        Else
            Me.cmdNone.Enabled = False
            Me.cmdNone.Visible = False
            ' Order matters: cmdOk takes Cancel's old spot before Cancel moves into the hidden
            ' cmdNone's spot.
            Me.cmdOk.Location = Me.cmdCancel.Location
            Me.cmdCancel.Location = Me.cmdNone.Location
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all thirteen text boxes, so editing any field re-checks Ten.
    ''' </summary>
    Private Sub txtMa_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMa.TextChanged, txtTen.TextChanged, txtDiaChiText.TextChanged, txtDienThoai.TextChanged, txtFax.TextChanged, txtGiamDoc.TextChanged, txtKeToanTruong.TextChanged, txtNguoiGiaoDich.TextChanged, txtTaiKhoan.TextChanged, txtMaSoThue.TextChanged, txtWebSite.TextChanged, txtEmail.TextChanged, txtGhiChu.TextChanged
        ' Only Ten gates OK: this handler enables it for a non-blank Ten and disables it otherwise.
        If txtTen.Text.ToString.Trim <> "" Then
            Me.cmdOk.Enabled = True
        Else
            Me.cmdOk.Enabled = False
        End If
    End Sub


End Class
