' Drives a dialog that edits one BFOGiaoDichDienThoai held in mObject, or adds new ones to Col
' when InputData is set. In input mode, OK checks the two date boxes and copies the form's values
' into the object with TakeObject. It then gives the object the collection's settings, saves it if
' IsSaveInput is set, and adds it to Col. A fresh object bound to the form replaces it. Otherwise
' OK just closes with DialogResult.OK, so the caller must set mObject, plus Col for input mode,
' before showing the form.
Option Strict Off
Option Explicit On

Imports BFNConst
Imports BFNDatabase
Imports BFNConfig
Imports VB = Microsoft.VisualBasic
Imports BFOPhong
Partial Friend Class frmGiaoDichDienThoai
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
	'User defined function
#Region "User defined function"
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal value As Boolean)
            mvarIsSaveInput = value
        End Set
    End Property
    Public Property mObject() As BFOGiaoDichDienThoai
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BFOGiaoDichDienThoai)
            mvarObjCurrent = Value
        End Set
    End Property

    ''' <summary>
    ''' Only checks that each box converts to a Date through CType, which follows the current
    ''' culture's date format. The order of the two dates is not compared, so an end date before the
    ''' start date still passes.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim objEx As System.Exception
        Dim msg As String
        Try
            Dim dBatDau As Date = CType(txtBatDau.Text.Trim, Date)
        Catch objEx
            msg = "BatDau sai"
            GoTo ExitProc
        End Try

        Try
            Dim dKetThuc As Date = CType(txtKetThuc.Text.Trim, Date)
        Catch objEx
            msg = "KetThuc sai"
            GoTo ExitProc
        End Try

        CheckValid = True
        Exit Function
' Both failures jump here, with msg naming the box that failed to convert.
ExitProc:
        ' The edited call's Title captions the error box; Col is set in input mode only.
        System.Windows.Forms.MessageBox.Show(msg, Me.mObject.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        CheckValid = False
    End Function
#End Region
	'Public Data
#Region "Public Data"
    Private mvarCol As BFOColGiaoDichDienThoai
    Private mvarInputData As Boolean
    Private mvarObjCurrent As BFOGiaoDichDienThoai
    Private mvarIsSaveInput As Boolean

    Public Property Col() As BFOColGiaoDichDienThoai
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BFOColGiaoDichDienThoai)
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
#End Region
	'Frame's Method 
#Region "Frame's Method "
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If CheckValid() = False Then
            Exit Sub
        End If
        ' The object takes the control values first, so the settings copied from Col afterwards
        ' are not overwritten by TakeObject.
        If mvarInputData = True Then
            mvarObjCurrent.TakeObject()
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            If mvarIsSaveInput Then
                mvarObjCurrent.Save()
            End If
            ' The object is added before mvarObjCurrent is replaced, so Col keeps the entry just
            ' entered.
            mvarCol.Add(mvarObjCurrent)
            ' The replacement object is built from Col's table name and bound to this form, and
            ' ShowObject then refreshes the controls for the next entry. The dialog stays open
            ' after the add.
            mvarObjCurrent = New BFOGiaoDichDienThoai(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.SetControlToObject(Me)
            mvarObjCurrent.ShowObject()
            Me.cmdOk.Enabled = False
            Me.cmdCancel.Enabled = False
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    ''' <summary>
    ''' Closes with OK without taking or adding the current entry, which lets an input session end.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' OK always starts disabled. Outside input mode, cmdNone is hidden and the buttons shift. OK
    ''' must take Cancel's spot before Cancel moves into cmdNone's spot, or OK would land on the
    ''' hidden button's position.
    ''' </summary>
    Private Sub frmGiaoDichDienThoai_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
	'Frame's functions
#Region "Frame's functions"
    ''' <summary>
    ''' Only sets True, so the catch branch, which would leave the result False, has nothing to
    ''' catch here.
    ''' </summary>
    Function PrepareControls() As Boolean
        Try
            PrepareControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
#End Region
End Class
