' Holds BLThoiGianDuTruVatTu objects in a keyed sorted list, fills it from stored procedures named
' after TableName, and shows the contents in list views, combo boxes, tree views and pick-up
' forms. Each load method runs a "<TableName>_Load_..." procedure, either on DBWork through
' SqlClient or, in the overloads with an extra Boolean, on ACCWork through OleDb. It buffers every
' row, closes the reader, then builds one object per row and appends it with Add. Loads never
' clear the list first. Hierarchy comes from Parent holding another object's ID. Errors are shown
' in a message box rather than rethrown.
Option Strict Off
Option Explicit On
Imports BLData60.BLCollectionDataBase
Public Class BLColThoiGianDuTruVatTu
        Inherits BLData60.ZENLETECBaseDataClass
        Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Enumeration and Values follow ascending key order, not insertion order. Keys from the three
    ''' Add overloads share one key space, so an ID equal to an existing count key makes the later
    ''' Add fail with only a message.
    ''' </summary>
    Private mCol As New SortedList
    Public Sub Add(ByRef mObj As BLThoiGianDuTruVatTu)
        Try
            ' The key is the current count, so entries added this way keep insertion order. If an
            ' entry was removed earlier, it moves past any key still in use.
            Dim nKey As Integer = mCol.Count
            ' For example, keys 0, 1 and 2, then a Remove of key 1, leave keys 0 and 2 with Count
            ' 2. Key 2 is taken, so the new entry gets key 3.
            While mCol.ContainsKey(nKey)
                nKey += 1
            End While
            mCol.Add(nKey, mObj)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The value of KeyID is never read; passing any Boolean selects this overload, which keys the
    ''' entry by mObj.ID. A repeated ID makes SortedList throw, so the object is not added and only
    ''' a message appears.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLThoiGianDuTruVatTu, ByVal KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' An Integer second argument resolves to this overload. A key already present throws, which is
    ''' shown, and the object is left out.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLThoiGianDuTruVatTu, ByVal nKey As Integer)
        Try
            mCol.Add(nKey, mObj)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only after every row has been turned into an object. Loading twice without
    ''' RemoveAll keeps the earlier objects, so each record is then held twice.
    ''' </summary>
    Public Function LoadAll() As Boolean
        LoadAll = False
        Dim cmdToExecute As New SqlClient.SqlCommand
        Dim rd As SqlClient.SqlDataReader
        Dim SQLCommandText As String
        Dim vRecord As Object
        Dim objTMPLoad As BLThoiGianDuTruVatTu
        Dim listTMPLoad As ArrayList
        Dim varValuesOfRecord() As Object
        Try
            ' Tạo đối tượng lệnh
            SQLCommandText = TableName & "_Load_All"
            cmdToExecute.CommandText = SQLCommandText
            cmdToExecute.Connection = DBWork
            cmdToExecute.CommandType = CommandType.StoredProcedure
            rd = cmdToExecute.ExecuteReader

            listTMPLoad = New ArrayList
            ' All rows are copied out before any object is built, so no property setter or Add
            ' runs while the reader still occupies DBWork.
            Do While rd.Read
                ' A fresh array is needed for each row because listTMPLoad keeps references to the
                ' arrays; refilling one array would leave every entry holding the last row.
                ReDim varValuesOfRecord(rd.FieldCount - 1)
                rd.GetValues(varValuesOfRecord)
                listTMPLoad.Add(varValuesOfRecord)
                varValuesOfRecord = Nothing
            Loop
            rd.Close()
            For Each vRecord In listTMPLoad
                objTMPLoad = New BLThoiGianDuTruVatTu
                'Load giá trị cho đối tượng mới
                objTMPLoad.DBWork = DBWork
                objTMPLoad.TableName = TableName
                objTMPLoad.DataIOMethod = DataIOMethod
                With objTMPLoad
                    ' Columns are read by position: 0 ID, 1 Parent, 2 Ma, 3 Ten, 4 GhiChu. The
                    ' procedure must return at least five columns in this order. Because vRecord
                    ' is Object, conversion to each property's type happens at run time.
                    .ID = vRecord(0)
                    .Parent = vRecord(1)
                    .Ma = vRecord(2)
                    .Ten = vRecord(3)
                    .GhiChu = vRecord(4)
                End With
                'Thêm đối tượng mới vào tập hợp
                Add(objTMPLoad)
                objTMPLoad = Nothing
            Next
            LoadAll = True
            cmdToExecute = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' IsAccess is never read; its presence only selects the OleDb path on ACCWork. Apart from
    ''' that, the steps match the SqlClient version.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        LoadAll = False
        Dim cmdToExecute As New OleDb.OleDbCommand
        Dim rd As OleDb.OleDbDataReader
        Dim SQLCommandText As String
        Dim vRecord As Object
        Dim objTMPLoad As BLThoiGianDuTruVatTu
        Dim listTMPLoad As ArrayList
        Dim varValuesOfRecord() As Object

        Try
            ' Tạo đối tượng lệnh
            SQLCommandText = TableName & "_Load_All"
            cmdToExecute.CommandText = SQLCommandText
            cmdToExecute.Connection = ACCWork
            cmdToExecute.CommandType = CommandType.StoredProcedure
            rd = cmdToExecute.ExecuteReader

            listTMPLoad = New ArrayList
            Do While rd.Read
                ReDim varValuesOfRecord(rd.FieldCount - 1)
                rd.GetValues(varValuesOfRecord)
                listTMPLoad.Add(varValuesOfRecord)
                varValuesOfRecord = Nothing
            Loop
            rd.Close()
            For Each vRecord In listTMPLoad
                objTMPLoad = New BLThoiGianDuTruVatTu
                'Load giá trị cho đối tượng mới
                objTMPLoad.ACCWork = ACCWork
                objTMPLoad.TableName = TableName
                objTMPLoad.DataIOMethod = DataIOMethod
                With objTMPLoad
                    .ID = vRecord(0)
                    .Parent = vRecord(1)
                    .Ma = vRecord(2)
                    .Ten = vRecord(3)
                    .GhiChu = vRecord(4)
                End With
                'Thêm đối tượng mới vào tập hợp
                Add(objTMPLoad)
                objTMPLoad = Nothing
            Next
            LoadAll = True
            cmdToExecute = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        LoadByParent = False
        Dim cmdToExecute As New SqlClient.SqlCommand
        Dim rd As SqlClient.SqlDataReader
        Dim SQLCommandText As String
        Dim vRecord As Object
        Dim objTMPLoad As BLThoiGianDuTruVatTu
        Dim listTMPLoad As ArrayList
        Dim varValuesOfRecord() As Object
        Try
            ' Tạo đối tượng lệnh
            SQLCommandText = TableName & "_Load_ByParent"
            cmdToExecute.CommandText = SQLCommandText
            cmdToExecute.Connection = DBWork


            ' With SqlClient, Parameters.Add(name, value) infers the parameter type from the
            ' value, here an Integer.
            cmdToExecute.Parameters.Add("@mvarParent", Parent)

            cmdToExecute.CommandType = CommandType.StoredProcedure
            rd = cmdToExecute.ExecuteReader

            listTMPLoad = New ArrayList
            Do While rd.Read
                ReDim varValuesOfRecord(rd.FieldCount - 1)
                rd.GetValues(varValuesOfRecord)
                listTMPLoad.Add(varValuesOfRecord)
                varValuesOfRecord = Nothing
            Loop
            rd.Close()
            For Each vRecord In listTMPLoad
                objTMPLoad = New BLThoiGianDuTruVatTu
                'Load giá trị cho đối tượng mới
                objTMPLoad.DBWork = DBWork
                objTMPLoad.TableName = TableName
                objTMPLoad.DataIOMethod = DataIOMethod
                With objTMPLoad
                    .ID = vRecord(0)
                    .Parent = vRecord(1)
                    .Ma = vRecord(2)
                    .Ten = vRecord(3)
                    .GhiChu = vRecord(4)
                End With
                'Thêm đối tượng mới vào tập hợp
                Add(objTMPLoad)
                objTMPLoad = Nothing
            Next
            LoadByParent = True
            cmdToExecute = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        LoadByParent = False
        Dim cmdToExecute As New OleDb.OleDbCommand
        Dim rd As OleDb.OleDbDataReader
        Dim SQLCommandText As String
        Dim vRecord As Object
        Dim objTMPLoad As BLThoiGianDuTruVatTu
        Dim listTMPLoad As ArrayList
        Dim varValuesOfRecord() As Object

        Try
            ' Tạo đối tượng lệnh
            SQLCommandText = TableName & "_Load_ByParent"
            cmdToExecute.CommandText = SQLCommandText
            cmdToExecute.Connection = ACCWork


            ' OleDb binds stored-procedure parameters by position, so the name matters less than
            ' being the procedure's first parameter.
            cmdToExecute.Parameters.Add("@mvarParent", Parent)

            cmdToExecute.CommandType = CommandType.StoredProcedure
            rd = cmdToExecute.ExecuteReader

            listTMPLoad = New ArrayList
            Do While rd.Read
                ReDim varValuesOfRecord(rd.FieldCount - 1)
                rd.GetValues(varValuesOfRecord)
                listTMPLoad.Add(varValuesOfRecord)
                varValuesOfRecord = Nothing
            Loop
            rd.Close()
            For Each vRecord In listTMPLoad
                objTMPLoad = New BLThoiGianDuTruVatTu
                'Load giá trị cho đối tượng mới
                objTMPLoad.ACCWork = ACCWork
                objTMPLoad.TableName = TableName
                objTMPLoad.DataIOMethod = DataIOMethod
                With objTMPLoad
                    .ID = vRecord(0)
                    .Parent = vRecord(1)
                    .Ma = vRecord(2)
                    .Ten = vRecord(3)
                    .GhiChu = vRecord(4)
                End With
                'Thêm đối tượng mới vào tập hợp
                Add(objTMPLoad)
                objTMPLoad = Nothing
            Next
            LoadByParent = True
            cmdToExecute = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadAllChildrent(ByRef ID As Integer) As Boolean
        LoadAllChildrent = False
        Dim cmdToExecute As New SqlClient.SqlCommand
        Dim rd As SqlClient.SqlDataReader
        Dim SQLCommandText As String
        Dim vRecord As Object
        Dim objTMPLoad As BLThoiGianDuTruVatTu
        Dim listTMPLoad As ArrayList
        Dim varValuesOfRecord() As Object
        Try
            ' Tạo đối tượng lệnh
            SQLCommandText = TableName & "_Load_AllChildrent"
            cmdToExecute.CommandText = SQLCommandText
            cmdToExecute.Connection = DBWork


            cmdToExecute.Parameters.Add("@mvarID", ID)

            cmdToExecute.CommandType = CommandType.StoredProcedure
            rd = cmdToExecute.ExecuteReader

            listTMPLoad = New ArrayList
            Do While rd.Read
                ReDim varValuesOfRecord(rd.FieldCount - 1)
                rd.GetValues(varValuesOfRecord)
                listTMPLoad.Add(varValuesOfRecord)
                varValuesOfRecord = Nothing
            Loop
            rd.Close()
            For Each vRecord In listTMPLoad
                objTMPLoad = New BLThoiGianDuTruVatTu
                'Load giá trị cho đối tượng mới
                objTMPLoad.DBWork = DBWork
                objTMPLoad.TableName = TableName
                objTMPLoad.DataIOMethod = DataIOMethod
                With objTMPLoad
                    .ID = vRecord(0)
                    .Parent = vRecord(1)
                    .Ma = vRecord(2)
                    .Ten = vRecord(3)
                    .GhiChu = vRecord(4)
                End With
                'Thêm đối tượng mới vào tập hợp
                Add(objTMPLoad)
                objTMPLoad = Nothing
            Next
            LoadAllChildrent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' IsAccess is not read; only its presence selects the OleDb connection ACCWork.
    ''' </summary>
    Public Function LoadAllChildrent(ByRef ID As Integer, ByRef IsAccess As Boolean) As Boolean
        LoadAllChildrent = False
        Dim cmdToExecute As New OleDb.OleDbCommand
        Dim rd As OleDb.OleDbDataReader
        Dim SQLCommandText As String
        Dim vRecord As Object
        Dim objTMPLoad As BLThoiGianDuTruVatTu
        Dim listTMPLoad As ArrayList
        Dim varValuesOfRecord() As Object

        Try
            ' Tạo đối tượng lệnh
            SQLCommandText = TableName & "_Load_AllChildrent"
            cmdToExecute.CommandText = SQLCommandText
            cmdToExecute.Connection = ACCWork


            cmdToExecute.Parameters.Add("@mvarID", ID)

            cmdToExecute.CommandType = CommandType.StoredProcedure
            rd = cmdToExecute.ExecuteReader

            listTMPLoad = New ArrayList
            Do While rd.Read
                ReDim varValuesOfRecord(rd.FieldCount - 1)
                rd.GetValues(varValuesOfRecord)
                listTMPLoad.Add(varValuesOfRecord)
                varValuesOfRecord = Nothing
            Loop
            rd.Close()
            For Each vRecord In listTMPLoad
                objTMPLoad = New BLThoiGianDuTruVatTu
                'Load giá trị cho đối tượng mới
                objTMPLoad.ACCWork = ACCWork
                objTMPLoad.TableName = TableName
                objTMPLoad.DataIOMethod = DataIOMethod
                With objTMPLoad
                    .ID = vRecord(0)
                    .Parent = vRecord(1)
                    .Ma = vRecord(2)
                    .Ten = vRecord(3)
                    .GhiChu = vRecord(4)
                End With
                'Thêm đối tượng mới vào tập hợp
                Add(objTMPLoad)
                objTMPLoad = Nothing
            Next
            LoadAllChildrent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' vntIndexKey is looked up as a key, not a position. A missing key gives Nothing with no
    ''' message. A key of a different type, such as a Long 1 where keys are Integer, makes the
    ''' comparison throw, so a message is shown and Nothing is returned.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BLThoiGianDuTruVatTu
        Get
            Try
                Item = CType(mCol.Item(vntIndexKey), BLThoiGianDuTruVatTu)
            Catch ex As System.Exception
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
    ''' Returns the values in key order, which lets For Each run over Me directly, as the tree
    ''' methods do. Adding or removing entries during that loop makes the enumerator throw.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator()
    End Function
    Public Sub Remove(ByRef mObj As BLThoiGianDuTruVatTu)
        ' The entry holding mObj is found by value, so this works whichever Add stored it.
        Dim nIndex As Integer = mCol.IndexOfValue(mObj)
        ' An object not in the list is ignored without a message.
        If nIndex >= 0 Then mCol.RemoveAt(nIndex)
    End Sub
    ''' <summary>
    ''' TableName set here is the prefix of every load procedure name. Title is the caption of most
    ''' error boxes.
    ''' </summary>
    Sub New()
        TableName = TABLE_ThoiGianDuTruVatTu
        Title = "Thời gian dữ trũ vật tư"
    End Sub
    ''' <summary>
    ''' No Try block here, so errors reach the caller. LV must not be Nothing when AddItem is True,
    ''' because the placeholder row is added to it directly.
    ''' </summary>
    Public Function ShowToListView(ByRef LV As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Not LV Is Nothing Then
            ' Clearing the sorter keeps any custom sorter from reordering the rows as they are
            ' added.
            LV.ListViewItemSorter = Nothing
        End If
        Dim mObjTMP As BLThoiGianDuTruVatTu
        Dim mListItem As ListViewItem
        Dim i As Integer

        If AddItem = True Then
            mListItem = New ListViewItem
            mListItem.Text = "<Thêm mới...>"
            ' The tag marks the placeholder so a handler can tell it from rows that stand for
            ' objects.
            mListItem.Tag = ADD_NEW_ITEM
            LV.Items.Add(mListItem)
            ' The item already has one subitem for its Text, so 3 columns end up with Text plus 3
            ' empty subitems.
            For i = 1 To LV.Columns.Count
                mListItem.SubItems.Add("")
            Next
            mListItem.Font = New System.Drawing.Font(mListItem.Font, mListItem.Font.Style Or System.Drawing.FontStyle.Bold)
        End If
        For Each mObjTMP In mCol.Values
            ' Each object writes its own row. The parentheses pass the reference by value, so the
            ' callee cannot replace the caller's LV variable.
            mObjTMP.ShowToListView((LV))
            mObjTMP = Nothing
        Next
        ShowToListView = True
    End Function
    ''' <summary>
    ''' Fills the form's list with this collection and shows it modally. The result is Nothing when
    ''' the dialog is cancelled or an error occurs.
    ''' </summary>
    Public Function ChoiseItemInListview(Optional ByVal frmCaption As String = "") As BLThoiGianDuTruVatTu
        Dim frmLV As New frmListview
        Try
            If frmCaption.Trim <> "" Then
                frmLV.Text = frmCaption
            End If
            frmLV.TypeShow = frmListview.TypeClassShowInForm.ClassNhomHang
            Me.ShowToListView(frmLV.lvList)
            frmLV.ShowDialog()
            ' The selection is returned only when the form closes with OK. A value of another type
            ' makes CType throw, which is shown and yields Nothing.
            If frmLV.DialogResult = DialogResult.OK Then ChoiseItemInListview = CType(frmLV.mObjSelected, BLThoiGianDuTruVatTu)
            ' Exit Function inside Try still runs Finally, so the form is disposed on every path.
            Exit Function
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            frmLV.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' The objects themselves become the items, so the selected item is the object. The text shown
    ''' is each object's ToString, because no DisplayMember is set here.
    ''' </summary>
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Dim mObjTMP As BLThoiGianDuTruVatTu
        Try
            cbShow.Items.Clear()
            For Each mObjTMP In mCol.Values

                cbShow.Items.Add(mObjTMP)
                mObjTMP = Nothing
            Next
            ShowToComboBox = True
        Catch ex As System.Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' bShowMa is not read, so the result is the same as the one-argument overload.
    ''' </summary>
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox, ByRef bShowMa As Boolean) As Boolean
        Dim mObjTMP As BLThoiGianDuTruVatTu
        Try
            cbShow.Items.Clear()
            For Each mObjTMP In mCol.Values

                cbShow.Items.Add(mObjTMP)
                mObjTMP = Nothing
            Next
            ShowToComboBox = True
        Catch ex As System.Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Clears only the in-memory list; no database call is made, unlike Delete.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
    ''' <summary>
    ''' Opens the entry form in input mode with this collection as Col, and hands over mObjParent
    ''' when one is given. Blank or whitespace-only caption and label texts keep the form's own
    ''' text. Returns True only when the form closes with OK.
    ''' </summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef lblMa As String = "", Optional ByRef lblName As String = "", Optional ByVal mObjParent As BLThoiGianDuTruVatTu = Nothing) As Boolean
        Dim frmNewCustomer As New frmThoiGianDuTruVatTu
        Try
            frmNewCustomer.InputData = True
            frmNewCustomer.Col = Me
            If mObjParent Is Nothing = False Then
                frmNewCustomer.mObject = mObjParent
            End If

            If Trim(frmCaption) <> "" Then
                frmNewCustomer.Text = frmCaption

            End If
            If Trim(lblMa) <> "" Then
                frmNewCustomer.lblMa.Text = lblMa
            End If
            If Trim(lblName) <> "" Then
                frmNewCustomer.lblTen.Text = lblName
            End If

            frmNewCustomer.ShowDialog()
            If frmNewCustomer.DialogResult = Windows.Forms.DialogResult.OK Then
                InputData = True
            Else
                InputData = False
            End If
            frmNewCustomer.Dispose()
            frmNewCustomer = Nothing
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function
    ''' <summary>
    ''' Adds a root node for each object whose Parent is 0, in key order, without clearing tv.
    ''' Calling it twice therefore duplicates the roots. Tag keeps the object so its children can be
    ''' found later. If Ten is Nothing, Trim throws; nodes already added stay, and the result is
    ''' False.
    ''' </summary>
    Public Function ShowFirstObjectToTreeview(ByRef tv As TreeView) As Boolean
        Dim mObjTMP As BLThoiGianDuTruVatTu
        Dim Nod As System.Windows.Forms.TreeNode
        Try
            For Each mObjTMP In Me
                If mObjTMP.Parent = 0 Then
                    Nod = New Windows.Forms.TreeNode
                    Nod.Text = mObjTMP.Ten.Trim
                    Nod.Tag = mObjTMP
                    tv.Nodes.Add(Nod)
                End If

            Next

            ShowFirstObjectToTreeview = True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Each direct child of mObjFind found in mColFind is added to the result, after the
    ''' descendants that the recursive call returns for that child.
    ''' </summary>
    Public Function FindAllChildOfObject(ByRef mObjFind As BLThoiGianDuTruVatTu, ByRef mColFind As BLColThoiGianDuTruVatTu) As BLColThoiGianDuTruVatTu
        ' Within this method and the next three, mCol is a local result that hides the field. The
        ' field is reached as Me.mCol.
        Dim mCol As BLColThoiGianDuTruVatTu
        Dim mObjTMP As BLThoiGianDuTruVatTu
        Try
            mCol = New BLColThoiGianDuTruVatTu
            ' For example, with A (ID 1), B (ID 2, Parent 1) and C (ID 3, Parent 2), a call for A
            ' finds B and recurses. That recursion returns {C}, so the result is C then B, the
            ' deepest entries first. Parent links must not form a cycle, or the recursion never
            ' ends.
            For Each mObjTMP In mColFind
                If mObjTMP.Parent = mObjFind.ID Then
                    For Each mObjChild As BLThoiGianDuTruVatTu In FindAllChildOfObject(mObjTMP, mColFind)
                        mCol.Add(mObjChild)
                    Next
                    mCol.Add(mObjTMP)
                End If
            Next
            FindAllChildOfObject = mCol
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' The recursive call's result is discarded, so the returned collection holds only the direct
    ''' children of mObjFind. The recursion still walks the whole subtree, and a Parent cycle still
    ''' never ends. The two-argument overload collects the deeper levels.
    ''' </summary>
    Public Function FindAllChildOfObject(ByRef mObjFind As BLThoiGianDuTruVatTu) As BLColThoiGianDuTruVatTu
        Dim mCol As BLColThoiGianDuTruVatTu
        Dim mObjTMP As BLThoiGianDuTruVatTu
        Try
            mCol = New BLColThoiGianDuTruVatTu
            ' The result is assigned before the loop, so an exception returns the children
            ' gathered so far rather than Nothing.
            FindAllChildOfObject = mCol
            For Each mObjTMP In Me.mCol.Values
                If mObjTMP.Parent = mObjFind.ID Then
                    FindAllChildOfObject(mObjTMP)
                    mCol.Add(mObjTMP)
                End If
            Next
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Collects only direct children, in key order. The result is assigned after the loop, so an
    ''' exception returns Nothing.
    ''' </summary>
    Public Function FindChildOfObject(ByRef mObjFind As BLThoiGianDuTruVatTu) As BLColThoiGianDuTruVatTu
        Dim mCol As BLColThoiGianDuTruVatTu
        Dim mObjTMP As BLThoiGianDuTruVatTu
        Try
            mCol = New BLColThoiGianDuTruVatTu
            For Each mObjTMP In Me
                If mObjTMP.Parent = mObjFind.ID Then
                    mCol.Add(mObjTMP)
                End If
            Next
            FindChildOfObject = mCol
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Adds one node under nod for each direct child and returns those children. Existing nodes
    ''' under nod are kept, so a second call on the same node adds duplicates. nod is expanded only
    ''' when at least one child is found and bExpand is True.
    ''' </summary>
    Public Function FindAndShowChildOfObject(ByRef mObjFind As BLThoiGianDuTruVatTu, ByRef nod As Windows.Forms.TreeNode, Optional ByVal bExpand As Boolean = True) As BLColThoiGianDuTruVatTu
        Dim mCol As BLColThoiGianDuTruVatTu
        Dim mObjTMP As BLThoiGianDuTruVatTu
        Dim mNod As System.Windows.Forms.TreeNode
        Try
            mCol = New BLColThoiGianDuTruVatTu
            FindAndShowChildOfObject = mCol
            For Each mObjTMP In Me
                If mObjTMP.Parent = mObjFind.ID Then
                    mCol.Add(mObjTMP)
                    mNod = New Windows.Forms.TreeNode
                    mNod.Text = mObjTMP.Ten.Trim
                    mNod.Tag = mObjTMP
                    nod.Nodes.Add(mNod)
                    If bExpand Then
                        nod.Expand()
                    End If
                End If
            Next
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Adds every object in the list under nod, whatever its Parent, using the untrimmed Ten. A
    ''' Nothing nod skips everything and returns False.
    ''' </summary>
    Public Function ShowAllChildOfNode(ByRef nod As Windows.Forms.TreeNode) As Boolean
        Dim mObjTMP As BLThoiGianDuTruVatTu
        Dim mNod As Windows.Forms.TreeNode
        If nod Is Nothing = False Then
            Try
                For Each mObjTMP In Me

                    mNod = New Windows.Forms.TreeNode
                    mNod.Text = mObjTMP.Ten
                    mNod.Tag = mObjTMP
                    nod.Nodes.Add(mNod)

                Next
                ShowAllChildOfNode = True
            Catch ex As System.Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If


    End Function
    ''' <summary>
    ''' Calls Delete on each object through late binding, which Option Strict Off allows on an
    ''' Object variable. If one call throws, the loop stops and RemoveAll is not reached. All
    ''' entries then stay in the list, including those already deleted, and the result is False.
    ''' </summary>
    Public Function Delete() As Boolean
        Dim mTMP As Object
        Try

            For Each mTMP In mCol.Values


                mTMP.Delete()
            Next
            RemoveAll()
            Delete = True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Hands this collection to the tree form, then builds its header and controls before
    ''' ShowDialog. Returns ColSelected on OK, and Nothing on cancel or error.
    ''' </summary>
    Public Function ShowAndChoiseFromTreeList(Optional ByVal frmCaption As String = "") As BLColThoiGianDuTruVatTu
        Dim frmTreeLoadForm As frmTreeList
        Try

            frmTreeLoadForm = New frmTreeList
            If frmCaption.Trim <> "" Then
                frmTreeLoadForm.Text = frmCaption
            End If
            With frmTreeLoadForm
                .ColThoiGianDuTruVatTu = Me
                .CreateHeaderListview()
                .PrepareControls(True)
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    ' Return inside Try reads ColSelected before Finally disposes the form.
                    Return .ColSelected
                End If
            End With
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The check covers a constructor that threw before the variable was assigned.
            If Not frmTreeLoadForm Is Nothing Then frmTreeLoadForm.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' When bExpand is True, the first element only triggers Expand and exits the loop, so no nodes
    ''' are added. Nodes are added only when bExpand is False. An empty list neither adds nor
    ''' expands anything.
    ''' </summary>
    Public Function ShowAllChildOfNode(ByRef nod As Windows.Forms.TreeNode, ByVal bExpand As Boolean) As Boolean

        Dim mCusTMP As Object
        Dim mNod As Windows.Forms.TreeNode


        Try

            For Each mCusTMP In mCol.Values
                If bExpand Then

                    nod.Expand()
                    Exit For
                End If
                mNod = New Windows.Forms.TreeNode
                ' Ten is reached through late binding because mCusTMP is Object.
                mNod.Text = mCusTMP.Ten.Trim
                mNod.Tag = mCusTMP
                nod.Nodes.Add(mNod)

            Next
            ShowAllChildOfNode = True
        Catch ex As System.Exception
            ' The caption comes from mConts.sTitle, not from this collection's Title.
            MessageBox.Show(ex.Message.ToString, mConts.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
