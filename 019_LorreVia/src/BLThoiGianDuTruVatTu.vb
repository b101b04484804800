' Holds one record (ID, Parent, Ma, Ten, GhiChu), lets the user edit it in a modal form and stores
' it through stored procedures named TableName plus a suffix. Each data method has a SqlClient
' overload on DBWork and an OleDb overload on ACCWork, and the Boolean argument only selects the
' overload. Show binds the form's three text boxes to this object's WithEvents fields, fills them,
' and copies trimmed text back only on OK. The bound boxes also get Enter-to-Tab and
' focus-highlight handlers. ShowToListView writes the fields into a ListView row and keeps the
' object in the row's Tag.
Option Strict Off
Option Explicit On 
Imports BLData60.BNHBaseDataClass
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.SqlDbType
Imports System.Data.OleDbType


Public Class BLThoiGianDuTruVatTu
	Inherits BLData60.BNHBaseDataClass

#Region "Member variables"
	''' <summary>
	''' Only SetControlToObject assigns these, so ShowObject and TakeObject must run after it.
	''' WithEvents attaches the key and focus handlers below to whichever form's boxes were
	''' assigned.
	''' </summary>
	Private WithEvents txtMa As TextBox
	Private WithEvents txtTen As TextBox
    Private WithEvents txtGhiChu As TextBox
    ''' <summary>
    ''' Shared by every instance and incremented once per constructor call.
    ''' </summary>
    Private Shared mintCount As Integer
	''' <summary>
	''' 0 means the record is not yet stored: Save inserts instead of updating, Delete skips the
	''' database, and Copy resets it to 0.
	''' </summary>
	Private mvarID As Integer
	''' <summary>
	''' DeleteByParent matches rows on this value and skips the call when it is 0.
	''' </summary>
	Private mvarParent As Integer
	Private mvarMa As String = ""
	Private mvarTen As String = ""
    Private mvarGhiChu As String = ""

#End Region

#Region "Property of object"

	Public Property ID() As Integer
		Get
			ID = mvarID
		End Get
		Set(ByVal Value As Integer)
			'Parameter have to be saved is not READONLY
			mvarID = Value
		End Set
	End Property
	Public Property Parent() As Integer
		Get
			Parent = mvarParent
		End Get
		Set(ByVal Value As Integer)
			'Parameter have to be saved is not READONLY
			mvarParent = Value
		End Set
	End Property
	Public Property Ma() As String
		Get
			Ma = mvarMa
		End Get
		Set(ByVal Value As String)
			'Parameter have to be saved is not READONLY
			mvarMa = Value
		End Set
	End Property
	Public Property Ten() As String
		Get
			Ten = mvarTen
		End Get
		Set(ByVal Value As String)
			'Parameter have to be saved is not READONLY
			mvarTen = Value
		End Set
	End Property
	Public Property GhiChu() As String
		Get
			GhiChu = mvarGhiChu
		End Get
		Set(ByVal Value As String)
			'Parameter have to be saved is not READONLY
			mvarGhiChu = Value
		End Set
	End Property
#End Region

#Region "Manual Code"
	''' <summary>
	''' Returns True only when the dialog closes with OK, and only then are the fields changed. Any
	''' exception is shown in a message box and returns False.
	''' </summary>
	Public Function Show(Optional ByVal frmCaption As String = "") As Boolean

		Dim mForm As New frmThoiGianDuTruVatTu
		Try
			'Change form's caption when necessary
			If Trim(frmCaption) <> "" Then mForm.Text = frmCaption
			'Load data to form
			SetControlToObject(mForm)

			' Must follow SetControlToObject, because it writes into the text boxes bound there.
			ShowObject()

			'Show form
			mForm.ShowDialog()
			' On Cancel the fields keep their old values even if the user typed into the boxes.
			If mForm.DialogResult = DialogResult.OK Then
				'Nhan du lieu tu form
				TakeObject()
				Show = True
			Else
				Show = False
			End If
			mForm.Dispose()
			mForm = Nothing
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			Return False
		End Try
	End Function


	''' <summary>
	''' Late binding under Option Strict Off looks up the three members on whatever object is
	''' passed. If one is missing, the assignments made before it remain, the error is shown and
	''' False is returned.
	''' </summary>
	Public Function SetControlToObject(ByRef mForm As Object) As Boolean
		Try
			txtMa = mForm.txtMa
			txtTen = mForm.txtTen
			txtGhiChu = mForm.txtGhiChu

			Return True
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			Return False
		End Try
	End Function

	''' <summary>
	''' Clears the form's boxes directly and leaves the object's fields and bound text boxes
	''' unchanged.
	''' </summary>
	Public Function ResetControls(ByRef mForm As Object) As Boolean
		Try
			mForm.txtMa.text = ""
			mForm.txtTen.text = ""
			mForm.txtGhiChu.text = ""
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			Return False
		End Try
	End Function

	Protected Friend Function ShowObject() As Boolean
		Try
			txtMa.Text = mvarMa
			txtTen.Text = mvarTen
			txtGhiChu.Text = mvarGhiChu
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			Return False
		End Try
	End Function

	''' <summary>
	''' Text is trimmed before it is stored, so "  A1 " becomes "A1". On an exception no Return is
	''' reached, so the result is the default False.
	''' </summary>
	Protected Friend Function TakeObject() As Boolean
		Try
			mvarMa = txtMa.Text.Trim
			mvarTen = txtTen.Text.Trim
			mvarGhiChu = txtGhiChu.Text.Trim
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.Message)
		End Try
	End Function

	''' <summary>
	''' Reads the row for mvarID through the _Load procedure. Columns are taken by position: 0 ID, 1
	''' Parent, 2 Ma, 3 Ten, 4 GhiChu, and a database null becomes 0 or "". When no row comes back
	''' the fields are unchanged and the default False is returned. Nothing is caught here, so
	''' errors reach the caller.
	''' </summary>
	Public Function Load() As Boolean
		Dim sKey As String = TableName & "_Load"
		Dim mCommand As New SqlCommand
		mCommand.CommandText = sKey
		mCommand.Connection = DBWork
		mCommand.Parameters.Add("@mvarID", mvarID)
		mCommand.CommandType = CommandType.StoredProcedure
		Dim mReader As SqlDataReader = mCommand.ExecuteReader()
		If mReader.Read Then
			mvarID = IIf(mReader.IsDBNull(0), 0, mReader.GetValue(0))
			mvarParent = IIf(mReader.IsDBNull(1), 0, mReader.GetValue(1))
			mvarMa = IIf(mReader.IsDBNull(2), "", mReader.GetValue(2))
			mvarTen = IIf(mReader.IsDBNull(3), "", mReader.GetValue(3))
			mvarGhiChu = IIf(mReader.IsDBNull(4), "", mReader.GetValue(4))
			Load = True
		End If
		mReader.Close()
		mCommand = Nothing
	End Function

	''' <summary>
	''' Same column mapping as the SqlClient Load. OleDb binds parameters by position rather than by
	''' name.
	''' </summary>
	Public Function Load(ByRef IsAccess As Boolean) As Boolean
		Dim sKey As String = TableName & "_Load"
		Dim mCommand As New OleDbCommand
		mCommand.CommandText = sKey
		mCommand.Connection = ACCWork
		mCommand.Parameters.Add("@mvarID", mvarID)
		mCommand.CommandType = CommandType.StoredProcedure
		Dim mReader As OleDbDataReader = mCommand.ExecuteReader()
		If mReader.Read Then
			mvarID = IIf(mReader.IsDBNull(0), 0, mReader.GetValue(0))
			mvarParent = IIf(mReader.IsDBNull(1), 0, mReader.GetValue(1))
			mvarMa = IIf(mReader.IsDBNull(2), "", mReader.GetValue(2))
			mvarTen = IIf(mReader.IsDBNull(3), "", mReader.GetValue(3))
			mvarGhiChu = IIf(mReader.IsDBNull(4), "", mReader.GetValue(4))
			Load = True
		End If
		mReader.Close()
		mCommand = Nothing
	End Function

	Public Function Save() As Boolean
		Dim mCommand As New SqlCommand
		If mvarID = 0 Then
			mCommand.CommandText = TableName & "_Insert"
			mCommand.Parameters.Add("@mvarID", mvarID)
			mCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
		Else
			mCommand.Parameters.Add("@mvarID", mvarID)
			mCommand.CommandText = TableName & "_Update"
		End If
		mCommand.Connection = DBWork
		mCommand.CommandType = CommandType.StoredProcedure
		mCommand.Parameters.Add("@mvarParent", mvarParent)
		mCommand.Parameters.Add("@mvarMa", mvarMa)
		mCommand.Parameters.Add("@mvarTen", mvarTen)
		mCommand.Parameters.Add("@mvarGhiChu", mvarGhiChu)
		Try
			mCommand.ExecuteNonQuery()
			If mvarID = 0 Then
				' Read after ExecuteNonQuery, since output parameters are filled only after the
				' command runs.
				mvarID = mCommand.Parameters("@mvarID").Value
			End If
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Finally
			mCommand = Nothing
		End Try
	End Function

	''' <summary>
	''' OleDb binds by position, so the Add order below must match the procedure's parameter order.
	''' An update passes ID, Parent, Ma, Ten, GhiChu; an insert omits ID.
	''' </summary>
	Public Function Save(ByRef IsAccess As Boolean) As Boolean
		Dim mCommand As New OleDbCommand
		If mvarID = 0 Then
			mCommand.CommandText = TableName & "_Insert"
		Else
			mCommand.Parameters.Add("@mvarID", mvarID)
			mCommand.CommandText = TableName & "_Update"
		End If
		mCommand.Connection = ACCWork
		mCommand.CommandType = CommandType.StoredProcedure
		mCommand.Parameters.Add("@mvarParent", mvarParent)
		mCommand.Parameters.Add("@mvarMa", mvarMa)
		mCommand.Parameters.Add("@mvarTen", mvarTen)
		mCommand.Parameters.Add("@mvarGhiChu", mvarGhiChu)
		Try
			mCommand.ExecuteNonQuery()
			If mvarID = 0 Then
				' @@IDENTITY is kept per connection, so the query runs on ACCWork right after the
				' insert to get that row's new ID.
				Dim mComm As New OleDbCommand
				mComm.Connection = ACCWork
				mComm.CommandText = "SELECT @@IDENTITY"
				Try
					mvarID = mComm.ExecuteScalar
					mComm = Nothing
				Catch ex As Exception
					mComm = Nothing
					' The insert has already run, but mvarID stays 0 and False is returned.
					MessageBox.Show(ex.Message.ToString & ControlChars.Cr & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
					Return False
				End Try
			End If
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Finally
			mCommand = Nothing
		End Try
	End Function

	''' <summary>
	''' Pressing Enter sends a Tab keystroke, so focus moves to the next control in tab order.
	''' </summary>
	Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtMa.KeyDown, txtTen.KeyDown, txtGhiChu.KeyDown
		If e.KeyCode = Keys.Enter Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
	End Sub

	''' <summary>
	''' ReadOnly is read through late binding, so read-only boxes keep their colour. txt_UnHilight
	''' restores white when focus leaves.
	''' </summary>
	Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMa.GotFocus, txtTen.GotFocus, txtGhiChu.GotFocus
		If Not sender.ReadOnly Then
			sender.BackColor = Color.Yellow
		End If
	End Sub

	Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMa.LostFocus, txtTen.LostFocus, txtGhiChu.LostFocus
		If Not sender.ReadOnly Then
			sender.BackColor = Color.White
		End If
	End Sub

	''' <summary>
	''' TableName is the prefix of every procedure name, such as TableName &amp; "_Delete".
	''' </summary>
	Public Sub New()
		mintCount = mintCount + 1
		TableName = TABLE_ThoiGianDuTruVatTu
		Me.Title = "Th?i gian d? tru v?t tu"
	End Sub

	''' <summary>
	''' Given a ListView, it appends a row; given a ListViewItem, it overwrites that row. Tag = Me
	''' lets the caller get the object back from a selected row.
	''' </summary>
	Public Function ShowToListView(ByVal Lv As Object) As Boolean
		Dim myLv As ListView
		Dim mItem As ListViewItem
		If TypeOf (Lv) Is ListView Then
			myLv = Lv
			mItem = myLv.Items.Add("")
			Dim i As Integer
			' A new item already has one subitem for its own text, so this leaves Columns.Count +
			' 1 subitems. That is enough for the SubItems(1) and SubItems(2) writes below.
			For i = 1 To myLv.Columns.Count
				mItem.SubItems.Add("")
			Next i
		Else
			mItem = Lv
			myLv = mItem.ListView
		End If
		With mItem
			.Tag = Me
			' The column count picks the layout: 1 shows Ten; 2 shows Ma and Ten; 3 or more show Ma,
			' Ten and GhiChu. No columns leave the text empty.
			Select Case myLv.Columns.Count
				Case 1
					.Text = mvarTen
				Case 2
					.Text = mvarMa
					.SubItems(1).Text = mvarTen
				Case Is >= 3
					.Text = mvarMa
					.SubItems(1).Text = mvarTen
					.SubItems(2).Text = mvarGhiChu
			End Select
		End With
		mItem = Nothing
		myLv = Nothing
		Return True
	End Function

	''' <summary>
	''' Overwrites the existing row at index nPos. That row must already hold enough subitems for
	''' the column count, for example three subitems when there are three or more columns.
	''' </summary>
	Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
		Dim myLv As ListView
		Dim mItem As ListViewItem
		If TypeOf (Lv) Is ListView Then
			myLv = Lv
			mItem = myLv.Items(nPos)
		Else
			mItem = Lv
			myLv = mItem.ListView
		End If
		With mItem
			.Tag = Me
			Select Case myLv.Columns.Count
				Case 1
					.Text = mvarTen
				Case 2
					.Text = mvarMa
					.SubItems(1).Text = mvarTen
				Case Is >= 3
					.Text = mvarMa
					.SubItems(1).Text = mvarTen
					.SubItems(2).Text = mvarGhiChu
			End Select
		End With
		mItem = Nothing
		myLv = Nothing
		Return True
	End Function

	''' <summary>
	''' An unsaved object (ID 0) has no row to remove, so it returns True without touching the
	''' database.
	''' </summary>
	Public Overloads Function Delete() As Boolean
		Dim mCommand As New SqlCommand
		If mvarID = 0 Then Return True
		mCommand = New SqlCommand
		mCommand.CommandText = TableName & "_Delete"
		mCommand.Connection = DBWork
		mCommand.CommandType = CommandType.StoredProcedure
		mCommand.Parameters.Add("@mvarID", mvarID)
		Try
			mCommand.ExecuteNonQuery()
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		Finally
			mCommand = Nothing
		End Try
	End Function

	''' <summary>
	''' Overrides the base class's Access delete, using the same ID-0 shortcut as Delete.
	''' </summary>
	Public Overrides Overloads Function Delete(ByRef IsAccess As Boolean) As Boolean
		Dim mCommand As New OleDbCommand
		If mvarID = 0 Then Return True
		mCommand = New OleDbCommand
		mCommand.CommandText = TableName & "_Delete"
		mCommand.Connection = ACCWork
		mCommand.CommandType = CommandType.StoredProcedure
		mCommand.Parameters.Add("@mvarID", mvarID)
		Try
			mCommand.ExecuteNonQuery()
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		Finally
			mCommand = Nothing
		End Try
	End Function

	''' <summary>
	''' Rows are matched on Parent; the call is skipped and True is returned when Parent is 0.
	''' </summary>
	Public Function DeleteByParent() As Boolean
		Dim mCommand As New SqlCommand
		If mvarParent = 0 Then Return True
		mCommand = New SqlCommand
		mCommand.CommandText = TableName & "_Delete_ByParent"
		mCommand.Connection = DBWork
		mCommand.CommandType = CommandType.StoredProcedure
		mCommand.Parameters.Add("@mvarParent", mvarParent)
		Try
			mCommand.ExecuteNonQuery()
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		Finally
			mCommand = Nothing
		End Try
	End Function

	''' <summary>
	''' Same as DeleteByParent but on ACCWork, and it also returns True without a call when Parent
	''' is 0.
	''' </summary>
	Public Function DeleteByParent(ByVal IsAccess As Boolean) As Boolean
		Dim mCommand As New OleDbCommand
		If mvarParent = 0 Then Return True
		mCommand = New OleDbCommand
		mCommand.CommandText = TableName & "_Delete_ByParent"
		mCommand.Connection = ACCWork
		mCommand.CommandType = CommandType.StoredProcedure
		mCommand.Parameters.Add("@mvarParent", mvarParent)
		Try
			mCommand.ExecuteNonQuery()
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		Finally
			mCommand = Nothing
		End Try
	End Function

	''' <summary>
	''' Controls such as ComboBox and ListBox show items through ToString when no display member is
	''' set, so they list the trimmed Ten.
	''' </summary>
	Public Overrides Function ToString() As String
		Return mvarTen.Trim
	End Function
	''' <summary>
	''' A separate object with the same details and ID 0, so its Save inserts a new row.
	''' </summary>
	Public Function Copy() As BLThoiGianDuTruVatTu
		' MemberwiseClone makes a shallow copy, so the copy also refers to the same bound text
		' boxes.
		Copy = CType(Me.MemberwiseClone(), BLThoiGianDuTruVatTu)
		Copy.ID = 0
	End Function

#End Region

End Class
