' Holds product classification objects in a SortedList keyed by integers, fills it from stored
' procedures named TableName plus a suffix, and shows it in list views, combo boxes, tree views
' and dialogs. Each loader has a SQL Server overload on DBWork and an OleDb overload on ACCWork,
' picked only by the extra IsAccess argument, whose value is never read. A load reads all rows
' into arrays, closes the reader, then builds objects that carry the same connection, table name
' and DataIOMethod, and appends them with running keys. No loader clears the list first, so
' RemoveAll must come before a fresh load. Tree helpers link objects by matching Parent to ID, and
' the tree view treats Parent 0 as top level. Errors are caught and shown in message boxes rather
' than thrown, so callers only see False or Nothing.
Option Strict Off
Option Explicit On
Imports BLData60
''' <summary>
''' Implementing IEnumerable lets For Each over the instance, as several methods below do with Me,
''' walk the stored objects in key order.
''' </summary>
Public Class BLColPhanLoaiSanPham
    Inherits BNHBaseDataClass
    Implements Collections.IEnumerable

    ''' <summary>
    ''' Keys come from whichever Add overload was used: a running number, the object's ID, or a key
    ''' chosen by the caller. Enumeration follows key order, so insertion order only holds when
    ''' every entry uses the running key.
    ''' </summary>
    Dim mCol As Collections.SortedList

#Region " Add method "
    ''' <summary>
    ''' Any failure, such as a duplicate key, is shown in a message box and the object is left out.
    ''' Mixing overloads can clash: after an ID-keyed entry with key 7, the next running key is 8,
    ''' and a later Add by ID 8 then fails as a duplicate.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLPhanLoaiSanPham)
        Try
            ' The key is one more than the largest key held, so the first object gets 0 and the
            ' third gets 2. After a Remove the next key stays above every key still in use.
            If mCol.Count = 0 Then
                mCol.Add(0, mObj)
            Else
                mCol.Add(CInt(mCol.GetKey(mCol.Count - 1)) + 1, mObj)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The KeyID value is never read; passing any Boolean selects this overload. A second object
    ''' with an ID already used as a key is rejected by SortedList, shown in a message box and not
    ''' added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLPhanLoaiSanPham, ByVal KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The caller owns key uniqueness: adding nKey 3 twice shows the duplicate-key error and leaves
    ''' the first object in place.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLPhanLoaiSanPham, ByVal nKey As Integer)
        Try
            mCol.Add(nKey, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

#Region " LoadAll Method "
    ''' <summary>
    ''' Returns True once every row has been turned into an object. On any exception it shows the
    ''' message and returns the default False, and rows added before the failure stay in the list.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim mIDataReader As SqlClient.SqlDataReader
        Dim StrProc As String

        Dim mObj As BLPhanLoaiSanPham
        Dim ObjRes As Object
        Dim arrRes As ArrayList
        Dim vntTemp() As Object
        Try
            ' With TableName "X" the command runs the procedure "X_Load_All"; the constructor sets
            ' TableName, so a changed TableName changes every procedure name here.
            StrProc = TableName & "_Load_All"

            cmd.CommandText = StrProc
            cmd.Connection = DBWork
            cmd.CommandType = CommandType.StoredProcedure

            ' All rows are copied out and the reader is closed before any object is built, so the
            ' connection has no open reader while the loop below runs.
            mIDataReader = cmd.ExecuteReader
            arrRes = New ArrayList
            While mIDataReader.Read
                ' A new array is made for each row because arrRes keeps a reference to it; reusing
                ' one array would leave every entry holding the last row's values.
                ReDim vntTemp(mIDataReader.FieldCount - 1)
                mIDataReader.GetValues(vntTemp)
                arrRes.Add(vntTemp)
                vntTemp = Nothing
            End While
            mIDataReader.Close()
            For Each ObjRes In arrRes
                mObj = New BLPhanLoaiSanPham
                mObj.DBWork = DBWork
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod

                ' Columns are read by position, so the procedure must return ID, Parent, Ma, Ten
                ' and GhiChu as its first five columns. With fewer columns the index fails, the
                ' message is shown, and only earlier rows stay added.
                mObj.ID = ObjRes(0)
                mObj.Parent = ObjRes(1)
                mObj.Ma = ObjRes(2)
                mObj.Ten = ObjRes(3)
                mObj.GhiChu = ObjRes(4)
                ' Keys rise in the order objects are added, so objects follow reader order rather than ID.
                ' Item(0) is the first row only when the collection was empty before loading.
                Add(mObj)
                mObj = Nothing
            Next

            ' An Add that fails shows its own message and does not reach this Catch, so True can
            ' come back even when an object was left out.
            LoadAll = True
            cmd = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same steps as the SQL Server overload, but over OleDb on ACCWork, and each new object gets
    ''' ACCWork instead of DBWork.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDb.OleDbCommand
        Dim mIDataReader As OleDb.OleDbDataReader
        Dim StrProc As String

        Dim mObj As BLPhanLoaiSanPham
        Dim ObjRes As Object
        Dim arrRes As ArrayList
        Dim vntTemp() As Object
        Try
            StrProc = TableName & "_Load_All"

            cmd.CommandText = StrProc
            cmd.Connection = ACCWork
            cmd.CommandType = CommandType.StoredProcedure

            mIDataReader = cmd.ExecuteReader
            arrRes = New ArrayList
            While mIDataReader.Read
                ReDim vntTemp(mIDataReader.FieldCount - 1)
                mIDataReader.GetValues(vntTemp)
                arrRes.Add(vntTemp)
                vntTemp = Nothing
            End While
            mIDataReader.Close()
            For Each ObjRes In arrRes
                mObj = New BLPhanLoaiSanPham
                mObj.ACCWork = ACCWork
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod

                mObj.ID = ObjRes(0)
                mObj.Parent = ObjRes(1)
                mObj.Ma = ObjRes(2)
                mObj.Ten = ObjRes(3)
                mObj.GhiChu = ObjRes(4)
                Add(mObj)
                mObj = Nothing
            Next

            LoadAll = True
            cmd = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region " LoadByParent "
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim mIDataReader As SqlClient.SqlDataReader
        Dim StrProc As String

        Dim mObj As BLPhanLoaiSanPham
        Dim ObjRes As Object
        Dim arrRes As ArrayList
        Dim vntTemp() As Object
        Try
            StrProc = TableName & "_Load_ByParent"

            cmd.CommandText = StrProc
            cmd.Connection = DBWork
            cmd.Parameters.Add("@mvarParent", Parent)
            cmd.CommandType = CommandType.StoredProcedure

            mIDataReader = cmd.ExecuteReader
            arrRes = New ArrayList
            While mIDataReader.Read
                ReDim vntTemp(mIDataReader.FieldCount - 1)
                mIDataReader.GetValues(vntTemp)
                arrRes.Add(vntTemp)
                vntTemp = Nothing
            End While
            mIDataReader.Close()
            For Each ObjRes In arrRes
                mObj = New BLPhanLoaiSanPham
                mObj.DBWork = DBWork
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod

                mObj.ID = ObjRes(0)
                mObj.Parent = ObjRes(1)
                mObj.Ma = ObjRes(2)
                mObj.Ten = ObjRes(3)
                mObj.GhiChu = ObjRes(4)
                Add(mObj)
                mObj = Nothing
            Next

            LoadByParent = True
            cmd = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' With OleDb, stored procedure parameters bind by position, so the single value reaches the
    ''' procedure's first parameter whatever its name.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDb.OleDbCommand
        Dim mIDataReader As OleDb.OleDbDataReader
        Dim StrProc As String

        Dim mObj As BLPhanLoaiSanPham
        Dim ObjRes As Object
        Dim arrRes As ArrayList
        Dim vntTemp() As Object
        Try
            StrProc = TableName & "_Load_ByParent"

            cmd.CommandText = StrProc
            cmd.Connection = ACCWork
            cmd.Parameters.Add("@mvarParent", Parent)
            cmd.CommandType = CommandType.StoredProcedure

            mIDataReader = cmd.ExecuteReader
            arrRes = New ArrayList
            While mIDataReader.Read
                ReDim vntTemp(mIDataReader.FieldCount - 1)
                mIDataReader.GetValues(vntTemp)
                arrRes.Add(vntTemp)
                vntTemp = Nothing
            End While
            mIDataReader.Close()
            For Each ObjRes In arrRes
                mObj = New BLPhanLoaiSanPham
                mObj.ACCWork = ACCWork
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod

                mObj.ID = ObjRes(0)
                mObj.Parent = ObjRes(1)
                mObj.Ma = ObjRes(2)
                mObj.Ten = ObjRes(3)
                mObj.GhiChu = ObjRes(4)
                Add(mObj)
                mObj = Nothing
            Next

            LoadByParent = True
            cmd = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region " LoadAllChildrent Method "
    Public Function LoadAllChildrent(ByRef ID As Integer) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim mIDataReader As SqlClient.SqlDataReader
        Dim StrProc As String

        Dim mObj As BLPhanLoaiSanPham
        Dim ObjRes As Object
        Dim arrRes As ArrayList
        Dim vntTemp() As Object
        Try
            StrProc = TableName & "_Load_AllChildrent"

            cmd.CommandText = StrProc
            cmd.Connection = DBWork
            cmd.Parameters.Add("@mvarID", ID)
            cmd.CommandType = CommandType.StoredProcedure

            mIDataReader = cmd.ExecuteReader
            arrRes = New ArrayList
            While mIDataReader.Read
                ReDim vntTemp(mIDataReader.FieldCount - 1)
                mIDataReader.GetValues(vntTemp)
                arrRes.Add(vntTemp)
                vntTemp = Nothing
            End While
            mIDataReader.Close()
            For Each ObjRes In arrRes
                mObj = New BLPhanLoaiSanPham
                mObj.DBWork = DBWork
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod

                mObj.ID = ObjRes(0)
                mObj.Parent = ObjRes(1)
                mObj.Ma = ObjRes(2)
                mObj.Ten = ObjRes(3)
                mObj.GhiChu = ObjRes(4)
                Add(mObj)
                mObj = Nothing
            Next

            LoadAllChildrent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb form of LoadAllChildrent on ACCWork; IsAccess only selects this overload.
    ''' </summary>
    Public Function LoadAllChildrent(ByRef ID As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDb.OleDbCommand
        Dim mIDataReader As OleDb.OleDbDataReader
        Dim StrProc As String

        Dim mObj As BLPhanLoaiSanPham
        Dim ObjRes As Object
        Dim arrRes As ArrayList
        Dim vntTemp() As Object
        Try
            StrProc = TableName & "_Load_AllChildrent"

            cmd.CommandText = StrProc
            cmd.Connection = ACCWork
            cmd.Parameters.Add("@mvarID", ID)
            cmd.CommandType = CommandType.StoredProcedure

            mIDataReader = cmd.ExecuteReader
            arrRes = New ArrayList
            While mIDataReader.Read
                ReDim vntTemp(mIDataReader.FieldCount - 1)
                mIDataReader.GetValues(vntTemp)
                arrRes.Add(vntTemp)
                vntTemp = Nothing
            End While
            mIDataReader.Close()
            For Each ObjRes In arrRes
                mObj = New BLPhanLoaiSanPham
                mObj.ACCWork = ACCWork
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod

                mObj.ID = ObjRes(0)
                mObj.Parent = ObjRes(1)
                mObj.Ma = ObjRes(2)
                mObj.Ten = ObjRes(3)
                mObj.GhiChu = ObjRes(4)
                Add(mObj)
                mObj = Nothing
            Next

            LoadAllChildrent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BLPhanLoaiSanPham
        Get
            Try
                ' SortedList looks the argument up as a key, not a position, so Item(0) is the
                ' entry with key 0. A missing key gives Nothing; a key of another type, such as a
                ' Long or a String against Integer keys, makes the comparison throw, which is
                ' shown, and Nothing is returned.
                Item = CType(mCol.Item(vntIndexKey), BLPhanLoaiSanPham)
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
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Enumerates the values alone, in ascending key order.
        GetEnumerator = mCol.Values.GetEnumerator
    End Function
    ''' <summary>
    ''' Removes mObj itself when it is held. Otherwise removes the entry whose key equals mObj.ID,
    ''' which can be a different object, or none.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BLPhanLoaiSanPham)
        ' IndexOfValue scans every value with Equals, so objects match by reference unless
        ' BLPhanLoaiSanPham overrides Equals.
        Dim nIndex As Integer = mCol.IndexOfValue(mObj)
        If nIndex >= 0 Then
            mCol.RemoveAt(nIndex)
        Else
            ' SortedList.Remove ignores a missing key, so nothing is raised when no entry matches.
            ' With no Try here, a Nothing mObj raises straight to the caller when its ID is read.
            mCol.Remove(mObj.ID)
        End If
    End Sub
    Public Sub New()
        mCol = New Collections.SortedList
        ' The load methods build their procedure names from this table name, and Title becomes the
        ' caption of their error boxes.
        TableName = TABLE_PhanLoaiThanhPham
        Title = "Phân loại chất lượng sản phẩm"
    End Sub
    ''' <summary>
    ''' Adds rows without clearing LV; each object writes its own row through its ShowToListView.
    ''' The sorter is cleared first so rows stay in key order.
    ''' </summary>
    Public Overloads Function ShowToListView(ByRef LV As System.Windows.Forms.ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        Dim i As Integer
        If Not LV Is Nothing Then LV.ListViewItemSorter = Nothing
        If AddItem Then
            Dim newItem As New ListViewItem
            newItem.Text = "<Thêm mới...>"
            newItem.Tag = "BNH_ADDNEW"
            LV.Items.Add(newItem)
            ' Adds one blank subitem per column, so with 3 columns the row holds the text plus 3
            ' blanks, 4 subitems in all.
            For i = 1 To LV.Columns.Count
                newItem.SubItems.Add("")
            Next
            newItem.Font = New Font(newItem.Font, newItem.Font.Style Or FontStyle.Bold)
        End If

        Dim obj As BLPhanLoaiSanPham

        For Each obj In mCol.Values
            obj.ShowToListView(LV)
            obj = Nothing
        Next
        ShowToListView = True
    End Function
    ''' <summary>
    ''' Returns the object chosen in the list dialog when it closes with OK, otherwise Nothing. The
    ''' form is disposed in Finally on every path, including a failed cast of the selection.
    ''' </summary>
    Public Overloads Function ChoiseItemInListview(Optional ByVal frmCaption As String = "") As BLPhanLoaiSanPham
        Dim frm As New frmListview
        Try
            If frmCaption.Trim <> "" Then frm.Text = frmCaption
            ' TypeShow is set before the list is filled and the dialog shown.
            frm.TypeShow = frmListview.TypeClassShowInForm.ClassNhomHang

            Me.ShowToListView(frm.lvList)

            frm.ShowDialog()
            If frm.DialogResult = DialogResult.OK Then
                Return CType(frm.mObjSelected, BLPhanLoaiSanPham)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            frm.Dispose()
        End Try
    End Function

#Region " ShowToComboBox Method "
    ''' <summary>
    ''' Clears the combo box and adds the objects themselves, so each item shows whatever the
    ''' object's ToString returns. The error box shows ex.ToString, stack trace included, unlike the
    ''' other methods.
    ''' </summary>
    Public Overridable Overloads Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Dim obj As BLPhanLoaiSanPham

        Try
            cbShow.Items.Clear()
            For Each obj In mCol.Values
                cbShow.Items.Add(obj)
                obj = Nothing
            Next
            ShowToComboBox = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Clears only the in-memory list; nothing is deleted from the database.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
    Public Overloads Function InputData(Optional ByRef frmCaption As String = "", _
                                        Optional ByRef lblMa As String = "", _
                                        Optional ByRef lblName As String = "", _
                                        Optional ByVal mObjParent As BLPhanLoaiSanPham = Nothing) As Boolean
        ' The form gets this collection through Col and, when given, the parent object through
        ' mObject. Caption and labels are replaced only by non-blank text. True comes back only
        ' when the dialog returns OK.
        Dim frm As New frmPhanLoaiSanPham
        Try
            frm.InputData = True
            frm.Col = Me
            If Not mObjParent Is Nothing Then frm.mObject = mObjParent

            If Trim(frmCaption) <> "" Then frm.Text = frmCaption
            If Trim(lblMa) <> "" Then frm.lblMa.Text = lblMa
            If Trim(lblName) <> "" Then frm.lblTen.Text = lblName

            frm.ShowDialog()

            If frm.DialogResult = DialogResult.OK Then
                InputData = True
            Else
                InputData = False
            End If

            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function

#Region " ShowFirstObjectToTreeview Method "
    Public Function ShowFirstObjectToTreeview(ByRef tv As System.Windows.Forms.TreeView) As Boolean
        Dim mObj As BLPhanLoaiSanPham
        Dim nod As System.Windows.Forms.TreeNode
        Try
            ' Adds a node for each object whose Parent is 0, with the object in Tag, without
            ' clearing tv first. A Nothing Ten raises on Trim, and the message is shown with
            ' earlier nodes kept.
            For Each mObj In Me
                If mObj.Parent = 0 Then
                    nod = New System.Windows.Forms.TreeNode
                    nod.Text = mObj.Ten.Trim
                    nod.Tag = mObj
                    tv.Nodes.Add(nod)
                End If
            Next
            ShowFirstObjectToTreeview = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region " FindAllChildOfObject Method "
    'remark: find all childment of mObjFind in mColFind
    Public Function FindAllChildOfObject(ByRef mObjFind As BLPhanLoaiSanPham, _
                                         ByRef mColFind As BLColPhanLoaiSanPham) _
                                            As BLColPhanLoaiSanPham
        ' Walks mColFind for objects whose Parent equals mObjFind.ID and recurses into each one,
        ' collecting every descendant into a new collection with running keys from 0. Parent links
        ' must not form a cycle, and no object may be its own parent, or the recursion never ends.
        Dim ColTemp As BLColPhanLoaiSanPham
        Dim mObj As BLPhanLoaiSanPham
        Try
            ColTemp = New BLColPhanLoaiSanPham
            For Each mObj In mColFind
                If mObj.Parent = mObjFind.ID Then
                    ' Descendants are added before their parent: with A (ID 1), B (ID 2, Parent 1)
                    ' and C (ID 3, Parent 2), asking for A gives C at key 0 and B at key 1.
                    For Each mChild As BLPhanLoaiSanPham In FindAllChildOfObject(mObj, mColFind)
                        ColTemp.Add(mChild)
                    Next
                    ColTemp.Add(mObj)
                End If
            Next
            FindAllChildOfObject = ColTemp
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function FindAllChildOfObject(ByRef mObjFind As BLPhanLoaiSanPham) As BLColPhanLoaiSanPham
        Dim mObj As BLPhanLoaiSanPham
        Try
            ' Searches this collection. The nested call's result is discarded, so the returned
            ' collection holds only direct children, although the recursion still walks every
            ' descendant.
            FindAllChildOfObject = New BLColPhanLoaiSanPham
            For Each mObj In mCol.Values
                If mObj.Parent = mObjFind.ID Then
                    FindAllChildOfObject(mObj)
                    FindAllChildOfObject.Add(mObj)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region " FindChildOfObject Method "
    'remark: find childment of mObjFind in current list
    Public Function FindChildOfObject(ByRef mObjFind As BLPhanLoaiSanPham) As BLColPhanLoaiSanPham
        Dim ColTemp As BLColPhanLoaiSanPham
        Dim mObj As BLPhanLoaiSanPham
        Try
            ' The result gets fresh running keys, so original keys are lost: the first matching
            ' child in key order becomes Item(0) of the result.
            ColTemp = New BLColPhanLoaiSanPham
            For Each mObj In Me
                If mObj.Parent = mObjFind.ID Then
                    ColTemp.Add(mObj)
                End If
            Next
            FindChildOfObject = ColTemp
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region " FindAndShowChildOfObject Method "
    'remark: find childment of mObjFind in current list and show to nod node is nothing
    Public Function FindAndShowChildOfObject(ByRef mObjFind As BLPhanLoaiSanPham, _
                                             ByRef nod As System.Windows.Forms.TreeNode, _
                                             Optional ByVal bExpand As Boolean = True) _
                                            As BLColPhanLoaiSanPham
        Dim ColTemp As BLColPhanLoaiSanPham
        Dim mObj As BLPhanLoaiSanPham
        Dim NewNode As System.Windows.Forms.TreeNode
        Try
            ' Adds one child node under nod per match and returns the matches. A Nothing nod
            ' raises on the first match; the message is shown and Nothing is returned.
            ColTemp = New BLColPhanLoaiSanPham
            For Each mObj In Me
                If mObj.Parent = mObjFind.ID Then
                    ColTemp.Add(mObj)
                    NewNode = New System.Windows.Forms.TreeNode
                    NewNode.Text = mObj.Ten.Trim
                    NewNode.Tag = mObj
                    nod.Nodes.Add(NewNode)
                    ' Expand runs only when a child was found, so a node with no children is left
                    ' collapsed even when bExpand is True.
                    If bExpand Then nod.Expand()
                End If
            Next
            FindAndShowChildOfObject = ColTemp
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region " ShowAllChildOfNode Method "
    ''' <summary>
    ''' Adds every held object under nod, whatever its Parent, using the untrimmed Ten. A Nothing
    ''' nod returns False with no message.
    ''' </summary>
    Public Overloads Function ShowAllChildOfNode(ByRef nod As System.Windows.Forms.TreeNode) As Boolean
        Dim mObj As BLPhanLoaiSanPham
        Dim nodNew As System.Windows.Forms.TreeNode

        If nod Is Nothing Then Exit Function
        Try
            For Each mObj In Me
                nodNew = New System.Windows.Forms.TreeNode
                nodNew.Text = mObj.Ten
                nodNew.Tag = mObj
                nod.Nodes.Add(nodNew)
            Next
            ShowAllChildOfNode = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' mObj is typed Object, so Ten and Trim are bound late, which Option Strict Off permits.
    ''' Errors are captioned with mConts.sTitle rather than Title.
    ''' </summary>
    Public Overloads Function ShowAllChildOfNode(ByRef nod As System.Windows.Forms.TreeNode, ByVal bExpand As Boolean) As Boolean
        Dim mObj As Object
        Dim nodNew As System.Windows.Forms.TreeNode

        Try
            For Each mObj In mCol.Values
                ' When bExpand is True, the first object only expands nod and jumps past the loop,
                ' so no nodes are added. With an empty list nod is not expanded at all. Only False
                ' adds one node per object.
                If bExpand Then
                    nod.Expand()
                    GoTo lbShowAllChildrentOfNode
                End If
                nodNew = New System.Windows.Forms.TreeNode
                nodNew.Text = mObj.Ten.Trim
                nodNew.Tag = mObj
                nod.Nodes.Add(nodNew)
            Next
lbShowAllChildrentOfNode:
            ShowAllChildOfNode = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mConts.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

    Public Function Delete() As Boolean
        Dim mdlObject As Object
        Try
            ' Each object's Delete is called late-bound in key order. If the second of three
            ' throws, the first is already deleted, the message is shown, all three stay in the
            ' list, and False is returned.
            For Each mdlObject In mCol.Values
                mdlObject.Delete()
            Next
            RemoveAll()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#Region " ShowAndChoiseFromTreeList Method "
    ''' <summary>
    ''' Hands this collection to frmTreeList, builds its header and controls before showing it, and
    ''' returns ColSelected only when the dialog ends with OK, otherwise Nothing. The form is
    ''' disposed in Finally whenever it was created.
    ''' </summary>
    Public Function ShowAndChoiseFromTreeList(Optional ByVal frmCaption As String = "") As BLColPhanLoaiSanPham
        Dim frm As frmTreeList
        Try
            frm = New frmTreeList
            If frmCaption.Trim <> "" Then
                frm.Text = frmCaption
            End If
            With frm
                .ColPhanLoaiSanPham = Me
                .CreateHeaderListview()
                .PrepareControls(True)
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    Return .ColSelected
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not frm Is Nothing Then frm.Dispose()
        End Try
    End Function
#End Region

End Class
