' Keeps an in-memory list of BLHeThongTaiKhoan objects in a SortedList, fills it from stored
' procedures named after TableName, and shows or picks its items through list views, combo boxes,
' tree views and modal forms. Each load overload reads every row into object arrays, closes the
' reader, then builds one object per row and appends it through Add, so keys follow load order
' unless another Add overload is used. The SQL Server overloads use DBWork and the OleDb overloads
' use ACCWork, and the connection must be set and open before any load. The tree methods link
' items by comparing each item's Parent with another item's ID, where a Parent of 0 marks a
' top-level item. Errors are caught and shown in a message box instead of being passed to the
' caller, and Boolean methods then return False.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports BLData60
Public Class BLColHeThongTaiKhoan
    Inherits BNHBaseDataClass
    Implements IEnumerable

    ''' <summary>
    ''' Holds every item of the collection, ordered by key; indexing, enumeration, removal and all
    ''' display methods read from this one list.
    ''' </summary>
    Private mCol As SortedList
    ''' <summary>
    ''' If mCol.Add throws, the message is shown and the object is silently not stored, so the
    ''' caller cannot tell from the call that nothing was added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLHeThongTaiKhoan)
        Try
            ' The key is one more than the largest key in use, so keys run 0, 1, 2… in load order
            ' and a Remove never makes the next key collide with one still in use.
            Dim nNextKey As Integer = 0
            ' With keys 0 and 2 left after removing key 1, GetKey(Count - 1) returns 2, the
            ' largest key because the list is sorted, and the new key is 3.
            If mCol.Count > 0 Then nNextKey = CInt(mCol.GetKey(mCol.Count - 1)) + 1
            mCol.Add(nNextKey, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Only the presence of the Boolean selects this overload; its value is never read. Items are
    ''' keyed by their ID, so a second item with the same ID makes SortedList.Add throw, and that
    ''' item is not stored.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLHeThongTaiKhoan, ByVal KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Stores under a key chosen by the caller; a key already in use throws inside SortedList.Add
    ''' and is reported in a message box.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLHeThongTaiKhoan, ByVal nKey As Integer)
        Try
            mCol.Add(nKey, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Appends the rows to whatever the list already holds, so calling it twice without RemoveAll
    ''' stores every item twice under new keys; returns False only through the catch path.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Dim mcmd As New SqlCommand
        Dim myReader As SqlDataReader
        Dim sSQL As String
        Try
            ' The procedure name is built from TableName, which the constructor sets, so a caller
            ' that changes TableName loads from a different procedure.
            sSQL = TableName & "_Load_All"
            mcmd.CommandText = sSQL
            mcmd.Connection = DBWork
            mcmd.CommandType = CommandType.StoredProcedure
            ' DBWork must already be open, because ExecuteReader on a closed SqlConnection throws
            ' and the load then ends in the catch block.
            myReader = mcmd.ExecuteReader()
            Dim aList As New ArrayList
            Dim sValues As Object()
            While myReader.Read
                ' A new array is made for every row because aList keeps a reference to it; reusing
                ' one array would leave every entry holding the last row's values.
                ReDim sValues(myReader.FieldCount - 1)
                myReader.GetValues(sValues)
                aList.Add(sValues)
                sValues = Nothing
            End While
            ' The reader is closed before any object is built and given the same connection, so
            ' the connection is not still held by an open reader while the objects are set up.
            myReader.Close()
            For Each mRowValue As Object In aList
                Dim mHeThongTaiKhoan As New BLHeThongTaiKhoan
                mHeThongTaiKhoan.DBWork = DBWork
                mHeThongTaiKhoan.TableName = Me.TableName
                mHeThongTaiKhoan.DataIOMethod = Me.DataIOMethod
                ' Columns are read by position, so the procedure must return ID, Parent, Ma, Ten,
                ' GhiChu in that order; a missing column throws and ends the load.
                mHeThongTaiKhoan.ID = mRowValue(0)
                mHeThongTaiKhoan.Parent = mRowValue(1)
                mHeThongTaiKhoan.Ma = mRowValue(2)
                mHeThongTaiKhoan.Ten = mRowValue(3)
                mHeThongTaiKhoan.GhiChu = mRowValue(4)
                ' Uses the sequential-key overload, so after a load into an empty list Item(0) is
                ' the first row returned and not the item whose ID is 0.
                Me.Add(mHeThongTaiKhoan)
                mHeThongTaiKhoan = Nothing
            Next
            LoadAll = True
            mcmd = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The value of IsAccess is never read; passing any Boolean selects this OleDb path, which runs
    ''' the same procedure name on ACCWork.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim mcmd As New OleDbCommand
        Dim myReader As OleDbDataReader
        Dim sSQL As String
        Try
            sSQL = TableName & "_Load_All"
            mcmd.CommandText = sSQL
            mcmd.Connection = ACCWork
            mcmd.CommandType = CommandType.StoredProcedure
            myReader = mcmd.ExecuteReader()
            Dim aList As New ArrayList
            Dim sValues As Object()
            While myReader.Read
                ReDim sValues(myReader.FieldCount - 1)
                myReader.GetValues(sValues)
                aList.Add(sValues)
                sValues = Nothing
            End While
            myReader.Close()
            For Each mRowValue As Object In aList
                Dim mHeThongTaiKhoan As New BLHeThongTaiKhoan
                mHeThongTaiKhoan.ACCWork = ACCWork
                mHeThongTaiKhoan.TableName = Me.TableName
                mHeThongTaiKhoan.DataIOMethod = Me.DataIOMethod
                mHeThongTaiKhoan.ID = mRowValue(0)
                mHeThongTaiKhoan.Parent = mRowValue(1)
                mHeThongTaiKhoan.Ma = mRowValue(2)
                mHeThongTaiKhoan.Ten = mRowValue(3)
                mHeThongTaiKhoan.GhiChu = mRowValue(4)
                Me.Add(mHeThongTaiKhoan)
                mHeThongTaiKhoan = Nothing
            Next
            LoadAll = True
            mcmd = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Loads only the rows the procedure returns for the given Parent value and appends them to the
    ''' current contents; Parent is passed ByRef but never changed here.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Dim mcmd As New SqlCommand
        Dim myReader As SqlDataReader
        Dim sSQL As String
        Try
            sSQL = TableName & "_Load_ByParent"
            mcmd.CommandText = sSQL
            mcmd.Connection = DBWork
            ' The parameter name must match the one the procedure declares on the SQL Server side.
            mcmd.Parameters.Add("@mvarParent", Parent)
            mcmd.CommandType = CommandType.StoredProcedure
            myReader = mcmd.ExecuteReader()
            Dim aList As New ArrayList
            Dim sValues As Object()
            While myReader.Read
                ReDim sValues(myReader.FieldCount - 1)
                myReader.GetValues(sValues)
                aList.Add(sValues)
                sValues = Nothing
            End While
            myReader.Close()
            For Each mRowValue As Object In aList
                Dim mHeThongTaiKhoan As New BLHeThongTaiKhoan
                mHeThongTaiKhoan.DBWork = DBWork
                mHeThongTaiKhoan.TableName = Me.TableName
                mHeThongTaiKhoan.DataIOMethod = Me.DataIOMethod
                mHeThongTaiKhoan.ID = mRowValue(0)
                mHeThongTaiKhoan.Parent = mRowValue(1)
                mHeThongTaiKhoan.Ma = mRowValue(2)
                mHeThongTaiKhoan.Ten = mRowValue(3)
                mHeThongTaiKhoan.GhiChu = mRowValue(4)
                Me.Add(mHeThongTaiKhoan)
                mHeThongTaiKhoan = Nothing
            Next
            LoadByParent = True
            mcmd = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The Access counterpart of LoadByParent; the IsAccess value is ignored and ACCWork supplies
    ''' the connection.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim mcmd As New OleDbCommand
        Dim myReader As OleDbDataReader
        Dim sSQL As String
        Try
            sSQL = TableName & "_Load_ByParent"
            mcmd.CommandText = sSQL
            mcmd.Connection = ACCWork
            mcmd.Parameters.Add("@mvarParent", Parent)
            mcmd.CommandType = CommandType.StoredProcedure
            myReader = mcmd.ExecuteReader()
            Dim aList As New ArrayList
            Dim sValues As Object()
            While myReader.Read
                ReDim sValues(myReader.FieldCount - 1)
                myReader.GetValues(sValues)
                aList.Add(sValues)
                sValues = Nothing
            End While
            myReader.Close()
            For Each mRowValue As Object In aList
                Dim mHeThongTaiKhoan As New BLHeThongTaiKhoan
                mHeThongTaiKhoan.ACCWork = ACCWork
                mHeThongTaiKhoan.TableName = Me.TableName
                mHeThongTaiKhoan.DataIOMethod = Me.DataIOMethod
                mHeThongTaiKhoan.ID = mRowValue(0)
                mHeThongTaiKhoan.Parent = mRowValue(1)
                mHeThongTaiKhoan.Ma = mRowValue(2)
                mHeThongTaiKhoan.Ten = mRowValue(3)
                mHeThongTaiKhoan.GhiChu = mRowValue(4)
                Me.Add(mHeThongTaiKhoan)
                mHeThongTaiKhoan = Nothing
            Next
            LoadByParent = True
            mcmd = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadAllChildrent(ByRef ID As Integer) As Boolean
        Dim mcmd As New SqlCommand
        Dim myReader As SqlDataReader
        Dim sSQL As String
        Try
            sSQL = TableName & "_Load_AllChildrent"
            mcmd.CommandText = sSQL
            mcmd.Connection = DBWork
            mcmd.Parameters.Add("@mvarID", ID)
            mcmd.CommandType = CommandType.StoredProcedure
            myReader = mcmd.ExecuteReader()
            Dim aList As New ArrayList
            Dim sValues As Object()
            While myReader.Read
                ReDim sValues(myReader.FieldCount - 1)
                myReader.GetValues(sValues)
                aList.Add(sValues)
                sValues = Nothing
            End While
            myReader.Close()
            For Each mRowValue As Object In aList
                Dim mHeThongTaiKhoan As New BLHeThongTaiKhoan
                mHeThongTaiKhoan.DBWork = DBWork
                mHeThongTaiKhoan.TableName = Me.TableName
                mHeThongTaiKhoan.DataIOMethod = Me.DataIOMethod
                mHeThongTaiKhoan.ID = mRowValue(0)
                mHeThongTaiKhoan.Parent = mRowValue(1)
                mHeThongTaiKhoan.Ma = mRowValue(2)
                mHeThongTaiKhoan.Ten = mRowValue(3)
                mHeThongTaiKhoan.GhiChu = mRowValue(4)
                Me.Add(mHeThongTaiKhoan)
                mHeThongTaiKhoan = Nothing
            Next
            LoadAllChildrent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb version of LoadAllChildrent on ACCWork; IsAccess only selects the overload.
    ''' </summary>
    Public Function LoadAllChildrent(ByRef ID As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim mcmd As New OleDbCommand
        Dim myReader As OleDbDataReader
        Dim sSQL As String
        Try
            sSQL = TableName & "_Load_AllChildrent"
            mcmd.CommandText = sSQL
            mcmd.Connection = ACCWork
            mcmd.Parameters.Add("@mvarID", ID)
            mcmd.CommandType = CommandType.StoredProcedure
            myReader = mcmd.ExecuteReader()
            Dim aList As New ArrayList
            Dim sValues As Object()
            While myReader.Read
                ReDim sValues(myReader.FieldCount - 1)
                myReader.GetValues(sValues)
                aList.Add(sValues)
                sValues = Nothing
            End While
            myReader.Close()
            For Each mRowValue As Object In aList
                Dim mHeThongTaiKhoan As New BLHeThongTaiKhoan
                mHeThongTaiKhoan.ACCWork = ACCWork
                mHeThongTaiKhoan.TableName = Me.TableName
                mHeThongTaiKhoan.DataIOMethod = Me.DataIOMethod
                mHeThongTaiKhoan.ID = mRowValue(0)
                mHeThongTaiKhoan.Parent = mRowValue(1)
                mHeThongTaiKhoan.Ma = mRowValue(2)
                mHeThongTaiKhoan.Ten = mRowValue(3)
                mHeThongTaiKhoan.GhiChu = mRowValue(4)
                Me.Add(mHeThongTaiKhoan)
                mHeThongTaiKhoan = Nothing
            Next
            LoadAllChildrent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Looks an item up by key, not by position; a missing key gives Nothing, and a key that cannot
    ''' be compared with the stored keys throws, shows a message and also yields Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BLHeThongTaiKhoan
        Get
            Try
                Item = mCol(vntIndexKey)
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
    ''' Enumerates values in key order, which for items added by the sequential Add is the order
    ''' they were added.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function
    ''' <summary>
    ''' Finds the object by equality among the values and removes only the first match; an object
    ''' not in the list is ignored without error.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BLHeThongTaiKhoan)
        Try
            Dim nIndex As Integer = mCol.IndexOfValue(mObj)
            If nIndex >= 0 Then mCol.RemoveAt(nIndex)
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' An Integer argument binds to this overload; removing a key that is not present does nothing.
    ''' </summary>
    Public Sub Remove(ByRef nKey As Integer)
        Try
            mCol.Remove(nKey)
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Covers keys of any other type, such as IDs stored through Add with the Boolean flag.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' TableName set here is the prefix of every stored procedure name the load methods call, and
    ''' Title is the caption of most error boxes.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mCol = New SortedList
        TableName = TABLE_HeThongTaiKhoan
        Title = "Hệ thống tài khoản"
    End Sub
    ''' <summary>
    ''' Has no Try block, so any exception, for example from a Nothing LV when AddItem is True or
    ''' when items exist, goes to the caller.
    ''' </summary>
    Public Function ShowToListView(ByRef LV As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        ' Removing the custom sorter keeps the rows from being reordered by it while they are
        ' added here.
        If Not LV Is Nothing Then LV.ListViewItemSorter = Nothing
        Dim i As Integer
        If AddItem Then
            Dim lvItem As ListViewItem
            lvItem = New ListViewItem
            lvItem.Text = "<Thêm mới...>"
            ' The Tag value marks this row as the add-new entry so code handling the list can tell
            ' it from rows holding objects.
            lvItem.Tag = "BNH_ADDNEW"
            LV.Items.Add(lvItem)
            ' The loop runs once per column and the item already has its own text subitem, so with
            ' 3 columns the row ends with 4 subitems.
            For i = 1 To LV.Columns.Count
                lvItem.SubItems.Add("")
            Next
            lvItem.Font = New System.Drawing.Font(lvItem.Font, lvItem.Font.Style Or Drawing.FontStyle.Bold)
        End If
        Dim objItem As BLHeThongTaiKhoan
        ' Each object writes its own row, so the columns shown depend on
        ' BLHeThongTaiKhoan.ShowToListView.
        For Each objItem In mCol.Values
            objItem.ShowToListView(LV)
            objItem = Nothing
        Next
        ShowToListView = True
    End Function
    ''' <summary>
    ''' Returns the object the form reports as selected only when the dialog ends with OK;
    ''' otherwise, or after an error, the result is Nothing.
    ''' </summary>
    Public Function ChoiseItemInListview(Optional ByVal frmCaption As String = "") As BLHeThongTaiKhoan
        Dim frmList As New frmListview
        Try
            If frmCaption.Trim <> "" Then
                frmList.Text = frmCaption
            End If
            frmList.TypeShow = frmListview.TypeClassShowInForm.ClassNhomHang
            ' The list is filled before the modal dialog opens, since ShowDialog blocks until the
            ' user closes it.
            Me.ShowToListView(frmList.lvList)
            frmList.ShowDialog()
            If frmList.DialogResult = DialogResult.OK Then
                Return CType(frmList.mObjSelected, BLHeThongTaiKhoan)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The form is disposed in every case, after its selection has already been read.
            frmList.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Replaces the combo box contents with the objects themselves, so the text shown is whatever
    ''' each object returns as its display string.
    ''' </summary>
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            Dim mObj As BLHeThongTaiKhoan
            cbShow.Items.Clear()
            For Each mObj In mCol.Values
                cbShow.Items.Add(mObj)
                mObj = Nothing
            Next
            ShowToComboBox = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Empties only the in-memory list; no database procedure is called.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
    ''' <summary>
    ''' Opens the edit form in input mode and returns True only when the form closes with OK; blank
    ''' or whitespace captions leave the form's own texts unchanged.
    ''' </summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef lblMa As String = "", Optional ByRef lblName As String = "", Optional ByVal mObjParent As BLHeThongTaiKhoan = Nothing) As Boolean
        Dim f As New frmHeThongTaiKhoan
        Try
            f.InputData = True
            ' The form receives this collection itself, so any changes it makes to the collection
            ' are seen by the caller once the dialog closes.
            f.Col = Me
            If Not mObjParent Is Nothing Then
                ' When given, the object is passed to the form as f.mObject before the dialog
                ' opens; otherwise the form keeps its own default.
                f.mObject = mObjParent
            End If
            If Trim(frmCaption) <> "" Then
                f.Text = frmCaption
            End If
            If Trim(lblMa) <> "" Then
                f.lblMa.Text = lblMa
            End If
            If Trim(lblName) <> "" Then
                f.lblTen.Text = lblName
            End If
            f.ShowDialog()
            If f.DialogResult = DialogResult.OK Then
                InputData = True
            Else
                InputData = False
            End If
            f.Dispose()
            f = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Adds one tree node per item whose Parent is 0, without clearing the tree first, so a second
    ''' call adds the same roots again.
    ''' </summary>
    Public Function ShowFirstObjectToTreeview(ByRef tv As TreeView) As Boolean
        Try
            Dim mObj As BLHeThongTaiKhoan
            For Each mObj In Me
                If mObj.Parent = 0 Then
                    Dim mNod As New TreeNode
                    mNod.Text = mObj.Ten.Trim
                    ' Keeping the object in Tag lets later calls such as FindAndShowChildOfObject
                    ' start from a clicked node's object.
                    mNod.Tag = mObj
                    tv.Nodes.Add(mNod)
                End If
            Next
            ShowFirstObjectToTreeview = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Builds a new collection of the items whose Parent equals the given object's ID, keyed 0, 1,
    ''' 2 in this collection's key order.
    ''' </summary>
    Public Function FindAllChildOfObject(ByRef mObjFind As BLHeThongTaiKhoan) As BLColHeThongTaiKhoan
        Try
            ' This local mCol hides the field, which is why the loop has to name Me.mCol to read
            ' this collection's items.
            Dim mCol As New BLColHeThongTaiKhoan
            Dim mObj As BLHeThongTaiKhoan
            For Each mObj In Me.mCol.Values
                If mObj.Parent = mObjFind.ID Then
                    FindAllChildOfObject(mObj)
                    mCol.Add(mObj)
                End If
            Next
            FindAllChildOfObject = mCol
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns the direct children only; with items having Parent values 5, 7 and 5 and a target ID
    ''' of 5, the result holds the first and third items under keys 0 and 1.
    ''' </summary>
    Public Function FindChildOfObject(ByRef mObjFind As BLHeThongTaiKhoan) As BLColHeThongTaiKhoan
        Try
            Dim mCol As New BLColHeThongTaiKhoan
            Dim mObj As BLHeThongTaiKhoan
            For Each mObj In Me.mCol.Values
                If mObj.Parent = mObjFind.ID Then
                    mCol.Add(mObj)
                End If
            Next
            FindChildOfObject = mCol
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Collects the direct children of mObjFind and also adds a trimmed-name node for each under
    ''' nod; existing child nodes are kept, so repeating the call duplicates them.
    ''' </summary>
    Public Function FindAndShowChildOfObject(ByRef mObjFind As BLHeThongTaiKhoan, ByRef nod As TreeNode, Optional ByVal bExpand As Boolean = True) As BLColHeThongTaiKhoan
        Try
            Dim mCol As New BLColHeThongTaiKhoan
            Dim mObj As BLHeThongTaiKhoan
            ' The dictionary enumerator yields key/value pairs in key order, and only Value is
            ' used.
            Dim mEnum As System.Collections.IDictionaryEnumerator = Me.mCol.GetEnumerator
            While mEnum.MoveNext
                mObj = mEnum.Value
                If mObj.Parent = mObjFind.ID Then
                    mCol.Add(mObj)
                    Dim mNod As New TreeNode
                    mNod.Text = mObj.Ten.Trim
                    mNod.Tag = mObj
                    nod.Nodes.Add(mNod)
                    ' The node is expanded only after at least one child is found, so a node with
                    ' no children stays as it was.
                    If bExpand Then nod.Expand()
                End If
            End While
            FindAndShowChildOfObject = mCol
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Adds every item of this collection under nod without filtering by Parent, so it suits a
    ''' collection already narrowed to one node's children; a Nothing node makes it return False
    ''' without doing anything.
    ''' </summary>
    Public Function ShowAllChildOfNode(ByRef nod As TreeNode) As Boolean
        If Not nod Is Nothing Then
            Try
                Dim mObj As BLHeThongTaiKhoan
                ' Unlike the other tree methods, the name is not trimmed here.
                For Each mObj In Me
                    Dim mNod As New TreeNode
                    mNod.Text = mObj.Ten
                    mNod.Tag = mObj
                    nod.Nodes.Add(mNod)
                Next
                ShowAllChildOfNode = True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Calls Delete on each item through late binding, then clears the list; if the second of three
    ''' items throws, the first is already deleted, all three stay in the list and the method
    ''' returns False.
    ''' </summary>
    Public Function Delete() As Boolean
        Try
            For Each mObj As Object In mCol.Values
                mObj.Delete()
            Next

            ' Clearing happens only after every item's Delete has run without error.
            Me.RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Shows the tree-list form over this collection and returns its ColSelected when the dialog
    ''' ends with OK; otherwise, or after an error, the result is Nothing.
    ''' </summary>
    Public Function ShowAndChoiseFromTreeList(Optional ByVal frmCaption As String = "") As BLColHeThongTaiKhoan
        Dim f As New frmTreeList
        Try
            If frmCaption.Trim <> "" Then
                f.Text = frmCaption
            End If
            With f
                ' The collection is handed to the form before CreateHeaderListview and
                ' PrepareControls run, in that order, and only then is the dialog shown.
                .ColHeThongTaiKhoan = Me
                .CreateHeaderListview()
                .PrepareControls(True)
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    Return .ColSelected
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            f.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' With bExpand True, the first item causes nod to expand and the loop stops before adding any
    ''' node, so nothing is added and an empty list leaves nod unexpanded. With bExpand False, every
    ''' item is added under nod with its trimmed name.
    ''' </summary>
    Public Function ShowAllChildOfNode(ByRef nod As TreeNode, ByVal bExpand As Boolean) As Boolean
        Try
            For Each mObj As Object In Me.mCol.Values
                If bExpand Then
                    nod.Expand()
                    Exit For
                End If
                Dim mNod As New TreeNode
                mNod.Text = mObj.Ten.Trim
                mNod.Tag = mObj
                nod.Nodes.Add(mNod)
            Next

            Return True

        Catch ex As Exception
            ' This error box takes its caption from mConts.sTitle instead of this collection's
            ' Title.
            MessageBox.Show(ex.Message.ToString(), mConts.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
