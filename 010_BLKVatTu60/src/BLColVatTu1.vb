' Holds a set of BLVatTu1 items in a SortedList and fills it from stored procedures whose names
' are TableName plus a suffix such as "_Load_All". Each loader comes in two forms: one runs over
' SqlClient on DBWork and maps rows with GetObject, the other runs over OleDb on ACCWork and maps
' rows with GetObjectAccess. Every loader copies all rows into an ArrayList of object arrays and
' closes the reader before mapping, because each mapped row then loads its own NhomHang through
' that item's connection settings. Loaders append to whatever is already held, so call RemoveAll
' first for a fresh set. Other members show the items in a ListView, a ComboBox or modal forms,
' and search or filter them in memory.
#Region " Options & Imports "

Option Strict Off
Imports System.Data.SqlClient
Imports System.Data

#End Region

''' <summary>
''' TableName is the prefix of every stored procedure name used here, so one class can serve another
''' table, provided that table has the same procedure set and column layout.
''' </summary>
Public Class BLColVatTu1
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable

#Region " Codes "

#Region " Contructor, Finalize "
    ''' <summary>
    ''' With this constructor the loaders call procedures such as DMUC_CHVatTu_Load_All and
    ''' DMUC_CHVatTu_Load_ByParent.
    ''' </summary>
    Public Sub New()
        TableName = "DMUC_CHVatTu"
    End Sub
    ''' <summary>
    ''' The given table must return columns in the positions GetObject and GetObjectAccess read, or
    ''' rows are skipped or loading stops.
    ''' </summary>
    Public Sub New(ByVal TableVatTu As String)
        TableName = TableVatTu
    End Sub
#End Region

#Region " Properties "

    ''' <summary>
    ''' Enumeration, ShowToListView and Find all follow ascending key order, which matches insertion
    ''' order only when keys come from the parameterless Add.
    ''' </summary>
    Dim mCol As New SortedList
    ''' <summary>
    ''' Any error, such as a key that cannot be compared with the keys already present, is shown in
    ''' a message box and swallowed, so the item is not added and the caller is not told.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLVatTu1)
        Try
            ' Keys one above the highest key in use, or 0 when empty, so items added only through
            ' this overload get keys 0, 1, 2 and enumerate in insertion order.
            If mCol.Count > 0 Then
                ' The last key in a SortedList is the highest, so the new key never collides. For
                ' example, keys 0, 1 and 5 give the new item key 6, even if 5 came from the nKey
                ' overload.
                mCol.Add(mCol.GetKey(mCol.Count - 1) + 1, mObj)
            Else
                mCol.Add(mCol.Count, mObj)
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The value of KeyID is never read; passing any Boolean only selects keying by mObj.ID. A
    ''' duplicate ID makes SortedList throw, the message is shown and the item is left out, so
    ''' Item(ID) finds the first item added under that ID.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLVatTu1, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The caller picks the key. A later parameterless Add continues from the highest key, so a
    ''' large nKey here moves later automatic keys above it.
    ''' </summary>
    Public Sub Add(ByRef mObj As BLVatTu1, ByRef nKey As Integer)
        Try
            mCol.Add(nKey, mObj)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The lookup is by key, not by position. SortedList returns Nothing for a key it does not
    ''' hold. A Nothing key or one of a type that cannot be compared with the stored keys throws;
    ''' the message is shown and the property returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BLVatTu1
        Get
            Try
                Return mCol(vntIndexKey)
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property
    ''' <summary>
    ''' Returns the SortedList's value enumerator, so For Each over this collection yields BLVatTu1
    ''' objects in key order, not key/value pairs.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function
    Public Sub Remove(ByRef mObj As BLVatTu1)
        ' Looks the entry up by the object itself, so it works whichever key it was added under.
        ' If the object is not in the collection, nothing is removed.
        Dim idx As Integer = mCol.IndexOfValue(mObj)
        ' IndexOfValue gives the first match in key order, so an object added twice under
        ' different keys loses only its lowest-keyed entry.
        If idx >= 0 Then mCol.RemoveAt(idx)
    End Sub

#End Region

#Region " Lop Load du lieu "

    ''' <summary>
    ''' Loads all DMUC_CHVatTu.
    ''' </summary>
    Public Function LoadAll() As Boolean

        Dim mySQLCmd As New SqlCommand
        Dim cmdSQL As String
        Dim sRet As Boolean

        Try
            ' With the default constructor this is "DMUC_CHVatTu_Load_All". The connection in
            ' DBWork must already be open, or ExecuteReader throws, the message is shown and False
            ' is returned.
            cmdSQL = TableName & "_Load_All"
            mySQLCmd.CommandText = cmdSQL
            mySQLCmd.Connection = DBWork
            mySQLCmd.CommandType = CommandType.StoredProcedure

            Dim myReader As SqlDataReader

            myReader = mySQLCmd.ExecuteReader()

            '****** Put the resultset in a collection for fastest processing of results
            Dim colAllVals As New ArrayList
            Dim vntValues() As Object
            Dim vntData As Object

            'prepare array of objects
            While myReader.Read
                ' A new array is made for each row because the ArrayList keeps only a reference.
                ' Filling one shared array would leave every entry holding the last row.
                ReDim vntValues(myReader.FieldCount - 1)
                myReader.GetValues(vntValues)
                'add to collection
                colAllVals.Add(vntValues)
                'clear array
                vntValues = Nothing
            End While
            ' The reader is closed before any row is mapped, since GetObject starts another load
            ' for each item's NhomHang.
            myReader.Close()

            Dim mObj As BLVatTu1
            ' Rows GetObject cannot map are skipped after their message box, so Count can grow by
            ' less than the number of rows read.
            For Each vntData In colAllVals
                'create class object and add to collection
                If GetObject(mObj, vntData) Then Add(mObj)
                mObj = Nothing
            Next
            ' True means the procedure ran and the rows were read. It is True even when some rows
            ' were skipped in mapping.
            sRet = True
        Catch exp As Exception
            System.Windows.Forms.MessageBox.Show(exp.Message.ToString, Me.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
        Return sRet
    End Function
    ''' <summary>
    ''' IsAccess is never read; it only selects the OleDb path on ACCWork. GetObjectAccess has no
    ''' error handling, so a bad row ends the loop: earlier rows stay added and False is returned.
    ''' </summary>
    Public Function LoadAll(ByVal IsAccess As Boolean) As Boolean
        Dim sRet As Boolean = False
        Try
            Dim cmdSQL As String = Me.TableName & "_Load_All"
            Dim SQLCmd As New OleDb.OleDbCommand

            SQLCmd.CommandText = cmdSQL
            SQLCmd.Connection = Me.ACCWork
            SQLCmd.CommandType = CommandType.StoredProcedure

            Dim myReader As OleDb.OleDbDataReader

            myReader = SQLCmd.ExecuteReader()

            '****** Put the resultset in a collection for fastest processing of results
            Dim colAllVals As New ArrayList
            Dim vntValues() As Object
            Dim vntData As Object

            'prepare array of objects
            While myReader.Read
                ReDim vntValues(myReader.FieldCount - 1)
                myReader.GetValues(vntValues)
                'add to collection
                colAllVals.Add(vntValues)
                'clear array
                vntValues = Nothing
            End While
            myReader.Close()
            Dim mObj As BLVatTu1
            For Each vntData In colAllVals
                'create class object and add to collection
                GetObjectAccess(mObj, vntData)

                ' Added without a success check, because GetObjectAccess either builds the object
                ' or throws.
                Add(mObj)
                mObj = Nothing
            Next
            sRet = True
        Catch exp As Exception
            Windows.Forms.MessageBox.Show(exp.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sRet
    End Function

    ''' <summary>
    ''' Parent is passed by reference but never changed. AddWithValue infers the SQL type from the
    ''' Integer value.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean

        Dim mySQLCmd As New SqlCommand
        Dim cmdSQL As String
        Dim sRet As Boolean

        Try
            cmdSQL = Me.TableName + "_Load_ByParent"
            mySQLCmd.CommandText = cmdSQL
            mySQLCmd.Connection = Me.DBWork
            ' Which rows count as children of Parent is decided by the procedure; this code only
            ' forwards the value as @mvarParent.
            mySQLCmd.Parameters.AddWithValue("@mvarParent", Parent)
            mySQLCmd.CommandType = CommandType.StoredProcedure

            Dim myReader As SqlDataReader

            myReader = mySQLCmd.ExecuteReader()

            '****** Put the resultset in a collection for fastest processing of results
            Dim colAllVals As New ArrayList
            Dim vntValues() As Object
            Dim vntData As Object

            'prepare array of objects
            While myReader.Read
                ReDim vntValues(myReader.FieldCount - 1)
                myReader.GetValues(vntValues)
                'add to collection
                colAllVals.Add(vntValues)
                'clear array
                vntValues = Nothing
            End While
            myReader.Close()


            Dim mObj As BLVatTu1
            For Each vntData In colAllVals
                'create class object and add to collection
                If GetObject(mObj, vntData) Then Add(mObj)
                'clear current row object
                mObj = Nothing
            Next
            sRet = True
        Catch exp As Exception
            System.Windows.Forms.MessageBox.Show(exp.Message.ToString, Me.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
        Return sRet
    End Function
    ''' <summary>
    ''' The OleDb provider binds parameters by position, not by name, so the Access query must take
    ''' the parent value as its only parameter.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByVal IsAccess As Boolean) As Boolean
        Dim sRet As Boolean
        Dim SQLCmd As New OleDb.OleDbCommand
        Dim cmdSQL As String
        Try
            cmdSQL = Me.TableName + "_Load_ByParent"
            SQLCmd.CommandText = cmdSQL
            SQLCmd.Connection = Me.ACCWork
            SQLCmd.Parameters.AddWithValue("@mvarParent", Parent)
            SQLCmd.CommandType = CommandType.StoredProcedure

            Dim myReader As OleDb.OleDbDataReader

            myReader = SQLCmd.ExecuteReader()

            '****** Put the resultset in a collection for fastest processing of results
            Dim colAllVals As New ArrayList
            Dim vntValues() As Object
            Dim vntData As Object

            'prepare array of objects
            While myReader.Read
                ReDim vntValues(myReader.FieldCount - 1)
                myReader.GetValues(vntValues)
                'add to collection
                colAllVals.Add(vntValues)
                'clear array
                vntValues = Nothing
            End While
            myReader.Close()
            Dim mObj As BLVatTu1
            For Each vntData In colAllVals
                'create class object and add to collection
                GetObjectAccess(mObj, vntData)

                Add(mObj)
                mObj = Nothing
            Next
            ' This only drops the local reference. Neither the command nor the reader is disposed
            ' here.
            SQLCmd = Nothing
            sRet = True
        Catch exp As Exception
            Windows.Forms.MessageBox.Show(exp.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sRet
    End Function
    Public Function LoadAllChildrent(ByRef ParentID As Integer) As Boolean
        Dim mySQLCmd As New SqlCommand
        Dim cmdSQL As String
        Dim sRet As Boolean

        Try
            cmdSQL = Me.TableName + "_Load_AllChildrent"
            mySQLCmd.CommandText = cmdSQL
            mySQLCmd.Connection = Me.DBWork
            mySQLCmd.Parameters.AddWithValue("@mvarID", ParentID)
            mySQLCmd.CommandType = CommandType.StoredProcedure

            Dim myReader As SqlDataReader

            myReader = mySQLCmd.ExecuteReader()

            '****** Put the resultset in a collection for fastest processing of results
            Dim colAllVals As New ArrayList
            Dim vntValues() As Object
            Dim vntData As Object

            'prepare array of objects
            While myReader.Read
                ReDim vntValues(myReader.FieldCount - 1)
                myReader.GetValues(vntValues)
                'add to collection
                colAllVals.Add(vntValues)
                'clear array
                vntValues = Nothing
            End While
            myReader.Close()

            Dim mObj As BLVatTu1
            For Each vntData In colAllVals
                'create class object and add to collection
                If GetObject(mObj, vntData) Then Add(mObj)
                'clear current row object
                mObj = Nothing
            Next
            mySQLCmd = Nothing
            sRet = True
        Catch exp As Exception
            System.Windows.Forms.MessageBox.Show(exp.Message.ToString, Me.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
        Return sRet
    End Function
    ''' <summary>
    ''' IsAccess is passed by reference and, like the other Access overloads, never read.
    ''' </summary>
    Public Function LoadAllChildrent(ByRef ParentID As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim sRet As Boolean
        Dim SQLCmd As New OleDb.OleDbCommand
        Dim cmdSQL As String
        Try
            cmdSQL = Me.TableName + "_Load_AllChildrent"
            SQLCmd.CommandText = cmdSQL
            SQLCmd.Connection = Me.ACCWork
            SQLCmd.Parameters.AddWithValue("@mvarID", ParentID)
            SQLCmd.CommandType = CommandType.StoredProcedure

            Dim myReader As OleDb.OleDbDataReader

            myReader = SQLCmd.ExecuteReader()

            '****** Put the resultset in a collection for fastest processing of results
            Dim colAllVals As New ArrayList
            Dim vntValues() As Object
            Dim vntData As Object

            'prepare array of objects
            While myReader.Read
                ReDim vntValues(myReader.FieldCount - 1)
                myReader.GetValues(vntValues)
                'add to collection
                colAllVals.Add(vntValues)
                'clear array
                vntValues = Nothing
            End While
            myReader.Close()
            Dim mObj As BLVatTu1
            For Each vntData In colAllVals
                'create class object and add to collection
                GetObjectAccess(mObj, vntData)

                Add(mObj)
                mObj = Nothing
            Next
            sRet = True
        Catch exp As Exception
            Windows.Forms.MessageBox.Show(exp.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sRet
    End Function
    ''' <summary>
    ''' Opens frmVatTu1 modally to enter a new item, with PhanLoai and NhomHang already set. It
    ''' returns True only when the form closes with OK. Whether the new item is saved or added to
    ''' this collection is up to the form, which receives this collection as Col.
    ''' </summary>
    Public Function InputData(ByVal PhanLoai As Integer, ByRef NhomHang As DMUC_CHNhomHang_Cls, Optional ByVal frmCaption As String = "", Optional ByVal lblNhom As String = "", Optional ByVal lblQuyCach As String = "") As Boolean
        Dim frm As New frmVatTu1
        Dim sRet As Boolean
        Try
            With frm

                .InputData = True
                .Col = Me
                ' The new item gets this collection's TableName, so it works against the same
                ' table as the loaders.
                .mObject = New BLVatTu1(Me.TableName)
                .mObject.PhanLoai = PhanLoai
                .mObject.NhomHang = NhomHang
                .Loai = PhanLoai
                .mObject.SetControlToObject(frm)
                .NhomHang = NhomHang

                ' A blank or whitespace-only argument keeps the form's own caption or label text.
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                If Trim(lblNhom) <> "" Then .lblNhom.Text = lblNhom
                If Trim(lblQuyCach) <> "" Then .lblQuyCach.Text = lblQuyCach

                .PrepareControls()
                .ShowObject()

                ' The caption is set again after PrepareControls and ShowObject, so any caption
                ' those calls set is replaced by the caller's.
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .ShowDialog()


                If .DialogResult = DialogResult.OK Then
                    sRet = True
                Else
                    sRet = False
                End If

            End With
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' once DialogResult has been read.
            frm.Dispose()
            frm = Nothing
        Catch exp As Exception
            Windows.Forms.MessageBox.Show(exp.Message)
            sRet = False
        End Try
        Return sRet
    End Function
    ''' <summary>
    ''' Appends rows to the ListView without clearing it first, and always returns True.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As System.Windows.Forms.ListView, Optional ByVal AddItem As Boolean = False, Optional ByVal sPreferredUICulture As String = "") As Boolean
        ' Removing the sorter stops the ListView from re-sorting as rows are added, so the "Add
        ' New" row stays where it was inserted.
        If Not Lv Is Nothing Then Lv.ListViewItemSorter = Nothing

        If AddItem Then
            Dim Lvi As New System.Windows.Forms.ListViewItem
            Dim Culture As System.Globalization.CultureInfo
            Try
                ' A culture name the runtime does not recognise throws, and the Catch then uses
                ' the invariant culture for the resource lookup.
                Culture = New System.Globalization.CultureInfo(sPreferredUICulture)
            Catch
                Culture = New System.Globalization.CultureInfo("", False)
            End Try
            Dim i As Integer
            ' The "Add New" text comes from the BLKVatTu60.mLangguage resources in the assembly
            ' that holds frmVatTu1, so translations are added there.
            Dim resmgr As New System.Resources.ResourceManager("BLKVatTu60.mLangguage", GetType(frmVatTu1).Module.Assembly)
            Lvi.Text = resmgr.GetString("Add New", Culture)
            ' The Tag holds a fixed marker string, so code that reads the selection can tell this
            ' row from the item rows.
            Lvi.Tag = "BNH_ADDNEW"
            Lv.Items.Add(Lvi)
            ' Adds one blank subitem per column on top of the item text. For example, 4 columns
            ' give the text plus 4 blank subitems, 5 cells in all.
            For i = 1 To Lv.Columns.Count
                Lvi.SubItems.Add("")
            Next
            ' The bold font is built from the row's current font, keeping its family and size and
            ' adding Bold to its style.
            Lvi.Font = New System.Drawing.Font(Lvi.Font, Lvi.Font.Style Or System.Drawing.FontStyle.Bold)
        End If

        Dim mObj As BLVatTu1
        ' Each item adds its own row, in key order.
        For Each mObj In mCol.Values
            mObj.ShowToListView(Lv)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Shows every item in a frmListview with the add, edit and delete buttons hidden, so it can
    ''' only be used to pick an item. Returns the picked object on OK, and Nothing on cancel or
    ''' error.
    ''' </summary>
    Public Function ChoiseItemFromList(Optional ByRef frmCaption As String = "") As BLVatTu1
        Try
            Dim mObj As BLVatTu1
            With New frmListview
                If frmCaption.Trim <> "" Then .Text = frmCaption

                ' The collection is attached before CreateColumnHeader runs and before any rows
                ' are added.
                .mColShow1 = Me

                .CreateColumnHeader()

                .cmdAdd.Enabled = False
                .cmdAdd.Visible = False
                .cmdDelete.Enabled = False
                .cmdDelete.Visible = False
                .cmdEdit.Enabled = False
                .cmdEdit.Visible = False

                For Each mObj In mCol.Values
                    mObj.ShowToListView(.lvListview)
                Next

                .ShowDialog()

                If .DialogResult = DialogResult.OK Then
                    ' The selection is read from the form before it is disposed.
                    mObj = .mObjSelected1
                    .Dispose()
                    Return mObj
                End If
                .Dispose()
            End With
        Catch exp As Exception
            System.Windows.Forms.MessageBox.Show(exp.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' After clearing, the next parameterless Add starts again at key 0.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
    ''' <summary>
    ''' The BLVatTu1 objects themselves go into the ComboBox, so SelectedItem gives back the item.
    ''' Each entry is displayed as the text the item's ToString returns. Returns False if an error
    ''' was shown.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As System.Windows.Forms.ComboBox) As Boolean

        Try
            cbShow.Items.Clear()
            Dim mObj As BLVatTu1
            For Each mObj In mCol.Values
                cbShow.Items.Add(mObj)
            Next
            ShowToComboBox = True
        Catch exp As Exception
            System.Windows.Forms.MessageBox.Show(exp.ToString, Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByNhomHang(ByRef IDNhom As Integer) As Boolean

        Dim mySQLCmd As New SqlCommand
        Dim cmdSQL As String
        Dim sRet As Boolean

        Try
            cmdSQL = TableName & "_Load_ByNhomHang"
            mySQLCmd.CommandText = cmdSQL
            mySQLCmd.Connection = DBWork
            mySQLCmd.Parameters.AddWithValue("@mvarNhomHang", IDNhom)
            mySQLCmd.CommandType = CommandType.StoredProcedure

            Dim myReader As SqlDataReader

            myReader = mySQLCmd.ExecuteReader()

            '****** Put the resultset in a collection for fastest processing of results
            Dim colAllVals As New ArrayList
            Dim vntValues() As Object
            Dim vntData As Object

            'prepare array of objects
            While myReader.Read
                ReDim vntValues(myReader.FieldCount - 1)
                myReader.GetValues(vntValues)
                'add to collection
                colAllVals.Add(vntValues)
                'clear array
                vntValues = Nothing
            End While

            myReader.Close()

            Dim mObj As BLVatTu1
            For Each vntData In colAllVals
                'create class object and add to collection
                If GetObject(mObj, vntData) Then Add(mObj)
                'clear current row object
                mObj = Nothing
            Next
            sRet = True
        Catch exp As Exception
            System.Windows.Forms.MessageBox.Show(exp.Message.ToString, Me.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
        Return sRet
    End Function
    Public Function LoadByOutlet(ByRef nOutlet As Integer) As Boolean

        Dim mySQLCmd As New SqlCommand
        Dim cmdSQL As String
        Dim sRet As Boolean

        Try
            cmdSQL = TableName & "_Load_ByOutlet"
            mySQLCmd.CommandText = cmdSQL
            mySQLCmd.Connection = DBWork
            mySQLCmd.Parameters.AddWithValue("@mvarOutlet", nOutlet)
            mySQLCmd.CommandType = CommandType.StoredProcedure

            Dim myReader As SqlDataReader

            myReader = mySQLCmd.ExecuteReader()

            '****** Put the resultset in a collection for fastest processing of results
            Dim colAllVals As New ArrayList
            Dim vntValues() As Object
            Dim vntData As Object

            'prepare array of objects
            While myReader.Read
                ReDim vntValues(myReader.FieldCount - 1)
                myReader.GetValues(vntValues)
                'add to collection
                colAllVals.Add(vntValues)
                'clear array
                vntValues = Nothing
            End While

            myReader.Close()

            Dim mObj As BLVatTu1
            For Each vntData In colAllVals
                'create class object and add to collection
                If GetObject(mObj, vntData) Then Add(mObj)
                'clear current row object
                mObj = Nothing
            Next
            sRet = True
        Catch exp As Exception
            System.Windows.Forms.MessageBox.Show(exp.Message.ToString, Me.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
        Return sRet
    End Function
    ''' <summary>
    ''' Same result as the SqlClient overload but over ACCWork. The value of IsAccess is ignored,
    ''' and the parameter binds by position.
    ''' </summary>
    Public Function LoadByNhomHang(ByRef IDNhom As Integer, ByVal IsAccess As Boolean) As Boolean
        Dim sRet As Boolean
        Dim SQLCmd As New OleDb.OleDbCommand
        Dim cmdSQL As String
        Try
            cmdSQL = Me.TableName & "_Load_ByNhomHang"
            SQLCmd.CommandText = cmdSQL
            SQLCmd.Connection = Me.ACCWork
            SQLCmd.Parameters.AddWithValue("@mvarNhomHang", IDNhom)
            SQLCmd.CommandType = CommandType.StoredProcedure
            Dim myReader As OleDb.OleDbDataReader

            myReader = SQLCmd.ExecuteReader()

            '****** Put the resultset in a collection for fastest processing of results
            Dim colAllVals As New ArrayList
            Dim vntValues() As Object
            Dim vntData As Object

            'prepare array of objects
            While myReader.Read
                ReDim vntValues(myReader.FieldCount - 1)
                myReader.GetValues(vntValues)
                'add to collection
                colAllVals.Add(vntValues)
                'clear array
                vntValues = Nothing
            End While
            myReader.Close()
            Dim mObj As BLVatTu1
            For Each vntData In colAllVals
                'create class object and add to collection
                GetObjectAccess(mObj, vntData)

                Add(mObj)
                mObj = Nothing
            Next
            SQLCmd = Nothing
            sRet = True
        Catch exp As Exception
            Windows.Forms.MessageBox.Show(exp.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sRet
    End Function
    ''' <summary>
    ''' Compares Ma after trimming and upper-casing both sides, so " ab01 " matches "AB01". Returns
    ''' the first match in key order, or Nothing if none matches. A Nothing sMa or item Ma throws;
    ''' the message is shown and Nothing is returned.
    ''' </summary>
    Public Function Find(ByVal sMa As String) As BLVatTu1
        Dim EN As IEnumerator
        Dim mObj As BLVatTu1
        Try
            EN = GetEnumerator()
            Do While EN.MoveNext
                mObj = CType(EN.Current, BLVatTu1)
                ' ToUpper uses the current culture, so the match can differ between cultures for
                ' some letters.
                If mObj.Ma.Trim.ToUpper = sMa.Trim.ToUpper Then
                    Return mObj
                End If
            Loop
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Builds a new collection of the items in mColFind whose NhomHang.ID equals mObjNhom.ID. The
    ''' items are the same objects, not copies. They get keys 0, 1, 2 in the source's order. The
    ''' result is made with the parameterless constructor, so its TableName is the default whatever
    ''' the source used.
    ''' </summary>
    Public Shared Function FindAllObjOfNhomHang(ByRef mObjNhom As BLData60.BLMaTenParent, ByRef mColFind As BLColVatTu1) As BLColVatTu1
        Dim mCol As New BLColVatTu1
        Dim EN As IEnumerator
        Dim mObj As BLVatTu1
        Try
            EN = mColFind.GetEnumerator
            Do While EN.MoveNext
                mObj = CType(EN.Current, BLVatTu1)
                If mObj.NhomHang.ID = mObjNhom.ID Then
                    mCol.Add(mObj)
                End If
            Loop
            ' An exception, for example from an item whose NhomHang is Nothing, shows a message
            ' and the function returns Nothing instead of a partial collection.
            Return mCol
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same filter as the overload above, taking the group as a DMUC_CHNhomHang_Cls; only its ID is
    ''' read.
    ''' </summary>
    Public Shared Function FindAllObjOfNhomHang(ByRef mObjNhom As DMUC_CHNhomHang_Cls, ByRef mColFind As BLColVatTu1) As BLColVatTu1
        Dim mCol As New BLColVatTu1
        Dim EN As IEnumerator
        Dim mObj As BLVatTu1
        Try
            EN = mColFind.GetEnumerator
            Do While EN.MoveNext
                mObj = CType(EN.Current, BLVatTu1)
                If mObj.NhomHang.ID = mObjNhom.ID Then
                    mCol.Add(mObj)
                End If
            Loop
            Return mCol
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByPhanLoai(ByVal Loai As Integer) As Boolean

        Dim mySQLCmd As New SqlCommand
        Dim cmdSQL As String
        Dim sRet As Boolean

        Try
            cmdSQL = TableName & "_Load_ByPhanLoai"
            mySQLCmd.CommandText = cmdSQL
            mySQLCmd.Connection = DBWork
            mySQLCmd.Parameters.AddWithValue("@mvarPhanLoai", Loai)
            mySQLCmd.CommandType = CommandType.StoredProcedure

            Dim myReader As SqlDataReader

            myReader = mySQLCmd.ExecuteReader()

            '****** Put the resultset in a collection for fastest processing of results
            Dim colAllVals As New ArrayList
            Dim vntValues() As Object
            Dim vntData As Object

            'prepare array of objects
            While myReader.Read
                ReDim vntValues(myReader.FieldCount - 1)
                myReader.GetValues(vntValues)
                'add to collection
                colAllVals.Add(vntValues)
                'clear array
                vntValues = Nothing
            End While

            myReader.Close()

            Dim mObj As BLVatTu1
            For Each vntData In colAllVals
                'create class object and add to collection
                If GetObject(mObj, vntData) Then Add(mObj)
                'clear current row object
                mObj = Nothing
            Next
            sRet = True
        Catch exp As Exception
            System.Windows.Forms.MessageBox.Show(exp.Message.ToString, Me.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
        Return sRet
    End Function
    ''' <summary>
    ''' Calls "_Load_ByPhanLoai2". How the two values combine, for example as alternatives, is
    ''' decided by the procedure.
    ''' </summary>
    Public Function LoadByPhanLoai(ByRef Loai1 As Integer, ByRef Loai2 As Integer) As Boolean

        Dim mySQLCmd As New SqlCommand
        Dim cmdSQL As String
        Dim sRet As Boolean

        Try
            cmdSQL = TableName & "_Load_ByPhanLoai2"
            mySQLCmd.CommandText = cmdSQL
            mySQLCmd.Connection = DBWork
            mySQLCmd.Parameters.AddWithValue("@mvarPhanLoai1", Loai1)
            mySQLCmd.Parameters.AddWithValue("@mvarPhanLoai2", Loai2)
            mySQLCmd.CommandType = CommandType.StoredProcedure

            Dim myReader As SqlDataReader

            myReader = mySQLCmd.ExecuteReader()

            '****** Put the resultset in a collection for fastest processing of results
            Dim colAllVals As New ArrayList
            Dim vntValues() As Object
            Dim vntData As Object

            'prepare array of objects
            While myReader.Read
                ReDim vntValues(myReader.FieldCount - 1)
                myReader.GetValues(vntValues)
                'add to collection
                colAllVals.Add(vntValues)
                'clear array
                vntValues = Nothing
            End While

            myReader.Close()

            Dim mObj As BLVatTu1
            For Each vntData In colAllVals
                'create class object and add to collection
                If GetObject(mObj, vntData) Then Add(mObj)
                'clear current row object
                mObj = Nothing
            Next
            sRet = True
        Catch exp As Exception
            System.Windows.Forms.MessageBox.Show(exp.Message.ToString, Me.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
        Return sRet
    End Function
    ''' <summary>
    ''' Calls "_Load_ByPhanLoai3" with three values, which the procedure combines as it defines.
    ''' </summary>
    Public Function LoadByPhanLoai(ByRef Loai1 As Integer, ByRef Loai2 As Integer, ByRef Loai3 As Integer) As Boolean

        Dim mySQLCmd As New SqlCommand
        Dim cmdSQL As String
        Dim sRet As Boolean

        Try
            cmdSQL = TableName & "_Load_ByPhanLoai3"
            mySQLCmd.CommandText = cmdSQL
            mySQLCmd.Connection = DBWork
            mySQLCmd.Parameters.AddWithValue("@mvarPhanLoai1", Loai1)
            mySQLCmd.Parameters.AddWithValue("@mvarPhanLoai2", Loai2)
            mySQLCmd.Parameters.AddWithValue("@mvarPhanLoai3", Loai3)
            mySQLCmd.CommandType = CommandType.StoredProcedure

            Dim myReader As SqlDataReader

            myReader = mySQLCmd.ExecuteReader()

            '****** Put the resultset in a collection for fastest processing of results
            Dim colAllVals As New ArrayList
            Dim vntValues() As Object
            Dim vntData As Object

            'prepare array of objects
            While myReader.Read
                ReDim vntValues(myReader.FieldCount - 1)
                myReader.GetValues(vntValues)
                'add to collection
                colAllVals.Add(vntValues)
                'clear array
                vntValues = Nothing
            End While

            myReader.Close()

            Dim mObj As BLVatTu1
            For Each vntData In colAllVals
                'create class object and add to collection
                If GetObject(mObj, vntData) Then Add(mObj)
                'clear current row object
                mObj = Nothing
            Next
            sRet = True
        Catch exp As Exception
            System.Windows.Forms.MessageBox.Show(exp.Message.ToString, Me.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
        Return sRet
    End Function
    ''' <summary>
    ''' The Access loaders' row mapper: columns 0 to 11 of vntData, then the item's group is loaded.
    ''' PhanLoai, DonGia, the GUIDs and the other later fields keep the defaults of a new BLVatTu1.
    ''' Text columns go through ToString, which turns DBNull into "". Columns 0, 1 and 11 are
    ''' assigned without a DBNull check, unlike GetObject. The group load runs once per item while
    ''' the reader is already closed, so it costs one extra round trip per row.
    ''' </summary>
    Private Sub GetObjectAccess(ByRef mObj As BLVatTu1, ByVal vntData As Object)
        mObj = New BLVatTu1

        ' Copies this collection's context into the item so that it, and the group it loads, use
        ' the same table name, connections and title.
        mObj.TableName = Me.TableName
        mObj.DBWork = Me.DBWork
        mObj.ACCWork = Me.ACCWork
        mObj.DataIOMethod = Me.DataIOMethod
        mObj.Title = Me.Title

        mObj.ID = vntData(0)
        mObj.Parent = vntData(1)
        mObj.Ma = vntData(2).ToString.Trim
        mObj.Ten = vntData(3).ToString.Trim
        mObj.TenNN = vntData(4).ToString.Trim
        mObj.QuyCach = vntData(5).ToString.Trim
        mObj.QuyCachNN = vntData(6).ToString.Trim
        mObj.DonViTinh = vntData(7).ToString.Trim
        mObj.DonViTinh2 = vntData(8).ToString.Trim
        mObj.GhiChu1 = vntData(9).ToString.Trim
        mObj.GhiChu2 = vntData(10).ToString.Trim
        mObj.NhomHang.ID = vntData(11)

        ' The group gets only the SqlClient connection and DataIOMethod here; the True passed to
        ' Load selects which of its load paths runs.
        mObj.NhomHang.DBWork = Me.DBWork
        mObj.NhomHang.DataIOMethod = Me.DataIOMethod

        mObj.NhomHang.Load(True)
    End Sub
    ''' <summary>
    ''' Maps one SqlClient row by column position: 0 to 17, 19 and 21 to 27, with columns 18 and 20
    ''' not read. The procedure must return at least 28 columns in this order. A shorter row or a
    ''' value that cannot convert to its property throws; the message is shown and False is
    ''' returned, so the loaders skip that row.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BLVatTu1, ByRef mRow As Object) As Boolean
        Try
            mObj = New BLVatTu1
            mObj.TableName = Me.TableName
            mObj.DBWork = Me.DBWork
            mObj.ACCWork = Me.ACCWork
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title

            ' DBNull becomes 0, "" or Guid.Empty. With Option Strict Off, other values are
            ' converted to the property type at run time.
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.Ma = IIf(Not IsDBNull(mRow(2)), mRow(2), "")
            mObj.Ten = IIf(Not IsDBNull(mRow(3)), mRow(3), "")
            mObj.TenNN = IIf(Not IsDBNull(mRow(4)), mRow(4), "")
            mObj.QuyCach = IIf(Not IsDBNull(mRow(5)), mRow(5), "")
            mObj.QuyCachNN = IIf(Not IsDBNull(mRow(6)), mRow(6), "")
            mObj.DonViTinh = IIf(Not IsDBNull(mRow(7)), mRow(7), "")
            mObj.DonViTinh2 = IIf(Not IsDBNull(mRow(8)), mRow(8), "")
            mObj.GhiChu1 = IIf(Not IsDBNull(mRow(9)), mRow(9), "")
            mObj.GhiChu2 = IIf(Not IsDBNull(mRow(10)), mRow(10), "")
            mObj.NhomHang.ID = IIf(Not IsDBNull(mRow(11)), mRow(11), 0)
            mObj.PhanLoai = IIf(Not IsDBNull(mRow(12)), mRow(12), 0)
            mObj.DonGia = IIf(Not IsDBNull(mRow(13)), mRow(13), 0)
            mObj.Outlet = IIf(Not IsDBNull(mRow(14)), mRow(14), 0)
            mObj.GUID = IIf(Not IsDBNull(mRow(15)), mRow(15), System.Guid.Empty)
            mObj.FullName = IIf(Not IsDBNull(mRow(16)), mRow(16), "")
            mObj.AccountCode = IIf(Not IsDBNull(mRow(17)), mRow(17), "")
            ' Column 19 holds NhomHangGUID, which is separate from NhomHang.ID in column 11. Both
            ' are kept.
            mObj.NhomHangGUID = IIf(Not IsDBNull(mRow(19)), mRow(19), System.Guid.Empty)
            mObj.DonGiaUSD = IIf(Not IsDBNull(mRow(21)), mRow(21), 0)
            mObj.IsSetMenu = IIf(Not IsDBNull(mRow(22)), mRow(22), 0)
            mObj.NumberRef = IIf(Not IsDBNull(mRow(23)), mRow(23), "")
            mObj.EventGUID = IIf(Not IsDBNull(mRow(24)), mRow(24), System.Guid.Empty)
            mObj.StatusRec = IIf(Not IsDBNull(mRow(25)), mRow(25), 0)
            mObj.DaDinhLuong = IIf(Not IsDBNull(mRow(26)), mRow(26), 0)
            mObj.HotelGUID = IIf(Not IsDBNull(mRow(27)), mRow(27), System.Guid.Empty)

            mObj.DBWork = Me.DBWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.NhomHang.DBWork = Me.DBWork
            mObj.NhomHang.DataIOMethod = Me.DataIOMethod
            ' Loads the group for every row, so a load of n items makes n more database calls
            ' after the main read.
            mObj.NhomHang.Load()
            Return True
        Catch exp As Exception
            Windows.Forms.MessageBox.Show(exp.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Access form of the single-value PhanLoai load. It maps with GetObjectAccess, which does not
    ''' read PhanLoai, so the loaded items keep the default PhanLoai of a new BLVatTu1.
    ''' </summary>
    Public Function LoadByPhanLoai(ByVal Loai As Integer, ByVal IsAccess As Boolean) As Boolean
        Dim sRet As Boolean
        Dim SQLCmd As New OleDb.OleDbCommand
        Dim cmdSQL As String
        Try
            cmdSQL = Me.TableName & "_Load_ByPhanLoai"
            SQLCmd.CommandText = cmdSQL
            SQLCmd.Connection = Me.ACCWork
            SQLCmd.Parameters.AddWithValue("@mvarPhanLoai", Loai)
            SQLCmd.CommandType = CommandType.StoredProcedure

            Dim myReader As OleDb.OleDbDataReader

            myReader = SQLCmd.ExecuteReader()

            '****** Put the resultset in a collection for fastest processing of results
            Dim colAllVals As New ArrayList
            Dim vntValues() As Object
            Dim vntData As Object

            'prepare array of objects
            While myReader.Read
                ReDim vntValues(myReader.FieldCount - 1)
                myReader.GetValues(vntValues)
                'add to collection
                colAllVals.Add(vntValues)
                'clear array
                vntValues = Nothing
            End While
            myReader.Close()
            Dim mObj As BLVatTu1
            For Each vntData In colAllVals
                'create class object and add to collection
                GetObjectAccess(mObj, vntData)

                Add(mObj)
                mObj = Nothing
            Next
            sRet = True
        Catch exp As Exception
            Windows.Forms.MessageBox.Show(exp.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sRet
    End Function

#End Region

#End Region

End Class
