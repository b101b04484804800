' Holds one stock item record (code, names, specifications, units, notes, group, prices and flags)
' and moves it between a SQL Server database, an OleDb database, a modal edit form and ListView
' rows. Stored procedures are named by appending a suffix such as "_Load" or "_Insert" to
' TableName, so the same class serves any table whose procedures follow that pattern. Each item
' owns a group object that is loaded after the item's own row, and a collection of component items
' that are saved after the parent has its ID. The form path runs Show, which wires the form's text
' boxes through SetControlToObject before the form fills them.
Imports BLData60
Imports BERPLIB05
Imports System.Windows.Forms
Public Class BLVatTu1
    Inherits BNHBaseDataClass
#Region "Create/Destructor"
    ''' <summary>
    ''' Parameterless form: the group object uses the "DMUC_CHNhomHang" table and TableName is left
    ''' to the base class. Strings start as "" and GUIDs as Guid.Empty, so Save never sends Nothing
    ''' for a text field and assigns a fresh GUID on first save.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarNhomHang = New BLKVatTu60.DMUC_CHNhomHang_Cls("DMUC_CHNhomHang")
        mvarCacVatTuCauThanh = New BLKVatTu60.BLColVatTu1
        ' The shared counter grows on every construction across all instances; the shown code only
        ' increments it.
        mintCount += 1
        mvarDonViTinh = ""
        mvarDonViTinh2 = ""
        mvarGhiChu1 = ""
        mvarGhiChu2 = ""
        mvarMa = ""
        mvarQuyCach = ""
        mvarQuyCachNN = ""
        mvarTen = ""
        mvarTenNN = ""
        mvarFullName = ""
        mvarAccountCode = ""
        ' Guid.Empty marks "no identity yet"; Save replaces it with a new GUID before writing.
        mvarGUID = System.Guid.Empty
        mvarNhomHangGUID = System.Guid.Empty
    End Sub

    ''' <summary>
    ''' Same start-up as the parameterless constructor, but the component collection and this item
    ''' both use TableVatTu, so children built by the collection share the parent's procedure names.
    ''' </summary>
    Public Sub New(ByVal TableVatTu As String)
        MyBase.New()
        mvarNhomHang = New BLKVatTu60.DMUC_CHNhomHang_Cls("DMUC_CHNhomHang")
        mvarCacVatTuCauThanh = New BLKVatTu60.BLColVatTu1(TableVatTu)
        mintCount += 1
        mvarDonViTinh = ""
        mvarDonViTinh2 = ""
        mvarGhiChu1 = ""
        mvarGhiChu2 = ""
        mvarMa = ""
        mvarQuyCach = ""
        mvarQuyCachNN = ""
        mvarTen = ""
        mvarTenNN = ""
        mvarFullName = ""
        mvarAccountCode = ""
        mvarGUID = System.Guid.Empty
        mvarNhomHangGUID = System.Guid.Empty
        Me.TableName = TableVatTu
    End Sub

    ''' <summary>
    ''' Lets the caller name the group table too; the group object then loads through TableNhom's
    ''' procedures instead of the default table.
    ''' </summary>
    Public Sub New(ByVal TableVatTu As String, ByVal TableNhom As String)
        MyBase.New()
        mvarNhomHang = New BLKVatTu60.DMUC_CHNhomHang_Cls(TableNhom)
        mvarCacVatTuCauThanh = New BLKVatTu60.BLColVatTu1(TableVatTu)
        mintCount += 1
        mvarDonViTinh = ""
        mvarDonViTinh2 = ""
        mvarGhiChu1 = ""
        mvarGhiChu2 = ""
        mvarMa = ""
        mvarQuyCach = ""
        mvarQuyCachNN = ""
        mvarTen = ""
        mvarTenNN = ""
        mvarFullName = ""
        mvarAccountCode = ""
        mvarGUID = System.Guid.Empty
        mvarNhomHangGUID = System.Guid.Empty
        Me.TableName = TableVatTu
    End Sub
#End Region

#Region "Member variables"
    ''' <summary>
    ''' Shared across all instances; counts constructions only.
    ''' </summary>
    Private Shared mintCount As Integer
    ''' <summary>
    ''' These controls belong to the edit form, not to this class; SetControlToObject assigns them,
    ''' and WithEvents makes the Handles clauses below fire for them. Until then they are Nothing.
    ''' </summary>
    Private WithEvents txtNhomHang As System.Windows.Forms.TextBox
    Private WithEvents txtMa As System.Windows.Forms.TextBox
    Private WithEvents txtDonGia As System.Windows.Forms.TextBox
    Private WithEvents txtTen As System.Windows.Forms.TextBox
    Private WithEvents txtTenNN As System.Windows.Forms.TextBox
    Private WithEvents txtQuyCach As System.Windows.Forms.TextBox
    Private WithEvents txtQuyCachNN As System.Windows.Forms.TextBox
    Private WithEvents txtDonViTinh As System.Windows.Forms.TextBox
    Private WithEvents txtDonViTinh2 As System.Windows.Forms.TextBox
    Private WithEvents txtGhiChu1 As System.Windows.Forms.TextBox
    Private WithEvents txtGhiChu2 As System.Windows.Forms.TextBox
    Private WithEvents cboPhanLoai As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' 0 means the record is not stored yet: Save inserts instead of updating, and Delete returns
    ''' True without touching the database.
    ''' </summary>
    Private mvarID As Integer
    Private mvarParent As Integer
    Private mvarNhomHang As BLKVatTu60.DMUC_CHNhomHang_Cls
    Private mvarMa As String
    Private mvarTen As String
    Private mvarTenNN As String
    Private mvarQuyCach As String
    Private mvarQuyCachNN As String
    Private mvarDonViTinh As String
    Private mvarDonViTinh2 As String
    Private mvarGhiChu1 As String
    Private mvarGhiChu2 As String
    ''' <summary>
    ''' Components of this item; each is saved with Parent set to this item's ID after this item is
    ''' written.
    ''' </summary>
    Private mvarCacVatTuCauThanh As BLKVatTu60.BLColVatTu1
    Private mvarPhanLoai As Integer
    Private mvarDonGia As Double
    Private mvarOutlet As Integer
    Private mvarGUID As System.Guid
    Private mvarFullName As String
    Private mvarAccountCode As String
    Private mvarImage As System.Drawing.Image
    ''' <summary>
    ''' Sent by Save only when updating and by SaveSync always; a new record takes the group
    ''' object's Guid instead.
    ''' </summary>
    Private mvarNhomHangGUID As System.Guid
    Private mvarDonGiaUSD As Double
    Private mvarIsSetMenu As Boolean
    ''' <summary>
    ''' Initialised inline because no constructor sets it and Save sends it as a parameter.
    ''' </summary>
    Private mvarNumberRef As String = ""
    Private mvarEventGUID As System.Guid
    ''' <summary>
    ''' Stored as its integer value in the row and read back from ordinal 25, so Active is 0,
    ''' Deactive 1 and Delete -1 in the database.
    ''' </summary>
    Public Enum enumStatusRec
        Active = 0
        Deactive = 1
        Delete = -1
    End Enum
    Private mvarStatusRec As enumStatusRec
    Private mvarDaDinhLuong As Boolean
    Private mvarHotelGUID As System.Guid
    Public Property HotelGUID() As System.Guid
        Get
            Return mvarHotelGUID
        End Get
        Set(ByVal Value As System.Guid)
            mvarHotelGUID = Value
        End Set
    End Property
    Public Property DaDinhLuong() As Boolean
        Get
            Return mvarDaDinhLuong
        End Get
        Set(ByVal Value As Boolean)
            mvarDaDinhLuong = Value
        End Set
    End Property
    Public Property StatusRec() As enumStatusRec
        Get
            Return mvarStatusRec
        End Get
        Set(ByVal Value As enumStatusRec)
            mvarStatusRec = Value
        End Set
    End Property
    Public Property EventGUID() As System.Guid
        Get
            Return mvarEventGUID
        End Get
        Set(ByVal Value As System.Guid)
            mvarEventGUID = Value
        End Set
    End Property
    Public Property NumberRef() As String
        Get
            Return mvarNumberRef
        End Get
        Set(ByVal Value As String)
            mvarNumberRef = Value
        End Set
    End Property
    Public Property IsSetMenu() As Boolean
        Get
            Return mvarIsSetMenu
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSetMenu = Value
        End Set
    End Property
    Public Property DonGiaUSD() As Double
        Get
            Return mvarDonGiaUSD
        End Get
        Set(ByVal Value As Double)
            mvarDonGiaUSD = Value
        End Set
    End Property
    Public Property NhomHangGUID() As System.Guid
        Get
            Return mvarNhomHangGUID
        End Get
        Set(ByVal Value As System.Guid)
            mvarNhomHangGUID = Value
        End Set
    End Property
    Public Property GUID() As System.Guid
        Get
            Return mvarGUID
        End Get
        Set(ByVal Value As System.Guid)
            mvarGUID = Value
        End Set
    End Property
    Public Property AccountCode() As String
        Get
            Return mvarAccountCode
        End Get
        Set(ByVal Value As String)
            mvarAccountCode = Value
        End Set
    End Property
    Public Property FullName() As String
        Get
            Return mvarFullName
        End Get
        Set(ByVal Value As String)
            mvarFullName = Value
        End Set
    End Property
    Public Property Outlet() As Integer
        Get
            Return mvarOutlet
        End Get
        Set(ByVal Value As Integer)
            mvarOutlet = Value
        End Set
    End Property

    Public Property DonGia() As Double
        Get
            Return mvarDonGia
        End Get
        Set(ByVal Value As Double)
            mvarDonGia = Value
        End Set
    End Property
    Public Property PhanLoai() As Integer
        Get
            Return mvarPhanLoai
        End Get
        Set(ByVal Value As Integer)
            mvarPhanLoai = Value
        End Set
    End Property
    ''' <summary>
    ''' Replacing the collection changes which children Save writes; LoadAllCacVatTuCauThanh appends
    ''' to whatever collection is set here.
    ''' </summary>
    Public Property CacVatTuCauThanh() As BLKVatTu60.BLColVatTu1
        Get
            Return mvarCacVatTuCauThanh
        End Get
        Set(ByVal objcoll As BLKVatTu60.BLColVatTu1)
            mvarCacVatTuCauThanh = objcoll
        End Set
    End Property
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    ''' <summary>
    ''' ID of the owning item; Save overwrites it on every component with the parent's ID before
    ''' saving that component.
    ''' </summary>
    Public Property Parent() As Integer
        Get
            Return mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    Public Property NhomHang() As BLKVatTu60.DMUC_CHNhomHang_Cls
        Get
            Return mvarNhomHang
        End Get
        Set(ByVal Value As BLKVatTu60.DMUC_CHNhomHang_Cls)
            mvarNhomHang = Value
        End Set
    End Property
    Public Property Ma() As String
        Get
            Return mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property
    Public Property Ten() As String
        Get
            Return mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property
    Public Property TenNN() As String
        Get
            Return mvarTenNN
        End Get
        Set(ByVal Value As String)
            mvarTenNN = Value
        End Set
    End Property
    Public Property QuyCach() As String
        Get
            Return mvarQuyCach
        End Get
        Set(ByVal Value As String)
            mvarQuyCach = Value
        End Set
    End Property
    Public Property QuyCachNN() As String
        Get
            Return mvarQuyCachNN
        End Get
        Set(ByVal Value As String)
            mvarQuyCachNN = Value
        End Set
    End Property
    Public Property DonViTinh() As String
        Get
            Return mvarDonViTinh
        End Get
        Set(ByVal Value As String)
            mvarDonViTinh = Value
        End Set
    End Property
    Public Property DonViTinh2() As String
        Get
            Return mvarDonViTinh2
        End Get
        Set(ByVal Value As String)
            mvarDonViTinh2 = Value
        End Set
    End Property
    Public Property GhiChu1() As String
        Get
            Return mvarGhiChu1
        End Get
        Set(ByVal Value As String)
            mvarGhiChu1 = Value
        End Set
    End Property
    Public Property GhiChu2() As String
        Get
            Return mvarGhiChu2
        End Get
        Set(ByVal Value As String)
            mvarGhiChu2 = Value
        End Set
    End Property
#End Region

#Region "Public"
    ''' <summary>
    ''' Clears the wired form fields and puts "0" in the price box; the group box is left as is.
    ''' Before SetControlToObject has run, the fields are Nothing, the exception is caught, a
    ''' message is shown and False is returned. The parameter is not used.
    ''' </summary>
    Public Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            txtDonGia.Text = "0"
            txtMa.Text = ""
            txtTen.Text = ""
            txtTenNN.Text = ""
            txtQuyCach.Text = ""
            txtQuyCachNN.Text = ""
            txtDonViTinh.Text = ""
            txtDonViTinh2.Text = ""
            txtGhiChu1.Text = ""
            txtGhiChu2.Text = ""
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Opens the modal edit form for this item and returns True only when it closes with
    ''' DialogResult.OK; an exception or any other result gives False. Blank or whitespace-only
    ''' caption and label arguments keep the form's own texts. The form is disposed in Finally
    ''' whatever happens.
    ''' </summary>
    Public Function Show(ByRef NhomHang As BLKVatTu60.DMUC_CHNhomHang_Cls, Optional ByVal frmCaption As String = "", Optional ByVal lblNhom As String = "", Optional ByVal lblQuyCach As String = "") As Boolean
        Dim myFrmVatTu1 As New BLKVatTu60.frmVatTu1
        Try
            With myFrmVatTu1
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                If Trim(lblNhom) <> "" Then .lblNhom.Text = lblNhom
                If Trim(lblQuyCach) <> "" Then .lblQuyCach.Text = lblQuyCach
                ' The form must hold this object before SetControlToObject, because the call is
                ' made through .mObject and wires this object's WithEvents fields to the form's
                ' text boxes before PrepareControls and ShowObject run.
                .mObject = Me
                .NhomHang = NhomHang
                .mObject.SetControlToObject(myFrmVatTu1)
                .PrepareControls()
                .ShowObject()
                .ShowDialog()
                If myFrmVatTu1.DialogResult = Windows.Forms.DialogResult.OK Then
                    Show = True
                Else
                    Show = False
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Show = False
        Finally
            myFrmVatTu1.Dispose() : myFrmVatTu1 = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Copies control references from the form by late binding, so mForm must expose members with
    ''' these exact names; a missing one throws, the message is shown and False is returned.
    ''' Assigning to the WithEvents fields attaches the Enter, focus and blur handlers to those
    ''' controls.
    ''' </summary>
    Public Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            txtNhomHang = mForm.txtNhomHang
            txtDonGia = mForm.txtDonGia
            txtMa = mForm.txtMa
            txtTen = mForm.txtTen
            txtTenNN = mForm.txtTenNN
            txtQuyCach = mForm.txtQuyCach
            txtQuyCachNN = mForm.txtQuyCachNN
            txtDonViTinh = mForm.txtDonViTinh
            txtDonViTinh2 = mForm.txtDonViTinh2
            txtGhiChu1 = mForm.txtGhiChu1
            txtGhiChu2 = mForm.txtGhiChu2
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fills the fields from at most one row of the reader, closes it, then loads the group object
    ''' on the same connection. Returns True whether or not a row existed; on an exception it closes
    ''' the reader if still open, shows the error and falls through returning False.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlClient.SqlDataReader) As Boolean
        Try
            ' Only the first row is used; with no row every field keeps its previous value,
            ' including the group ID used by the load below.
            If myReader.Read Then
                ' Columns are read by ordinal, so the procedure's column order must match these
                ' indexes. IIf evaluates both branches, so GetValue runs even for a null column;
                ' it then returns DBNull, which is discarded.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarMa = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarTen = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarTenNN = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarQuyCach = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarQuyCachNN = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarDonViTinh = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarDonViTinh2 = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                mvarGhiChu1 = IIf(myReader.IsDBNull(9), "", myReader.GetValue(9))
                mvarGhiChu2 = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                ' The group ID comes from the item row, so the group load below fetches the group
                ' this item points to.
                mvarNhomHang.ID = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                mvarPhanLoai = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarDonGia = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
                mvarOutlet = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarGUID = IIf(myReader.IsDBNull(15), System.Guid.Empty, myReader.GetValue(15))
                mvarFullName = IIf(myReader.IsDBNull(16), "", myReader.GetValue(16))
                mvarAccountCode = IIf(myReader.IsDBNull(17), "", myReader.GetValue(17))
                mvarNhomHangGUID = IIf(myReader.IsDBNull(19), System.Guid.Empty, myReader.GetValue(19))
                mvarDonGiaUSD = IIf(myReader.IsDBNull(21), 0, myReader.GetValue(21))
                ' IIf yields 0 for a null flag, which converts to False.
                mvarIsSetMenu = IIf(myReader.IsDBNull(22), 0, myReader.GetValue(22))
                mvarNumberRef = IIf(myReader.IsDBNull(23), "", myReader.GetValue(23))
                mvarEventGUID = IIf(myReader.IsDBNull(24), System.Guid.Empty, myReader.GetValue(24))
                mvarStatusRec = IIf(myReader.IsDBNull(25), 0, myReader.GetValue(25))
                mvarDaDinhLuong = IIf(myReader.IsDBNull(26), 0, myReader.GetValue(26))
                mvarHotelGUID = IIf(myReader.IsDBNull(27), System.Guid.Empty, myReader.GetValue(27))
            End If
            ' The reader must be closed before the group load, because that load runs another
            ' command on the same connection.
            myReader.Close()
            ' The group object inherits this item's data mode and connection so it reads from the
            ' same database.
            mvarNhomHang.DataIOMethod = Me.DataIOMethod
            mvarNhomHang.DBWork = DBWork
            mvarNhomHang.Load()
            Return True
        Catch ex As Exception
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Load() As Boolean
        Try
            Const mName As String = "_Load"
            Dim mySQL As String = TableName & mName
            Dim myCommand As New SqlClient.SqlCommand
            myCommand.CommandText = mySQL
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            ' GetObject closes this reader on both its success and failure paths.
            Dim myReader As SqlClient.SqlDataReader = myCommand.ExecuteReader
            ' GetObject returns True even when no row matched, so this does too.
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception
            Load = False
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same as Load but looks the row up by GUID through TableName_Load_GUID; set GUID before
    ''' calling.
    ''' </summary>
    Public Function LoadGUID() As Boolean
        Try
            Const mName As String = "_Load_GUID"
            Dim mySQL As String = TableName & mName
            Dim myCommand As New SqlClient.SqlCommand
            myCommand.CommandText = mySQL
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarGuid", mvarGUID)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = myCommand.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception
            LoadGUID = False
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Looks the row up by code through TableName_Load_ByMa; with several matching rows only the
    ''' first is read.
    ''' </summary>
    Public Function LoadByMa() As Boolean
        Try
            Const mName As String = "_Load_ByMa"
            Dim mySQL As String = TableName & mName
            Dim myCommand As New SqlClient.SqlCommand
            myCommand.CommandText = mySQL
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = myCommand.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception
            ' No value is assigned here, so the function returns False.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Inserts through TableName_Insert when ID is 0, otherwise updates through TableName_Update,
    ''' then saves every component with its Parent set to this ID. An exception from the command or
    ''' a child shows the message and returns False.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            ' On insert the stored procedure returns the new identity through this output
            ' parameter; the value sent in is 0.
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
        myCommand.Parameters.AddWithValue("@mvarTen", mvarTen)
        myCommand.Parameters.AddWithValue("@mvarTenNN", mvarTenNN)
        myCommand.Parameters.AddWithValue("@mvarQuyCach", mvarQuyCach)
        myCommand.Parameters.AddWithValue("@mvarQuyCachNN", mvarQuyCachNN)
        myCommand.Parameters.AddWithValue("@mvarDonViTinh", mvarDonViTinh)
        myCommand.Parameters.AddWithValue("@mvarDonViTinh2", mvarDonViTinh2)
        myCommand.Parameters.AddWithValue("@mvarGhiChu1", mvarGhiChu1)
        myCommand.Parameters.AddWithValue("@mvarGhiChu2", mvarGhiChu2)
        myCommand.Parameters.AddWithValue("@mvarNhomHang", mvarNhomHang.ID)
        myCommand.Parameters.AddWithValue("@mvarPhanLoai", mvarPhanLoai)
        myCommand.Parameters.AddWithValue("@mvarDonGia", mvarDonGia)
        myCommand.Parameters.AddWithValue("@mvarOutlet", mvarOutlet)
        ' A new GUID is made here and kept on the object, so a later Load by GUID finds the saved
        ' row.
        If mvarGUID = System.Guid.Empty Then mvarGUID = System.Guid.NewGuid
        myCommand.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        myCommand.Parameters.AddWithValue("@mvarFullName", mvarFullName)
        myCommand.Parameters.AddWithValue("@mvarAccountCode", mvarAccountCode)
        ' For a new record the group GUID comes from the group object; an update sends the stored
        ' NhomHangGUID field instead, so changing the group object alone does not change that
        ' column on update.
        If mvarID = 0 Then
            myCommand.Parameters.AddWithValue("@mvarNhomHangGUID", mvarNhomHang.Guid)
        Else
            myCommand.Parameters.AddWithValue("@mvarNhomHangGUID", mvarNhomHangGUID)
        End If
        myCommand.Parameters.AddWithValue("@mvarDonGiaUSD", mvarDonGiaUSD)
        myCommand.Parameters.AddWithValue("@mvarIsSetMenu", mvarIsSetMenu)
        myCommand.Parameters.AddWithValue("@mvarNumberRef", mvarNumberRef)
        myCommand.Parameters.AddWithValue("@mvarEventGUID", mvarEventGUID)
        myCommand.Parameters.AddWithValue("@mvarStatusRec", mvarStatusRec)
        myCommand.Parameters.AddWithValue("@mvarDaDinhLuong", mvarDaDinhLuong)
        Try
            myCommand.ExecuteNonQuery()
            ' The ID must be known before the loop, because each component stores it as its
            ' Parent.
            If mvarID = 0 Then mvarID = myCommand.Parameters("@mvarID").Value
            Dim vatTu As BLVatTu1
            ' Children are written one by one after the parent; each child's own Save also saves
            ' its own components.
            For Each vatTu In mvarCacVatTuCauThanh
                vatTu.Parent = mvarID
                vatTu.Save()
            Next
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Save = False
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' Like Save, but sends only the parameters up to the account code plus the stored NhomHangGUID
    ''' field, so the procedures called must accept that shorter list. Components are still written
    ''' through their full Save.
    ''' </summary>
    Public Function SaveSync() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
        myCommand.Parameters.AddWithValue("@mvarTen", mvarTen)
        myCommand.Parameters.AddWithValue("@mvarTenNN", mvarTenNN)
        myCommand.Parameters.AddWithValue("@mvarQuyCach", mvarQuyCach)
        myCommand.Parameters.AddWithValue("@mvarQuyCachNN", mvarQuyCachNN)
        myCommand.Parameters.AddWithValue("@mvarDonViTinh", mvarDonViTinh)
        myCommand.Parameters.AddWithValue("@mvarDonViTinh2", mvarDonViTinh2)
        myCommand.Parameters.AddWithValue("@mvarGhiChu1", mvarGhiChu1)
        myCommand.Parameters.AddWithValue("@mvarGhiChu2", mvarGhiChu2)
        myCommand.Parameters.AddWithValue("@mvarNhomHang", mvarNhomHang.ID)
        myCommand.Parameters.AddWithValue("@mvarPhanLoai", mvarPhanLoai)
        myCommand.Parameters.AddWithValue("@mvarDonGia", mvarDonGia)
        myCommand.Parameters.AddWithValue("@mvarOutlet", mvarOutlet)
        If mvarGUID = System.Guid.Empty Then mvarGUID = System.Guid.NewGuid
        myCommand.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        myCommand.Parameters.AddWithValue("@mvarFullName", mvarFullName)
        myCommand.Parameters.AddWithValue("@mvarAccountCode", mvarAccountCode)
        myCommand.Parameters.AddWithValue("@mvarNhomHangGUID", mvarNhomHangGUID)
        Try
            myCommand.ExecuteNonQuery()
            If mvarID = 0 Then mvarID = myCommand.Parameters("@mvarID").Value
            Dim vatTu As BLVatTu1
            For Each vatTu In mvarCacVatTuCauThanh
                vatTu.Parent = mvarID
                vatTu.Save()
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' OleDb version of Save that writes through ACCWork. It sends fields only up to DonGia, and
    ''' components are saved through this same overload, so a whole tree goes to the OleDb database.
    ''' </summary>
    Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand
        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        ' OleDb binds stored-procedure parameters by position, not by name, so the order of these
        ' calls must match the procedure's parameter order.
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCommand.Parameters.AddWithValue("@mvarMa", mvarMa)
        myCommand.Parameters.AddWithValue("@mvarTen", mvarTen)
        myCommand.Parameters.AddWithValue("@mvarTenNN", mvarTenNN)
        myCommand.Parameters.AddWithValue("@mvarQuyCach", mvarQuyCach)
        myCommand.Parameters.AddWithValue("@mvarQuyCachNN", mvarQuyCachNN)
        myCommand.Parameters.AddWithValue("@mvarDonViTinh", mvarDonViTinh)
        myCommand.Parameters.AddWithValue("@mvarDonViTinh2", mvarDonViTinh2)
        myCommand.Parameters.AddWithValue("@mvarGhiChu1", mvarGhiChu1)
        myCommand.Parameters.AddWithValue("@mvarGhiChu2", mvarGhiChu2)
        myCommand.Parameters.AddWithValue("@mvarNhomHang", mvarNhomHang.ID)
        myCommand.Parameters.AddWithValue("@mvarPhanLoai", mvarPhanLoai)
        myCommand.Parameters.AddWithValue("@mvarDonGia", mvarDonGia)
        Try
            myCommand.ExecuteNonQuery()
            ' After an insert the new ID is read with SELECT @@IDENTITY on the same connection,
            ' which returns the last identity generated there. If that query fails, False is
            ' returned before any component is saved.
            If mvarID = 0 Then
                Dim tempCommand As New OleDb.OleDbCommand
                Try
                    tempCommand.CommandText = "SELECT @@IDENTITY"
                    tempCommand.Connection = ACCWork
                    mvarID = tempCommand.ExecuteScalar
                Catch Ex As Exception
                    MessageBox.Show(Ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
                tempCommand = Nothing
            End If
            Dim vatTu As BLVatTu1
            For Each vatTu In mvarCacVatTuCauThanh
                vatTu.Parent = mvarID
                vatTu.Save(IsAccess)
            Next
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Save = False
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' Enter moves focus to the next control, so the fields can be filled in with the keyboard.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNhomHang.KeyDown, txtMa.KeyDown, txtTen.KeyDown, txtTenNN.KeyDown, txtQuyCach.KeyDown, txtQuyCachNN.KeyDown, txtDonViTinh.KeyDown, txtDonViTinh2.KeyDown, txtGhiChu1.KeyDown, txtGhiChu2.KeyDown
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' Late-bound access to ReadOnly and BackColor; read-only boxes keep their colour when focused.
    ''' The price box is not in these handler lists.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNhomHang.GotFocus, txtMa.GotFocus, txtTen.GotFocus, txtTenNN.GotFocus, txtQuyCach.GotFocus, txtQuyCachNN.GotFocus, txtDonViTinh.GotFocus, txtDonViTinh2.GotFocus, txtGhiChu1.GotFocus, txtGhiChu2.GotFocus
        If Not sender.ReadOnly Then sender.BackColor = System.Drawing.Color.Yellow
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNhomHang.LostFocus, txtMa.LostFocus, txtTen.LostFocus, txtTenNN.LostFocus, txtQuyCach.LostFocus, txtQuyCachNN.LostFocus, txtDonViTinh.LostFocus, txtDonViTinh2.LostFocus, txtGhiChu1.LostFocus, txtGhiChu2.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = System.Drawing.Color.White
    End Sub

#End Region

#Region "Overrides"
    ''' <summary>
    ''' Appends a new row when given a ListView. Which fields are shown depends on the column count:
    ''' 1 shows Ten; 2 shows Ma, Ten; 3 adds DonViTinh; 4 inserts QuyCach before DonViTinh; 5 or more
    ''' add DonGia. No columns leave the row blank.
    ''' </summary>
    Public Overloads Function ShowToListView(ByRef Lv As Object) As Boolean
        Try
            Dim Lvi As System.Windows.Forms.ListViewItem
            Dim lst As System.Windows.Forms.ListView
            If TypeOf Lv Is System.Windows.Forms.ListView Then
                lst = CType(Lv, System.Windows.Forms.ListView)
                ' Items.Add gives the item one subitem for its own text; the loop adds one per
                ' column, so with 3 columns there are 4 subitems, indexes 0 to 3, and indexes 1
                ' and 2 exist for the writes below.
                Lvi = lst.Items.Add("")
                Dim i As Integer
                For i = 1 To lst.Columns.Count
                    Lvi.SubItems.Add("")
                Next
            Else
                ' When an existing item is passed, it is updated in place and its subitems must
                ' already exist for the column count of its ListView.
                Lvi = CType(Lv, System.Windows.Forms.ListViewItem)
                lst = Lvi.ListView
            End If
            With Lvi
                Select Case lst.Columns.Count
                    Case 1
                        .Text = mvarTen
                    Case 2
                        .Text = mvarMa
                        .SubItems.Item(1).Text = mvarTen
                    Case 3
                        .Text = mvarMa
                        .SubItems.Item(1).Text = mvarTen
                        .SubItems.Item(2).Text = mvarDonViTinh
                    Case 4
                        .Text = mvarMa
                        .SubItems.Item(1).Text = mvarTen
                        .SubItems.Item(2).Text = mvarQuyCach
                        .SubItems.Item(3).Text = mvarDonViTinh
                    Case Is >= 5
                        .Text = mvarMa
                        .SubItems.Item(1).Text = mvarTen
                        .SubItems.Item(2).Text = mvarQuyCach
                        .SubItems.Item(3).Text = mvarDonViTinh
                        ' The price is converted to text with the current culture's number format.
                        .SubItems.Item(4).Text = mvarDonGia
                End Select
                ' The item keeps a reference to this object so selection code can get back the
                ' full record.
                .Tag = Me
            End With
            Lvi = Nothing
            lst = Nothing
            Return True
        Catch ex As Exception
            ' The function returns False after the message because no value is assigned here.
            MessageBox.Show(ex.Message, "Delete Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the item at index nPos rather than adding one; nPos must be a valid index, or the
    ''' exception is caught, shown and False is returned. When a ListViewItem is passed, nPos is
    ''' ignored.
    ''' </summary>
    Public Overloads Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            Dim Lvi As System.Windows.Forms.ListViewItem
            Dim lst As System.Windows.Forms.ListView
            If TypeOf Lv Is System.Windows.Forms.ListView Then
                lst = CType(Lv, System.Windows.Forms.ListView)
                Lvi = lst.Items(nPos)
            Else
                Lvi = CType(Lv, System.Windows.Forms.ListViewItem)
                lst = Lvi.ListView
            End If
            With Lvi
                Select Case lst.Columns.Count
                    Case 1
                        .Text = mvarTen
                    Case 2
                        .Text = mvarMa
                        .SubItems.Item(1).Text = mvarTen
                    Case 3
                        .Text = mvarMa
                        .SubItems.Item(1).Text = mvarTen
                        .SubItems.Item(2).Text = mvarDonViTinh
                    Case 4
                        .Text = mvarMa
                        .SubItems.Item(1).Text = mvarTen
                        .SubItems.Item(2).Text = mvarQuyCach
                        .SubItems.Item(3).Text = mvarDonViTinh
                    Case Is >= 5
                        .Text = mvarMa
                        .SubItems.Item(1).Text = mvarTen
                        .SubItems.Item(2).Text = mvarQuyCach
                        .SubItems.Item(3).Text = mvarDonViTinh
                        .SubItems.Item(4).Text = mvarDonGia
                End Select
                .Tag = Me
            End With
            Lvi = Nothing
            lst = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Delete Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Deletes the row with this ID through TableName_Delete. An unsaved item (ID 0) returns True
    ''' with no database call; a failed command shows the message and falls through returning False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        If mvarID = 0 Then
            Return True
        Else
            myCommand = New SqlClient.SqlCommand
            myCommand.CommandText = TableName & "_Delete"
            myCommand.Connection = DBWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            Try
                myCommand.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Delete Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' Runs TableName_Delete_ByParent with this object's Parent value, deleting every row that has
    ''' that parent. The call is skipped with True when this object's ID is 0.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        If mvarID = 0 Then
            Return True
        Else
            myCommand = New SqlClient.SqlCommand
            myCommand.CommandText = TableName & "_Delete_ByParent"
            myCommand.Connection = DBWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)

            Try
                myCommand.ExecuteNonQuery()
                DeleteByParent = True
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Delete Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                DeleteByParent = False
            End Try
        End If
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' Returning the name makes combo boxes and list boxes that hold this object display its name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarTen
    End Function
    ''' <summary>
    ''' Loads the direct components of this item (rows whose parent is this ID) and appends them to
    ''' the component collection. Rows are appended without clearing the collection, so calling it
    ''' twice adds the same children again. Returns True on success, or False after showing the
    ''' error.
    ''' </summary>
    Public Function LoadAllCacVatTuCauThanh() As Boolean
        Try
            Const mName As String = "_Load_AllChildrent"
            Dim mySQL As String = TableName & mName
            Dim myCommand As New SqlClient.SqlCommand
            myCommand.CommandText = mySQL
            myCommand.Connection = DBWork
            myCommand.Parameters.AddWithValue("@mvarParent", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = myCommand.ExecuteReader
            Dim vatTu As BLVatTu1
            ' All rows are copied into arrays first and the reader closed, because each child's
            ' group load below runs its own command on the same connection, which cannot happen
            ' while this reader is still open.
            Dim colvalues As New System.Collections.ArrayList

            While myReader.Read
                Dim values(myReader.FieldCount - 1) As Object
                myReader.GetValues(values)
                colvalues.Add(values)
            End While
            myReader.Close()
            Dim obj As Object
            For Each obj In colvalues
                ' Each child is built with the parameterless constructor, then given this item's
                ' table name, connections, data mode and title so its own Load and Save use the
                ' same procedures.
                vatTu = New BLKVatTu60.BLVatTu1
                vatTu.TableName = TableName
                vatTu.DBWork = DBWork
                vatTu.ACCWork = ACCWork
                vatTu.DataIOMethod = DataIOMethod
                vatTu.Title = Title
                ' Only ordinals 0 to 14 are copied; GUIDs, prices in USD, flags and the other
                ' later fields stay at their defaults on children loaded this way.
                vatTu.ID = obj(0)

                vatTu.Parent = obj(1)
                vatTu.Ma = obj(2).ToString.Trim()
                vatTu.Ten = obj(3).ToString.Trim()
                vatTu.TenNN = obj(4).ToString.Trim()
                vatTu.QuyCach = obj(5).ToString.Trim()
                vatTu.QuyCachNN = obj(6).ToString.Trim()
                vatTu.DonViTinh = obj(7).ToString.Trim()
                vatTu.DonViTinh2 = obj(8).ToString.Trim()
                vatTu.GhiChu1 = obj(9).ToString.Trim()
                vatTu.GhiChu2 = obj(10).ToString.Trim()

                vatTu.NhomHang.ID = obj(11)

                vatTu.PhanLoai = obj(12)
                vatTu.DonGia = obj(13)
                vatTu.Outlet = (obj(14))
                vatTu.DBWork = DBWork
                vatTu.TableName = TableName
                vatTu.DataIOMethod = DataIOMethod
                vatTu.NhomHang.DBWork = DBWork
                vatTu.NhomHang.DataIOMethod = DataIOMethod
                ' The child's group keeps the default "DMUC_CHNhomHang" table unless this item's
                ' group has a table name to copy.
                If Not mvarNhomHang.TableName Is Nothing Then vatTu.NhomHang.TableName = mvarNhomHang.TableName
                vatTu.NhomHang.Load()
                ' Grandchildren are not loaded; call this method on a child to read its own
                ' components.
                Me.mvarCacVatTuCauThanh.Add(vatTu)
                vatTu = Nothing
            Next
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
End Class
