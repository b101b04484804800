' A Windows dialog for entering or editing one BLChiTietSoLuongVatTu1 record, with the goods item
' picked from cboHangHoa or found by typing a code prefix into txtMa. The combo handler and the
' txtMa handler call each other through their controls, and mvarSettingMa stops that loop. In
' input mode, OK validates the date, copies settings from Col, optionally saves, adds the record
' to Col, and binds a fresh record to the form so entry can continue. Otherwise, OK just closes
' with DialogResult.OK.
Imports System.Windows.Forms
Imports BLData60
Imports BLKVatTu60

Friend Class frmChiTietSoLuongVatTu1

	Private mvarCol As BLColChiTietSoLuongVatTu1
	Private mvarInputData As Boolean
	Private mvarColHangHoa As BLColVatTu1
	''' <summary>
	''' True only while Combo_SelectedIndexChanged writes txtMa.Text, so txtMa_TextChanged skips its
	''' lookup.
	''' </summary>
	Private mvarSettingMa As Boolean
	Public Property ColHangHoa() As BLColVatTu1
		Get
			ColHangHoa = mvarColHangHoa
		End Get
		Set(ByVal Value As BLColVatTu1)
			mvarColHangHoa = Value
		End Set
	End Property

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
	End Sub

	Private mvarIsSaveInput As Boolean
	Public Property IsSaveInput() As Boolean
		Get
			IsSaveInput = mvarIsSaveInput
		End Get
		Set(ByVal Value As Boolean)
			mvarIsSaveInput = Value
		End Set
	End Property
	Private mvarObjCurrent As BLChiTietSoLuongVatTu1
	Public Property mObject() As BLChiTietSoLuongVatTu1
		Get
			mObject = mvarObjCurrent
		End Get
		Set(ByVal Value As BLChiTietSoLuongVatTu1)
			mvarObjCurrent = Value
		End Set
	End Property

	''' <summary>
	''' Checks only that txtNgayThang parses with CDate; on failure it shows the message titled with
	''' Col.Title and returns False.
	''' </summary>
	Private Function CheckValid() As Boolean
		Dim ErrString As String
		Try
			Dim td As Date
			td = CDate(txtNgayThang.Text.Trim)
		Catch ex As Exception
			ErrString = "NgayThang sai"
			GoTo InvalidInput
		End Try

		Return True
InvalidInput:
		MessageBox.Show(ErrString, Col.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Return False
	End Function


	Public Property Col() As BLColChiTietSoLuongVatTu1
		Get
			Col = mvarCol
		End Get
		Set(ByVal Value As BLColChiTietSoLuongVatTu1)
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
			mvarObjCurrent.TakeObject()

			'   &&2-bo sung dbwork,dataiomethod,ACCWork tu mvarCol
			mvarObjCurrent.DBWork = mvarCol.DBWork
			mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
			mvarObjCurrent.TableName = mvarCol.TableName
			mvarObjCurrent.Title = mvarCol.Title
			mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
			' The record is added to Col whether or not it was saved.
			If mvarIsSaveInput Then mvarObjCurrent.Save()
			mvarCol.Add(mvarObjCurrent)
			'   &&2-bo sung dbwork,dataiomethod,ACCWork tu mvarCol
			mvarObjCurrent = New BLChiTietSoLuongVatTu1
			mvarObjCurrent.DBWork = mvarCol.DBWork
			mvarObjCurrent.ACCWork = mvarCol.ACCWork
			mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
			mvarObjCurrent.Title = mvarCol.Title
			mvarObjCurrent.TableName = mvarCol.TableName
			mvarObjCurrent.SetControlToObject(Me)
			mvarObjCurrent.ShowObject()
			txtMa.Select()
			cmdOk.Enabled = False
			cmdCancel.Enabled = False
		Else
			' In edit mode no save or add happens here; the caller reads the result.
			Me.DialogResult = Windows.Forms.DialogResult.OK
		End If
	End Sub

	Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
		' Returns OK, the only way to leave input mode with an OK result.
		Me.DialogResult = Windows.Forms.DialogResult.OK
	End Sub

	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
	End Sub

	Private Sub frmChiTietSoLuongVatTu1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		cmdOk.NotifyDefault(True)
		' OK is the default button but stays disabled until a goods item is chosen.
		cmdOk.Enabled = False
		If mvarInputData Then
			cmdNone.Enabled = True
			cmdNone.Visible = True
		Else
			cmdNone.Enabled = False
			cmdNone.Visible = False
			' With cmdNone hidden, OK moves to Cancel's place and Cancel to cmdNone's place.
			cmdOk.Location = cmdCancel.Location
			cmdCancel.Location = cmdNone.Location
		End If
	End Sub

	Public Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHangHoa.SelectedIndexChanged
		Try
			' Select Case True runs the first Case whose test is True.
			Select Case True
				Case sender Is cboHangHoa
					mvarObjCurrent.HangHoa = CType(cboHangHoa.SelectedItem, BLVatTu1)
					' Writing the code raises txtMa_TextChanged, which skips its lookup here
					' so the picked item is kept.
					Try
						mvarSettingMa = True
						txtMa.Text = mvarObjCurrent.HangHoa.Ma
					Finally
						mvarSettingMa = False
					End Try
			End Select
			' Reached only if the assignments above did not throw.
			cmdOk.Enabled = True
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub txtMa_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMa.TextChanged
		Try
			Dim t As BLVatTu1
			If mvarSettingMa Then Exit Sub
			'   &&TIM HANG HOA THEO MA
			For Each t In mvarColHangHoa

				' Like with a trailing "*" does a case-insensitive prefix match, so typing "ab"
				' selects the first item whose code starts with "AB", for example "AB12". Empty
				' text matches the first item. If the combo's index changes, its handler writes
				' that item's full code back into txtMa.
				If t.Ma.ToUpper Like sender.Text.ToUpper & "*" Then
					cboHangHoa.Text = t.Ten
					cboHangHoa.SelectedItem = t
					Exit Sub
				End If
			Next

		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub lblHangHoa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHangHoa.Click

	End Sub
End Class
