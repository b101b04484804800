' Drives a dialog that confirms or records one BSTheoDoiHanhDong entry, set up by the caller
' through Col, mObject, InputData and IsSaveInput before the form is shown. Outside input mode, OK
' calls TakeObject on the current object and closes with DialogResult.OK. In input mode, OK copies
' the collection's database and table settings onto the object, saves it if IsSaveInput is set,
' and adds it to Col. It then builds a fresh object bound to the form and disables OK and Cancel,
' leaving the dialog open.
Option Strict Off
Option Explicit On
Friend Class frmTheoDoiHoatDong
	Inherits System.Windows.Forms.Form
	Private mvarCol As BSColTheoDoiHanhDong
	Private mvarInputData As Boolean
	
	Private mvarObjCurrent As BSTheoDoiHanhDong
	Private mvarIsSaveInput As Boolean
	
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	
	' Properties of a form used to input data
	Property IsSaveInput() As Boolean
		Get
			IsSaveInput = mvarIsSaveInput
		End Get
		Set(ByVal Value As Boolean)
			mvarIsSaveInput = Value
		End Set
	End Property
	
	Property mObject() As BSTheoDoiHanhDong
		Get
			mObject = mvarObjCurrent
		End Get
		Set(ByVal Value As BSTheoDoiHanhDong)
			mvarObjCurrent = Value
		End Set
	End Property
	
	''' <summary>
	''' Always returns True, so cmdOk_Click never stops on validation.
	''' </summary>
	Private Function CheckValid() As Boolean
		CheckValid = True
	End Function
	Property Col() As BSColTheoDoiHanhDong
		Get
			Col = mvarCol
		End Get
		Set(ByVal Value As BSColTheoDoiHanhDong)
			mvarCol = Value
		End Set
	End Property
	
	Property InputData() As Boolean
		Get
			InputData = mvarInputData
		End Get
		Set(ByVal Value As Boolean)
			mvarInputData = Value
		End Set
	End Property
	
	Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles cmdOk.Click
		If CheckValid Then
			' mObject must be set before OK is clicked; otherwise this call fails on Nothing.
			mvarObjCurrent.TakeObject()
			If mvarInputData Then
				
				mvarObjCurrent.DBWork = mvarCol.DBWork
				mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
				mvarObjCurrent.TableName = mvarCol.TableName
				mvarObjCurrent.Title = mvarCol.Title
				mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
				If mvarIsSaveInput Then
					mvarObjCurrent.Save()
				End If
				' The object just added stays referenced by Col, so a new instance is created
				' below rather than reusing this one for the next entry.
				mvarCol.Add(mvarObjCurrent)
				
				' The replacement takes the collection's connection, access, table and title
				' settings before being bound to this form's controls.
				mvarObjCurrent = New BSTheoDoiHanhDong(mvarCol.TableName)
				mvarObjCurrent.DBWork = mvarCol.DBWork
				mvarObjCurrent.ACCWork = mvarCol.ACCWork
				mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
				mvarObjCurrent.Title = mvarCol.Title
				mvarObjCurrent.TableName = mvarCol.TableName
				
				mvarObjCurrent.SetControlToObject((Me))
				mvarObjCurrent.ShowObject()
				
				' Both buttons stay disabled after an added entry.
				cmdOk.Enabled = False
				cmdCancel.Enabled = False
			Else
				Me.DialogResult = Windows.Forms.DialogResult.OK
			End If
		End If
	End Sub
	
	Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles cmdNone.Click
		' Closes with OK without calling TakeObject or adding anything to Col.
		Me.DialogResult = Windows.Forms.DialogResult.OK
	End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

	Private Sub frmTheoDoiHoatDong_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles MyBase.Load
		cmdOk.NotifyDefault(True)
		
		' OK starts disabled on every load, in both modes.
		cmdOk.Enabled = False
		
		If mvarInputData Then
			cmdNone.Enabled = True
			cmdNone.Visible = True
		Else
			cmdNone.Enabled = False
			cmdNone.Visible = False
			' Order matters: OK takes Cancel's old spot before Cancel moves into the hidden None
			' button's spot, which closes the gap.
			cmdOk.Location = cmdCancel.Location
			cmdCancel.Location = cmdNone.Location
		End If
	End Sub
	
	Function PrepareControls() As Boolean
		
		Try
			PrepareControls = True
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString(), mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function
End Class
