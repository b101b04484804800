' A Windows Forms dialog for entering goods transaction lines. The user picks an item from the
' combo or by typing its code, then enters quantity, unit price and discount, and the form
' recomputes the amount and total as they type. The caller sets InputData, Col, ColHangHoa and
' mObject, and calls PrepareControls before showing the form. In input mode, each OK adds the
' current object to Col and starts a new one; otherwise OK only closes the dialog. The
' mvarSettingMa flag, shared by the code box and combo handlers, stops them from updating each
' other in a loop.
Imports BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1
Imports BLKVatTu60

Friend Class frmGiaoDichSLGiaVatTu1

	Public Property ColHangHoa() As BLKVatTu60.BLColVatTu1
		Get
			ColHangHoa = mvarColHangHoa
		End Get
		Set(ByVal Value As BLKVatTu60.BLColVatTu1)
			mvarColHangHoa = Value
		End Set
	End Property

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private mvarObjCurrent As BFOGiaoDichSLGiaVatTu1
	Private mvarIsSaveInput As Boolean
	Public Property IsSaveInput() As Boolean
		Get
			IsSaveInput = mvarIsSaveInput
		End Get
		Set(ByVal Value As Boolean)
			mvarIsSaveInput = Value
		End Set
	End Property
	Public Property mObject() As BFOGiaoDichSLGiaVatTu1
		Get
			mObject = mvarObjCurrent
		End Get
		Set(ByVal Value As BFOGiaoDichSLGiaVatTu1)
			mvarObjCurrent = Value
		End Set
	End Property
	''' <summary>
	''' Only the date text is checked: CDate throws on text it cannot parse, and the error path
	''' shows a message titled from mObject and returns False.
	''' </summary>
	Private Function CheckValid() As Boolean
		Dim Date1 As Date
		Dim mMsg As String
		Try
			Date1 = CDate(txtNgayThang.Text.Trim)
		Catch ex As Exception
			mMsg = "NgayThang sai"
			GoTo ExitLine
		End Try
		CheckValid = True
		Exit Function
ExitLine:
		MessageBox.Show(mMsg, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		CheckValid = False
	End Function

	Public Property Col() As BFOColGiaoDichSLGiaVatTu1
		Get
			Col = mvarCol
		End Get
		Set(ByVal Value As BFOColGiaoDichSLGiaVatTu1)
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


	Private mvarCol As BFOColGiaoDichSLGiaVatTu1
	Private mvarInputData As Boolean
	Private mvarColHangHoa As BLColVatTu1
	Private mvarSettingMa As Boolean

	''' <summary>
	''' In input mode the dialog stays open after each add, so further lines can be entered.
	''' </summary>
	Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
		If CheckValid = False Then Exit Sub
		If mvarInputData = True Then
			' If TakeObject returns False, nothing is saved or added and the form is left as it
			' is.
			If Not mvarObjCurrent.TakeObject() Then Exit Sub
			mvarObjCurrent.DBWork = mvarCol.DBWork
			mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
			mvarObjCurrent.TableName = mvarCol.TableName
			mvarObjCurrent.Title = mvarCol.Title
			mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
			' Save runs only when IsSaveInput is set; otherwise the object is only held in Col.
			If mvarIsSaveInput = True Then mvarObjCurrent.Save()
			mvarCol.Add(mvarObjCurrent)

			' A fresh object replaces the one just added. It takes the collection's settings and
			' the item still selected in the combo.
			mvarObjCurrent = New BFOGiaoDichSLGiaVatTu1(mvarCol.TableName)
			mvarObjCurrent.DBWork = mvarCol.DBWork
			mvarObjCurrent.ACCWork = mvarCol.ACCWork
			mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
			mvarObjCurrent.Title = mvarCol.Title
			mvarObjCurrent.TableName = mvarCol.TableName
			mvarObjCurrent.HangHoa = cboHangHoa.SelectedItem
			mvarObjCurrent.SetControlToObject(Me)
			mvarObjCurrent.ShowObject()
			' OK is enabled again by the next item selection.
			cmdOk.Enabled = False
			cmdCancel.Enabled = False
		Else
			Me.DialogResult = System.Windows.Forms.DialogResult.OK
		End If
	End Sub
	''' <summary>
	''' Closes with OK without adding the current object.
	''' </summary>
	Private Sub cmdNone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNone.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
	End Sub

	''' <summary>
	''' OK starts disabled until an item is picked. Outside input mode, the None button is hidden,
	''' and OK and Cancel move into the places of Cancel and None.
	''' </summary>
	Private Sub frmGiaoDichSLGiaVatTu1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		cmdOk.NotifyDefault(True)
		cmdOk.Enabled = False
		If mvarInputData = True Then
			cmdNone.Enabled = True
			cmdNone.Visible = True
		Else
			cmdNone.Enabled = False
			cmdNone.Visible = False
			cmdOk.Location = cmdCancel.Location
			cmdCancel.Location = cmdNone.Location
		End If
	End Sub

	''' <summary>
	''' Returns True once the combo is filled; on an exception it shows the message and returns the
	''' default False.
	''' </summary>
	Public Function PrepareControls() As Boolean
		Try
			mvarColHangHoa.ShowToComboBox(cboHangHoa)
			PrepareControls = True
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
			GoTo ExitLine
		End Try
ExitLine:
	End Function

	Public Sub Combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboHangHoa.SelectedIndexChanged
		Try
			Select Case True
				Case sender Is cboHangHoa
					mvarObjCurrent.HangHoa = cboHangHoa.SelectedItem
					' Writing the code raises txtMa_TextChanged, which skips its lookup here
					' so the picked item is kept. An item found from the code box leaves the
					' typed code as it is.
					If Not mvarSettingMa Then
						Try
							mvarSettingMa = True
							txtMa.Text = mvarObjCurrent.HangHoa.Ma
						Finally
							mvarSettingMa = False
						End Try
					End If
			End Select
			' Any selection change enables OK.
			cmdOk.Enabled = True
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub


	''' <summary>
	''' Picks the first item, in collection order, whose code starts with the typed text, ignoring
	''' case. For example, "ab" selects "AB01" if it comes before "AB02". Wildcard characters typed
	''' into the box act as Like patterns. If nothing matches, the combo is left unchanged.
	''' </summary>
	Private Sub txtMa_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMa.TextChanged
		Dim objHangHoa As BLVatTu1
		Try
			If mvarSettingMa Then Exit Sub
			For Each objHangHoa In mvarColHangHoa
				If objHangHoa.Ma.ToUpper Like sender.Text.ToUpper & "*" Then
					Try
						mvarSettingMa = True
						cboHangHoa.Text = objHangHoa.Ten
						' This raises Combo_SelectedIndexChanged, which updates the current object
						' and enables OK but leaves txtMa alone while the flag is set.
						cboHangHoa.SelectedItem = objHangHoa
					Finally
						mvarSettingMa = False
					End Try
					Exit Sub
				End If
			Next
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	''' <summary>
	''' With On Error Resume Next, a field that fails to convert keeps its starting value of 0. For
	''' example, quantity 4, price 250 and rate 10 give an amount of 1000, a discount of 100 and a
	''' total of 900.
	''' </summary>
	Private Sub txtSoLuong_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSoLuong.TextChanged, txtDonGia.TextChanged, txtTyLeGiamTru.TextChanged, txtSoTienGiamTru.TextChanged
		Dim dblSoLuong, dblDonGia, dblThanhTien, dblTongSoTien As Double
		Dim dblTyLeGiamTru, dblSoTienGiamTru As Double
		On Error Resume Next

		dblSoLuong = CDbl(txtSoLuong.Text.Trim)
		dblDonGia = CDbl(txtDonGia.Text.Trim)
		dblThanhTien = dblSoLuong * dblDonGia
		txtThanhTien.Text = CStr(dblThanhTien)

		dblTyLeGiamTru = CDbl(txtTyLeGiamTru.Text.Trim)
		dblSoTienGiamTru = CDbl(txtSoTienGiamTru.Text.Trim)
		' The rate works the discount out when it is typed, or when quantity or price change under
		' a rate; a discount typed by hand is taken as it stands.
		If sender Is txtTyLeGiamTru Or (sender IsNot txtSoTienGiamTru And dblTyLeGiamTru <> 0) Then dblSoTienGiamTru = dblThanhTien * dblTyLeGiamTru / 100
		' Setting this text re-enters the handler, which takes the discount as it now stands.
		If sender IsNot txtSoTienGiamTru Then txtSoTienGiamTru.Text = CStr(dblSoTienGiamTru)

		' A discount typed by hand with no rate, such as 50 on an amount of 1000, gives a total of
		' 950.
		dblTongSoTien = dblThanhTien - dblSoTienGiamTru
		txtTongSoTien.Text = CStr(dblTongSoTien)
	End Sub
End Class
