' Holds one record with an integer key and a name, and moves it between a dialog form, a list view
' and a database reached either through SqlClient on DBWork or through OleDb on ACCWork. Show
' binds the form's text box with SetControlToObject, copies the name in with ShowObject, runs the
' dialog and copies the trimmed text back with TakeObject only when the user confirms. Load, Save
' and Delete call stored procedures named from TableName plus a suffix, passing the key as
' @mvarID. The overloads taking IsAccess do the same work over OleDb. A key of zero marks a record
' not yet stored: Save inserts it and reads back the new key, and Delete returns True without
' touching the database.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class BLPhuongThucXuatHang
	Inherits BLData60.BNHBaseDataClass

#Region "Khai báo"
	''' <summary>
	''' Declared WithEvents so the KeyDown, GotFocus and LostFocus handlers below attach to
	''' whichever box SetControlToObject assigns; it must be assigned before ShowObject or
	''' TakeObject run.
	''' </summary>
	Private WithEvents txtTen As TextBox
	''' <summary>
	''' Shared by every instance and incremented once per construction.
	''' </summary>
	Private Shared mintCount As Integer

	''' <summary>
	''' Zero means the record has not been stored yet; Save picks insert or update from it, and
	''' Delete skips the database.
	''' </summary>
	Private mvarID As Integer
	Private mvarTen As String = ""

#End Region

#Region "Thuộc tính"
	Public Property ID() As Integer
		Get
			Return mvarID
		End Get
		Set(ByVal Value As Integer)
			mvarID = Value
		End Set
	End Property

	Public Property Ten() As String
		Get
			Return mvarTen
		End Get
		Set(ByVal Value As String)
			mvarTen = Value
		End Set
	End Property
#End Region

#Region "Các hàm liên quan đến cửa sổ dữ liệu"
	'----------------------------------------------------------------------------------------------------
	Public Function Show(Optional ByRef frmCaption As String = "", Optional ByRef lblTen As String = "") As Boolean
		' A new form is made for each call and disposed once the dialog closes.
		Dim frm As New frmPhuongThucXuatHang
		Try
			' Blank or whitespace-only arguments leave the form's own caption and label.
			If Trim(frmCaption) <> "" Then frm.Text = frmCaption
			If Trim(lblTen) <> "" Then frm.lblTen.Text = lblTen
			' The order matters: the text box is bound first, then filled, then the dialog is
			' shown.
			Me.SetControlToObject(frm)
			Me.ShowObject()
			frm.ShowDialog()

			If frm.DialogResult = DialogResult.OK Then
				' On any other result the name is left unchanged, so edits in the dialog are
				' discarded.
				Me.TakeObject()
				Show = True
			Else
				Show = False
			End If
			frm.Dispose()
			frm = Nothing
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			Show = False
		End Try
	End Function

	Public Function SetControlToObject(ByRef mForm As Object) As Boolean
		Try
			' Late bound: mForm must expose a member named txtTen, otherwise the exception is
			' shown and False is returned.
			txtTen = mForm.txtTen
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			Return False
		End Try
	End Function

	Private Function ShowObject() As Boolean
		Try
			txtTen.Text = mvarTen
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			Return False
		End Try
	End Function

	Protected Friend Function TakeObject() As Boolean
		Try
			' Trimmed, so "  Abc " is stored as "Abc".
			mvarTen = txtTen.Text.Trim
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.Message)
		End Try
	End Function
#End Region

#Region "Các hàm CRUD"
	'----------------------------------------------------------------------------------------------------
	Public Overrides Function Load() As Boolean
		Dim bRS As Boolean = False
		Dim strSQL As String
		Dim cmdSQL As SqlClient.SqlCommand
		Dim drSQL As SqlClient.SqlDataReader

		' For example, a TableName of "X" calls the procedure "X_Load"; the constructor sets
		' TableName.
		strSQL = Me.TableName & "_Load"

		cmdSQL = New SqlClient.SqlCommand()
		cmdSQL.CommandText = strSQL
		cmdSQL.Connection = DBWork
		cmdSQL.Parameters.Add("@mvarID", mvarID)
		cmdSQL.CommandType = CommandType.StoredProcedure

		drSQL = cmdSQL.ExecuteReader

		' Only the first row is read. With no row the fields keep their values and False is
		' returned.
		If drSQL.Read() Then
			' Column 0 is the key and column 1 the name; nulls become 0 and "".
			mvarID = IIf(drSQL.IsDBNull(0), 0, drSQL.GetValue(0))
			mvarTen = IIf(drSQL.IsDBNull(1), "", drSQL.GetValue(1))
			bRS = True
		End If
		drSQL.Close()
		cmdSQL = Nothing

		Return bRS
	End Function

	'----------------------------------------------------------------------------------------------------
	Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
		Try
			Dim bRS As Boolean = False
			Dim strSQL As String
			Dim cmdSQL As OleDbCommand
			Dim drSQL As OleDbDataReader

			strSQL = Me.TableName & "_Load"

			cmdSQL = New OleDbCommand()
			cmdSQL.CommandText = strSQL
			cmdSQL.Connection = ACCWork
			cmdSQL.Parameters.Add("@mvarID", mvarID)
			cmdSQL.CommandType = CommandType.StoredProcedure

			drSQL = cmdSQL.ExecuteReader

			If drSQL.Read() Then
				mvarID = IIf(drSQL.IsDBNull(0), 0, drSQL.GetValue(0))
				mvarTen = IIf(drSQL.IsDBNull(1), "", drSQL.GetValue(1))
				bRS = True
			End If
			drSQL.Close()
			cmdSQL = Nothing

			Return bRS
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function
	'------------------------------------------------------------------------------------------------------------------------------------------
	Public Overrides Function Save() As Boolean
		Try
			Dim strSQL As String
			Dim cmdSQL As SqlClient.SqlCommand

			cmdSQL = New SqlClient.SqlCommand

			' For a new record the key goes out as an output parameter and is read back after
			' execution, so a procedure that returns 15 leaves mvarID at 15 and the next Save
			' sends an update.
			If mvarID = 0 Then
				cmdSQL.CommandText = Me.TableName & "_Insert"
				cmdSQL.Parameters.Add("@mvarID", mvarID)
				cmdSQL.Parameters("@mvarID").Direction = ParameterDirection.Output
			Else
				cmdSQL.Parameters.Add("@mvarID", mvarID)
				cmdSQL.CommandText = Me.TableName & "_Update"
			End If

			cmdSQL.Connection = DBWork
			cmdSQL.CommandType = CommandType.StoredProcedure

			' SqlClient binds parameters by name here.
			cmdSQL.Parameters.Add("@mvarTen", mvarTen)

			cmdSQL.ExecuteNonQuery()
			If mvarID = 0 Then mvarID = cmdSQL.Parameters("@mvarID").Value
			cmdSQL = Nothing
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function

	'----------------------------------------------------------------------------------------------------
	Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
		Dim cmdSQL As New OleDbCommand
		' The OleDb insert sends only the name. OleDb binds parameters by position, so on update
		' the key is added before the name to match the procedure's parameter order.
		If mvarID = 0 Then
			cmdSQL.CommandText = Me.TableName & "_Insert"
		Else
			cmdSQL.Parameters.Add("@mvarID", mvarID)
			cmdSQL.CommandText = Me.TableName & "_Update"
		End If
		cmdSQL.Connection = ACCWork
		cmdSQL.CommandType = CommandType.StoredProcedure
		cmdSQL.Parameters.Add("@mvarTen", mvarTen)
		Try
			cmdSQL.ExecuteNonQuery()
			If mvarID = 0 Then
				Dim cmdSQL1 As New OleDbCommand
				cmdSQL1.Connection = ACCWork
				' @@IDENTITY gives the last identity created on this connection, so it must run on
				' ACCWork straight after the insert.
				cmdSQL1.CommandText = "SELECT @@IDENTITY"
				Try
					mvarID = cmdSQL1.ExecuteScalar
					cmdSQL1 = Nothing
				Catch ex As Exception
					cmdSQL1 = Nothing
					MessageBox.Show(ex.Message.ToString & vbCr & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
					' The row is already inserted at this point, but mvarID stays 0, so another
					' Save would insert again.
					Return False
				End Try
			End If
			Save = True
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			Save = False
		End Try
		cmdSQL = Nothing
	End Function

	Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTen.KeyDown
		' Enter moves focus to the next control the same way Tab does.
		If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
	End Sub

	Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.GotFocus
		' The sender is late bound; read-only boxes keep their colour.
		If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
	End Sub

	Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.LostFocus
		If Not sender.ReadOnly Then sender.BackColor = Color.White
	End Sub
#End Region

#Region "Hàm tạo"
	'----------------------------------------------------------------------------------------------------
	Sub New()
		' Every instance targets the same table, and its Title captions the error boxes.
		mintCount = mintCount + 1
		Me.TableName = TABLE_PTXuatHang
		Me.Title = "Phương thức xuất hàng"
	End Sub
#End Region

#Region "Các hàm liên quan đến CSDL"
	'----------------------------------------------------------------------------------------------------
	Public Function ShowToListView(ByVal Lv As Object) As Boolean
		Dim i As Integer
		Dim lvw As ListViewItem

		' Given a ListView, a new item is appended with one extra subitem per column; otherwise Lv
		' is taken as an existing ListViewItem. With 2 columns the new item has 3 subitems,
		' counting the item's own text.
		If TypeOf (Lv) Is ListView Then
			With CType(Lv, ListView)
				lvw = .Items.Add("")
				For i = 1 To .Columns.Count
					lvw.SubItems.Add("")
				Next
			End With
		Else
			lvw = Lv
		End If

		With lvw
			' The record itself is kept in Tag so it can be recovered from the selected item.
			.Tag = Me
			.Text = mvarTen
			' Writes subitem 1, so a ListViewItem passed in must already have at least two
			' subitems.
			.SubItems.Item(1).Text = mvarTen
		End With

		lvw = Nothing
		ShowToListView = True
	End Function

	'Nạp dữ liệu lên ListView
	'----------------------------------------------------------------------------------------------------
	Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
		Dim lvw As ListViewItem
		If TypeOf (Lv) Is ListView Then
			' nPos is the zero-based index of an item that already exists.
			lvw = CType(Lv, ListView).Items(nPos)
		Else
			lvw = Lv
		End If

		With lvw
			.Tag = Me ' Lưu mẫu tin vào Tag

			' The name goes into the text, and into the first subitem too when there are two or
			' more columns.
			Select Case .ListView.Columns.Count
				' With no columns neither case runs and only Tag is set.
				Case 1
					.Text = mvarTen
				Case Is > 1
					.Text = mvarTen
					.SubItems.Item(1).Text = mvarTen
			End Select

		End With

		lvw = Nothing
		ShowToListView = True
	End Function
	'------------------------------------------------------------------------------------------------------------------------------------------
	Public Overrides Function Delete() As Boolean
		Dim strSQL As String
		Dim cmdSQL As New SqlClient.SqlCommand
		' A record that was never stored has nothing to delete, so this counts as success.
		If mvarID = 0 Then Return True
		strSQL = Me.TableName & "_Delete"
		cmdSQL = New SqlClient.SqlCommand()
		cmdSQL.CommandText = strSQL
		cmdSQL.Connection = DBWork
		cmdSQL.CommandType = CommandType.StoredProcedure
		cmdSQL.Parameters.Add("@mvarID", mvarID)
		Try
			cmdSQL.ExecuteNonQuery()
			Delete = True
		Catch ex As Exception
			MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Delete = False
		End Try
		cmdSQL = Nothing
	End Function

	'------------------------------------------------------------------------------------------------------------------------------------------
	Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
		Dim strSQL As String
		Dim cmdSQL As New OleDbCommand
		If mvarID = 0 Then Return True
		strSQL = Me.TableName & "_Delete"
		cmdSQL.CommandText = strSQL
		cmdSQL.Connection = ACCWork
		cmdSQL.CommandType = CommandType.StoredProcedure
		cmdSQL.Parameters.Add("@mvarID", mvarID)
		Try
			cmdSQL.ExecuteNonQuery()
			Delete = True
		Catch ex As Exception
			MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Delete = False
		End Try
		cmdSQL = Nothing
	End Function

	'------------------------------------------------------------------------------------------------------------------------------------------
	Public Overrides Function ToString() As String
		Try
			' Returns the trimmed name, so list and combo controls that show objects through
			' ToString display it.
			Return mvarTen.Trim
		Catch ex As Exception
			MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function
#End Region

End Class
