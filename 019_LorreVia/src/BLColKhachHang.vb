' Holds customer objects in a sorted list and moves them between the database, the in-memory
' collection and Windows Forms controls. The load methods call a stored procedure named after
' TableName over either the SQL Server connection (DBWork) or the OleDb connection (ACCWork). They
' copy each row into a new customer, load its address from the TableNameDiaChi table, and append
' it through the counter-keyed Add. Save and Delete pass each stored customer to its own Save or
' Delete, picking the variant from its DataIOMethod. The list, combo box and picker methods read
' the same collection in key order, so the order entries were added decides the order they are
' displayed.
Option Strict Off
Option Explicit On 
Imports BLData60
Public Class BLColKhachHang
    Inherits BNHBaseDataClass
    Implements IEnumerable


    ''' <summary>
    ''' Backing store for every customer. Keys come from the overload of Add that was used: a
    ''' running counter, the customer's ID, or a key given by the caller. SortedList compares its
    ''' keys to keep them ordered, so all keys put into one collection must be comparable with each
    ''' other.
    ''' </summary>
    Private mCol As New SortedList()
    ''' <summary>
    ''' Table name given to each customer's address object before that address is loaded; it must be
    ''' set before any load call.
    ''' </summary>
    Private mvarTableNameDiaChi As String
    Public Property TableNameDiaChi() As String
        Get
            TableNameDiaChi = mvarTableNameDiaChi
        End Get
        Set(ByVal Value As String)
            mvarTableNameDiaChi = Value
        End Set
    End Property

    Public Sub Add(ByRef mObj As BLKhachHang)
        Try
            ' The key starts at the current count, so three adds give keys 0, 1 and 2 and enumeration
            ' follows insertion order. If an entry was removed, the count can equal a key in use;
            ' the key is then moved past the keys already taken.
            Dim nKey As Integer = mCol.Count
            While mCol.ContainsKey(nKey)
                nKey += 1
            End While
            mCol.Add(nKey, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the customer's ID as the key, so the Item property can then find it by ID. A duplicate
    ''' ID makes SortedList throw; the message is shown and the customer is not added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLKhachHang, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Stores the customer under the caller's key. An existing key throws and is reported in a
    ''' message box instead of replacing the entry.
    ''' </summary>
    Public Sub Add(ByRef objAdd As BLKhachHang, ByRef nKey As Integer)
        Try
            mCol.Add(nKey, objAdd)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every row returned by the "_Load_All" procedure for TableName over DBWork and appends
    ''' the customers to whatever the collection already holds, so a second call adds the rows
    ''' again. Returns True on success; on any exception it shows the message and returns the
    ''' default False.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Dim objKhachHang As BLKhachHang
        Dim cmd As New SqlClient.SqlCommand()
        Dim DR As SqlClient.SqlDataReader
        Dim strSQL As String
        Dim obj As Object
        Dim arrList As ArrayList
        Dim vntRow As Object()
        Try
            strSQL = TableName & "_Load_All"
            cmd.CommandText = strSQL
            cmd.Connection = DBWork
            cmd.CommandType = Data.CommandType.StoredProcedure
            ' All rows are read and the reader is closed before any customer is built, because
            ' each address Load below runs its own command on the same connection, and a
            ' SqlConnection cannot run a second command while a reader is open on it.
            DR = cmd.ExecuteReader()
            arrList = New ArrayList()
            While DR.Read()
                Dim nCount As Integer
                ' A new array is allocated for every row because arrList keeps a reference to it.
                ' Erase only clears the local variable, and the array stored in the list stays
                ' intact.
                ReDim vntRow(DR.FieldCount - 1)
                nCount = DR.GetValues(vntRow)
                arrList.Add(vntRow)
                Erase vntRow
            End While
            DR.Close()
            For Each obj In arrList
                objKhachHang = New BLKhachHang()
                objKhachHang.DBWork = Me.DBWork
                objKhachHang.TableName = TableName
                objKhachHang.DataIOMethod = DataIOMethod
                With objKhachHang
                    ' Column positions are fixed: 0 is the ID, 4 the address ID, 5 the address
                    ' text, and 16 to 19 the four Store values. The procedure must return at least
                    ' twenty columns in this order, or the indexing fails and the load stops with
                    ' an error.
                    .ID = obj(0)
                    .GeoCode = obj(1)
                    .Ma = obj(2)
                    .Ten = obj(3)
                    .DiaChi.ID = obj(4)
                    .DiaChiText = obj(5)
                    .GiamDoc = obj(6)
                    .DienThoai = obj(7)
                    .Fax = obj(8)
                    .TaiKhoan = obj(9)
                    .MaSoThue = obj(10)
                    .KeToanTruong = obj(11)
                    .NguoiGiaoDich = obj(12)
                    .WebSite = obj(13)
                    .Email = obj(14)
                    .GhiChu = obj(15)
                    .Store1 = obj(16)
                    .Store2 = obj(17)
                    .Store3 = obj(18)
                    .Store4 = obj(19)
                    ' The address object gets the same connection and the address table name, then
                    ' fills itself from its ID set above.
                    .DiaChi.DBWork = Me.DBWork
                    .DiaChi.TableName = TableNameDiaChi
                    .DiaChi.Load()
                    Me.Add(objKhachHang)
                    objKhachHang = Nothing
                End With
            Next
            LoadAll = True
            cmd = Nothing
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same process as the SQL Server LoadAll, but it runs the procedure through the OleDb
    ''' connection ACCWork and loads each address with Load(True). Either True or False selects this
    ''' overload.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim objKhachHang As BLKhachHang
        Dim cmd As New System.Data.OleDb.OleDbCommand()
        Dim DR As System.Data.OleDb.OleDbDataReader
        Dim strSQL As String
        Dim obj As Object
        Dim arrList As ArrayList
        Dim vntRow As Object()
        Try
            strSQL = TableName & "_Load_All"
            cmd.CommandText = strSQL
            cmd.Connection = ACCWork
            cmd.CommandType = Data.CommandType.StoredProcedure
            ' Rows are buffered and the reader is closed before the address loads below issue
            ' their own commands.
            DR = cmd.ExecuteReader()
            arrList = New ArrayList()
            While DR.Read()
                Dim nCount As Integer
                ReDim vntRow(DR.FieldCount - 1)
                nCount = DR.GetValues(vntRow)
                arrList.Add(vntRow)
                Erase vntRow
            End While
            DR.Close()
            For Each obj In arrList
                objKhachHang = New BLKhachHang()
                objKhachHang.ACCWork = ACCWork
                objKhachHang.TableName = TableName
                objKhachHang.DataIOMethod = DataIOMethod
                With objKhachHang
                    .ID = obj(0)
                    .GeoCode = obj(1)
                    .Ma = obj(2)
                    .Ten = obj(3)
                    .DiaChi.ID = obj(4)
                    .DiaChiText = obj(5)
                    .GiamDoc = obj(6)
                    .DienThoai = obj(7)
                    .Fax = obj(8)
                    .TaiKhoan = obj(9)
                    .MaSoThue = obj(10)
                    .KeToanTruong = obj(11)
                    .NguoiGiaoDich = obj(12)
                    .WebSite = obj(13)
                    .Email = obj(14)
                    .GhiChu = obj(15)
                    .Store1 = obj(16)
                    .Store2 = obj(17)
                    .Store3 = obj(18)
                    .Store4 = obj(19)
                    .DiaChi.ACCWork = ACCWork
                    .DiaChi.TableName = TableNameDiaChi
                    .DiaChi.Load(True)
                    Me.Add(objKhachHang)
                    objKhachHang = Nothing
                End With
            Next
            LoadAll = True
            cmd = Nothing
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadLikeMa(ByRef Ma As String) As Boolean
        Dim objKhachHang As BLKhachHang
        Dim cmd As New SqlClient.SqlCommand()
        Dim DR As SqlClient.SqlDataReader
        Dim strSQL As String
        Dim obj As Object
        Dim arrList As ArrayList
        Dim vntRow As Object()
        Try
            strSQL = TableName & "_Load_LikeMa"
            cmd.CommandText = strSQL
            cmd.Connection = DBWork
            ' The parameter name has to match the procedure's declared parameter.
            cmd.Parameters.Add("@mvarMa", Ma)
            cmd.CommandType = Data.CommandType.StoredProcedure
            DR = cmd.ExecuteReader()
            arrList = New ArrayList()
            While DR.Read()
                Dim nCount As Integer
                ReDim vntRow(DR.FieldCount - 1)
                nCount = DR.GetValues(vntRow)
                arrList.Add(vntRow)
                Erase vntRow
            End While
            DR.Close()
            For Each obj In arrList
                objKhachHang = New BLKhachHang()
                objKhachHang.DBWork = Me.DBWork
                objKhachHang.TableName = TableName
                objKhachHang.DataIOMethod = DataIOMethod
                With objKhachHang
                    .ID = obj(0)
                    .GeoCode = obj(1)
                    .Ma = obj(2)
                    .Ten = obj(3)
                    .DiaChi.ID = obj(4)
                    .DiaChiText = obj(5)
                    .GiamDoc = obj(6)
                    .DienThoai = obj(7)
                    .Fax = obj(8)
                    .TaiKhoan = obj(9)
                    .MaSoThue = obj(10)
                    .KeToanTruong = obj(11)
                    .NguoiGiaoDich = obj(12)
                    .WebSite = obj(13)
                    .Email = obj(14)
                    .GhiChu = obj(15)
                    .Store1 = obj(16)
                    .Store2 = obj(17)
                    .Store3 = obj(18)
                    .Store4 = obj(19)
                    .DiaChi.DBWork = Me.DBWork
                    .DiaChi.TableName = TableNameDiaChi
                    .DiaChi.Load()
                    Me.Add(objKhachHang)
                    objKhachHang = Nothing
                End With
            Next
            LoadLikeMa = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OleDb version of LoadLikeMa over ACCWork. The Boolean only selects this overload.
    ''' </summary>
    Public Function LoadLikeMa(ByRef Ma As String, ByRef IsAccess As Boolean) As Boolean
        Dim objKhachHang As BLKhachHang
        Dim cmd As New System.Data.OleDb.OleDbCommand()
        Dim DR As System.Data.OleDb.OleDbDataReader
        Dim strSQL As String
        Dim obj As Object
        Dim arrList As ArrayList
        Dim vntRow As Object()
        Try
            strSQL = TableName & "_Load_LikeMa"
            cmd.CommandText = strSQL
            cmd.Connection = ACCWork
            ' OleDb binds parameters by position, so this must be the procedure's first parameter.
            cmd.Parameters.Add("@mvarMa", Ma)
            cmd.CommandType = Data.CommandType.StoredProcedure
            DR = cmd.ExecuteReader()
            arrList = New ArrayList()
            While DR.Read()
                Dim nCount As Integer
                ReDim vntRow(DR.FieldCount - 1)
                nCount = DR.GetValues(vntRow)
                arrList.Add(vntRow)
                Erase vntRow
            End While
            DR.Close()
            For Each obj In arrList
                objKhachHang = New BLKhachHang()
                objKhachHang.ACCWork = ACCWork
                objKhachHang.TableName = TableName
                objKhachHang.DataIOMethod = DataIOMethod
                With objKhachHang
                    .ID = obj(0)
                    .GeoCode = obj(1)
                    .Ma = obj(2)
                    .Ten = obj(3)
                    .DiaChi.ID = obj(4)
                    .DiaChiText = obj(5)
                    .GiamDoc = obj(6)
                    .DienThoai = obj(7)
                    .Fax = obj(8)
                    .TaiKhoan = obj(9)
                    .MaSoThue = obj(10)
                    .KeToanTruong = obj(11)
                    .NguoiGiaoDich = obj(12)
                    .WebSite = obj(13)
                    .Email = obj(14)
                    .GhiChu = obj(15)
                    .Store1 = obj(16)
                    .Store2 = obj(17)
                    .Store3 = obj(18)
                    .Store4 = obj(19)
                    .DiaChi.ACCWork = ACCWork
                    .DiaChi.TableName = TableNameDiaChi
                    .DiaChi.Load(True)
                    Me.Add(objKhachHang)
                    objKhachHang = Nothing
                End With
            Next
            LoadLikeMa = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Saves each customer in key order. DBDataCollector customers call Save(True), DBObject
    ''' customers call Save(), and customers with any other method are skipped. An exception stops
    ''' the loop, so customers before it stay saved and the rest are not saved, and the result is
    ''' False.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim objKhachHang As BLKhachHang
        Dim objEnum As IDictionaryEnumerator
        objEnum = mCol.GetEnumerator
        Try
            While objEnum.MoveNext
                objKhachHang = objEnum.Value
                If objKhachHang.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.DBDataCollector Then
                    objKhachHang.Save(True)
                ElseIf objKhachHang.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.DBObject Then
                    objKhachHang.Save()
                End If
            End While
            Save = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' The argument is a key, not a position: for example the counter value 0 for the first
    ''' customer loaded, or the ID when the ID overload of Add was used. A missing key yields
    ''' Nothing from SortedList, and any exception is shown and also returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BLKhachHang
        Get
            Try
                Item = DirectCast(mCol(vntIndexKey), LorreVia.BLKhachHang)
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
    ''' Enumerates the stored customers (not key/value pairs) in ascending key order.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator()
    End Function

    Public Sub Remove(ByRef mObj As BLKhachHang)
        ' Removes the entry holding this object, whatever its key. If the object itself is not
        ' stored, it removes by ID. A key that is not present is ignored.
        Dim nIndex As Integer = mCol.IndexOfValue(mObj)
        If nIndex >= 0 Then
            mCol.RemoveAt(nIndex)
        Else
            ' The ID fallback only matches entries added through the ID-keyed overload; entries
            ' keyed by the counter are not matched by ID.
            mCol.Remove(mObj.ID)
        End If
    End Sub

    ''' <summary>
    ''' Title is also used as the caption of this class's error message boxes.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.TableName = TABLE_KhachHang
        Me.Title = "Khách hàng"
    End Sub

#Region "Default method"
    ''' <summary>
    ''' Opens the customer form modally, bound to this collection so the form can work on it.
    ''' Returns True only when the form closes with OK; Cancel, closing the window, or an exception
    ''' gives False.
    ''' </summary>
    Public Function InputData(Optional ByRef frmCaption As String = "") As Boolean
        Dim f As New frmKhachHang()
        Try
            f.InputData = True
            f.Col = Me
            If Trim(frmCaption) <> "" Then
                f.Text = frmCaption
            End If
            f.ShowDialog()
            If f.DialogResult = System.Windows.Forms.DialogResult.OK Then
                InputData = True
            Else
                InputData = False
            End If
            f.Dispose()
            f = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            InputData = False
        End Try
    End Function


    ''' <summary>
    ''' Writes the collection into the given ListView, optionally with an "add new" row first, and
    ''' returns True. Existing items are not cleared.
    ''' </summary>
    Public Overloads Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Lv IsNot Nothing Then
            ' Removing the sorter keeps rows in the order they are added, so the add-new row stays
            ' at the top.
            Lv.ListViewItemSorter = Nothing
        End If
        If AddItem Then
            Dim i As Integer
            Dim lvItemAddnew As New ListViewItem
            With lvItemAddnew
                ' The Tag marker is what lets a handler tell the add-new row apart from customer
                ' rows, whose content is written by each customer.
                .Text = "<Thêm mới..>."
                .Tag = "BNH_ADDNEW"
                Lv.Items.Add(lvItemAddnew)
                ' Adds one blank sub-item per column. With three columns the row ends up with four
                ' sub-items, counting the text cell, so every column has a cell.
                For i = 1 To Lv.Columns.Count
                    lvItemAddnew.SubItems.Add("")
                Next
                .Font = New Font(.Font, .Font.Style Or FontStyle.Bold)
            End With
        End If
        For Each obj As BLKhachHang In mCol.Values
            With obj
                ' Each customer adds its own row, so the column layout is defined by that
                ' customer's ShowToListView.
                .ShowToListView(Lv)
            End With
            obj = Nothing
        Next
        ShowToListView = True
    End Function

    ''' <summary>
    ''' Shows the customers in the list form without an add-new row and returns the object the form
    ''' put in mObjSelected when it closes with OK; otherwise it returns Nothing. Finally disposes
    ''' the form on every path, including the early Exit Function.
    ''' </summary>
    Public Overridable Function ChoiseItemInListview(Optional ByVal frmCaption As String = "") As BLKhachHang
        Dim f As New frmListview()
        Try
            If frmCaption.Trim <> "" Then f.Text = frmCaption
            f.TypeShow = LorreVia.frmListview.TypeClassShowInForm.ClassCoQuan
            ShowToListView(f.lvList, False)
            f.ShowDialog()
            If f.DialogResult = System.Windows.Forms.DialogResult.OK Then
                ChoiseItemInListview = f.mObjSelected
                Exit Function
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            f.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Same as the overload above, but the list starts with the add-new row, so the form can return
    ''' whatever it selects for that row. The AddNew argument only selects this overload.
    ''' </summary>
    Public Overridable Function ChoiseItemInListview(ByRef AddNew As Boolean, Optional ByVal frmCaption As String = "") As BLKhachHang
        Dim f As New frmListview()
        Try
            If frmCaption.Trim <> "" Then f.Text = frmCaption
            f.TypeShow = LorreVia.frmListview.TypeClassShowInForm.ClassCoQuan
            ShowToListView(f.lvList, True)
            f.ShowDialog()
            If f.DialogResult = System.Windows.Forms.DialogResult.OK Then
                ChoiseItemInListview = f.mObjSelected
                Exit Function
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            f.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Replaces the combo box items with the customer objects themselves, in key order. Each item's
    ''' text comes from the customer's ToString, and SelectedItem returns the customer. On an
    ''' exception the full exception text is shown and the result is False.
    ''' </summary>
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            Dim objKH As BLKhachHang
            cbShow.Items.Clear()
            For Each objKH In mCol.Values
                cbShow.Items.Add(objKH)
                objKH = Nothing
            Next
            ShowToComboBox = True
        Catch e As Exception
            MessageBox.Show(e.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Empties only the in-memory collection; nothing is deleted from the database.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
    ''' <summary>
    ''' Deletes each customer through Delete(True) or Delete() depending on its DataIOMethod, then
    ''' empties the collection. If a delete throws, RemoveAll is never reached, so the collection
    ''' still holds every customer, including any already deleted from the store, and the result is
    ''' False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim objKH As BLKhachHang
        Dim objEnum As IDictionaryEnumerator
        objEnum = mCol.GetEnumerator
        Try
            While objEnum.MoveNext
                objKH = objEnum.Value
                If objKH.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.DBDataCollector Then
                    objKH.Delete(True)
                ElseIf objKH.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.DBObject Then
                    objKH.Delete()
                End If
            End While
            RemoveAll()
            Delete = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
End Class
