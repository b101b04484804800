''' <summary>
''' Keeps BLVatTu items in a SortedList and loads them through stored procedures whose names are
''' TableName plus a suffix, using either the SQL Server connection DBWork or the OLE DB connection
''' ACCWork. Each loader reads all rows into memory and closes the reader, then builds one BLVatTu
''' per row, copies this collection's connection settings into it, loads its NhomHang and appends it
''' with the auto-numbered Add. Loaders never clear existing items, so call RemoveAll first to
''' replace rather than extend the contents. Items come back in key order through enumeration, list
''' and combo display, a modal picker form, and the shared NhomHang filter.
''' </summary>
Public Class BLColVatTu
    Inherits BLData60.ZENLETECBaseDataClass
    Implements IEnumerable

#Region " Data Members "
    ''' <summary>
    ''' Items are keyed either by auto-numbered Integers, by the item's ID, or by a caller key,
    ''' depending on which Add overload was used; enumeration and display follow ascending key
    ''' order.
    ''' </summary>
    Private mCol As New SortedList
#End Region

#Region " Exposed Methods and Properties "
    ''' <summary>
    ''' Mixing key schemes still works: if the keys present are IDs 5 and 12, this overload uses 13
    ''' next. Any exception is reported in a message box and not rethrown, and the item is then not
    ''' stored.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLVatTu)
        Try
            ' The key is one more than the largest key present (0 when empty), so items added
            ' this way get keys 0, 1, 2 in insertion order and never reuse a key still present.
            mCol.Add(If(mCol.Count = 0, 0, CInt(mCol.GetKey(mCol.Count - 1)) + 1), mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Keys the item by its own ID, so Item(ID) finds it later. Adding a second item with the same
    ''' ID makes SortedList throw; that is caught, shown, and the item is left out.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLVatTu, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The caller chooses the key; a key already present is rejected the same way as in the other
    ''' overloads.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLVatTu, ByRef nKey As Integer)
        Try
            mCol.Add(nKey, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when every row was loaded, and False after an error has been shown. Rows built
    ''' before the error stay in the collection.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Dim mCmd As New SqlClient.SqlCommand
        Try
            ' With the default TableName this runs the procedure DMUC_CHVatTu_Load_All.
            Dim sPro As String = TableName & "_Load_All"
            mCmd.CommandText = sPro
            mCmd.Connection = DBWork
            mCmd.CommandType = CommandType.StoredProcedure
            Dim mReader As SqlClient.SqlDataReader
            mReader = mCmd.ExecuteReader()
            Dim mObj As BLVatTu
            Dim rowData As Object()
            Dim TempArr As New ArrayList
            ' All rows are copied out first and the reader is closed before any item is built.
            ' Each NhomHang.Load below is handed the same DBWork connection, and a SqlClient
            ' connection with an open reader normally cannot run another command.
            Do While mReader.Read()
                ReDim rowData(mReader.FieldCount - 1)
                mReader.GetValues(rowData)
                TempArr.Add(rowData)
            Loop
            mReader.Close()
            For Each arrField As Object In TempArr
                mObj = New BLVatTu
                mObj.TableName = Me.TableName
                mObj.DBWork = Me.DBWork
                mObj.ACCWork = Me.ACCWork
                mObj.DataIOMethod = Me.DataIOMethod
                mObj.Title = Me.Title

                ' The procedure must return at least twelve columns in this order: ID, Parent,
                ' nine text fields, then the NhomHang ID. A DBNull in the text fields becomes an
                ' empty string through ToString.
                mObj.ID = arrField(0)
                mObj.Parent = arrField(1)
                mObj.Ma = arrField(2).ToString.Trim()
                mObj.Ten = arrField(3).ToString.Trim()
                mObj.TenNN = arrField(4).ToString.Trim()
                mObj.QuyCach = arrField(5).ToString.Trim()
                mObj.QuyCachNN = arrField(6).ToString.Trim()
                mObj.DonViTinh = arrField(7).ToString.Trim()
                mObj.DonViTinh2 = arrField(8).ToString.Trim()
                mObj.GhiChu1 = arrField(9).ToString.Trim()
                mObj.GhiChu2 = arrField(10).ToString.Trim()
                mObj.NhomHang.ID = arrField(11)

                mObj.DBWork = Me.DBWork
                mObj.TableName = Me.TableName
                mObj.DataIOMethod = Me.DataIOMethod
                mObj.NhomHang.DBWork = Me.DBWork
                mObj.NhomHang.DataIOMethod = Me.DataIOMethod
                ' Runs one extra query per row to fill in the item's group, so loading N rows
                ' makes N further round trips.
                mObj.NhomHang.Load()

                ' The parameterless Add numbers items after any already held, e.g. three rows
                ' loaded into a collection holding keys 0 and 1 get keys 2, 3 and 4.
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Same mapping as LoadAll, but reads through ACCWork with OleDb. NhomHang.Load(True) is used
    ''' for the group so it follows the same path.
    ''' </summary>
    Public Function LoadAll(ByVal IsAccess As Boolean) As Boolean
        Dim blnOK As Boolean = False
        Try
            Dim sPro As String = TableName & "_Load_All"
            Dim mCmd As New OleDb.OleDbCommand
            mCmd.CommandText = sPro
            ' Only the command for the rows uses ACCWork; the group objects still receive DBWork
            ' as well as the data method.
            mCmd.Connection = ACCWork
            mCmd.CommandType = CommandType.StoredProcedure
            Dim mReader As OleDb.OleDbDataReader
            mReader = mCmd.ExecuteReader()
            Dim mObj As BLVatTu
            Dim rowData As Object()
            Dim TempArr As New ArrayList
            Do While mReader.Read()
                ReDim rowData(mReader.FieldCount - 1)
                mReader.GetValues(rowData)
                TempArr.Add(rowData)
            Loop
            mReader.Close()
            For Each arrField As Object In TempArr
                mObj = New BLVatTu
                mObj.TableName = Me.TableName
                mObj.DBWork = Me.DBWork
                mObj.ACCWork = Me.ACCWork
                mObj.DataIOMethod = Me.DataIOMethod
                mObj.Title = Me.Title

                mObj.ID = arrField(0)
                mObj.Parent = arrField(1)
                mObj.Ma = arrField(2).ToString.Trim()
                mObj.Ten = arrField(3).ToString.Trim()
                mObj.TenNN = arrField(4).ToString.Trim()
                mObj.QuyCach = arrField(5).ToString.Trim()
                mObj.QuyCachNN = arrField(6).ToString.Trim()
                mObj.DonViTinh = arrField(7).ToString.Trim()
                mObj.DonViTinh2 = arrField(8).ToString.Trim()
                mObj.GhiChu1 = arrField(9).ToString.Trim()
                mObj.GhiChu2 = arrField(10).ToString.Trim()
                mObj.NhomHang.ID = arrField(11)

                mObj.DBWork = Me.DBWork
                mObj.TableName = Me.TableName
                mObj.DataIOMethod = Me.DataIOMethod
                mObj.NhomHang.DBWork = Me.DBWork
                mObj.NhomHang.DataIOMethod = Me.DataIOMethod
                mObj.NhomHang.Load(True)

                Add(mObj)
                mObj = Nothing
            Next
            blnOK = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
        Return blnOK

    End Function

    ''' <summary>
    ''' Loads only the rows returned for one Parent value and appends them; items already held are
    ''' kept.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Dim mCmd As New SqlClient.SqlCommand
        Try
            Dim sPro As String = TableName & "_Load_ByParent"
            mCmd.CommandText = sPro
            mCmd.Connection = DBWork
            ' The procedure must declare a parameter named @mvarParent.
            mCmd.Parameters.AddWithValue("@mvarParent", Parent)
            mCmd.CommandType = CommandType.StoredProcedure
            Dim mReader As SqlClient.SqlDataReader
            mReader = mCmd.ExecuteReader()
            Dim mObj As BLVatTu
            Dim rowData As Object()
            Dim TempArr As New ArrayList
            Do While mReader.Read()
                ReDim rowData(mReader.FieldCount - 1)
                mReader.GetValues(rowData)
                TempArr.Add(rowData)
            Loop
            mReader.Close()
            For Each arrField As Object In TempArr
                mObj = New BLVatTu
                mObj.TableName = Me.TableName
                mObj.DBWork = Me.DBWork
                mObj.ACCWork = Me.ACCWork
                mObj.DataIOMethod = Me.DataIOMethod
                mObj.Title = Me.Title

                mObj.ID = arrField(0)
                mObj.Parent = arrField(1)
                mObj.Ma = arrField(2).ToString.Trim()
                mObj.Ten = arrField(3).ToString.Trim()
                mObj.TenNN = arrField(4).ToString.Trim()
                mObj.QuyCach = arrField(5).ToString.Trim()
                mObj.QuyCachNN = arrField(6).ToString.Trim()
                mObj.DonViTinh = arrField(7).ToString.Trim()
                mObj.DonViTinh2 = arrField(8).ToString.Trim()
                mObj.GhiChu1 = arrField(9).ToString.Trim()
                mObj.GhiChu2 = arrField(10).ToString.Trim()
                mObj.NhomHang.ID = arrField(11)

                mObj.NhomHang.DBWork = Me.DBWork
                mObj.NhomHang.DataIOMethod = Me.DataIOMethod
                mObj.NhomHang.Load()

                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' OleDb form of LoadByParent. OleDb binds parameters by position, so the name given here
    ''' matters less than it being the procedure's first parameter.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByVal IsAccess As Boolean) As Boolean
        Dim blnOK As Boolean
        Dim mCmd As New OleDb.OleDbCommand
        Try
            Dim sPro As String = TableName & "_Load_ByParent"
            mCmd.CommandText = sPro
            mCmd.Connection = ACCWork
            mCmd.Parameters.AddWithValue("@mvarParent", Parent)
            mCmd.CommandType = CommandType.StoredProcedure
            Dim mReader As OleDb.OleDbDataReader
            mReader = mCmd.ExecuteReader()
            Dim mObj As BLVatTu
            Dim rowData As Object()
            Dim TempArr As New ArrayList
            Do While mReader.Read()
                ReDim rowData(mReader.FieldCount - 1)
                mReader.GetValues(rowData)
                TempArr.Add(rowData)
            Loop
            mReader.Close()
            For Each arrField As Object In TempArr
                mObj = New BLVatTu
                mObj.TableName = Me.TableName
                mObj.DBWork = Me.DBWork
                mObj.ACCWork = Me.ACCWork
                mObj.DataIOMethod = Me.DataIOMethod
                mObj.Title = Me.Title

                mObj.ID = arrField(0)
                mObj.Parent = arrField(1)
                mObj.Ma = arrField(2).ToString.Trim()
                mObj.Ten = arrField(3).ToString.Trim()
                mObj.TenNN = arrField(4).ToString.Trim()
                mObj.QuyCach = arrField(5).ToString.Trim()
                mObj.QuyCachNN = arrField(6).ToString.Trim()
                mObj.DonViTinh = arrField(7).ToString.Trim()
                mObj.DonViTinh2 = arrField(8).ToString.Trim()
                mObj.GhiChu1 = arrField(9).ToString.Trim()
                mObj.GhiChu2 = arrField(10).ToString.Trim()
                mObj.NhomHang.ID = arrField(11)

                mObj.NhomHang.DBWork = Me.DBWork
                mObj.NhomHang.DataIOMethod = Me.DataIOMethod
                mObj.NhomHang.Load(True)

                Add(mObj)
                mObj = Nothing
            Next
            mCmd = Nothing
            blnOK = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
        Return blnOK
    End Function

    Public Function LoadAllChildrent(ByRef ParentID As Integer) As Boolean
        Dim mCmd As New SqlClient.SqlCommand
        Try
            Dim sPro As String = TableName & "_Load_AllChildrent"
            mCmd.CommandText = sPro
            mCmd.Connection = DBWork
            mCmd.Parameters.AddWithValue("@mvarID", ParentID)
            mCmd.CommandType = CommandType.StoredProcedure
            Dim mReader As SqlClient.SqlDataReader
            mReader = mCmd.ExecuteReader()
            Dim mObj As BLVatTu
            Dim rowData As Object()
            Dim TempArr As New ArrayList
            Do While mReader.Read()
                ReDim rowData(mReader.FieldCount - 1)
                mReader.GetValues(rowData)
                TempArr.Add(rowData)
            Loop
            mReader.Close()
            For Each arrField As Object In TempArr
                mObj = New BLVatTu
                mObj.TableName = Me.TableName
                mObj.DBWork = Me.DBWork
                mObj.ACCWork = Me.ACCWork
                mObj.DataIOMethod = Me.DataIOMethod
                mObj.Title = Me.Title

                mObj.ID = arrField(0)
                mObj.Parent = arrField(1)
                mObj.Ma = arrField(2).ToString.Trim()
                mObj.Ten = arrField(3).ToString.Trim()
                mObj.TenNN = arrField(4).ToString.Trim()
                mObj.QuyCach = arrField(5).ToString.Trim()
                mObj.QuyCachNN = arrField(6).ToString.Trim()
                mObj.DonViTinh = arrField(7).ToString.Trim()
                mObj.DonViTinh2 = arrField(8).ToString.Trim()
                mObj.GhiChu1 = arrField(9).ToString.Trim()
                mObj.GhiChu2 = arrField(10).ToString.Trim()
                mObj.NhomHang.ID = arrField(11)

                mObj.NhomHang.DBWork = Me.DBWork
                mObj.NhomHang.DataIOMethod = Me.DataIOMethod
                mObj.NhomHang.Load()

                Add(mObj)
                mObj = Nothing
            Next
            mCmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' OleDb form of LoadAllChildrent, sending ParentID as the single positional parameter and
    ''' loading each group with Load(True).
    ''' </summary>
    Public Function LoadAllChildrent(ByRef ParentID As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim blnOK As Boolean
        Dim mCmd As New OleDb.OleDbCommand
        Try
            Dim sPro As String = TableName & "_Load_AllChildrent"
            mCmd.CommandText = sPro
            mCmd.Connection = ACCWork
            mCmd.Parameters.AddWithValue("@mvarID", ParentID)
            mCmd.CommandType = CommandType.StoredProcedure
            Dim mReader As OleDb.OleDbDataReader
            mReader = mCmd.ExecuteReader()
            Dim mObj As BLVatTu
            Dim rowData As Object()
            Dim TempArr As New ArrayList
            Do While mReader.Read()
                ReDim rowData(mReader.FieldCount - 1)
                mReader.GetValues(rowData)
                TempArr.Add(rowData)
            Loop
            mReader.Close()
            For Each arrField As Object In TempArr
                mObj = New BLVatTu
                mObj.TableName = Me.TableName
                mObj.DBWork = Me.DBWork
                mObj.ACCWork = Me.ACCWork
                mObj.DataIOMethod = Me.DataIOMethod
                mObj.Title = Me.Title

                mObj.ID = arrField(0)
                mObj.Parent = arrField(1)
                mObj.Ma = arrField(2).ToString.Trim()
                mObj.Ten = arrField(3).ToString.Trim()
                mObj.TenNN = arrField(4).ToString.Trim()
                mObj.QuyCach = arrField(5).ToString.Trim()
                mObj.QuyCachNN = arrField(6).ToString.Trim()
                mObj.DonViTinh = arrField(7).ToString.Trim()
                mObj.DonViTinh2 = arrField(8).ToString.Trim()
                mObj.GhiChu1 = arrField(9).ToString.Trim()
                mObj.GhiChu2 = arrField(10).ToString.Trim()
                mObj.NhomHang.ID = arrField(11)

                mObj.NhomHang.DBWork = Me.DBWork
                mObj.NhomHang.DataIOMethod = Me.DataIOMethod
                mObj.NhomHang.Load(True)

                Add(mObj)
                mObj = Nothing
            Next
            blnOK = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
        Return blnOK
    End Function

    ''' <summary>
    ''' vntIndexKey is matched as a key, not a position. A key that is absent gives Nothing from
    ''' SortedList; a key of another type, such as a Long against Integer keys, makes the comparer
    ''' throw, which is shown and also ends in Nothing.
    ''' </summary>
    Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BLVatTu
        Get
            Try
                Return CType(mCol.Item(vntIndexKey), BLVatTu)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property

    ''' <summary>
    ''' Enumerates the stored BLVatTu objects themselves, in ascending key order, so For Each over
    ''' this collection never sees the keys.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function

    Public Sub Remove(ByRef mObj As BLVatTu)
        ' Removal finds the item itself among the values, so it works for either key scheme.
        ' An object not held here falls back to looking up its ID as the key.
        Dim idx As Integer = mCol.IndexOfValue(mObj)
        If idx >= 0 Then
            mCol.RemoveAt(idx)
        Else
            mCol.Remove(mObj.ID)
        End If
    End Sub

    ''' <summary>
    ''' TableName is the prefix for every procedure name used above, e.g.
    ''' DMUC_CHVatTu_Load_ByNhomHang for LoadByNhomHang.
    ''' </summary>
    Public Sub New()
        TableName = "DMUC_CHVatTu"
    End Sub

    ''' <summary>
    ''' Opens frmVatTu modally in input mode with the given group preselected and this collection
    ''' attached as its Col. Returns True only when the form closes with DialogResult.OK.
    ''' </summary>
    Public Function InputData(ByRef NhomHang As LorreVia.BLNhomHang, Optional ByRef frmCaption As String = "") As Boolean
        Dim frmVT As New frmVatTu
        Dim blnOK As Boolean
        Try
            frmVT.InputData = True
            frmVT.NhomHang = NhomHang
            frmVT.txtNhomHang.Text = frmVT.NhomHang.Ten
            frmVT.Col = Me
            ' A blank or whitespace-only caption leaves the form's own title unchanged.
            If Trim(frmCaption) <> "" Then
                frmVT.Text = frmCaption
            End If
            frmVT.ShowDialog()
            If frmVT.DialogResult = DialogResult.OK Then
                blnOK = True
            Else : blnOK = False
            End If
            frmVT.Dispose()
            frmVT = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            blnOK = False
        End Try
        Return blnOK
    End Function

    ''' <summary>
    ''' Each item writes its own row through BLVatTu.ShowToListView. Existing rows in Lv are not
    ''' cleared first.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Not Lv Is Nothing Then
            ' Removing any custom comparer keeps it from reordering the rows as they are added.
            Lv.ListViewItemSorter = Nothing
        End If
        ' The optional first row is marked by its Tag, which lets a handler distinguish it from
        ' item rows.
        If AddItem Then
            Dim lvItem As New ListViewItem
            Dim idx, num As Integer
            lvItem.Text = "<Thêm mới>..."
            lvItem.Tag = "ZENLETEC_ADDNEW"
            Lv.Items.Add(lvItem)
            ' One empty subitem is added per column on top of the item text, e.g. 3 columns give 4
            ' subitems, so every column has a cell to show.
            num = Lv.Columns.Count
            For idx = 1 To num
                lvItem.SubItems.Add("")
            Next
            lvItem.Font = New Font(lvItem.Font, lvItem.Font.Style Or FontStyle.Bold)
        End If
        Dim obj As BLVatTu
        For Each obj In mCol.Values
            obj.ShowToListView(Lv)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns the object the form reports as selected when it closes with OK. Cancelling, or an
    ''' error shown in the catch, ends the function with Nothing.
    ''' </summary>
    Public Function ChoiseItemFromList(Optional ByRef frmCaption As String = "") As BLVatTu
        Try
            Dim obj As BLVatTu
            Dim frmLV As New frmListview
            If frmCaption.Trim <> "" Then
                frmLV.Text = frmCaption
            End If
            frmLV.mColShow = Me
            ' Column headers are created before the rows are added so each item's subitems line up
            ' with them.
            frmLV.CreateColumnHeader()
            For Each obj In mCol.Values
                obj.ShowToListView(frmLV.lvListview)
            Next
            frmLV.ShowDialog()
            If frmLV.DialogResult = DialogResult.OK Then
                obj = frmLV.mObjSelected
                frmLV.Dispose()
                Return obj
            End If
            frmLV.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' After clearing, the next parameterless Add starts numbering keys at 0 again.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    ''' <summary>
    ''' The combo receives the BLVatTu objects themselves, so SelectedItem gives back an item, and
    ''' the text shown comes from its ToString unless DisplayMember is set. Returns False after a
    ''' shown error.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            cbShow.Items.Clear()
            Dim obj As BLVatTu
            For Each obj In Me.mCol.Values
                cbShow.Items.Add(obj)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByNhomHang(ByRef IDNhom As Integer) As Boolean
        Dim mCmd As New SqlClient.SqlCommand
        Try
            Dim sPro As String = TableName & "_Load_ByNhomHang"
            mCmd.CommandText = sPro
            mCmd.Connection = DBWork
            mCmd.Parameters.AddWithValue("@mvarNhomHang", IDNhom)
            mCmd.CommandType = CommandType.StoredProcedure
            Dim mReader As SqlClient.SqlDataReader
            mReader = mCmd.ExecuteReader()
            Dim mObj As BLVatTu
            Dim rowData As Object()
            Dim TempArr As New ArrayList
            Do While mReader.Read()
                ReDim rowData(mReader.FieldCount - 1)
                mReader.GetValues(rowData)
                TempArr.Add(rowData)
            Loop
            mReader.Close()
            For Each arrField As Object In TempArr
                mObj = New BLVatTu
                mObj.TableName = Me.TableName
                mObj.DBWork = Me.DBWork
                mObj.ACCWork = Me.ACCWork
                mObj.DataIOMethod = Me.DataIOMethod
                mObj.Title = Me.Title

                mObj.ID = arrField(0)
                mObj.Parent = arrField(1)
                mObj.Ma = arrField(2).ToString.Trim()
                mObj.Ten = arrField(3).ToString.Trim()
                mObj.TenNN = arrField(4).ToString.Trim()
                mObj.QuyCach = arrField(5).ToString.Trim()
                mObj.QuyCachNN = arrField(6).ToString.Trim()
                mObj.DonViTinh = arrField(7).ToString.Trim()
                mObj.DonViTinh2 = arrField(8).ToString.Trim()
                mObj.GhiChu1 = arrField(9).ToString.Trim()
                mObj.GhiChu2 = arrField(10).ToString.Trim()
                mObj.NhomHang.ID = arrField(11)

                mObj.NhomHang.DBWork = Me.DBWork
                mObj.NhomHang.DataIOMethod = Me.DataIOMethod
                mObj.NhomHang.Load()

                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' OleDb form of LoadByNhomHang; the group ID is bound as the single positional parameter.
    ''' </summary>
    Public Function LoadByNhomHang(ByRef IDNhom As Integer, ByVal IsAccess As Boolean) As Boolean
        Dim blnOK As Boolean = False
        Dim mCmd As New OleDb.OleDbCommand
        Try
            Dim sPro As String = TableName & "_Load_ByNhomHang"
            mCmd.CommandText = sPro
            mCmd.Connection = ACCWork
            mCmd.Parameters.AddWithValue("@mvarNhomHang", IDNhom)
            mCmd.CommandType = CommandType.StoredProcedure
            Dim mReader As OleDb.OleDbDataReader
            mReader = mCmd.ExecuteReader()
            Dim mObj As BLVatTu
            Dim rowData As Object()
            Dim TempArr As New ArrayList
            Do While mReader.Read()
                ReDim rowData(mReader.FieldCount - 1)
                mReader.GetValues(rowData)
                TempArr.Add(rowData)
            Loop
            mReader.Close()
            For Each arrField As Object In TempArr
                mObj = New BLVatTu
                mObj.TableName = Me.TableName
                mObj.DBWork = Me.DBWork
                mObj.ACCWork = Me.ACCWork
                mObj.DataIOMethod = Me.DataIOMethod
                mObj.Title = Me.Title

                mObj.ID = arrField(0)
                mObj.Parent = arrField(1)
                mObj.Ma = arrField(2).ToString.Trim()
                mObj.Ten = arrField(3).ToString.Trim()
                mObj.TenNN = arrField(4).ToString.Trim()
                mObj.QuyCach = arrField(5).ToString.Trim()
                mObj.QuyCachNN = arrField(6).ToString.Trim()
                mObj.DonViTinh = arrField(7).ToString.Trim()
                mObj.DonViTinh2 = arrField(8).ToString.Trim()
                mObj.GhiChu1 = arrField(9).ToString.Trim()
                mObj.GhiChu2 = arrField(10).ToString.Trim()
                mObj.NhomHang.ID = arrField(11)

                mObj.NhomHang.DBWork = Me.DBWork
                mObj.NhomHang.DataIOMethod = Me.DataIOMethod
                mObj.NhomHang.Load(True)

                Add(mObj)
                mObj = Nothing
            Next
            mCmd = Nothing
            blnOK = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
        Return blnOK
    End Function
#End Region

#Region " Exposed SHARED Methods and Properties "

    ''' <summary>
    ''' Returns a new collection holding the same BLVatTu objects, not copies, whose group ID equals
    ''' mObjNhom.ID; changes to them show in both collections. Returns Nothing if an error was
    ''' shown.
    ''' </summary>
    Public Shared Function FindAllObjOfNhomHang(ByRef mObjNhom As LorreVia.BLNhomHang, ByRef mColFind As BLColVatTu) As BLColVatTu
        Dim colReturn As New BLColVatTu
        Try
            For Each mObj As BLVatTu In mColFind
                ' Groups are compared by ID only, so two different BLNhomHang objects with the
                ' same ID match.
                If mObj.NhomHang.ID = mObjNhom.ID Then
                    ' The result is renumbered from 0 in the source's key order, so keys here do
                    ' not match the keys or IDs used in mColFind.
                    colReturn.Add(mObj)
                End If
            Next
            FindAllObjOfNhomHang = colReturn
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

#End Region

End Class
