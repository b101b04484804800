' Holds one KhoHang record in its mvar fields, moves it between those fields and a modal
' frmKhoHang form, and reads, writes and deletes it through stored procedures whose names are
' TableName plus a suffix. Each data method has two forms: one runs on DBWork with SqlClient, and
' the other, picked by passing IsAccess, runs on ACCWork with OleDb. Show drives the edit path. It
' binds the form's text boxes (SetControlToObject), fills them (ShowObject), shows the dialog, and
' on OK copies the edits back (TakeObject). Load, Save and ShowToListView all read and write the
' same mvar fields. Option Strict Off is needed here for late-bound form and sender members and
' for the implicit Object, String and number conversions.
Option Strict Off
Option Explicit On 
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports BLData60

''' <summary>
''' TableName, Title, DBWork and ACCWork come from the base class. This class only uses them:
''' TableName builds every procedure name, Title is the caption of every error box, and DBWork and
''' ACCWork are the connections for the two command types.
''' </summary>
Public Class BLKhoHang
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' These boxes stay Nothing until SetControlToObject binds them, so ResetControls, ShowObject
    ''' and TakeObject fail before that. Because they are WithEvents, binding a box attaches the
    ''' Handles routines at the end of the class, and rebinding moves those handlers to the new box.
    ''' </summary>
    Private WithEvents txtGeoCode As System.Windows.Forms.TextBox
    Private WithEvents txtMa As System.Windows.Forms.TextBox
    Private WithEvents txtTen As System.Windows.Forms.TextBox
    Private WithEvents txtDiaChi As System.Windows.Forms.TextBox
    Private WithEvents txtDiaChiText As System.Windows.Forms.TextBox
    Private WithEvents txtGiamDoc As System.Windows.Forms.TextBox

    Private WithEvents txtDienThoai As System.Windows.Forms.TextBox
    Private WithEvents txtFax As System.Windows.Forms.TextBox

    Private WithEvents txtTaiKhoan As System.Windows.Forms.TextBox
    Private WithEvents txtMaSoThue As System.Windows.Forms.TextBox

    Private WithEvents txtKeToanTruong As System.Windows.Forms.TextBox
    Private WithEvents txtNguoiGiaoDich As System.Windows.Forms.TextBox

    Private WithEvents txtWebSite As System.Windows.Forms.TextBox
    Private WithEvents txtEmail As System.Windows.Forms.TextBox
    Private WithEvents txtGhiChu As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Store3 and Store4, like GeoCode and DiaChi, also route KeyPress through Check_NumberData, so
    ''' only keys that IsNumber accepts reach them.
    ''' </summary>
    Private WithEvents txtStore1 As System.Windows.Forms.TextBox
    Private WithEvents txtStore2 As System.Windows.Forms.TextBox
    Private WithEvents txtStore3 As System.Windows.Forms.TextBox
    Private WithEvents txtStore4 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Shared by all instances. It is raised by one in each New and never lowered in this class, so
    ''' it counts the objects created in the process, not the live ones.
    ''' </summary>
    Private Shared mintCount As Integer
    ''' <summary>
    ''' Zero marks a record that is not in the database yet. Save inserts when it is 0 and updates
    ''' otherwise, and both Delete forms and DeleteByGeoCode return True at once when it is 0.
    ''' </summary>
    Dim mvarID As Integer
    Dim mvarGeoCode As Integer
    Dim mvarMa As String = ""
    Dim mvarTen As String = ""
    Dim mvarDiaChi As BLData60.BLDiaChi
    Dim mvarDiaChiText As String = ""
    Dim mvarGiamDoc As String = ""
    Dim mvarDienThoai As String = ""
    Dim mvarFax As String = ""
    Dim mvarTaiKhoan As String = ""
    Dim mvarMaSoThue As String = ""
    Dim mvarKeToanTruong As String = ""
    Dim mvarNguoiGiaoDich As String = ""
    Dim mvarWebSite As String = ""
    Dim mvarEmail As String = ""
    Dim mvarGhiChu As String = ""
    Dim mvarStore1 As String = ""
    Dim mvarStore2 As String = ""
    ''' <summary>
    ''' Store3 and Store4 load as 0 from a null column, while the string fields load as "".
    ''' </summary>
    Dim mvarStore3 As Integer
    Dim mvarStore4 As Double

    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Public Property GeoCode() As Integer
        Get
            GeoCode = mvarGeoCode
        End Get
        Set(ByVal Value As Integer)
            mvarGeoCode = Value
        End Set
    End Property

    Public Property Ma() As String
        Get
            Ma = mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property

    Public Property Ten() As String
        Get
            Ten = mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter replaces the address object outright. Setting it to Nothing makes ShowObject,
    ''' Load, LoadByMa and Save fail on the member access.
    ''' </summary>
    Public Property DiaChi() As BLDiaChi
        Get
            DiaChi = mvarDiaChi
        End Get
        Set(ByVal Value As BLDiaChi)
            mvarDiaChi = Value
        End Set
    End Property

    Public Property DiaChiText() As String
        Get
            DiaChiText = mvarDiaChiText
        End Get
        Set(ByVal Value As String)
            mvarDiaChiText = Value
        End Set
    End Property

    Public Property GiamDoc() As String
        Get
            GiamDoc = mvarGiamDoc
        End Get
        Set(ByVal Value As String)
            mvarGiamDoc = Value
        End Set
    End Property

    Public Property DienThoai() As String
        Get
            DienThoai = mvarDienThoai
        End Get
        Set(ByVal Value As String)
            mvarDienThoai = Value
        End Set
    End Property


    Public Property Fax() As String
        Get
            Fax = mvarFax
        End Get
        Set(ByVal Value As String)
            mvarFax = Value
        End Set
    End Property

    Public Property TaiKhoan() As String
        Get
            TaiKhoan = mvarTaiKhoan
        End Get
        Set(ByVal Value As String)
            mvarTaiKhoan = Value
        End Set
    End Property

    Public Property MaSoThue() As String
        Get
            MaSoThue = mvarMaSoThue
        End Get
        Set(ByVal Value As String)
            mvarMaSoThue = Value
        End Set
    End Property

    Public Property KeToanTruong() As String
        Get
            KeToanTruong = mvarKeToanTruong
        End Get
        Set(ByVal Value As String)
            mvarKeToanTruong = Value
        End Set
    End Property

    Public Property NguoiGiaoDich() As String
        Get
            NguoiGiaoDich = mvarNguoiGiaoDich
        End Get
        Set(ByVal Value As String)
            mvarNguoiGiaoDich = Value
        End Set
    End Property


    Public Property WebSite() As String
        Get
            WebSite = mvarWebSite
        End Get
        Set(ByVal Value As String)
            mvarWebSite = Value
        End Set
    End Property

    Public Property Email() As String
        Get
            Email = mvarEmail
        End Get
        Set(ByVal Value As String)
            mvarEmail = Value
        End Set
    End Property

    Public Property GhiChu() As String
        Get
            GhiChu = mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property

    Public Property Store1() As String
        Get
            Store1 = mvarStore1
        End Get
        Set(ByVal Value As String)
            mvarStore1 = Value
        End Set
    End Property

    Public Property Store2() As String
        Get
            Store2 = mvarStore2
        End Get
        Set(ByVal Value As String)
            mvarStore2 = Value
        End Set
    End Property

    Public Property Store3() As Integer
        Get
            Store3 = mvarStore3
        End Get
        Set(ByVal Value As Integer)
            mvarStore3 = Value
        End Set
    End Property

    Public Property Store4() As Double
        Get
            Store4 = mvarStore4
        End Get
        Set(ByVal Value As Double)
            mvarStore4 = Value
        End Set
    End Property


    ''' <summary>
    ''' Returns True only when the dialog closed with OK and the edits were copied back. Any other
    ''' result leaves the fields as they were before the call. A blank or all-space caption keeps
    ''' the form's own Text. An exception is shown in a message box and the method returns False.
    ''' </summary>
    Public Function Show(Optional ByRef frmCaption As String = "") As Boolean
        Dim frmKhoHang As New frmKhoHang
        Try
            If Trim(frmCaption) <> "" Then frmKhoHang.Text = frmCaption
            ' Binding has to come before ShowObject, because ShowObject writes into the bound
            ' boxes. If it came later, it would write into Nothing or into boxes from an earlier
            ' form.
            SetControlToObject(frmKhoHang)
            ShowObject()
            frmKhoHang.ShowDialog()
            ' ShowDialog blocks until the form closes, so DialogResult is final when it is read
            ' here.
            If frmKhoHang.DialogResult = DialogResult.OK Then
                TakeObject()
                Show = True
            Else
                Show = False
            End If
            ' The form is disposed only after TakeObject has read the boxes. The fields keep
            ' references to these disposed boxes until the next SetControlToObject.
            frmKhoHang.Dispose()
            frmKhoHang = Nothing
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            Show = False
        End Try
    End Function

    ''' <summary>
    ''' mForm is late bound, so it must expose text boxes with exactly these member names. A missing
    ''' name throws, the error is shown, and False is returned. Any boxes assigned before the
    ''' failure stay bound.
    ''' </summary>
    Public Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            txtGeoCode = mForm.txtGeoCode
            txtMa = mForm.txtMa
            txtTen = mForm.txtTen
            txtDiaChi = mForm.txtDiaChi
            txtDiaChiText = mForm.txtDiaChiText
            txtGiamDoc = mForm.txtGiamDoc
            txtDienThoai = mForm.txtDienThoai
            txtFax = mForm.txtFax
            txtTaiKhoan = mForm.txtTaiKhoan
            txtMaSoThue = mForm.txtMaSoThue
            txtKeToanTruong = mForm.txtKeToanTruong
            txtNguoiGiaoDich = mForm.txtNguoiGiaoDich
            txtWebSite = mForm.txtWebSite
            txtEmail = mForm.txtEmail
            txtGhiChu = mForm.txtGhiChu
            txtStore1 = mForm.txtStore1
            txtStore2 = mForm.txtStore2
            txtStore3 = mForm.txtStore3
            txtStore4 = mForm.txtStore4

            SetControlToObject = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            SetControlToObject = False
        End Try
    End Function

    ''' <summary>
    ''' Blanks every bound box and leaves the mvar fields alone. If TakeObject runs afterwards, it
    ''' stores "" into each string field.
    ''' </summary>
    Public Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            txtGeoCode.Text = ""
            txtMa.Text = ""
            txtTen.Text = ""
            txtDiaChi.Text = ""
            txtDiaChiText.Text = ""
            txtGiamDoc.Text = ""
            txtDienThoai.Text = ""
            txtFax.Text = ""
            txtTaiKhoan.Text = ""
            txtMaSoThue.Text = ""
            txtKeToanTruong.Text = ""
            txtNguoiGiaoDich.Text = ""
            txtWebSite.Text = ""
            txtEmail.Text = ""
            txtGhiChu.Text = ""
            txtStore1.Text = ""
            txtStore2.Text = ""
            txtStore3.Text = ""
            txtStore4.Text = ""

            ResetControls = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            ResetControls = False
        End Try
    End Function

    ''' <summary>
    ''' Numbers are turned into text implicitly, so a mvarStore4 of 2.5 shows as "2.5" in the
    ''' current culture's format. txtDiaChi receives the address's DienGiai, not its ID.
    ''' </summary>
    Protected Friend Function ShowObject() As Boolean
        Try
            txtGeoCode.Text = mvarGeoCode
            txtMa.Text = mvarMa
            txtTen.Text = mvarTen
            txtDiaChi.Text = mvarDiaChi.DienGiai
            txtDiaChiText.Text = mvarDiaChiText
            txtGiamDoc.Text = mvarGiamDoc
            txtDienThoai.Text = mvarDienThoai
            txtFax.Text = mvarFax
            txtTaiKhoan.Text = mvarTaiKhoan
            txtMaSoThue.Text = mvarMaSoThue
            txtKeToanTruong.Text = mvarKeToanTruong
            txtNguoiGiaoDich.Text = mvarNguoiGiaoDich
            txtWebSite.Text = mvarWebSite
            txtEmail.Text = mvarEmail
            txtGhiChu.Text = mvarGhiChu
            txtStore1.Text = mvarStore1
            txtStore2.Text = mvarStore2
            txtStore3.Text = mvarStore3
            txtStore4.Text = mvarStore4
            ShowObject = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            ShowObject = False
        End Try
    End Function

    ''' <summary>
    ''' Copies back only the trimmed string fields, so "  K01 " becomes "K01". GeoCode, DiaChi,
    ''' Store3, Store4 and ID are never read from their boxes, and typing into those boxes leaves
    ''' the fields unchanged. On an exception the result stays at its default of False, and fields
    ''' assigned before the failure keep their new values.
    ''' </summary>
    Protected Friend Function TakeObject() As Boolean
        Try
            mvarMa = txtMa.Text.Trim
            mvarTen = txtTen.Text.Trim
            mvarDiaChiText = txtDiaChiText.Text.Trim
            mvarGiamDoc = txtGiamDoc.Text.Trim
            mvarDienThoai = txtDienThoai.Text.Trim
            mvarFax = txtFax.Text.Trim
            mvarTaiKhoan = txtTaiKhoan.Text.Trim
            mvarMaSoThue = txtMaSoThue.Text.Trim
            mvarKeToanTruong = txtKeToanTruong.Text.Trim
            mvarNguoiGiaoDich = txtNguoiGiaoDich.Text.Trim
            mvarWebSite = txtWebSite.Text.Trim
            mvarEmail = txtEmail.Text.Trim
            mvarGhiChu = txtGhiChu.Text.Trim
            mvarStore1 = txtStore1.Text.Trim
            mvarStore2 = txtStore2.Text.Trim
            TakeObject = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Function
    Public Overloads Overrides Function Load() As Boolean
        Dim sSQL As String
        sSQL = TableName & "_Load"
        Dim myData As New SqlCommand
        myData.CommandText = sSQL
        myData.Connection = DBWork
        myData.Parameters.Add("@mvarID", mvarID)
        myData.CommandType = CommandType.StoredProcedure
        Dim recData As SqlDataReader = myData.ExecuteReader
        If recData.Read Then
            ' IIf evaluates both branches, so GetValue runs even on a null column and returns
            ' DBNull, which the test then discards in favour of 0 or "". The chosen Object is
            ' converted implicitly to the field's type, so a column 18 value must fit an Integer.
            mvarID = IIf(recData.IsDBNull(0), 0, recData.GetValue(0))
            mvarGeoCode = IIf(recData.IsDBNull(1), 0, recData.GetValue(1))
            mvarMa = IIf(recData.IsDBNull(2), "", recData.GetValue(2))
            mvarTen = IIf(recData.IsDBNull(3), "", recData.GetValue(3))
            ' Only the address key comes from this row. The rest of the address is filled by
            ' mvarDiaChi.Load after the reader closes.
            mvarDiaChi.ID = IIf(recData.IsDBNull(4), 0, recData.GetValue(4))
            mvarDiaChiText = IIf(recData.IsDBNull(5), "", recData.GetValue(5))
            mvarGiamDoc = IIf(recData.IsDBNull(6), "", recData.GetValue(6))
            mvarDienThoai = IIf(recData.IsDBNull(7), "", recData.GetValue(7))
            mvarFax = IIf(recData.IsDBNull(8), "", recData.GetValue(8))
            mvarTaiKhoan = IIf(recData.IsDBNull(9), "", recData.GetValue(9))
            mvarMaSoThue = IIf(recData.IsDBNull(10), "", recData.GetValue(10))
            mvarKeToanTruong = IIf(recData.IsDBNull(11), "", recData.GetValue(11))
            mvarNguoiGiaoDich = IIf(recData.IsDBNull(12), "", recData.GetValue(12))
            mvarWebSite = IIf(recData.IsDBNull(13), "", recData.GetValue(13))
            mvarEmail = IIf(recData.IsDBNull(14), "", recData.GetValue(14))
            mvarGhiChu = IIf(recData.IsDBNull(15), "", recData.GetValue(15))
            mvarStore1 = IIf(recData.IsDBNull(16), "", recData.GetValue(16))
            mvarStore2 = IIf(recData.IsDBNull(17), "", recData.GetValue(17))
            mvarStore3 = IIf(recData.IsDBNull(18), 0, recData.GetValue(18))
            mvarStore4 = IIf(recData.IsDBNull(19), 0, recData.GetValue(19))
            Load = True
        End If
        ' The reader must be closed before mvarDiaChi.Load, because a SqlConnection without
        ' multiple active result sets cannot run a second command while a reader is open. The
        ' address load runs even when no row was found.
        recData.Close()
        mvarDiaChi.Load()
        myData = Nothing
    End Function

    ''' <summary>
    ''' Same column mapping as the SqlClient form, but over ACCWork, and wrapped in Try so that
    ''' errors show a message and return False. The IsAccess argument only selects this overload;
    ''' its value is not read.
    ''' </summary>
    Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim sSQL As String

        sSQL = TableName & "_Load"
        Dim myData As New OleDb.OleDbCommand
        myData.CommandText = sSQL
        myData.Connection = ACCWork
        myData.Parameters.Add("@mvarID", mvarID)
        myData.CommandType = CommandType.StoredProcedure
        Try
            Dim recData As OleDb.OleDbDataReader = myData.ExecuteReader
            If recData.Read Then
                mvarID = IIf(recData.IsDBNull(0), 0, recData.GetValue(0))
                mvarGeoCode = IIf(recData.IsDBNull(1), 0, recData.GetValue(1))
                mvarMa = IIf(recData.IsDBNull(2), "", recData.GetValue(2))
                mvarTen = IIf(recData.IsDBNull(3), "", recData.GetValue(3))
                mvarDiaChi.ID = IIf(recData.IsDBNull(4), 0, recData.GetValue(4))
                mvarDiaChiText = IIf(recData.IsDBNull(5), "", recData.GetValue(5))
                mvarGiamDoc = IIf(recData.IsDBNull(6), "", recData.GetValue(6))
                mvarDienThoai = IIf(recData.IsDBNull(7), "", recData.GetValue(7))
                mvarFax = IIf(recData.IsDBNull(8), "", recData.GetValue(8))
                mvarTaiKhoan = IIf(recData.IsDBNull(9), "", recData.GetValue(9))
                mvarMaSoThue = IIf(recData.IsDBNull(10), "", recData.GetValue(10))
                mvarKeToanTruong = IIf(recData.IsDBNull(11), "", recData.GetValue(11))
                mvarNguoiGiaoDich = IIf(recData.IsDBNull(12), "", recData.GetValue(12))
                mvarWebSite = IIf(recData.IsDBNull(13), "", recData.GetValue(13))
                mvarEmail = IIf(recData.IsDBNull(14), "", recData.GetValue(14))
                mvarGhiChu = IIf(recData.IsDBNull(15), "", recData.GetValue(15))
                mvarStore1 = IIf(recData.IsDBNull(16), "", recData.GetValue(16))
                mvarStore2 = IIf(recData.IsDBNull(17), "", recData.GetValue(17))
                mvarStore3 = IIf(recData.IsDBNull(18), 0, recData.GetValue(18))
                mvarStore4 = IIf(recData.IsDBNull(19), 0, recData.GetValue(19))
                Load = True
            End If
            recData.Close()
            ' Loads the address through its own Access overload, so both records come from the
            ' same OleDb source.
            mvarDiaChi.Load(True)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Load = False
        End Try
        myData = Nothing
    End Function

    ''' <summary>
    ''' Looks the record up by the current mvarMa through TableName_Load_ByMa, and column 2 then
    ''' overwrites Ma with the stored value. Returns True whenever no exception occurs, even if no
    ''' row matched. For example, a new object with ID 0 and an unknown Ma returns True with ID
    ''' still 0, so callers must check ID to know whether anything was found. On an exception the
    ''' result stays False.
    ''' </summary>
    Public Overloads Function LoadByMa() As Boolean
        Try
            Dim sSQL As String
            sSQL = TableName & "_Load_ByMa"
            Dim myData As New SqlCommand
            myData.CommandText = sSQL
            myData.Connection = DBWork
            myData.Parameters.Add("@mvarMa", mvarMa)
            myData.CommandType = CommandType.StoredProcedure
            Dim recData As SqlDataReader = myData.ExecuteReader
            If recData.Read Then
                mvarID = IIf(recData.IsDBNull(0), 0, recData.GetValue(0))
                mvarGeoCode = IIf(recData.IsDBNull(1), 0, recData.GetValue(1))
                mvarMa = IIf(recData.IsDBNull(2), "", recData.GetValue(2))
                mvarTen = IIf(recData.IsDBNull(3), "", recData.GetValue(3))
                mvarDiaChi.ID = IIf(recData.IsDBNull(4), 0, recData.GetValue(4))
                mvarDiaChiText = IIf(recData.IsDBNull(5), "", recData.GetValue(5))
                mvarGiamDoc = IIf(recData.IsDBNull(6), "", recData.GetValue(6))
                mvarDienThoai = IIf(recData.IsDBNull(7), "", recData.GetValue(7))
                mvarFax = IIf(recData.IsDBNull(8), "", recData.GetValue(8))
                mvarTaiKhoan = IIf(recData.IsDBNull(9), "", recData.GetValue(9))
                mvarMaSoThue = IIf(recData.IsDBNull(10), "", recData.GetValue(10))
                mvarKeToanTruong = IIf(recData.IsDBNull(11), "", recData.GetValue(11))
                mvarNguoiGiaoDich = IIf(recData.IsDBNull(12), "", recData.GetValue(12))
                mvarWebSite = IIf(recData.IsDBNull(13), "", recData.GetValue(13))
                mvarEmail = IIf(recData.IsDBNull(14), "", recData.GetValue(14))
                mvarGhiChu = IIf(recData.IsDBNull(15), "", recData.GetValue(15))
                mvarStore1 = IIf(recData.IsDBNull(16), "", recData.GetValue(16))
                mvarStore2 = IIf(recData.IsDBNull(17), "", recData.GetValue(17))
                mvarStore3 = IIf(recData.IsDBNull(18), 0, recData.GetValue(18))
                mvarStore4 = IIf(recData.IsDBNull(19), 0, recData.GetValue(19))
            End If
            ' The reader is closed before the address load for the same one-reader-per-connection
            ' reason as in Load.
            recData.Close()
            mvarDiaChi.Load()
            myData = Nothing
            LoadByMa = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The OleDb form of LoadByMa. It has the same True-on-no-match behaviour and loads the address
    ''' through its Access overload.
    ''' </summary>
    Public Overloads Function LoadByMa(ByVal IsAccess As Boolean) As Boolean
        Try
            Dim sSQL As String
            sSQL = TableName & "_Load_ByMa"
            Dim myData As New OleDb.OleDbCommand
            myData.CommandText = sSQL
            myData.Connection = ACCWork
            myData.Parameters.Add("@mvarMa", mvarMa)
            myData.CommandType = CommandType.StoredProcedure
            Dim recData As OleDb.OleDbDataReader = myData.ExecuteReader
            If recData.Read Then
                mvarID = IIf(recData.IsDBNull(0), 0, recData.GetValue(0))
                mvarGeoCode = IIf(recData.IsDBNull(1), 0, recData.GetValue(1))
                mvarMa = IIf(recData.IsDBNull(2), "", recData.GetValue(2))
                mvarTen = IIf(recData.IsDBNull(3), "", recData.GetValue(3))
                mvarDiaChi.ID = IIf(recData.IsDBNull(4), 0, recData.GetValue(4))
                mvarDiaChiText = IIf(recData.IsDBNull(5), "", recData.GetValue(5))
                mvarGiamDoc = IIf(recData.IsDBNull(6), "", recData.GetValue(6))
                mvarDienThoai = IIf(recData.IsDBNull(7), "", recData.GetValue(7))
                mvarFax = IIf(recData.IsDBNull(8), "", recData.GetValue(8))
                mvarTaiKhoan = IIf(recData.IsDBNull(9), "", recData.GetValue(9))
                mvarMaSoThue = IIf(recData.IsDBNull(10), "", recData.GetValue(10))
                mvarKeToanTruong = IIf(recData.IsDBNull(11), "", recData.GetValue(11))
                mvarNguoiGiaoDich = IIf(recData.IsDBNull(12), "", recData.GetValue(12))
                mvarWebSite = IIf(recData.IsDBNull(13), "", recData.GetValue(13))
                mvarEmail = IIf(recData.IsDBNull(14), "", recData.GetValue(14))
                mvarGhiChu = IIf(recData.IsDBNull(15), "", recData.GetValue(15))
                mvarStore1 = IIf(recData.IsDBNull(16), "", recData.GetValue(16))
                mvarStore2 = IIf(recData.IsDBNull(17), "", recData.GetValue(17))
                mvarStore3 = IIf(recData.IsDBNull(18), 0, recData.GetValue(18))
                mvarStore4 = IIf(recData.IsDBNull(19), 0, recData.GetValue(19))
            End If
            recData.Close()
            mvarDiaChi.Load(True)
            myData = Nothing
            LoadByMa = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overloads Overrides Function Save() As Boolean
        'insert 
        Dim myData As New SqlCommand
        If mvarID = 0 Then
            myData.CommandText = TableName & "_Insert"
            myData.Parameters.Add("@mvarID", mvarID)
            myData.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            myData.Parameters.Add("@mvarID", mvarID)
            myData.CommandText = TableName & "_Update"
        End If
        myData.Connection = DBWork
        myData.CommandType = CommandType.StoredProcedure
        myData.Parameters.Add("@mvarGeoCode", mvarGeoCode)
        myData.Parameters.Add("@mvarMa", mvarMa)
        myData.Parameters.Add("@mvarTen", mvarTen)
        ' Only the address key is written. This method does not save the address object itself.
        myData.Parameters.Add("@mvarDiaChi", mvarDiaChi.ID)
        myData.Parameters.Add("@mvarDiaChiText", mvarDiaChiText)
        myData.Parameters.Add("@mvarGiamDoc", mvarGiamDoc)

        myData.Parameters.Add("@mvarDienThoai", mvarDienThoai)
        myData.Parameters.Add("@mvarFax", mvarFax)

        myData.Parameters.Add("@mvarTaiKhoan", mvarTaiKhoan)
        myData.Parameters.Add("@mvarMaSoThue", mvarMaSoThue)

        myData.Parameters.Add("@mvarKeToanTruong", mvarKeToanTruong)
        myData.Parameters.Add("@mvarNguoiGiaoDich", mvarNguoiGiaoDich)

        myData.Parameters.Add("@mvarWebSite", mvarWebSite)
        myData.Parameters.Add("@mvarEmail", mvarEmail)
        myData.Parameters.Add("@mvarGhiChu", mvarGhiChu)

        myData.Parameters.Add("@mvarStore1", mvarStore1)
        myData.Parameters.Add("@mvarStore2", mvarStore2)
        myData.Parameters.Add("@mvarStore3", mvarStore3)
        myData.Parameters.Add("@mvarStore4", mvarStore4)

        Try
            myData.ExecuteNonQuery()
            ' Reads the key back from the output parameter, converting the Object value
            ' implicitly. The test uses mvarID before it is reassigned, so it is true only for the
            ' insert path.
            If mvarID = 0 Then mvarID = myData.Parameters("@mvarID").Value
            Save = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myData = Nothing
    End Function


    ''' <summary>
    ''' OleDb passes parameters by position, so the Add order must match the query's parameter list.
    ''' On insert there is no ID parameter and GeoCode comes first. On update the ID is added first,
    ''' ahead of the other fields.
    ''' </summary>
    Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim myData As New OleDb.OleDbCommand
        If mvarID = 0 Then
            myData.CommandText = TableName & "_Insert"
        Else
            myData.Parameters.Add("@mvarID", mvarID)
            myData.CommandText = TableName & "_Update"
        End If
        myData.Connection = ACCWork
        myData.CommandType = CommandType.StoredProcedure
        myData.Parameters.Add("@mvarGeoCode", mvarGeoCode)
        myData.Parameters.Add("@mvarMa", mvarMa)
        myData.Parameters.Add("@mvarTen", mvarTen)
        myData.Parameters.Add("@mvarDiaChi", mvarDiaChi.ID)
        myData.Parameters.Add("@mvarDiaChiText", mvarDiaChiText)
        myData.Parameters.Add("@mvarGiamDoc", mvarGiamDoc)

        myData.Parameters.Add("@mvarDienThoai", mvarDienThoai)
        myData.Parameters.Add("@mvarFax", mvarFax)

        myData.Parameters.Add("@mvarTaiKhoan", mvarTaiKhoan)
        myData.Parameters.Add("@mvarMaSoThue", mvarMaSoThue)

        myData.Parameters.Add("@mvarKeToanTruong", mvarKeToanTruong)
        myData.Parameters.Add("@mvarNguoiGiaoDich", mvarNguoiGiaoDich)

        myData.Parameters.Add("@mvarWebSite", mvarWebSite)
        myData.Parameters.Add("@mvarEmail", mvarEmail)
        myData.Parameters.Add("@mvarGhiChu", mvarGhiChu)

        myData.Parameters.Add("@mvarStore1", mvarStore1)
        myData.Parameters.Add("@mvarStore2", mvarStore2)
        myData.Parameters.Add("@mvarStore3", mvarStore3)
        myData.Parameters.Add("@mvarStore4", mvarStore4)

        Try
            myData.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim newData As New OleDb.OleDbCommand
                newData.Connection = ACCWork
                ' @@IDENTITY returns the last autonumber generated on this connection. That is why
                ' it runs on ACCWork straight after the insert, before any other insert can happen
                ' on it.
                newData.CommandText = "SELECT @@IDENTITY"    'Return the value last entered as ID of table has Auto field
                Try
                    ' ExecuteScalar returns an Object, which is converted implicitly to Integer.
                    ' If this step fails, the row is already inserted, but mvarID stays 0 and
                    ' False is returned.
                    mvarID = newData.ExecuteScalar  'Return new ID of record has been entered.
                    newData = Nothing
                Catch ex As Exception
                    newData = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Save = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        myData = Nothing
    End Function
    ''' <summary>
    ''' Turns Enter into a Tab keystroke, which moves the focus to the next control in tab order on
    ''' the active window.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTen.KeyDown, txtStore2.KeyDown, txtStore1.KeyDown, txtMaSoThue.KeyDown, txtMa.KeyDown, txtKeToanTruong.KeyDown, txtGiamDoc.KeyDown, txtGeoCode.KeyDown, txtGhiChu.KeyDown, txtFax.KeyDown, txtEmail.KeyDown, txtDiaChiText.KeyDown, txtDiaChi.KeyDown, txtDienThoai.KeyDown, txtTaiKhoan.KeyDown, txtStore4.KeyDown, txtStore3.KeyDown, txtWebSite.KeyDown, txtNguoiGiaoDich.KeyDown
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' sender is late bound through Object. Read-only boxes are skipped, so they keep their normal
    ''' colour while focused.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.GotFocus, txtStore2.GotFocus, txtStore1.GotFocus, txtMaSoThue.GotFocus, txtMa.GotFocus, txtKeToanTruong.GotFocus, txtGiamDoc.GotFocus, txtGeoCode.GotFocus, txtGhiChu.GotFocus, txtFax.GotFocus, txtEmail.GotFocus, txtDiaChiText.GotFocus, txtDiaChi.GotFocus, txtDienThoai.GotFocus, txtTaiKhoan.GotFocus, txtStore4.GotFocus, txtStore3.GotFocus, txtWebSite.GotFocus, txtNguoiGiaoDich.GotFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
    End Sub

    ''' <summary>
    ''' Restores white when focus leaves. Like the highlight, it skips read-only boxes, so the two
    ''' routines always change the same boxes.
    ''' </summary>
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.LostFocus, txtStore2.LostFocus, txtStore1.LostFocus, txtMaSoThue.LostFocus, txtMa.LostFocus, txtKeToanTruong.LostFocus, txtGiamDoc.LostFocus, txtGeoCode.LostFocus, txtGhiChu.LostFocus, txtFax.LostFocus, txtEmail.LostFocus, txtDiaChiText.LostFocus, txtDiaChi.LostFocus, txtDienThoai.LostFocus, txtTaiKhoan.LostFocus, txtStore4.LostFocus, txtStore3.LostFocus, txtWebSite.LostFocus, txtNguoiGiaoDich.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Each instance creates its own empty address object, so address members work before any Load.
    ''' It also sets the TableName prefix for every procedure name and the Title used as the caption
    ''' of error boxes.
    ''' </summary>
    Public Sub New()
        mintCount = mintCount + 1
        DiaChi = New BLData60.BLDiaChi
        TableName = TABLE_KhoHang
        Title = "Kho hàng"
    End Sub
    ''' <summary>
    ''' Rejects a keystroke by marking it handled, so the character never reaches the box. Which
    ''' keys pass depends only on IsNumber. Pasted text does not raise KeyPress and is not checked
    ''' here.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStore4.KeyPress, txtStore3.KeyPress, txtGeoCode.KeyPress, txtDiaChi.KeyPress
        If Not BLData60.BNHDataLibrary.IsNumber(e) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Given a ListView, this appends a new row. Given a ListViewItem, it overwrites that row.
    ''' Columns.Count empty subitems are added to the new row, so SubItems(1) and SubItems(2) exist.
    ''' With 3 or more columns, the row shows Ma, then Ten, then DiaChiText. With no columns,
    ''' only Tag is set.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Dim objLV As System.Windows.Forms.ListView
        Dim objLVi As System.Windows.Forms.ListViewItem
        If TypeOf Lv Is System.Windows.Forms.ListView Then
            objLV = CType(Lv, System.Windows.Forms.ListView)
            ' The item's own text counts as SubItems(0), so adding Columns.Count more leaves one
            ' spare. With 3 columns, for example, the item ends up with indices 0 to 3.
            objLVi = objLV.Items.Add("")
            Dim i As Integer
            For i = 1 To objLV.Columns.Count
                objLVi.SubItems.Add("")
            Next

        Else
            ' An item passed in directly is not padded. If it has fewer subitems than the column
            ' count needs, setting SubItems(1) or SubItems(2) throws, and nothing here catches it.
            ' The item must also belong to a ListView, or objLV is Nothing.
            objLVi = CType(Lv, System.Windows.Forms.ListViewItem)
            objLV = objLVi.ListView
        End If
        With objLVi
            ' The row holds this object itself, so code that handles the list can get the record
            ' back from the item's Tag.
            .Tag = Me
            Select Case objLV.Columns.Count
                Case 1
                    .Text = mvarTen
                Case 2
                    .Text = mvarMa
                    .SubItems(1).Text = mvarTen
                Case Is >= 3
                    .Text = mvarMa
                    .SubItems(1).Text = mvarTen
                    .SubItems(2).Text = mvarDiaChiText
            End Select            
        End With
        ShowToListView = True
    End Function

    ''' <summary>
    ''' Overwrites the existing row at index nPos instead of adding one. An nPos outside the Items
    ''' range throws. The row must already have the subitems its column count needs, as with a
    ''' directly passed item.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim objLV As System.Windows.Forms.ListView
        Dim objLVi As System.Windows.Forms.ListViewItem
        If TypeOf Lv Is System.Windows.Forms.ListView Then
            objLV = CType(Lv, System.Windows.Forms.ListView)
            objLVi = objLV.Items(nPos)
        Else
            objLVi = CType(Lv, System.Windows.Forms.ListViewItem)
            objLV = objLVi.ListView
        End If
        With objLVi
            .Tag = Me
            Select Case objLV.Columns.Count
                Case 1
                    .Text = mvarTen
                Case 2
                    .Text = mvarMa
                    .SubItems(1).Text = mvarTen
                Case Is >= 3
                    .Text = mvarMa
                    .SubItems(1).Text = mvarTen
                    .SubItems(2).Text = mvarDiaChiText
            End Select            
        End With
        ShowToListView = True
    End Function

    ''' <summary>
    ''' An unsaved object (ID 0) counts as already deleted and returns True without a database call.
    ''' After a successful delete, mvarID keeps its old value, so a later Save on this object would
    ''' run Update, not Insert.
    ''' </summary>
    Public Overloads Overrides Function Delete() As Boolean
        Dim myData As New SqlCommand
        If mvarID = 0 Then Return True 'This is new object
        myData = New SqlCommand
        myData.CommandText = TableName & "_Delete"
        myData.Connection = DBWork
        myData.CommandType = CommandType.StoredProcedure
        myData.Parameters.Add("@mvarID", mvarID)
        Try
            myData.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        myData = Nothing
    End Function

    Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim myData As New OleDb.OleDbCommand
        If mvarID = 0 Then Return True 'This is new object
        myData = New OleDb.OleDbCommand
        myData.CommandText = TableName & "_Delete"
        myData.Connection = ACCWork
        myData.CommandType = CommandType.StoredProcedure
        myData.Parameters.Add("@mvarID", mvarID)
        Try
            myData.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        myData = Nothing
    End Function

    Public Function DeleteByGeoCode() As Boolean
        Dim myData As New SqlCommand
        If mvarID = 0 Then Return True 'This is new object
        myData = New SqlCommand
        myData.CommandText = TableName & "_Delete_ByParent"
        myData.Connection = DBWork
        myData.CommandType = CommandType.StoredProcedure
        myData.Parameters.Add("@mvarGeoCode", mvarGeoCode)
        Try
            myData.ExecuteNonQuery()
            DeleteByGeoCode = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByGeoCode = False
        End Try
        myData = Nothing
    End Function

    ''' <summary>
    ''' The OleDb form of DeleteByGeoCode, with the same ID-based gate and the single GeoCode
    ''' parameter.
    ''' </summary>
    Public Function DeleteByGeoCode(ByVal IsAccess As Boolean) As Boolean
        Dim myData As New OleDb.OleDbCommand
        If mvarID = 0 Then Return True 'This is new object
        myData = New OleDb.OleDbCommand
        myData.CommandText = TableName & "_Delete_ByParent"
        myData.Connection = ACCWork
        myData.CommandType = CommandType.StoredProcedure
        myData.Parameters.Add("@mvarGeoCode", mvarGeoCode)
        Try
            myData.ExecuteNonQuery()
            DeleteByGeoCode = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByGeoCode = False
        End Try
        myData = Nothing
    End Function

    ''' <summary>
    ''' Lists and combo boxes that hold these objects display the trimmed Ten, because they call
    ''' ToString for the item text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.mvarTen.Trim
    End Function
End Class
