' Holds an in-memory, key-ordered set of BLNhomHang records and moves them between the database,
' WinForms controls and picker forms. The Load methods run a stored procedure named from
' TableName, on the SQL Server connection DBWork or, in the overloads taking IsAccess, on the
' OleDb connection ACCWork. Each row is appended through Add, so the integer keys follow row
' order. The Show and Find methods then walk mCol in key order to fill list views, combo boxes and
' tree nodes; a record's Parent holds the ID of the record above it, and Parent 0 marks a root.
' Most methods report errors in a message box instead of throwing, so a False or Nothing result is
' the caller's only sign of failure.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Public Class BLColNhomHang
    Inherits BLData60.ZENLETECBaseDataClass
    Implements System.Collections.IEnumerable
#Region "Cac ham chung cho collection class"
    ''' <summary>
    ''' Backing store for the records. SortedList keeps entries ordered by key, so enumeration, list
    ''' views and trees follow key order, which for count-keyed Adds is insertion order rather than
    ''' ID order.
    ''' </summary>
    Private mCol As New SortedList
    Public Sub Add(ByRef mObj As BLNhomHang)
        Try
            ' The key is the current count, so items loaded in sequence get keys 0, 1, 2… in row
            ' order. After a Remove, it moves past any key still present.
            Dim nKey As Integer = mCol.Count
            While mCol.ContainsKey(nKey)
                nKey += 1
            End While
            mCol.Add(nKey, mObj)
        Catch objExp As Exception
            MessageBox.Show(objExp.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Keys the entry by the record's ID instead of by position. A second record with the same ID
    ''' makes SortedList.Add throw; the error is shown in a message box and the record is not
    ''' stored.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLNhomHang, ByVal KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch objExp As Exception
            MessageBox.Show(objExp.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the record under a key the caller chooses. An existing key throws and is only
    ''' reported, and the entry already under that key stays in place.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLNhomHang, ByVal nKey As Integer)
        Try
            mCol.Add(nKey, mObj)
        Catch objExp As Exception
            MessageBox.Show(objExp.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Appends every row of the "&lt;TableName&gt;_Load_All" procedure as a new BLNhomHang. The
    ''' result stays False, the Boolean default, when any step throws; rows added before the failure
    ''' remain in the collection.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Dim objCommand As New SqlCommand
        Dim objDataReader As SqlDataReader
        Dim objNhomHang As BLNhomHang
        Dim vObject As Object
        Dim vArr As ArrayList
        Dim vRec As Object()
        Try
            objCommand.CommandText = TableName & "_Load_All"
            objCommand.Connection = Me.DBWork
            objCommand.CommandType = CommandType.StoredProcedure
            ' All rows are copied into arrays and the reader is closed before any object is built,
            ' so the connection has no open reader while the objects are created.
            objDataReader = objCommand.ExecuteReader()
            vArr = New ArrayList
            While objDataReader.Read
                ' Each row gets its own array sized to FieldCount, and GetValues fills it in
                ' column order.
                ReDim vRec(objDataReader.FieldCount - 1)
                objDataReader.GetValues(vRec)
                vArr.Add(vRec)
                vRec = Nothing
            End While
            objDataReader.Close()
            For Each vObject In vArr
                objNhomHang = New BLNhomHang
                ' Each new record shares this collection's connection, table name and
                ' DataIOMethod, so it can run its own database calls.
                objNhomHang.DBWork = Me.DBWork
                objNhomHang.TableName = Me.TableName
                objNhomHang.DataIOMethod = Me.DataIOMethod
                With objNhomHang
                    ' Columns are read by position: 0 ID, 1 Parent, 2 Ma, 3 Ten, 4 GhiChu. A
                    ' result with fewer than five columns throws here, which ends the load with
                    ' False.
                    .ID = vObject(0)
                    .Parent = vObject(1)
                    .Ma = vObject(2)
                    .Ten = vObject(3)
                    .GhiChu = vObject(4)
                End With
                ' Rows are appended after any existing entries. With three entries keyed 0, 1 and
                ' 2, the first loaded row gets key 3. Call RemoveAll first to get only the loaded
                ' rows.
                Me.Add(objNhomHang)
                objNhomHang = Nothing
            Next
            LoadAll = True
            objCommand = Nothing
        Catch objExp As Exception
            MessageBox.Show(objExp.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Passing IsAccess selects this OleDb overload, which runs the same procedure on ACCWork and
    ''' gives each record ACCWork instead of DBWork.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim objCommand As New OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim objNhomHang As BLNhomHang
        Dim vObject As Object
        Dim vArr As ArrayList
        Dim vRec As Object()
        Try
            objCommand.CommandText = TableName & "_Load_All"
            objCommand.Connection = Me.ACCWork
            objCommand.CommandType = CommandType.StoredProcedure
            objDataReader = objCommand.ExecuteReader()
            vArr = New ArrayList
            While objDataReader.Read
                ReDim vRec(objDataReader.FieldCount - 1)
                objDataReader.GetValues(vRec)
                vArr.Add(vRec)
                vRec = Nothing
            End While
            objDataReader.Close()
            For Each vObject In vArr
                objNhomHang = New BLNhomHang
                objNhomHang.ACCWork = Me.ACCWork
                objNhomHang.TableName = Me.TableName
                objNhomHang.DataIOMethod = Me.DataIOMethod
                With objNhomHang
                    .ID = vObject(0)
                    .Parent = vObject(1)
                    .Ma = vObject(2)
                    .Ten = vObject(3)
                    .GhiChu = vObject(4)
                End With
                Me.Add(objNhomHang)
                objNhomHang = Nothing
            Next
            LoadAll = True
            objCommand = Nothing
        Catch objExp As Exception
            MessageBox.Show(objExp.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Appends the rows returned by "&lt;TableName&gt;_Load_ByParent" for the given Parent value,
    ''' mapped the same way as in LoadAll.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Dim objCommand As New SqlCommand
        Dim objDataReader As SqlDataReader
        Dim objNhomHang As BLNhomHang
        Dim vObject As Object
        Dim vArr As ArrayList
        Dim vRec As Object()
        Try
            objCommand.CommandText = TableName & "_Load_ByParent"
            objCommand.Connection = Me.DBWork
            ' The value is sent as @mvarParent, so the stored procedure must declare a parameter
            ' with that name.
            objCommand.Parameters.Add("@mvarParent", Parent)
            objCommand.CommandType = CommandType.StoredProcedure
            objDataReader = objCommand.ExecuteReader()
            vArr = New ArrayList
            While objDataReader.Read
                ReDim vRec(objDataReader.FieldCount - 1)
                objDataReader.GetValues(vRec)
                vArr.Add(vRec)
                vRec = Nothing
            End While
            objDataReader.Close()
            For Each vObject In vArr
                objNhomHang = New BLNhomHang
                objNhomHang.DBWork = Me.DBWork
                objNhomHang.TableName = Me.TableName
                objNhomHang.DataIOMethod = Me.DataIOMethod
                With objNhomHang
                    .ID = vObject(0)
                    .Parent = vObject(1)
                    .Ma = vObject(2)
                    .Ten = vObject(3)
                    .GhiChu = vObject(4)
                End With
                Me.Add(objNhomHang)
                objNhomHang = Nothing
            Next
            LoadByParent = True
            objCommand = Nothing
        Catch objExp As Exception
            MessageBox.Show(objExp.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb version of LoadByParent. OleDb passes parameters to the command by position, so the
    ''' procedure's first parameter receives Parent.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim objCommand As New OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim objNhomHang As BLNhomHang
        Dim vObject As Object
        Dim vArr As ArrayList
        Dim vRec As Object()
        Try
            objCommand.CommandText = TableName & "_Load_ByParent"
            objCommand.Connection = Me.ACCWork
            objCommand.Parameters.Add("@mvarParent", Parent)
            objCommand.CommandType = CommandType.StoredProcedure
            objDataReader = objCommand.ExecuteReader()
            vArr = New ArrayList
            While objDataReader.Read
                ReDim vRec(objDataReader.FieldCount - 1)
                objDataReader.GetValues(vRec)
                vArr.Add(vRec)
                vRec = Nothing
            End While
            objDataReader.Close()
            For Each vObject In vArr
                objNhomHang = New BLNhomHang
                objNhomHang.ACCWork = Me.ACCWork
                objNhomHang.TableName = Me.TableName
                objNhomHang.DataIOMethod = Me.DataIOMethod
                With objNhomHang
                    .ID = vObject(0)
                    .Parent = vObject(1)
                    .Ma = vObject(2)
                    .Ten = vObject(3)
                    .GhiChu = vObject(4)
                End With
                Me.Add(objNhomHang)
                objNhomHang = Nothing
            Next
            LoadByParent = True
            objCommand = Nothing
        Catch objExp As Exception
            MessageBox.Show(objExp.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Appends the rows returned by "&lt;TableName&gt;_Load_AllChildrent" for the given ID. Which
    ''' rows count as children is decided by the stored procedure, and the column mapping is the
    ''' same as in LoadAll.
    ''' </summary>
    Public Function LoadAllChildrent(ByRef ID As Integer) As Boolean
        Dim objCommand As New SqlCommand
        Dim objDataReader As SqlDataReader
        Dim objNhomHang As BLNhomHang
        Dim vObject As Object
        Dim vArr As ArrayList
        Dim vRec As Object()
        Try
            objCommand.CommandText = TableName & "_Load_AllChildrent"
            objCommand.Connection = Me.DBWork
            objCommand.Parameters.Add("@mvarID", ID)
            objCommand.CommandType = CommandType.StoredProcedure
            objDataReader = objCommand.ExecuteReader()
            vArr = New ArrayList
            While objDataReader.Read
                ReDim vRec(objDataReader.FieldCount - 1)
                objDataReader.GetValues(vRec)
                vArr.Add(vRec)
                vRec = Nothing
            End While
            objDataReader.Close()
            For Each vObject In vArr
                objNhomHang = New BLNhomHang
                objNhomHang.DBWork = Me.DBWork
                objNhomHang.TableName = Me.TableName
                objNhomHang.DataIOMethod = Me.DataIOMethod
                With objNhomHang
                    .ID = vObject(0)
                    .Parent = vObject(1)
                    .Ma = vObject(2)
                    .Ten = vObject(3)
                    .GhiChu = vObject(4)
                End With
                Me.Add(objNhomHang)
                objNhomHang = Nothing
            Next
            LoadAllChildrent = True
        Catch objExp As Exception
            MessageBox.Show(objExp.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb version of LoadAllChildrent, run on ACCWork.
    ''' </summary>
    Public Function LoadAllChildrent(ByRef ID As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim objCommand As New OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim objNhomHang As BLNhomHang
        Dim vObject As Object
        Dim vArr As ArrayList
        Dim vRec As Object()
        Try
            objCommand.CommandText = TableName & "_Load_AllChildrent"
            objCommand.Connection = Me.ACCWork
            objCommand.Parameters.Add("@mvarID", ID)
            objCommand.CommandType = CommandType.StoredProcedure
            objDataReader = objCommand.ExecuteReader()
            vArr = New ArrayList
            While objDataReader.Read
                ReDim vRec(objDataReader.FieldCount - 1)
                objDataReader.GetValues(vRec)
                vArr.Add(vRec)
                vRec = Nothing
            End While
            objDataReader.Close()
            For Each vObject In vArr
                objNhomHang = New BLNhomHang
                objNhomHang.ACCWork = Me.ACCWork
                objNhomHang.TableName = Me.TableName
                objNhomHang.DataIOMethod = Me.DataIOMethod
                With objNhomHang
                    .ID = vObject(0)
                    .Parent = vObject(1)
                    .Ma = vObject(2)
                    .Ten = vObject(3)
                    .GhiChu = vObject(4)
                End With
                Me.Add(objNhomHang)
                objNhomHang = Nothing
            Next
            LoadAllChildrent = True
        Catch objExp As Exception
            MessageBox.Show(objExp.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Looks up by key, not by position. A key that is absent returns Nothing. A Nothing key makes
    ''' SortedList throw; the message is shown and Nothing is returned.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BLNhomHang
        Get
            Try
                Item = mCol(vntIndexKey)
            Catch objExp As Exception
                MessageBox.Show(objExp.Message)
            End Try
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count()
        End Get
    End Property
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Enumerates the values only, in ascending key order. This is what For Each over the
        ' collection uses in the tree methods.
        Return mCol.Values.GetEnumerator()
    End Function
    ''' <summary>
    ''' Removes the entry holding this object, whichever Add stored it.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BLNhomHang)
        Try
            ' IndexOfValue finds the first value equal to mObj. If nothing matches, the collection
            ' is left unchanged.
            Dim nIndex As Integer = mCol.IndexOfValue(mObj)
            If nIndex >= 0 Then mCol.RemoveAt(nIndex)
        Catch objExp As Exception
            MessageBox.Show(objExp.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub Remove(ByRef nKey As Integer)
        Try
            ' SortedList.Remove does nothing for a key that is absent, so removing an unknown key
            ' is silent.
            mCol.Remove(nKey)
        Catch objExp As Exception
            MessageBox.Show(objExp.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch objExp As Exception
            MessageBox.Show(objExp.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
    Public Sub New()
        MyBase.New()
        ' TableName becomes the prefix of every stored procedure name used by the Load methods,
        ' for example TableName & "_Load_All".
        Me.TableName = TABLE_NhomHang
        Title = "Nhóm vật tư, sản phẩm"
    End Sub
#Region "Co chung cho hau het cac class"
    ''' <summary>
    ''' Writes a row for each record, in key order, by calling the record's own ShowToListView. It
    ''' can put an "add new" row first. It does not clear LV, so repeated calls append rows.
    ''' </summary>
    Public Function ShowToListView(ByRef LV As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        Dim i As Integer
        Dim objNHangSP As BLNhomHang
        Dim mItem As ListViewItem
        If Not LV Is Nothing Then
            ' The sorter is removed so that the view keeps the rows in the order they are added
            ' and does not re-sort them.
            LV.ListViewItemSorter = Nothing
        End If
        If AddItem Then
            mItem = New ListViewItem
            mItem.Text = "<Thêm mới...>"
            ' ADD_NEW_ITEM in Tag is how this placeholder row is told apart from rows whose Tag
            ' holds a record.
            mItem.Tag = ADD_NEW_ITEM
            LV.Items.Add(mItem)
            ' One empty subitem per column is added after the item's own text, so a view with 3
            ' columns gives this row 4 subitems.
            For i = 1 To LV.Columns.Count
                mItem.SubItems.Add("")
            Next
            mItem.Font = New System.Drawing.Font(mItem.Font, mItem.Font.Style Or FontStyle.Bold)
        End If
        For Each objNHangSP In mCol.Values
            objNHangSP.ShowToListView(LV)
            objNHangSP = Nothing
        Next
        ShowToListView = True
    End Function
    ''' <summary>
    ''' Returns the form's mObjSelected when it closes with OK, and Nothing on cancel or when an
    ''' error is raised.
    ''' </summary>
    Public Function ChoiseItemInListview(Optional ByVal frmCaption As String = "") As BLNhomHang
        Dim frm As New frmListview
        Try
            If frmCaption.Trim <> "" Then frm.Text = frmCaption
            frm.TypeShow = frmListview.TypeClassShowInForm.ClassNhomHang
            ' Only the records are listed, with no "add new" row, because AddItem keeps its
            ' default of False.
            Me.ShowToListView(frm.lvList)
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.OK Then Return frm.mObjSelected
        Catch objExp As Exception
            MessageBox.Show(objExp.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The form is disposed on every path, including after the Return of the selected
            ' record.
            frm.Dispose()
        End Try
    End Function
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Dim objNHang As BLNhomHang
        Try
            ' The list is cleared first. The record objects themselves become the items, so
            ' SelectedItem gives back a BLNhomHang and the text shown comes from its ToString.
            cbShow.Items.Clear()
            For Each objNHang In mCol.Values
                cbShow.Items.Add(objNHang)
                objNHang = Nothing
            Next
            ShowToComboBox = True
        Catch objExp As Exception
            MessageBox.Show(objExp.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Exit Function
    End Function
    Public Sub RemoveAll()
        ' Empties only the in-memory list and leaves the database untouched. Delete is the method
        ' that removes rows from the database.
        mCol.Clear()
    End Sub
    ''' <summary>
    ''' Opens frmNhomHang in input mode with this collection as its Col, so the form can reach the
    ''' collection. Returns True only when the form closes with OK.
    ''' </summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef lblMa As String = "", _
        Optional ByRef lblName As String = "", Optional ByVal mObjParent As BLNhomHang = Nothing) As Boolean
        Dim frmID As New frmNhomHang
        Try
            frmID.InputData = True
            frmID.Col = Me

            ' A given mObjParent is handed to the form as its mObject. Without one, the form keeps
            ' its own default.
            If mObjParent Is Nothing = False Then
                frmID.mObject = mObjParent
            End If
            ' Each caption or label is replaced only when the argument is not blank, so omitted
            ' arguments keep the form's designer text.
            If Trim(frmCaption) <> "" Then frmID.Text = frmCaption
            If Trim(lblMa) <> "" Then frmID.lblMa.Text = lblMa
            If Trim(lblName) <> "" Then frmID.lblTen.Text = lblName
            frmID.ShowDialog()
            If frmID.DialogResult = DialogResult.OK Then
                InputData = True
            Else : InputData = False
            End If
            frmID.Dispose()
            frmID = Nothing
        Catch objExp As Exception
            MessageBox.Show(objExp.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function
#End Region
#Region "Cho cac class co za nhung"
    ''' <summary>
    ''' Adds a node for each record whose Parent is 0 to the root of tv, in key order, without
    ''' clearing tv first. Tag holds the record so that node handlers can get it back.
    ''' </summary>
    Public Function ShowFirstObjectToTreeview(ByRef tv As TreeView) As Boolean
        Dim objObj As BLNhomHang
        Dim objNode As TreeNode
        Try
            For Each objObj In Me
                If objObj.Parent = 0 Then
                    objNode = New TreeNode
                    objNode.Text = objObj.Ten.Trim
                    objNode.Tag = objObj
                    tv.Nodes.Add(objNode)
                End If
            Next
            ShowFirstObjectToTreeview = True
        Catch objExp As Exception
            MessageBox.Show(objExp.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function FindAllChildOfObject(ByRef mObjFind As BLNhomHang) As BLColNhomHang
        Dim BLCollection As BLColNhomHang
        Dim objObj As BLNhomHang
        Try
            BLCollection = New BLColNhomHang
            For Each objObj In mCol.Values
                ' Only records whose Parent equals the given record's ID are collected. The
                ' returned collection keys them 0, 1, 2 in the order they are found.
                If objObj.Parent = mObjFind.ID Then
                    Me.FindAllChildOfObject(objObj)
                    BLCollection.Add(objObj)
                End If
            Next
            FindAllChildOfObject = BLCollection
        Catch objExp As Exception
            MessageBox.Show(objExp.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Collects the direct children of mObjFind, meaning the records whose Parent equals its ID,
    ''' into a new collection keyed 0, 1, 2 in key order. On error the result is Nothing.
    ''' </summary>
    Public Function FindChildOfObject(ByRef mObjFind As BLNhomHang) As BLColNhomHang
        Dim BLCollection As BLColNhomHang
        Dim objObj As BLNhomHang
        Try
            BLCollection = New BLColNhomHang
            For Each objObj In mCol.Values
                If objObj.Parent = mObjFind.ID Then
                    BLCollection.Add(objObj)
                End If
            Next
            FindChildOfObject = BLCollection
        Catch objExp As Exception
            MessageBox.Show(objExp.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Does the same matching as FindChildOfObject and also adds a trimmed-text node for each match
    ''' under nod. When bExpand is True, nod is expanded after each match is added. On error the
    ''' result is Nothing.
    ''' </summary>
    Public Function FindAndShowChildOfObject(ByRef mObjFind As BLNhomHang, ByRef nod As TreeNode, Optional ByVal bExpand As Boolean = True) As BLColNhomHang
        Dim BLCollection As BLColNhomHang
        Dim objObj As BLNhomHang
        Dim objNode As TreeNode
        Try
            BLCollection = New BLColNhomHang
            For Each objObj In Me
                If objObj.Parent = mObjFind.ID Then
                    BLCollection.Add(objObj)
                    objNode = New TreeNode
                    objNode.Text = objObj.Ten.Trim
                    objNode.Tag = objObj
                    nod.Nodes.Add(objNode)
                    If bExpand Then
                        nod.Expand()
                    End If
                End If
            Next
            Return BLCollection
        Catch objExp As Exception
            MessageBox.Show(objExp.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Adds every record in this collection under nod without checking Parent, so nod receives
    ''' whatever this collection holds, for example the result of FindChildOfObject. The text here
    ''' is Ten without trimming. A Nothing node returns False at once.
    ''' </summary>
    Public Function ShowAllChildOfNode(ByRef nod As TreeNode) As Boolean
        Dim objObj As BLNhomHang
        Dim objNode As TreeNode
        If nod Is Nothing Then Exit Function
        Try
            For Each objObj In Me
                objNode = New TreeNode
                objNode.Text = objObj.Ten
                objNode.Tag = objObj
                nod.Nodes.Add(objNode)
            Next
            ShowAllChildOfNode = True
        Catch objExp As Exception
            MessageBox.Show(objExp.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Calls each record's own Delete, late-bound, and then clears the list. If a Delete throws,
    ''' the loop stops and the list is not cleared, so records deleted before the failure stay in
    ''' memory.
    ''' </summary>
    Public Function Delete() As Boolean
        Dim vobj As Object
        Try
            For Each vobj In mCol.Values
                vobj.Delete()
            Next
            RemoveAll()
            Delete = True
        Catch objExp As Exception
            MessageBox.Show(objExp.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Hands this collection to frmTreeList before its header and control setup runs. Returns the
    ''' form's ColSelected on OK and Nothing on cancel or error.
    ''' </summary>
    Public Function ShowAndChoiseFromTreeList(Optional ByVal frmCaption As String = "") As BLColNhomHang
        Dim frm As frmTreeList
        Try
            frm = New frmTreeList
            If frmCaption.Trim <> "" Then
                frm.Text = frmCaption
            End If
            With frm
                .ColNhomHang = Me
                .CreateHeaderListview()
                .PrepareControls(True)
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    Return .ColSelected
                Else
                    Return Nothing
                End If
            End With
        Catch objEx As Exception
            MessageBox.Show(objEx.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' frm is checked for Nothing because the constructor can throw before it is assigned.
            ' Otherwise the form is always disposed, even after a Return.
            If Not frm Is Nothing Then frm.Dispose()
        End Try
    End Function
    Public Function ShowAllChildOfNode(ByRef nod As TreeNode, ByVal bExpand As Boolean) As Boolean
        Dim objObj As Object
        Dim objNode As TreeNode
        Try
            ' When bExpand is False, every record becomes a child node of nod with trimmed Ten as
            ' its text and the record as its Tag.
            For Each objObj In mCol.Values
                If bExpand = True Then
                    nod.Expand()
                    Exit For
                End If

                objNode = New TreeNode
                objNode.Text = objObj.Ten.Trim
                objNode.Tag = objObj
                nod.Nodes.Add(objNode)
            Next
            ShowAllChildOfNode = True
        Catch objExp As Exception
            MessageBox.Show(objExp.Message.ToString, mConts.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
End Class
