Option Compare Text
Option Explicit On 

Imports BLData60.Utils
Imports System.Data.SqlClient
Imports System.Data.SqlDbType
Imports DBNull = System.DBNull
Imports System.Data.OleDb

''' <summary>
''' A minibar record, made of a number (So), a note (GhiChu) and its goods quantity lines. It can be
''' shown in frmMiniBar and stored through TableName-based procedures on SQL Server (DBWork) or
''' Access (ACCWork).
''' </summary>
Public Class BFOMiniBar
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Shared by all instances. Each constructor adds one to it.
    ''' </summary>
    Shared mintCount As Integer

#Region " Report "
    Private mvarReportFileName As String
    Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
#End Region

#Region " UI Controls "
    ''' <summary>
    ''' Assigning the form's controls to these WithEvents fields attaches the Handles methods below
    ''' to those controls, so the highlight, Enter and OK-enabling handlers only fire after
    ''' SetControlToObject has run.
    ''' </summary>
    Private WithEvents cmdOK As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents cmdNone As System.Windows.Forms.Button
    Private WithEvents cmdPrint As System.Windows.Forms.Button
    Private WithEvents txtSo As System.Windows.Forms.TextBox
    Private WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Private WithEvents lvChiTietDinhMucHangHoa As ListView
#End Region
#Region " Properties "
    '<|******************************** Start Propertie ************************************|>
    'Propertie : ID
    'Type      : Int
    Dim mvarID As Integer
    Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    '<|------------------------------- Start Propertie -------------------------------|>
    'Propertie : Parent
    'Type      : Int
    Dim mvarParent As Integer
    Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    '<|------------------------------- Start Propertie -------------------------------|>
    'Propertie : So
    'Type      : String
    Dim mvarSo As String = ""
    Property So() As String
        Get
            So = mvarSo
        End Get
        Set(ByVal Value As String)
            mvarSo = Value
        End Set
    End Property
    '<|------------------------------- Start Propertie -------------------------------|>
    'Propertie : GhiChu
    'Type      : String
    Dim mvarGhiChu As String = ""
    Property GhiChu() As String
        Get
            GhiChu = mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property
    '<|------------------------------- Start Propertie -------------------------------|>
    'Propertie : ChiTietDinhMucHangHoa
    'Type      : BFOColChiTietDinhMucHangHoa
    Dim mvarChiTietDinhMucHangHoa As New BFOColChiTietDinhMucHangHoaMiniBar
    Property ChiTietDinhMucHangHoa() As BFOColChiTietDinhMucHangHoaMiniBar
        Get
            ChiTietDinhMucHangHoa = mvarChiTietDinhMucHangHoa
        End Get
        Set(ByVal Value As BFOColChiTietDinhMucHangHoaMiniBar)
            mvarChiTietDinhMucHangHoa = Value
        End Set
    End Property
    '<|------------------------------- Start Propertie -------------------------------|>
    'Propertie : TableNameChiTietDinhMucHangHoa
    'Type      : String
    Dim mvarTableNameChiTietDinhMucHangHoa As String  'nam TableName thi lay theo name cua lop
    Property TableNameChiTietDinhMucHangHoa() As String  'nam TableName thi lay theo name cua lop
        Get
            TableNameChiTietDinhMucHangHoa = mvarTableNameChiTietDinhMucHangHoa
        End Get
        Set(ByVal Value As String)  'nam TableName thi lay theo name cua lop
            mvarTableNameChiTietDinhMucHangHoa = Value
        End Set
    End Property
#End Region 'Propertie

#Region " Methods "

    '<|-------- Design screen for Class Name: [BFOMiniBar] --------|>
    'Ham thuc hien: Show a Form interface to screen
    Public Function Show( _
        ByRef mColHangHoa As BLKVatTu60.BLColVatTu1 _
        , Optional ByRef frmCaption As String = "" _
        ) As Boolean

        Dim mForm As New MiniBar05.frmMiniBar   'Create Form from ClassName
        Try
            With mForm
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If

                ' The form gets a reference back to this object and the goods list before any
                ' controls are filled.
                .mObject = Me
                .colHangHoa = mColHangHoa

                'Tim kiem cac control tren form de gan
                Me.SetControlToObject(mForm)

                'Dinh dang lai kich thuoc cac cot
                .CreateHeaderListview()

                'Chuan bi format cho cac doi tuong
                .PrepareControls()


                'Gan du lieu vao forrm
                ShowObject()

                ' ShowDialog blocks until the form closes, so DialogResult is final when it is
                ' read below.
                .ShowDialog()
                'Lay du lieu vao tu form neu can

                If .DialogResult = DialogResult.OK Then
                    ' Only So and GhiChu are read back from the form. ID, Parent and the detail
                    ' list are left as they are.
                    TakeObject()
                    Show = True
                Else
                    Show = False
                End If

            End With
            mForm.Dispose()
            mForm = Nothing
        Catch ex As Exception
            If Not mForm Is Nothing Then mForm.Dispose()
            ' Title comes from the base class and is used as the caption of every error box in
            ' this class.
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try

    End Function  'Show


    'Ham thuc hien: Show object's properties to a form with the same tag with a property ID
    Protected Friend Function SetControlToObject( _
        ByRef mForm As Object _
    ) As Boolean

        Try  'Try 2
            txtSo = mForm.txtSo
            txtGhiChu = mForm.txtGhiChu
            lvChiTietDinhMucHangHoa = mForm.lvChiTietDinhMucHangHoa

            'Cac control chuan bi format truoc khi dua du lieu len man hinh
            cmdOK = mForm.cmdOK
            cmdCancel = mForm.cmdCancel
            cmdNone = mForm.cmdNone
            cmdPrint = mForm.cmdPrint

            Return True
        Catch ex As Exception  'Exception for Try 2
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try  'Try 2

    End Function  'SetControlToObject

    'Ham thuc hien Reset cac dieu khien tren form
    Protected Friend Function ResetControls( _
        ByRef mForm As Object _
    ) As Boolean

        Try  'Try 2
            Me.txtSo.Text = ""
            Me.txtGhiChu.Text = ""
            ' This swaps in a new empty detail collection but does not refresh the list view. Call
            ' ShowChiTietDinhMucHangHoa to clear the grid.
            ChiTietDinhMucHangHoa = New BFOColChiTietDinhMucHangHoaMiniBar
            Return True
        Catch ex As Exception  'Exception for Try 2
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try  'Try 2

    End Function  'ResetControls


    'Ham thuc hien Show cac Propertie Object's properties to a form with the same tag with a property ID
    Public Function ShowObject() As Boolean

        Try
            Me.txtSo.Text = mvarSo

            Me.txtGhiChu.Text = mvarGhiChu

            ShowChiTietDinhMucHangHoa()

            'Dua du lieu cua thuoc tinh Parent khong xu ly truc tiep xuong Form
            If Me.ID = 0 Then
                Me.cmdPrint.Enabled = False
            End If

            Return True
        Catch ex As Exception  'Exception for Try 2
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function 'ShowObject

    '<|------- Show Collection of BFOColChiTietDinhMucHangHoaMiniBar to Listview --------|>
    Function ShowChiTietDinhMucHangHoa() As Boolean

        'Ham thuc hien: Show Collection of BFOColChiTietDinhMucHangHoa to Listview
        Try
            ' AddNew is passed as True for the dialog's own list view.
            Me.mvarChiTietDinhMucHangHoa.ShowToListView(Me.lvChiTietDinhMucHangHoa, True)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function  'ShowChiTietDinhMucHangHoa
    Function ShowChiTietDinhMucHangHoa( _
                ByRef Lv As ListView _
                , Optional ByRef AddNew As Boolean = True _
                ) As Boolean

        'Ham thuc hien: Show Collection of BFOColChiTietDinhMucHangHoa to Listview
        Try
            Me.mvarChiTietDinhMucHangHoa.ShowToListView(Lv, AddNew)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function  'ShowChiTietDinhMucHangHoa


    'Ham thuc hien: Gan du lieu tu Form len bien
    Friend Function TakeObject() As Boolean

        Try
            ' Values are stored trimmed, so leading and trailing spaces typed in the form are
            ' never saved.
            mvarSo = txtSo.Text.Trim
            mvarGhiChu = txtGhiChu.Text.Trim
            Return True
        Catch ex As Exception  'Exception for Try 2
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function  'TakeObject

    '<|----------------------------- Start LoadByParent --------------------------------|>
    Overrides Function Load() As Boolean
        'Ham thuc hien : load an object by parent

        Dim mCommand As New SqlClient.SqlCommand
        Dim mDataReader As SqlClient.SqlDataReader

        Try
            ' The procedure name is built from TableName. With the default constructor this gives
            ' "DMUC_FOMiniBar_Load".
            Dim mSQL As String = TableName & "_Load"

            mCommand.CommandText = mSQL
            mCommand.Connection = DBWork
            'Them Para
            mCommand.Parameters.AddWithValue("@mvarID", mvarID)
            mCommand.CommandType = CommandType.StoredProcedure

            mDataReader = mCommand.ExecuteReader

            ' When no row matches, the fields keep their current values, and the detail lines are
            ' still loaded for the current mvarID.
            If mDataReader.Read Then
                ' Columns are read by position: 0 ID, 1 Parent, 2 So, 3 GhiChu, so the stored
                ' procedure must return them in that order. IIf evaluates both branches, but
                ' GetValue returns DBNull.Value on a null column instead of throwing, so the
                ' unused branch is harmless.
                mvarID = IIf(mDataReader.IsDBNull(0), 0, mDataReader.GetValue(0))
                mvarParent = IIf(mDataReader.IsDBNull(1), 0, mDataReader.GetValue(1))
                mvarSo = IIf(mDataReader.IsDBNull(2), "", mDataReader.GetValue(2))
                mvarGhiChu = IIf(mDataReader.IsDBNull(3), "", mDataReader.GetValue(3))
            End If   'If mDataReader.Read Then

            ' The reader must be closed before the detail lines load on the same connection,
            ' because a SqlConnection without multiple active result sets allows only one open
            ' reader at a time.
            mDataReader.Close()

            'Load ChiTietDinhMucHangHoa
            If Me.TableNameChiTietDinhMucHangHoa IsNot Nothing Then
                mvarChiTietDinhMucHangHoa.TableName = Me.TableNameChiTietDinhMucHangHoa
            End If
            ' The detail collection is given this object's connection, so both loads use the same
            ' SQL Server connection.
            mvarChiTietDinhMucHangHoa.DBWork = Me.DBWork
            ' This runs after the read, so the details are loaded for the ID returned by the row,
            ' or for the unchanged ID when no row was found.
            mvarChiTietDinhMucHangHoa.LoadByParent(mvarID)

            mCommand = Nothing

            Return True

        Catch ex As Exception
            Load = False
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function  'Load

    '<|----------------------------- Start LoadByParent --------------------------------|>
    Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        'Ham thuc hien : load an object by parent

        Dim mCommand As New OleDb.OleDbCommand
        Dim mDataReader As OleDb.OleDbDataReader

        Try
            Dim mSQL As String = TableName & "_Load"

            mCommand.CommandText = mSQL
            mCommand.Connection = ACCWork
            'Them Para
            mCommand.Parameters.AddWithValue("@mvarID", mvarID)
            mCommand.CommandType = CommandType.StoredProcedure

            mDataReader = mCommand.ExecuteReader

            If mDataReader.Read Then
                mvarID = IIf(mDataReader.IsDBNull(0), 0, mDataReader.GetValue(0))
                mvarParent = IIf(mDataReader.IsDBNull(1), 0, mDataReader.GetValue(1))
                mvarSo = IIf(mDataReader.IsDBNull(2), "", mDataReader.GetValue(2))
                mvarGhiChu = IIf(mDataReader.IsDBNull(3), "", mDataReader.GetValue(3))
            End If   'If mDataReader.Read Then

            mDataReader.Close()

            'Load ChiTietDinhMucHangHoa
            If Me.TableNameChiTietDinhMucHangHoa IsNot Nothing Then
                mvarChiTietDinhMucHangHoa.TableName = Me.TableNameChiTietDinhMucHangHoa
            End If
            ' The detail collection is given the same Access connection for its load.
            mvarChiTietDinhMucHangHoa.ACCWork = Me.ACCWork
            mvarChiTietDinhMucHangHoa.LoadByParent(mvarID, True)


            mCommand = Nothing

            Return True

        Catch ex As Exception
            Load = False
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Function  'Load

    '<|----------------------------- Start LoadByParent --------------------------------|>
    Overloads Function LoadBySo() As Boolean
        'Ham thuc hien : load an object by parent

        Dim mCommand As New SqlClient.SqlCommand
        Dim mDataReader As SqlClient.SqlDataReader

        Try
            ' The lookup key is So, sent as @mvarSo. On a match the fields are replaced by the
            ' stored row.
            Dim mSQL As String = TableName & "_Load_BySo"

            mCommand.CommandText = mSQL
            mCommand.Connection = DBWork
            'Them Para
            mCommand.Parameters.AddWithValue("@mvarSo", mvarSo)
            mCommand.CommandType = CommandType.StoredProcedure

            mDataReader = mCommand.ExecuteReader

            If mDataReader.Read Then
                mvarID = IIf(mDataReader.IsDBNull(0), 0, mDataReader.GetValue(0))
                mvarParent = IIf(mDataReader.IsDBNull(1), 0, mDataReader.GetValue(1))
                mvarSo = IIf(mDataReader.IsDBNull(2), "", mDataReader.GetValue(2))
                mvarGhiChu = IIf(mDataReader.IsDBNull(3), "", mDataReader.GetValue(3))
            End If   'If mDataReader.Read Then

            mDataReader.Close()

            'Load ChiTietDinhMucHangHoa
            If Me.TableNameChiTietDinhMucHangHoa IsNot Nothing Then
                mvarChiTietDinhMucHangHoa.TableName = Me.TableNameChiTietDinhMucHangHoa
            End If
            mvarChiTietDinhMucHangHoa.DBWork = Me.DBWork
            mvarChiTietDinhMucHangHoa.LoadByParent(mvarID)


            mCommand = Nothing

            Return True

        Catch ex As Exception
            ' Unlike Load, a failure here returns False without showing a message.
            LoadBySo = False
        End Try

    End Function  'Load

    '<|----------------------------- Start LoadByParent --------------------------------|>
    Overloads Function LoadByMa(ByRef IsAccess As Boolean) As Boolean
        'Ham thuc hien : load an object by parent

        Dim mCommand As New OleDb.OleDbCommand
        Dim mDataReader As OleDb.OleDbDataReader

        Try
            ' This is the OleDb counterpart of LoadBySo and uses the same procedure and So
            ' parameter.
            Dim mSQL As String = TableName & "_Load_BySo"

            mCommand.CommandText = mSQL
            mCommand.Connection = ACCWork
            'Them Para
            mCommand.Parameters.AddWithValue("@mvarSo", mvarSo)
            mCommand.CommandType = CommandType.StoredProcedure

            mDataReader = mCommand.ExecuteReader()

            If mDataReader.Read Then
                mvarID = IIf(mDataReader.IsDBNull(0), 0, mDataReader.GetValue(0))
                mvarParent = IIf(mDataReader.IsDBNull(1), 0, mDataReader.GetValue(1))
                mvarSo = IIf(mDataReader.IsDBNull(2), "", mDataReader.GetValue(2))
                mvarGhiChu = IIf(mDataReader.IsDBNull(3), "", mDataReader.GetValue(3))
            End If   'If mDataReader.Read Then

            mDataReader.Close()

            'Load ChiTietDinhMucHangHoa
            If Me.TableNameChiTietDinhMucHangHoa IsNot Nothing Then
                mvarChiTietDinhMucHangHoa.TableName = Me.TableNameChiTietDinhMucHangHoa
            End If
            mvarChiTietDinhMucHangHoa.ACCWork = Me.ACCWork
            mvarChiTietDinhMucHangHoa.LoadByParent(mvarID, True)


            mCommand = Nothing

            Return True

        Catch ex As Exception
            LoadByMa = False
        End Try

    End Function  'Load

    '<|----------------------------- Start SaveByParent --------------------------------|>
    Overrides Function Save() As Boolean

        Dim mCommand As New SqlClient.SqlCommand

        ' ID 0 marks a record that has never been saved. The insert procedure writes the new key
        ' into the output parameter, which is read back after ExecuteNonQuery.
        If mvarID = 0 Then  'Neu la them moi
            mCommand.CommandText = TableName & "_Insert"
            'Them Para
            mCommand.Parameters.AddWithValue("@mvarID", mvarID)
            mCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else  'Nguoc lai la Edit
            mCommand.Parameters.AddWithValue("@mvarID", mvarID)
            mCommand.CommandText = TableName & "_Update"
        End If

        mCommand.Connection = DBWork
        mCommand.CommandType = CommandType.StoredProcedure

        'Them Para
        mCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        mCommand.Parameters.AddWithValue("@mvarSo", mvarSo)
        mCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)


        Try
            mCommand.ExecuteNonQuery()

            'Lay ID new insert from database
            If mvarID = 0 Then
                ' The output value overwrites the 0 passed in, so later saves of this object take
                ' the update path.
                mvarID = mCommand.Parameters("@mvarID").Value
            End If

            Dim objChiTietDinhMucHangHoa As BFOChiTietDinhMucHangHoaMiniBar
            ' Every detail line gets the header's ID as Parent before its own save, so this loop
            ' must come after the new ID has been read back.
            For Each objChiTietDinhMucHangHoa In mvarChiTietDinhMucHangHoa
                objChiTietDinhMucHangHoa.Parent = mvarID
                objChiTietDinhMucHangHoa.Save()
            Next

            Return True
        Catch ex As Exception  'Exception for Try 2try
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        mCommand = Nothing

    End Function  'Save

    '<|----------------------------- Start SaveByParent --------------------------------|>
    Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        'Ham thuc hien: Save an object by parent

        Dim mCommand As New OleDb.OleDbCommand

        If mvarID = 0 Then  'Insert object to database
            mCommand.CommandText = TableName & "_Insert"
        Else  'Update object from database by id
            ' OleDb passes parameters by position, not by name, so the order here must match the
            ' Access query: ID first on update only, then Parent, So and GhiChu.
            mCommand.Parameters.AddWithValue("@mvarID", mvarID)
            mCommand.CommandText = TableName & "_Update"
        End If

        mCommand.Connection = ACCWork
        mCommand.CommandType = CommandType.StoredProcedure

        'Them Para
        mCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        mCommand.Parameters.AddWithValue("@mvarSo", mvarSo)
        mCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)

        Try
            mCommand.ExecuteNonQuery()

            'Lay ID new insert from database
            If mvarID = 0 Then  'Insert object to database
                Dim cmd As New OleDb.OleDbCommand
                cmd.Connection = ACCWork
                ' @@IDENTITY returns the last identity created on this connection, so it must run
                ' on ACCWork straight after the insert, before any other insert on that
                ' connection.
                cmd.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = cmd.ExecuteScalar()
                    cmd = Nothing
                Catch ex As Exception
                    cmd = Nothing
                    MessageBox.Show(ex.Message.ToString() & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If

            Dim objChiTietDinhMucHangHoa As BFOChiTietDinhMucHangHoaMiniBar
            For Each objChiTietDinhMucHangHoa In mvarChiTietDinhMucHangHoa
                objChiTietDinhMucHangHoa.Parent = mvarID
                ' True sends each detail line through its Access save path on ACCWork.
                objChiTietDinhMucHangHoa.Save(True)
            Next

            Return True
        Catch ex As Exception  'Exception for Try 2try
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        mCommand = Nothing

    End Function  'Save

    'Ham thuc hien: Su kien bat tat tra phim OK
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtSo.TextChanged _
    , txtGhiChu.TextChanged

        ' OK is only ever enabled here, never disabled, so clearing a box afterwards leaves it
        ' enabled.
        If sender.text.trim <> "" Then
            cmdOK.Enabled = True
        End If

    End Sub

    '<|-------------------------------------------------------------------------------|>
    'Ham thuc hien: Su kien trong o textbox
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtSo.KeyDown _
    , txtGhiChu.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus to the next control the same way Tab does.
            SendKeys.Send("{TAB}")
        End If

    End Sub

    '<|-------------------------------------------------------------------------------|>
    'Ham thuc hien: Highlight noi dung cua textbox
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtSo.GotFocus _
    , txtGhiChu.GotFocus


        ' sender is late-bound, so this relies on the handled controls being TextBoxes with
        ' ReadOnly and BackColor.
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If

    End Sub

    '<|-------------------------------------------------------------------------------|>
    'Ham thuc hien: UnHighlight noi dung cua textbox
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtSo.LostFocus _
    , txtGhiChu.LostFocus

        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If

    End Sub

#End Region 'Methods

#Region " Terminate Class "
    Public Sub New()
        MyBase.New()
        mintCount += 1

        ' This default drives every procedure name, for example DMUC_FOMiniBar_Insert, _Update,
        ' _Delete and _Load_BySo.
        Me.TableName = "DMUC_FOMiniBar"

    End Sub

    ''' <summary>
    ''' TableName ends up as the Table argument. The default name assigned first is overwritten.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mintCount += 1

        Me.TableName = "DMUC_FOMiniBar"
        'Gan Table Name
        Me.TableName = Table
    End Sub

    ''' <summary>
    ''' Lv can be a ListView, where a new row is appended, or an existing ListViewItem, which is
    ''' filled in place.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Try
            'Khai bao
            Dim Item As ListViewItem
            Dim Lvx As ListView
            Dim nLoop As Integer
            If TypeOf Lv Is ListView Then  'Process is using when Obj TypeOf of Listview
                'Gan Listview
                Lvx = CType(Lv, ListView)
                'Dua Object len ListView
                Item = Lvx.Items.Add("")


                ' Placeholder subitems are added so that later code can write into each column.
                For nLoop = 1 To Lvx.Columns.Count
                    Item.SubItems.Add("")
                Next
            Else
                Item = CType(Lv, ListViewItem)
            End If

            With Item
                .Tag = Me
                ' So is written to the item text when the list view has one or more columns.
                ' With none the text stays empty.
                Select Case Lvx.Columns.Count
                    Case Is >= 1
                        .Text = mvarSo
                End Select

            End With
            Item = Nothing
            Lvx = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function 'ShowToListView

    'Overloading ShowToListView to Append Object To ListView At nPos
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            'Khai bao
            Dim Item As ListViewItem
            Dim Lvx As ListView
            If TypeOf Lv Is ListView Then  'Process is using when Obj TypeOf of Listview
                'Gan Listview
                Lvx = CType(Lv, ListView)
                'Dua Object len ListView
                Item = Lvx.Items(nPos)
            Else
                Item = CType(Lv, ListViewItem)
            End If

            With Item
                .Tag = Me
                Select Case Lvx.Columns.Count
                    Case Is >= 1
                        .Text = mvarSo
                End Select

            End With
            Item = Nothing
            Lvx = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function 'ShowToListView

    'Overloading Copy function to Copy an object
    Public Function Copy(Optional ByVal IsAccess As Boolean = False _
                        , Optional ByVal IsSave As Boolean = False _
                        ) As BFOMiniBar
        Try
            Copy = New BFOMiniBar()
            Copy = CType(Me.MemberwiseClone(), BFOMiniBar)

            'Khong sao chep Primary key
            Copy.ID = 0

            'Obj huu cap phai thuc hien viec nay.
            Copy.ChiTietDinhMucHangHoa = New BFOColChiTietDinhMucHangHoaMiniBar
            Dim objChiTietDinhMucHangHoa As BFOChiTietDinhMucHangHoaMiniBar
            For Each objChiTietDinhMucHangHoa In mvarChiTietDinhMucHangHoa
                ' Each line's copy has ID 0 and Parent 0, so its save inserts a new row. Parent is
                ' set again by the header's Save loop; the original lines are left as they are.
                Dim objCopy As BFOChiTietDinhMucHangHoaMiniBar = objChiTietDinhMucHangHoa.Copy()
                objCopy.Parent = 0
                Copy.ChiTietDinhMucHangHoa.Add(objCopy)
            Next

            If IsSave Then
                If Not IsAccess Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
            Return Copy

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    Overrides Function Delete() As Boolean
        'Ham thuc hien : Delete an object from database by Primary key
        Dim cmd As New SqlClient.SqlCommand

        'Neu Id < 0 thi chua viet xu ly vao day
        If mvarID = 0 Then Return True

        'Xoa ChiTietDinhMucHangHoa theo Parent
        Dim objChiTietDinhMucHangHoa As BFOChiTietDinhMucHangHoaMiniBar
        ' Detail lines are removed before the header row, so no line is left pointing at a deleted
        ' header ID. With an empty detail list no detail delete is called at all.
        For Each objChiTietDinhMucHangHoa In mvarChiTietDinhMucHangHoa
            'Doan code nay khong cho chay khi vong lap do chi chay 1 lan
            objChiTietDinhMucHangHoa.DeleteByParent()
            Exit For
        Next

        cmd = New SqlClient.SqlCommand
        cmd.CommandText = TableName & "_Delete"
        cmd.Connection = DBWork
        cmd.CommandType = CommandType.StoredProcedure

        'Them Para
        cmd.Parameters.AddWithValue("@mvarID", mvarID)

        Try
            cmd.ExecuteNonQuery()
            ' On failure Delete is never set, so the function returns the Boolean default, False.
            Delete = True
        Catch ex As Exception  'Exception for Try 2
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Try
        End Try

        cmd = Nothing

    End Function  'Delete

    Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        'Ham thuc hien : Delete an object from database by Primary key
        Dim cmd As New OleDb.OleDbCommand
        'Neu Id < 0 thi chua viet xu ly vao day
        If mvarID = 0 Then Return True

        'Xoa ChiTietDinhMucHangHoa theo Parent
        Dim objChiTietDinhMucHangHoa As BFOChiTietDinhMucHangHoaMiniBar
        For Each objChiTietDinhMucHangHoa In mvarChiTietDinhMucHangHoa
            'Doan code nay khong cho chay khi vong lap do chi chay 1 lan
            objChiTietDinhMucHangHoa.DeleteByParent(True)
            Exit For
        Next

        cmd = New OleDb.OleDbCommand
        cmd.CommandText = TableName & "_Delete"
        cmd.Connection = ACCWork
        cmd.CommandType = CommandType.StoredProcedure

        'Them Para
        cmd.Parameters.AddWithValue("@mvarID", mvarID)

        Try
            cmd.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception  'Exception for Try 2
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
            Exit Try
        End Try

        cmd = Nothing

    End Function  'Delete

    Overloads Function DeleteByParent() As Boolean
        'Ham thuc hien : Delete an object from database by Primary key

        'Neu Id < 0 thi chua viet xu ly vao day
        Dim cmd As New SqlClient.SqlCommand
        ' Rows are matched on mvarParent. The ID check only makes unsaved objects return True
        ' without touching the database.
        If mvarID = 0 Then Return True

        cmd = New SqlClient.SqlCommand
        cmd.CommandText = TableName & "_Delete_ByParent"
        cmd.Connection = DBWork
        cmd.CommandType = CommandType.StoredProcedure

        'Them Para
        cmd.Parameters.AddWithValue("@mvarParent", mvarParent)

        Try
            cmd.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception  'Exception for Try 2
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Try
        End Try

        cmd = Nothing

    End Function  'DeleteByParent

    Overloads Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        'Ham thuc hien : Delete an object from database by Primary key

        'Neu Id < 0 thi chua viet xu ly vao day
        Dim cmd As New OleDb.OleDbCommand
        If mvarID = 0 Then Return True

        cmd = New OleDb.OleDbCommand
        cmd.CommandText = TableName & "_Delete_ByParent"
        cmd.Connection = ACCWork
        cmd.CommandType = CommandType.StoredProcedure

        'Them Para
        cmd.Parameters.AddWithValue("@mvarParent", mvarParent)

        Try
            cmd.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception  'Exception for Try 2
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
            Exit Try
        End Try

        cmd = Nothing

    End Function  'DeleteByParent

#End Region

End Class  'BFOMiniBar
