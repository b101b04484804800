' Holds a key-sorted collection of BLThongTinGiayTo records and moves them between a database and
' Windows Forms controls. Each Load method runs the stored procedure named TableName plus a
' suffix. Overloads without IsAccess use SqlClient over DBWork, and those with it use OleDb over
' ACCWork. Rows are buffered, then one item is built per row, carrying this collection's
' connection, table, IO method, title and report file, and is appended under the next integer key.
' Loads append rather than replace, so RemoveAll must run first to keep only new rows. Save and
' Delete hand each stored item to its own Save or Delete; most members show errors in a message
' box instead of throwing and then return their default value (False or Nothing).
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports BLData60.BNHConvert
Public Class BLColThongTinGiayTo
	Inherits BLData60.BNHBaseDataClass
	Implements IEnumerable

	''' <summary>
	''' Because this is a SortedList, enumeration, FindAllChildrent and the ShowTo methods follow
	''' key order rather than insertion order, and every key in one collection must be comparable
	''' with the others, such as all Integer.
	''' </summary>
	Private mCol As New SortedList()
#Region " THUOC TINH MO RONG " 'NOI TAY THEM THUOC TINH MO RONG TAI DAY
	''' <summary>
	''' Only stored here; InputData hands the form its own bIsSaveInput argument, not this value.
	''' </summary>
	Private mvarIsSaveInput As Boolean
	Public Property IsSaveInput() As Boolean
		Get
			IsSaveInput = mvarIsSaveInput
		End Get
		Set(ByVal Value As Boolean)
			mvarIsSaveInput = Value
		End Set
	End Property

	''' <summary>
	''' Copied into each item a Load method builds, but only when set; otherwise items keep their
	''' own value.
	''' </summary>
	Private mvarReportFileName As String
	Public Property ReportFileName() As String
		Get
			ReportFileName = mvarReportFileName
		End Get
		Set(ByVal Value As String)
			mvarReportFileName = Value
		End Set
	End Property

#End Region

#Region " CAC PHUONG THUC DOI TUONG COLLECTION "
	''' <summary>
	''' Every Load method and FindAllChildrent add through this overload. If the largest key cannot
	''' be converted by CInt, for example a string key added through another overload, the error is
	''' shown and the object is not stored.
	''' </summary>
	Public Sub Add(ByRef mObj As BLThongTinGiayTo)

		Try
			' The key is one more than the largest key present (0 when empty). A collection
			' filled only through this overload holds keys 0, 1, 2 and never reuses a key still
			' stored.
			mCol.Add(If(mCol.Count = 0, 0, CInt(mCol.GetKey(mCol.Count - 1)) + 1), mObj)
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub
	''' <summary>
	''' A key that is Nothing or already present makes SortedList throw; the message is shown and
	''' the object is left out.
	''' </summary>
	Public Sub Add(ByRef mObj As BLThongTinGiayTo, ByRef Key As Object)

		Try
			mCol.Add(Key, mObj)
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub
	''' <summary>
	''' KeyID only selects this overload and its value is not read.
	''' </summary>
	Public Sub Add(ByRef mObj As BLThongTinGiayTo, ByRef KeyID As Boolean)

		Try
			' Keys by the object's ID, so two objects with the same ID, such as two unsaved ones
			' with ID 0, cannot both be stored; the second raises the message box.
			mCol.Add(mObj.ID, mObj)
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub
	''' <summary>
	''' Returns True after every row is added. On any error it shows the message and returns False,
	''' and items added before the error stay in the collection.
	''' </summary>
	Public Function LoadAll() As Boolean

		Dim Command As New SqlCommand
		Dim DaTa As SqlDataReader
		Dim CommandText As String
		Dim obj As Object
		Try
			CommandText = TableName & "_Load_All"
			Command.CommandText = CommandText
			Command.Connection = Me.DBWork
			Command.CommandType = CommandType.StoredProcedure
			Dim DataValues() As Object
			Dim Item As BLThongTinGiayTo
			' ExecuteReader throws if DBWork is not already open; nothing here opens it.
			DaTa = Command.ExecuteReader
			Dim List As New ArrayList
			While DaTa.Read
				' A fresh array per row is needed because List keeps references; reusing one array
				' would leave every entry holding the last row's values.
				ReDim DataValues(DaTa.FieldCount - 1)

				DaTa.GetValues(DataValues)

				List.Add(DataValues)

				DataValues = Nothing
			End While
			' All rows are read before any item is built, so the reader is closed and the
			' connection free before item properties are set.
			DaTa.Close()
			For Each obj In List
				Item = New BLThongTinGiayTo
				Item.DBWork = Me.DBWork
				Item.TableName = TableName
				Item.DataIOMethod = Me.DataIOMethod
				Item.Title = Title
				If Not Me.ReportFileName Is Nothing Then Item.ReportFileName = Me.ReportFileName
				' The procedure must return at least eight columns in this order: ID, Parent, So,
				' NgayThang, NoiCap, GhiChu, PhanLoai, Ten. A DBNull becomes 0 or "", and fewer
				' columns raise an index error that ends the load.
				Item.ID = IIf(IsDBNull(obj(0)) = False, obj(0), 0)
				Item.Parent = IIf(IsDBNull(obj(1)) = False, obj(1), 0)
				Item.So = IIf(IsDBNull(obj(2)) = False, obj(2), "")
				Item.NgayThang = IIf(IsDBNull(obj(3)) = False, obj(3), 0)
				Item.NoiCap = IIf(IsDBNull(obj(4)) = False, obj(4), "")
				Item.GhiChu = IIf(IsDBNull(obj(5)) = False, obj(5), "")
				Item.PhanLoai = IIf(IsDBNull(obj(6)) = False, obj(6), 0)
				Item.Ten = IIf(IsDBNull(obj(7)) = False, obj(7), "")
				' Appends under the next integer key and keeps whatever the collection already
				' held.
				Add(Item)
				Item = Nothing
			Next
			Return True
		Catch ex As Exception

			MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function
	''' <summary>
	''' IsAccess only selects this OleDb path over ACCWork; its value is never read. The steps match
	''' the SqlClient LoadAll.
	''' </summary>
	Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean

		Dim Command As New OleDbCommand
		Dim DaTa As OleDbDataReader
		Dim CommandText As String
		Dim obj As Object
		Try
			CommandText = TableName & "_Load_All"
			Command.CommandText = CommandText
			Command.Connection = Me.ACCWork
			Command.CommandType = CommandType.StoredProcedure
			Dim DataValues() As Object
			Dim Item As BLThongTinGiayTo
			DaTa = Command.ExecuteReader
			Dim List As New ArrayList
			While DaTa.Read
				ReDim DataValues(DaTa.FieldCount - 1)

				DaTa.GetValues(DataValues)

				List.Add(DataValues)

				DataValues = Nothing
			End While
			DaTa.Close()
			For Each obj In List
				Item = New BLThongTinGiayTo
				Item.ACCWork = Me.ACCWork
				Item.TableName = TableName
				Item.DataIOMethod = Me.DataIOMethod
				Item.Title = Title
				If Not Me.ReportFileName Is Nothing Then Item.ReportFileName = Me.ReportFileName

				Item.ID = IIf(IsDBNull(obj(0)) = False, obj(0), 0)
				Item.Parent = IIf(IsDBNull(obj(1)) = False, obj(1), 0)
				Item.So = IIf(IsDBNull(obj(2)) = False, obj(2), "")
				Item.NgayThang = IIf(IsDBNull(obj(3)) = False, obj(3), 0)
				Item.NoiCap = IIf(IsDBNull(obj(4)) = False, obj(4), "")
				Item.GhiChu = IIf(IsDBNull(obj(5)) = False, obj(5), "")
				Item.PhanLoai = IIf(IsDBNull(obj(6)) = False, obj(6), 0)
				Item.Ten = IIf(IsDBNull(obj(7)) = False, obj(7), "")
				Add(Item)
				Item = Nothing
			Next
			Return True
		Catch ex As Exception

			MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function
	''' <summary>
	''' Returns a new collection holding the same item objects, not copies, whose Parent equals
	''' ParentID, re-keyed 0, 1, 2 in this collection's key order. Built with New(), it carries the
	''' default table name and none of this collection's Title or connections. An error returns
	''' Nothing.
	''' </summary>
	Public Function FindAllChildrent(ByRef ParentID As Integer) As BLColThongTinGiayTo

		Try
			Dim mColChildren As New BLColThongTinGiayTo
			Dim mObj As BLThongTinGiayTo
			For Each mObj In mCol.Values
				If mObj.Parent = ParentID Then mColChildren.Add(mObj)
			Next
			Return mColChildren
		Catch ex As Exception
			MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function
	Public Function LoadByParent(ByRef Parent As Integer) As Boolean

		Dim Command As New SqlCommand
		Dim DaTa As SqlDataReader
		Dim CommandText As String
		Dim obj As Object
		Try
			CommandText = TableName & "_Load_ByParent"
			Command.CommandText = CommandText
			Command.Connection = Me.DBWork
			Command.Parameters.Add("@mvarParent", Parent)

			Command.CommandType = CommandType.StoredProcedure
			Dim DataValues() As Object
			Dim Item As BLThongTinGiayTo
			DaTa = Command.ExecuteReader
			Dim List As New ArrayList
			While DaTa.Read
				ReDim DataValues(DaTa.FieldCount - 1)

				DaTa.GetValues(DataValues)

				List.Add(DataValues)

				DataValues = Nothing
			End While
			DaTa.Close()
			For Each obj In List
				Item = New BLThongTinGiayTo
				Item.DBWork = Me.DBWork
				Item.Title = Title
				Item.TableName = TableName
				Item.DataIOMethod = Me.DataIOMethod
				If Not Me.ReportFileName Is Nothing Then Item.ReportFileName = Me.ReportFileName
				Item.ID = IIf(IsDBNull(obj(0)) = False, obj(0), 0)
				Item.Parent = IIf(IsDBNull(obj(1)) = False, obj(1), 0)
				Item.So = IIf(IsDBNull(obj(2)) = False, obj(2), "")
				Item.NgayThang = IIf(IsDBNull(obj(3)) = False, obj(3), 0)
				Item.NoiCap = IIf(IsDBNull(obj(4)) = False, obj(4), "")
				Item.GhiChu = IIf(IsDBNull(obj(5)) = False, obj(5), "")
				Item.PhanLoai = IIf(IsDBNull(obj(6)) = False, obj(6), 0)
				Item.Ten = IIf(IsDBNull(obj(7)) = False, obj(7), "")
				Add(Item)
				Item = Nothing
			Next
			Return True
		Catch ex As Exception

			MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function
	''' <summary>
	''' OleDb form of LoadByParent over ACCWork; the IsAccess value is not read.
	''' </summary>
	Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean

		Dim Command As New OleDbCommand
		Dim DaTa As OleDbDataReader
		Dim CommandText As String
		Dim obj As Object
		Try
			CommandText = TableName & "_Load_ByParent"
			Command.CommandText = CommandText
			Command.Connection = Me.ACCWork
			Command.Parameters.Add("@mvarParent", Parent)

			Command.CommandType = CommandType.StoredProcedure
			Dim DataValues() As Object
			Dim Item As BLThongTinGiayTo
			DaTa = Command.ExecuteReader
			Dim List As New ArrayList
			While DaTa.Read
				ReDim DataValues(DaTa.FieldCount - 1)

				DaTa.GetValues(DataValues)

				List.Add(DataValues)

				DataValues = Nothing
			End While
			DaTa.Close()
			For Each obj In List
				Item = New BLThongTinGiayTo
				Item.ACCWork = Me.ACCWork
				Item.Title = Title
				Item.TableName = TableName
				Item.DataIOMethod = Me.DataIOMethod
				If Not Me.ReportFileName Is Nothing Then Item.ReportFileName = Me.ReportFileName

				Item.ID = IIf(IsDBNull(obj(0)) = False, obj(0), 0)
				Item.Parent = IIf(IsDBNull(obj(1)) = False, obj(1), 0)
				Item.So = IIf(IsDBNull(obj(2)) = False, obj(2), "")
				Item.NgayThang = IIf(IsDBNull(obj(3)) = False, obj(3), 0)
				Item.NoiCap = IIf(IsDBNull(obj(4)) = False, obj(4), "")
				Item.GhiChu = IIf(IsDBNull(obj(5)) = False, obj(5), "")
				Item.PhanLoai = IIf(IsDBNull(obj(6)) = False, obj(6), 0)
				Item.Ten = IIf(IsDBNull(obj(7)) = False, obj(7), "")
				Add(Item)
				Item = Nothing
			Next
			Return True
		Catch ex As Exception

			MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function
	Public Function LoadBySo(ByRef So As String) As Boolean

		Dim Command As New SqlCommand
		Dim DaTa As SqlDataReader
		Dim CommandText As String
		Dim obj As Object
		Try
			CommandText = TableName & "_Load_BySo"
			Command.CommandText = CommandText
			Command.Connection = Me.DBWork
			Command.Parameters.Add("@mvarSo", So)

			Command.CommandType = CommandType.StoredProcedure
			Dim DataValues() As Object
			Dim Item As BLThongTinGiayTo
			DaTa = Command.ExecuteReader
			Dim List As New ArrayList
			While DaTa.Read
				ReDim DataValues(DaTa.FieldCount - 1)

				DaTa.GetValues(DataValues)

				List.Add(DataValues)

				DataValues = Nothing
			End While
			DaTa.Close()
			For Each obj In List
				Item = New BLThongTinGiayTo
				Item.DBWork = Me.DBWork
				Item.Title = Title
				Item.TableName = TableName
				Item.DataIOMethod = Me.DataIOMethod
				If Not Me.ReportFileName Is Nothing Then Item.ReportFileName = Me.ReportFileName
				Item.ID = IIf(IsDBNull(obj(0)) = False, obj(0), 0)
				Item.Parent = IIf(IsDBNull(obj(1)) = False, obj(1), 0)
				Item.So = IIf(IsDBNull(obj(2)) = False, obj(2), "")
				Item.NgayThang = IIf(IsDBNull(obj(3)) = False, obj(3), 0)
				Item.NoiCap = IIf(IsDBNull(obj(4)) = False, obj(4), "")
				Item.GhiChu = IIf(IsDBNull(obj(5)) = False, obj(5), "")
				Item.PhanLoai = IIf(IsDBNull(obj(6)) = False, obj(6), 0)
				Item.Ten = IIf(IsDBNull(obj(7)) = False, obj(7), "")
				Add(Item)
				Item = Nothing
			Next
			Return True
		Catch ex As Exception

			MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function
	''' <summary>
	''' OleDb form of LoadBySo over ACCWork; the IsAccess value is not read.
	''' </summary>
	Public Function LoadBySo(ByRef So As String, ByRef IsAccess As Boolean) As Boolean

		Dim Command As New OleDbCommand
		Dim DaTa As OleDbDataReader
		Dim CommandText As String
		Dim obj As Object
		Try
			CommandText = TableName & "_Load_BySo"
			Command.CommandText = CommandText
			Command.Connection = Me.ACCWork
			Command.Parameters.Add("@mvarSo", So)

			Command.CommandType = CommandType.StoredProcedure
			Dim DataValues() As Object
			Dim Item As BLThongTinGiayTo
			DaTa = Command.ExecuteReader
			Dim List As New ArrayList
			While DaTa.Read
				ReDim DataValues(DaTa.FieldCount - 1)

				DaTa.GetValues(DataValues)

				List.Add(DataValues)

				DataValues = Nothing
			End While
			DaTa.Close()
			For Each obj In List
				Item = New BLThongTinGiayTo
				Item.ACCWork = Me.ACCWork
				Item.Title = Title
				Item.TableName = TableName
				Item.DataIOMethod = Me.DataIOMethod
				If Not Me.ReportFileName Is Nothing Then Item.ReportFileName = Me.ReportFileName
				Item.ID = IIf(IsDBNull(obj(0)) = False, obj(0), 0)
				Item.Parent = IIf(IsDBNull(obj(1)) = False, obj(1), 0)
				Item.So = IIf(IsDBNull(obj(2)) = False, obj(2), "")
				Item.NgayThang = IIf(IsDBNull(obj(3)) = False, obj(3), 0)
				Item.NoiCap = IIf(IsDBNull(obj(4)) = False, obj(4), "")
				Item.GhiChu = IIf(IsDBNull(obj(5)) = False, obj(5), "")
				Item.PhanLoai = IIf(IsDBNull(obj(6)) = False, obj(6), 0)
				Item.Ten = IIf(IsDBNull(obj(7)) = False, obj(7), "")
				Add(Item)
				Item = Nothing
			Next
			Return True
		Catch ex As Exception

			MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function
	Public Function LoadLikeSo(ByRef So As String) As Boolean

		Dim Command As New SqlCommand
		Dim DaTa As SqlDataReader
		Dim CommandText As String
		Dim obj As Object
		Try
			CommandText = TableName & "_Load_LikeSo"
			Command.CommandText = CommandText
			Command.Connection = Me.DBWork
			Command.Parameters.Add("@mvarSo", So)

			Command.CommandType = CommandType.StoredProcedure
			Dim DataValues() As Object
			Dim Item As BLThongTinGiayTo
			DaTa = Command.ExecuteReader
			Dim List As New ArrayList
			While DaTa.Read
				ReDim DataValues(DaTa.FieldCount - 1)

				DaTa.GetValues(DataValues)

				List.Add(DataValues)

				DataValues = Nothing
			End While
			DaTa.Close()
			For Each obj In List
				Item = New BLThongTinGiayTo
				Item.DBWork = Me.DBWork
				Item.Title = Title
				Item.TableName = TableName
				Item.DataIOMethod = Me.DataIOMethod
				If Not Me.ReportFileName Is Nothing Then Item.ReportFileName = Me.ReportFileName
				Item.ID = IIf(IsDBNull(obj(0)) = False, obj(0), 0)
				Item.Parent = IIf(IsDBNull(obj(1)) = False, obj(1), 0)
				Item.So = IIf(IsDBNull(obj(2)) = False, obj(2), "")
				Item.NgayThang = IIf(IsDBNull(obj(3)) = False, obj(3), 0)
				Item.NoiCap = IIf(IsDBNull(obj(4)) = False, obj(4), "")
				Item.GhiChu = IIf(IsDBNull(obj(5)) = False, obj(5), "")
				Item.PhanLoai = IIf(IsDBNull(obj(6)) = False, obj(6), 0)
				Item.Ten = IIf(IsDBNull(obj(7)) = False, obj(7), "")
				Add(Item)
				Item = Nothing
			Next
			Return True
		Catch ex As Exception

			MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function
	''' <summary>
	''' OleDb form of LoadLikeSo over ACCWork; the IsAccess value is not read.
	''' </summary>
	Public Function LoadLikeSo(ByRef So As String, ByRef IsAccess As Boolean) As Boolean

		Dim Command As New OleDbCommand
		Dim DaTa As OleDbDataReader
		Dim CommandText As String
		Dim obj As Object
		Try
			CommandText = TableName & "_Load_LikeSo"
			Command.CommandText = CommandText
			Command.Connection = Me.ACCWork
			Command.Parameters.Add("@mvarSo", So)

			Command.CommandType = CommandType.StoredProcedure
			Dim DataValues() As Object
			Dim Item As BLThongTinGiayTo
			DaTa = Command.ExecuteReader
			Dim List As New ArrayList
			While DaTa.Read
				ReDim DataValues(DaTa.FieldCount - 1)

				DaTa.GetValues(DataValues)

				List.Add(DataValues)

				DataValues = Nothing
			End While
			DaTa.Close()
			For Each obj In List
				Item = New BLThongTinGiayTo
				Item.ACCWork = Me.ACCWork
				Item.Title = Title
				Item.TableName = TableName
				Item.DataIOMethod = Me.DataIOMethod
				If Not Me.ReportFileName Is Nothing Then Item.ReportFileName = Me.ReportFileName

				Item.ID = IIf(IsDBNull(obj(0)) = False, obj(0), 0)
				Item.Parent = IIf(IsDBNull(obj(1)) = False, obj(1), 0)
				Item.So = IIf(IsDBNull(obj(2)) = False, obj(2), "")
				Item.NgayThang = IIf(IsDBNull(obj(3)) = False, obj(3), 0)
				Item.NoiCap = IIf(IsDBNull(obj(4)) = False, obj(4), "")
				Item.GhiChu = IIf(IsDBNull(obj(5)) = False, obj(5), "")
				Item.PhanLoai = IIf(IsDBNull(obj(6)) = False, obj(6), 0)
				Item.Ten = IIf(IsDBNull(obj(7)) = False, obj(7), "")
				Add(Item)
				Item = Nothing
			Next
			Return True
		Catch ex As Exception

			MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function
	Public Function LoadByNgayThang(ByRef NgayDau As DateTime, ByRef NgayCuoi As DateTime) As Boolean

		Dim Command As New SqlCommand
		Dim DaTa As SqlDataReader
		Dim CommandText As String
		Dim obj As Object
		Try
			CommandText = TableName & "_Load_ByNgayThang"
			Command.CommandText = CommandText
			Command.Connection = Me.DBWork
			Command.Parameters.Add("@mvarNgayDau", NgayDau)
			Command.Parameters.Add("@mvarNgayCuoi", NgayCuoi)

			Command.CommandType = CommandType.StoredProcedure
			Dim DataValues() As Object
			Dim Item As BLThongTinGiayTo
			DaTa = Command.ExecuteReader
			Dim List As New ArrayList
			While DaTa.Read
				ReDim DataValues(DaTa.FieldCount - 1)

				DaTa.GetValues(DataValues)

				List.Add(DataValues)

				DataValues = Nothing
			End While
			DaTa.Close()
			For Each obj In List
				Item = New BLThongTinGiayTo
				Item.DBWork = Me.DBWork
				Item.Title = Title
				Item.TableName = TableName
				Item.DataIOMethod = Me.DataIOMethod
				If Not Me.ReportFileName Is Nothing Then Item.ReportFileName = Me.ReportFileName
				Item.ID = IIf(IsDBNull(obj(0)) = False, obj(0), 0)
				Item.Parent = IIf(IsDBNull(obj(1)) = False, obj(1), 0)
				Item.So = IIf(IsDBNull(obj(2)) = False, obj(2), "")
				Item.NgayThang = IIf(IsDBNull(obj(3)) = False, obj(3), 0)
				Item.NoiCap = IIf(IsDBNull(obj(4)) = False, obj(4), "")
				Item.GhiChu = IIf(IsDBNull(obj(5)) = False, obj(5), "")
				Item.PhanLoai = IIf(IsDBNull(obj(6)) = False, obj(6), 0)
				Item.Ten = IIf(IsDBNull(obj(7)) = False, obj(7), "")
				Add(Item)
				Item = Nothing
			Next
			Return True
		Catch ex As Exception

			MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function
	''' <summary>
	''' OleDb form of LoadByNgayThang over ACCWork; the IsAccess value is not read.
	''' </summary>
	Public Function LoadByNgayThang(ByRef NgayDau As DateTime, ByRef NgayCuoi As DateTime, ByRef IsAccess As Boolean) As Boolean

		Dim Command As New OleDbCommand
		Dim DaTa As OleDbDataReader
		Dim CommandText As String
		Dim obj As Object
		Try
			CommandText = TableName & "_Load_ByNgayThang"
			Command.CommandText = CommandText
			Command.Connection = Me.ACCWork
			Command.Parameters.Add("@mvarNgayDau", NgayDau)
			Command.Parameters.Add("@mvarNgayCuoi", NgayCuoi)

			Command.CommandType = CommandType.StoredProcedure
			Dim DataValues() As Object
			Dim Item As BLThongTinGiayTo
			DaTa = Command.ExecuteReader
			Dim List As New ArrayList
			While DaTa.Read
				ReDim DataValues(DaTa.FieldCount - 1)

				DaTa.GetValues(DataValues)

				List.Add(DataValues)

				DataValues = Nothing
			End While
			DaTa.Close()
			For Each obj In List
				Item = New BLThongTinGiayTo
				Item.ACCWork = Me.ACCWork
				Item.Title = Title
				Item.TableName = TableName
				Item.DataIOMethod = Me.DataIOMethod
				If Not Me.ReportFileName Is Nothing Then Item.ReportFileName = Me.ReportFileName
				Item.ID = IIf(IsDBNull(obj(0)) = False, obj(0), 0)
				Item.Parent = IIf(IsDBNull(obj(1)) = False, obj(1), 0)
				Item.So = IIf(IsDBNull(obj(2)) = False, obj(2), "")
				Item.NgayThang = IIf(IsDBNull(obj(3)) = False, obj(3), 0)
				Item.NoiCap = IIf(IsDBNull(obj(4)) = False, obj(4), "")
				Item.GhiChu = IIf(IsDBNull(obj(5)) = False, obj(5), "")
				Item.PhanLoai = IIf(IsDBNull(obj(6)) = False, obj(6), 0)
				Item.Ten = IIf(IsDBNull(obj(7)) = False, obj(7), "")
				Add(Item)
				Item = Nothing
			Next
			Return True
		Catch ex As Exception

			MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function
	''' <summary>
	''' Chooses each item's delete call from that item's own DataIOMethod: Delete(True) for
	''' Use_SQLServer, Delete() for Use_xBaseData, and none for any other value. If a call throws,
	''' later items are neither deleted nor removed, and the method returns False.
	''' </summary>
	Public Overrides Function Delete() As Boolean

		Try
			Dim Item As BLThongTinGiayTo
			Dim IDE As IDictionaryEnumerator = mCol.GetEnumerator
			While IDE.MoveNext
				Item = IDE.Value
				If Item.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.Use_SQLServer Then
					Item.Delete(True)
				ElseIf Item.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.Use_xBaseData Then
					Item.Delete()
				End If
			End While
			' Clears every entry, including items whose IO method matched neither branch and so
			' were not deleted.
			RemoveAll()
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function

	''' <summary>
	''' Chooses Save(True) or Save() per item from its DataIOMethod, skipping other values. Entries
	''' stay in the collection, and an exception stops the walk with earlier saves already done.
	''' </summary>
	Public Overrides Function Save() As Boolean

		Try
			Dim Item As BLThongTinGiayTo
			Dim IDE As IDictionaryEnumerator = mCol.GetEnumerator
			While IDE.MoveNext
				Item = IDE.Value
				If Item.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.Use_SQLServer Then
					Item.Save(True)
				ElseIf Item.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.Use_xBaseData Then
					Item.Save()
				End If
			End While
			Return True
		Catch ex As Exception

			MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function
#End Region

	''' <summary>
	''' For a key not present, SortedList returns Nothing without an error. The message box appears
	''' only for a Nothing key or one that cannot be compared with the stored keys.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BLThongTinGiayTo
		Get
			Try
				Item = mCol.Item(vntIndexKey)
			Catch ex As Exception

				MessageBox.Show(ex.Message)
			End Try
		End Get
	End Property

	''' <summary>
	''' An Integer argument picks this overload, but nPos is still looked up as a key, not a
	''' position. It matches the nth item only while keys run 0 to Count - 1 with none removed;
	''' after removing key 1 from keys 0, 1, 2, Item(1) returns Nothing.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal nPos As Integer) As BLThongTinGiayTo
		Get
			Try
				Item = mCol.Item(nPos)
			Catch ex As Exception

				MessageBox.Show(ex.Message)
			End Try
		End Get
	End Property

	Public ReadOnly Property Count() As Integer
		Get
			Count = mCol.Count
		End Get
	End Property
	''' <summary>
	''' Yields the stored objects in key order, which is what For Each over this collection, as in
	''' Save(IsAccess), walks.
	''' </summary>
	Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator

		GetEnumerator = mCol.Values.GetEnumerator
	End Function
	''' <summary>
	''' Removes the entry that holds this object, whatever key it was added under. An object
	''' not in the list changes nothing.
	''' </summary>
	Public Sub Remove(ByRef mObj As BLThongTinGiayTo)
		Dim nIndex As Integer = mCol.IndexOfValue(mObj)
		If nIndex >= 0 Then mCol.RemoveAt(nIndex)
	End Sub

	''' <summary>
	''' Gets BLThongTinGiayTo arguments only when the caller's variable is typed as Object;
	''' otherwise the object overload is chosen. A key not present is ignored by SortedList, while a
	''' Nothing key throws and shows the message.
	''' </summary>
	Public Sub Remove(ByRef Key As Object)

		Try
			mCol.Remove(Key)
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	''' <summary>
	''' Sets the default table name that every Load method prefixes to its procedure name.
	''' </summary>
	Public Sub New()

		Me.TableName = "DATA_CHThongTinGiayTo"
	End Sub

	''' <summary>
	''' The default is overwritten at once, so Table alone decides the procedure prefix.
	''' </summary>
	Public Sub New(ByVal Table As String)

		Me.TableName = "DATA_CHThongTinGiayTo"
		Me.TableName = Table
	End Sub

#Region " DOAN NOI CODE TAY THEM HAM VAO TAI DAY "
	''' <summary>
	''' Opens frmThongTinGiayTo modally for a new blank record, with Ten preset to NameDefault and
	''' this collection passed as the form's Col. It returns True only when the dialog closes with
	''' OK, and False on Cancel or on any error.
	''' </summary>
	Public Function InputData( _
	ByRef mColPhanLoaiGiayTo As BLData60.BLColIndex, _
	Optional ByRef NameDefault As String = "", _
	Optional ByRef frmCaption As String = "", _
	Optional ByRef bIsSaveInput As Boolean = True _
	) As Boolean
		Dim frm As New frmThongTinGiayTo
		Try
			With frm
				.InputData = True
				.IsSaveInput = bIsSaveInput
				.Col = Me
				.mObject = New BLThongTinGiayTo
				.mObject.Ten = NameDefault
				.ColPhanLoaiGiayTo = mColPhanLoaiGiayTo
				' The new object is bound to the form before PrepareControls and ShowObject run,
				' and all three run before the dialog is shown.
				.mObject.SetControlToObject(frm)
				' A blank or all-space caption leaves the form's own title unchanged.
				If Not Trim(frmCaption) = "" Then .Text = frmCaption
				.PrepareControls()
				.mObject.ShowObject()
				.ShowDialog()
				' The True set before showing is overwritten here, so the result depends only on
				' the DialogResult.
				If .DialogResult = DialogResult.OK Then
					.InputData = True
				Else
					.InputData = False
				End If

			End With
			InputData = frm.InputData
			' The result is read from the form before it is disposed.
			frm.Dispose()
			frm = Nothing
		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString, Me.Title, _
			MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End Try
	End Function


#End Region

	''' <summary>
	''' Adds rows to Lv without clearing it, so calling twice shows each record twice. It has no
	''' Try, so any exception reaches the caller.
	''' </summary>
	Public Function ShowToListView(ByVal Lv As System.Windows.Forms.ListView, Optional ByVal AddItem As Boolean = False) As Boolean
		' Removing the sorter keeps the rows in the order added, leaving the optional add-new row
		' first and the records in key order.
		If Not Lv Is Nothing Then Lv.ListViewItemSorter = Nothing
		' The add-new row is told apart from records by its Tag "BNH_ADDNEW", not by its text.
		If AddItem = True Then
			Dim LvItem As New ListViewItem
			LvItem.Text = "<Thêm mới...>"
			LvItem.Tag = "BNH_ADDNEW"
			Lv.Items.Add(LvItem)
			Dim i As Integer
			' Adds one blank subitem per column, so the row has as many cells as any record row
			' needs.
			For i = 1 To Lv.Columns.Count
				LvItem.SubItems.Add("")
			Next
			' Bold marks the add-new row; the new Font keeps the row's existing style flags and
			' adds Bold.
			LvItem.Font = New Font(LvItem.Font, LvItem.Font.Style Or FontStyle.Bold)
		End If
		Dim mObj As BLThongTinGiayTo
		' Each object writes its own row to Lv.
		For Each mObj In mCol.Values
			mObj.ShowToListView(Lv)
			mObj = Nothing
		Next
		Return True
	End Function
	''' <summary>
	''' Clears the list first, unlike ShowToListView, so repeated calls do not duplicate entries.
	''' </summary>
	Public Function ShowToComboBox(ByRef cbShow As System.Windows.Forms.ComboBox) As Boolean
		Try
			Dim mObj As BLThongTinGiayTo
			cbShow.Items.Clear()
			For Each mObj In mCol.Values
				' The objects themselves are stored, so SelectedItem returns a BLThongTinGiayTo,
				' and the text shown comes from that object's ToString.
				cbShow.Items.Add(mObj)
				mObj = Nothing
			Next
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function

	Public Sub RemoveAll()

		mCol.Clear()
	End Sub


	''' <summary>
	''' Passes the caller's IsAccess to every item's Save, whatever each item's DataIOMethod. An
	''' exception stops the loop with earlier items already saved.
	''' </summary>
	Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
		Try
			Dim mObj As BLThongTinGiayTo
			For Each mObj In Me
				mObj.Save(IsAccess)
			Next
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function


	''' <summary>
	''' Each item is deleted in storage and then removed. On an exception the loop stops; items
	''' already handled are gone from the collection and the rest remain.
	''' </summary>
	Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
		Try
			Dim mObj As BLThongTinGiayTo
			' The values are copied first, since removing from mCol would end a walk over it.
			For Each mObj In New ArrayList(mCol.Values)
				' The item's own Delete runs before it leaves the collection, so a failed Delete
				' leaves that item in place.
				mObj.Delete(IsAccess)
				' With a BLThongTinGiayTo argument this picks the by-object overload, which finds
				' the entry by value whatever its key.
				Me.Remove(mObj)
			Next
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Function
End Class
