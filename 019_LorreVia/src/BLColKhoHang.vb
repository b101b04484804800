' Holds a set of warehouse records (BLKhoHang) in a SortedList keyed by Integer, and fills it from
' stored procedures on either the SQL Server connection (DBWork) or the OleDb connection
' (ACCWork). Each load reads every row into a buffer and closes the reader. It then builds one
' record per row, copies this collection's connection, TableName and DataIOMethod into it, and
' loads its address from the TableNameDiaChi table. Save and Delete pass the work on to each
' record, choosing the call from that record's DataIOMethod. The UI helpers show the records in a
' ListView, a ComboBox or a modal form.
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms
Imports BLData60


Public Class BLColKhoHang
    Inherits BNHBaseDataClass
    Implements IEnumerable
    ''' <summary>
    ''' Keys are Integers, so they enumerate in ascending order: load order for sequential adds, or
    ''' ID order for records added by ID.
    ''' </summary>
    Private mCol As New SortedList()
    ''' <summary>
    ''' Table name given to every loaded record's DiaChi before its Load call, so it must be set
    ''' before any LoadAll or LoadLikeMa.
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
    ''' <summary>
    ''' Worked case: with keys {0, 1, 3}, Count is 3, which is taken, so the new key is 4. After
    ''' removing key 1 from {0, 1, 2}, Count is 2, which is taken, so the next key is 3.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLKhoHang)
        Try
            ' Key starts at the current Count and moves past any key already in use, so plain adds
            ' get 0, 1, 2… and enumerate in load order.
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
    ''' Uses the record's own ID as the key; the KeyID flag only selects this overload. A duplicate
    ''' ID makes SortedList.Add throw, so a message is shown and the record is not added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLKhoHang, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The caller chooses the key; an existing key throws, shows a message and leaves the
    ''' collection unchanged.
    ''' </summary>
    Public Sub Add(ByRef objAdd As BLKhoHang, ByRef nKey As Integer)
        Try
            mCol.Add(nKey, objAdd)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#Region "--- Tách dữ liệu từ bảng ra ---"
    ''' <summary>
    ''' Rows are appended to whatever the collection already holds, under sequential keys. The
    ''' procedure name is TableName followed by "_Load_All". Returns True only when every row is
    ''' built; otherwise it shows the error and returns the default False.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Dim oCmd As New SqlCommand
        Dim oReader As SqlDataReader
        Dim objKhoHang As BLKhoHang
        Dim vntData As Object
        Dim strSQL As String
        Dim buffer As ArrayList

        Try
            'Chuyen du lieu tu DB Server
            strSQL = TableName & "_Load_All"
            oCmd.CommandText = strSQL
            oCmd.Connection = DBWork
            oCmd.CommandType = CommandType.StoredProcedure

            ' All rows are copied into buffer and the reader is closed before any record is built,
            ' so no DiaChi.Load call runs on DBWork while this reader is still open.
            oReader = oCmd.ExecuteReader
            buffer = New ArrayList
            While oReader.Read
                ' Each array is sized from FieldCount, so a row with fewer than 20 columns throws
                ' at the first missing index below.
                Dim arr(oReader.FieldCount - 1) As Object
                oReader.GetValues(arr)
                buffer.Add(arr)
                arr = Nothing
            End While
            oReader.Close()

            'Gan gia tri cho Collection
            For Each vntData In buffer
                objKhoHang = New BLKhoHang
                objKhoHang.DBWork = Me.DBWork
                objKhoHang.TableName = Me.TableName
                objKhoHang.DataIOMethod = Me.DataIOMethod

                ' Indexes 0-19 must follow the procedure's column order. A DBNull in a CType, CInt
                ' or CDbl column throws, loading ends there, rows already added stay, and the
                ' result is False.
                objKhoHang.ID = CType(vntData(0), Integer)
                objKhoHang.GeoCode = CType(vntData(1), Integer)
                objKhoHang.Ma = CType(vntData(2), String)
                objKhoHang.Ten = CType(vntData(3), String)
                objKhoHang.DiaChi.ID = CType(vntData(4), Integer)
                objKhoHang.DiaChiText = vntData(5)
                objKhoHang.GiamDoc = vntData(6)
                objKhoHang.DienThoai = vntData(7)
                objKhoHang.Fax = vntData(8)
                objKhoHang.TaiKhoan = vntData(9)
                objKhoHang.MaSoThue = vntData(10)
                objKhoHang.KeToanTruong = vntData(11)
                objKhoHang.NguoiGiaoDich = vntData(12)
                objKhoHang.WebSite = vntData(13)
                objKhoHang.Email = vntData(14)
                objKhoHang.GhiChu = vntData(15)
                objKhoHang.Store1 = vntData(16)
                objKhoHang.Store2 = vntData(17)
                objKhoHang.Store3 = CInt(vntData(18))
                objKhoHang.Store4 = CDbl(vntData(19))
                ' The address gets the shared connection and TableNameDiaChi, then loads itself
                ' using the ID set from column 4.
                objKhoHang.DiaChi.DBWork = DBWork
                objKhoHang.DiaChi.TableName = TableNameDiaChi
                objKhoHang.DiaChi.Load()
                Add(objKhoHang)
                objKhoHang = Nothing
            Next

            LoadAll = True
            oCmd = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OleDb version of LoadAll that reads through ACCWork. The IsAccess value is not read; passing
    ''' it only selects this overload. Rows map by the same 20 column positions as the SQL version.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim oCmd As New OleDb.OleDbCommand
        Dim oReader As OleDb.OleDbDataReader
        Dim objKhoHang As BLKhoHang
        Dim vntData As Object
        Dim strSQL As String
        Dim buffer As ArrayList

        Try
            'Chuyen du lieu tu ACC Server
            strSQL = TableName & "_Load_All"
            oCmd.CommandText = strSQL
            oCmd.Connection = ACCWork
            oCmd.CommandType = CommandType.StoredProcedure

            ' As in the SQL version, the reader is emptied into buffer and closed before the
            ' per-row DiaChi.Load(True) calls.
            oReader = oCmd.ExecuteReader
            buffer = New ArrayList
            While oReader.Read
                Dim arr(oReader.FieldCount - 1) As Object
                oReader.GetValues(arr)
                buffer.Add(arr)
                arr = Nothing
            End While
            oReader.Close()

            'Gan gia tri cho Collection
            For Each vntData In buffer
                objKhoHang = New BLKhoHang
                objKhoHang.ACCWork = Me.ACCWork
                objKhoHang.TableName = Me.TableName
                objKhoHang.DataIOMethod = Me.DataIOMethod

                objKhoHang.ID = CType(vntData(0), Integer)
                objKhoHang.GeoCode = CType(vntData(1), Integer)
                objKhoHang.Ma = CType(vntData(2), String)
                objKhoHang.Ten = CType(vntData(3), String)
                objKhoHang.DiaChi.ID = CType(vntData(4), Integer)
                objKhoHang.DiaChiText = vntData(5)
                objKhoHang.GiamDoc = vntData(6)
                objKhoHang.DienThoai = vntData(7)
                objKhoHang.Fax = vntData(8)
                objKhoHang.TaiKhoan = vntData(9)
                objKhoHang.MaSoThue = vntData(10)
                objKhoHang.KeToanTruong = vntData(11)
                objKhoHang.NguoiGiaoDich = vntData(12)
                objKhoHang.WebSite = vntData(13)
                objKhoHang.Email = vntData(14)
                objKhoHang.GhiChu = vntData(15)
                objKhoHang.Store1 = vntData(16)
                objKhoHang.Store2 = vntData(17)
                objKhoHang.Store3 = CInt(vntData(18))
                objKhoHang.Store4 = CDbl(vntData(19))
                objKhoHang.DiaChi.ACCWork = ACCWork
                objKhoHang.DiaChi.TableName = TableNameDiaChi
                ' The True argument selects the address's own Access load overload.
                objKhoHang.DiaChi.Load(True)
                Add(objKhoHang)
                objKhoHang = Nothing
            Next

            LoadAll = True
            oCmd = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadLikeMa(ByRef Ma As String) As Boolean
        Dim oCmd As New SqlCommand
        Dim oReader As SqlDataReader
        Dim objKhoHang As BLKhoHang
        Dim vntData As Object
        Dim strSQL As String
        Dim buffer As ArrayList

        Try
            'Chuyen du lieu tu DB Server
            strSQL = TableName & "_Load_LikeMa"
            oCmd.CommandText = strSQL
            oCmd.Connection = DBWork
            ' The parameter name must match the one the procedure declares.
            oCmd.Parameters.Add("@mvarMa", Ma)
            oCmd.CommandType = CommandType.StoredProcedure

            oReader = oCmd.ExecuteReader
            buffer = New ArrayList
            While oReader.Read
                Dim arr(oReader.FieldCount - 1) As Object
                oReader.GetValues(arr)
                buffer.Add(arr)
                arr = Nothing
            End While
            oReader.Close()

            'Gan gia tri cho Collection
            For Each vntData In buffer
                objKhoHang = New BLKhoHang
                objKhoHang.DBWork = Me.DBWork
                objKhoHang.TableName = Me.TableName
                objKhoHang.DataIOMethod = Me.DataIOMethod

                objKhoHang.ID = CType(vntData(0), Integer)
                objKhoHang.GeoCode = CType(vntData(1), Integer)
                objKhoHang.Ma = CType(vntData(2), String)
                objKhoHang.Ten = CType(vntData(3), String)
                objKhoHang.DiaChi.ID = CType(vntData(4), Integer)
                objKhoHang.DiaChiText = vntData(5)
                objKhoHang.GiamDoc = vntData(6)
                objKhoHang.DienThoai = vntData(7)
                objKhoHang.Fax = vntData(8)
                objKhoHang.TaiKhoan = vntData(9)
                objKhoHang.MaSoThue = vntData(10)
                objKhoHang.KeToanTruong = vntData(11)
                objKhoHang.NguoiGiaoDich = vntData(12)
                objKhoHang.WebSite = vntData(13)
                objKhoHang.Email = vntData(14)
                objKhoHang.GhiChu = vntData(15)
                objKhoHang.Store1 = vntData(16)
                objKhoHang.Store2 = vntData(17)
                objKhoHang.Store3 = CInt(vntData(18))
                objKhoHang.Store4 = CDbl(vntData(19))
                objKhoHang.DiaChi.DBWork = DBWork
                objKhoHang.DiaChi.TableName = TableNameDiaChi
                objKhoHang.DiaChi.Load()
                Add(objKhoHang)
                objKhoHang = Nothing
            Next

            LoadLikeMa = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OleDb version of LoadLikeMa through ACCWork. The IsAccess value is not read; passing it only
    ''' selects this overload.
    ''' </summary>
    Public Function LoadLikeMa(ByRef Ma As String, ByRef IsAccess As Boolean) As Boolean
        Dim oCmd As New OleDb.OleDbCommand
        Dim oReader As OleDb.OleDbDataReader
        Dim objKhoHang As BLKhoHang
        Dim vntData As Object
        Dim strSQL As String
        Dim buffer As ArrayList

        Try
            'Chuyen du lieu tu ACC Server
            strSQL = TableName & "_Load_LikeMa"
            oCmd.CommandText = strSQL
            oCmd.Connection = ACCWork
            ' OleDb binds stored procedure parameters by position, so this single parameter is
            ' what carries Ma.
            oCmd.Parameters.Add("@mvarMa", Ma)
            oCmd.CommandType = CommandType.StoredProcedure

            oReader = oCmd.ExecuteReader
            buffer = New ArrayList
            While oReader.Read
                Dim arr(oReader.FieldCount - 1) As Object
                oReader.GetValues(arr)
                buffer.Add(arr)
                arr = Nothing
            End While
            oReader.Close()

            'Gan gia tri cho Collection
            For Each vntData In buffer
                objKhoHang = New BLKhoHang
                objKhoHang.ACCWork = Me.ACCWork
                objKhoHang.TableName = Me.TableName
                objKhoHang.DataIOMethod = Me.DataIOMethod

                objKhoHang.ID = CType(vntData(0), Integer)
                objKhoHang.GeoCode = CType(vntData(1), Integer)
                objKhoHang.Ma = CType(vntData(2), String)
                objKhoHang.Ten = CType(vntData(3), String)
                objKhoHang.DiaChi.ID = CType(vntData(4), Integer)
                objKhoHang.DiaChiText = vntData(5)
                objKhoHang.GiamDoc = vntData(6)
                objKhoHang.DienThoai = vntData(7)
                objKhoHang.Fax = vntData(8)
                objKhoHang.TaiKhoan = vntData(9)
                objKhoHang.MaSoThue = vntData(10)
                objKhoHang.KeToanTruong = vntData(11)
                objKhoHang.NguoiGiaoDich = vntData(12)
                objKhoHang.WebSite = vntData(13)
                objKhoHang.Email = vntData(14)
                objKhoHang.GhiChu = vntData(15)
                objKhoHang.Store1 = vntData(16)
                objKhoHang.Store2 = vntData(17)
                objKhoHang.Store3 = CInt(vntData(18))
                objKhoHang.Store4 = CDbl(vntData(19))
                objKhoHang.DiaChi.ACCWork = ACCWork
                objKhoHang.DiaChi.TableName = TableNameDiaChi
                objKhoHang.DiaChi.Load(True)
                Add(objKhoHang)
                objKhoHang = Nothing
            Next

            LoadLikeMa = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

#Region "--- Tập hợp dữ liệu từ các phần tử ---"
    ''' <summary>
    ''' Saves each record in key order. Records whose DataIOMethod is neither of the two values
    ''' tested are skipped. An exception stops the loop and shows a message, and the result is
    ''' False, while records already saved stay saved.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim obj As BLKhoHang
        Try
            For Each obj In mCol.Values
                If obj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.DatabaseSaveMethod Then
                    obj.Save(True)
                ElseIf obj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.DatabaseRunSPsMethod Then
                    obj.Save()
                End If
            Next
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region "--- Các thuộc tính và phương thức trong Collection ---"
    ''' <summary>
    ''' Looks up by key, not by position, so the argument must be an Integer key. A missing key
    ''' yields Nothing; a key that cannot be compared with the stored Integers throws, shows a
    ''' message and also returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BLKhoHang
        Get
            Try
                Item = CType(mCol(vntIndexKey), BLKhoHang)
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
    ''' Enumerates the values in ascending key order, which is also the order every display helper
    ''' and Save/Delete use.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function
    ''' <summary>
    ''' IndexOfValue finds the first entry whose value equals mObj. If nothing matches, the call
    ''' does nothing. Removing leaves a gap in the keys that later sequential adds step over.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BLKhoHang)
        Dim nIndex As Integer = mCol.IndexOfValue(mObj)
        If nIndex >= 0 Then mCol.RemoveAt(nIndex)
    End Sub
#End Region

#Region "--- Các phương thức thể hiện giao diện ---"
    ''' <summary>
    ''' Title is used as the caption of this class's error boxes, and TableName becomes the prefix
    ''' of the load procedure names.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        TableName = TABLE_KhoHang
        Title = "Kho hàng"
    End Sub

    ''' <summary>
    ''' Opens frmKhoHang modally, working on this collection, and returns True only when the form
    ''' closes with OK. A blank or whitespace caption keeps the form's own title.
    ''' </summary>
    Public Function InputData(Optional ByRef frmCaption As String = "") As Boolean
        Dim frm As New frmKhoHang
        Try
            frm.InputData = True
            frm.Col = Me
            If Trim(frmCaption) <> "" Then frm.Text = frmCaption
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.OK Then
                InputData = True
            Else
                InputData = False
            End If
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            InputData = False
        End Try
    End Function

    ''' <summary>
    ''' Clearing the sorter stops the ListView from re-sorting, so rows keep key order. Each record
    ''' adds its own row through its own ShowToListView.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        Dim i As Integer
        Dim Item As ListViewItem
        Dim Obj As BLKhoHang
        If Not Lv Is Nothing Then Lv.ListViewItemSorter = Nothing
        ' The optional first row is an italic placeholder, tagged "BNH_ADDNEW" so it can be told
        ' apart from record rows. It gets one blank subitem per column on top of its text subitem:
        ' with 3 columns it ends with 4 subitems.
        If AddItem Then
            Item = New ListViewItem
            Item.Text = "<Thêm mới..>."
            Item.Tag = "BNH_ADDNEW"
            Lv.Items.Add(Item)
            For i = 1 To Lv.Columns.Count
                Item.SubItems.Add("")
            Next
            Item.Font = New Font(Item.Font, Item.Font.Style Or FontStyle.Italic)
        End If
        For Each Obj In mCol.Values
            Obj.ShowToListView(Lv)
            Obj = Nothing
        Next
        ShowToListView = True
    End Function
    ''' <summary>
    ''' Fills the picker's list and shows it modally. It returns the form's mObjSelected on OK and
    ''' Nothing on cancel or error. The Finally block disposes the form even when Exit Function
    ''' leaves early.
    ''' </summary>
    Public Overridable Function ChoiseItemInListview(Optional ByVal frmCaption As String = "") As BLKhoHang
        Dim Frm As New frmListview
        Try
            If Not frmCaption.Trim() = "" Then Frm.Text = frmCaption
            Frm.TypeShow = frmListview.TypeClassShowInForm.ClassCoQuan
            ShowToListView(Frm.lvList)
            Frm.ShowDialog()
            If Frm.DialogResult = DialogResult.OK Then
                ChoiseItemInListview = Frm.mObjSelected
                Exit Function
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Frm.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Same as the other overload, but the list starts with the add-new row. The AddNew value is
    ''' not read; passing it only selects this overload.
    ''' </summary>
    Public Overridable Function ChoiseItemInListview(ByRef AddNew As Boolean, Optional ByVal frmCaption As String = "") As BLKhoHang
        Dim Frm As New frmListview
        Try
            If Not frmCaption.Trim() = "" Then Frm.Text = frmCaption
            Frm.TypeShow = frmListview.TypeClassShowInForm.ClassCoQuan
            ShowToListView(Frm.lvList, True)
            Frm.ShowDialog()
            If Frm.DialogResult = DialogResult.OK Then
                ChoiseItemInListview = Frm.mObjSelected
                Exit Function
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Frm.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Adds the record objects themselves, not strings, so the combo shows each through its
    ''' ToString and SelectedItem gives back a BLKhoHang. Existing items are cleared first.
    ''' </summary>
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Dim Obj As BLKhoHang
        Try
            cbShow.Items.Clear()
            For Each Obj In mCol.Values
                cbShow.Items.Add(Obj)
                Obj = Nothing
            Next
            ShowToComboBox = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Empties only the in-memory list; nothing is deleted from the database.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    ''' <summary>
    ''' Deletes each record with the call matching its DataIOMethod, then empties the list. If any
    ''' delete throws, the list is not cleared, so it still holds the records already deleted, and
    ''' the result is False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim mObj As BLKhoHang
        Try
            For Each mObj In mCol.Values
                If mObj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.DatabaseSaveMethod Then
                    mObj.Delete(True)
                ElseIf mObj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.DatabaseRunSPsMethod Then
                    mObj.Delete()
                End If
            Next
            RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region
End Class
