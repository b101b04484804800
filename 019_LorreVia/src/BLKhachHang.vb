' Holds one record of the TABLE_KhachHang table in private fields and moves it between three
' places: a modal edit form, stored procedures on SQL Server or OleDb, and ListView rows. Show
' drives the edit cycle: SetControlToObject takes the form's text boxes into WithEvents fields,
' ShowObject copies the fields into them, and after an OK result TakeObject copies the edited text
' back. Load, LoadByMa, Save, Delete and DeleteByGeoCode each come in pairs: the parameterless one
' uses the SqlClient connection DBWork, and the one taking IsAccess uses the OleDb connection
' ACCWork. Every procedure name is TableName plus a suffix. ID = 0 marks a record not yet stored,
' which Save inserts and the delete methods skip.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Public Class BLKhachHang
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Each text box field is WithEvents, so the Handles clauses below attach to whatever control
    ''' SetControlToObject assigns, and assigning a new control moves the handlers from the old one
    ''' to it. The fields stay Nothing until that call, so ShowObject, TakeObject and ResetControls
    ''' cannot work before it.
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
    Private WithEvents txtStore1 As System.Windows.Forms.TextBox
    Private WithEvents txtStore2 As System.Windows.Forms.TextBox
    Private WithEvents txtStore3 As System.Windows.Forms.TextBox
    Private WithEvents txtStore4 As System.Windows.Forms.TextBox
    Private WithEvents cboFlagType As System.Windows.Forms.ComboBox
    Public Property FlagType() As BLData60.BLIndex
        Get
            FlagType = mvarFlagType
        End Get
        Set(ByVal value As BLData60.BLIndex)
            mvarFlagType = value
        End Set
    End Property
    ''' <summary>
    ''' Shared by all instances and raised by one in each New call; nothing in this class lowers it.
    ''' </summary>
    Private Shared mintCount As Integer
    ''' <summary>
    ''' Zero means the record is not in the database yet: Save then inserts, while Delete and
    ''' DeleteByGeoCode return True without running a query.
    ''' </summary>
    Private mvarID As Integer
    Private mvarGeoCode As Integer
    Private mvarMa As String
    Private mvarTen As String
    ''' <summary>
    ''' Created in New; Load fills only its ID from column 4 and then calls its own Load for the
    ''' rest, while Save sends only that ID.
    ''' </summary>
    Private mvarDiaChi As BLData60.BLDiaChi
    Private mvarDiaChiText As String
    Private mvarGiamDoc As String
    Private mvarDienThoai As String
    Private mvarFax As String
    Private mvarTaiKhoan As String
    Private mvarMaSoThue As String
    Private mvarKeToanTruong As String
    Private mvarNguoiGiaoDich As String
    Private mvarWebSite As String
    Private mvarEmail As String
    Private mvarGhiChu As String
    Private mvarStore1 As String
    Private mvarStore2 As String
    ''' <summary>
    ''' Store3 and Store4 are numeric, and their boxes accept only keys that pass IsNumber, but
    ''' TakeObject does not read either box back, so typing there does not change these fields.
    ''' </summary>
    Private mvarStore3 As Integer
    Private mvarStore4 As Double
    Private mvarFlagType As BLData60.BLIndex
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

    Public Property DiaChi() As BLData60.BLDiaChi
        Get
            DiaChi = mvarDiaChi
        End Get
        Set(ByVal Value As BLData60.BLDiaChi)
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
    ''' Runs one modal edit: bind the form's boxes, fill them, show the dialog, and on OK copy the
    ''' text back. The result is True only for an OK close with no exception; any other close leaves
    ''' the fields as they were. frmCaption replaces the form's caption only when it is not blank
    ''' after trimming, so "  " keeps the caption the form already has.
    ''' </summary>
    Public Overloads Function Show(Optional ByRef frmCaption As String = "") As Boolean
        Dim objfrm As New frmKhachHang
        Try

            If Trim(frmCaption) <> "" Then
                objfrm.Text = frmCaption
            End If
            ' Order matters here: ShowObject writes through the fields this call sets, and the key
            ' and focus handlers fire only once the controls are bound.
            SetControlToObject(objfrm)
            ShowObject()
            ' ShowDialog blocks until the form closes, so the DialogResult read next is final.
            objfrm.ShowDialog()
            If objfrm.DialogResult = Windows.Forms.DialogResult.OK Then
                TakeObject()
                Show = True
            Else
                Show = False
            End If
            objfrm.Dispose()
            objfrm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Show = False
        End Try
    End Function
    ''' <summary>
    ''' mForm is late-bound, so any form exposing text boxes with these names works. A missing
    ''' member raises at run time, and the Catch turns that into a message and False.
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
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Clears each bound box through the fields, not through mForm, which is never read.
    ''' SetControlToObject must have run first; otherwise the first line throws and the Catch
    ''' returns False.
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
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes the fields into the bound boxes. Integer and Double values become text by implicit
    ''' conversion under the current culture; for example, Store4 = 2.5 shows as 2.5 or 2,5. The
    ''' address box shows DiaChi.DienGiai, not the address ID.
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
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the edited text back, trimmed, so " A01 " becomes "A01". GeoCode, DiaChi, Store3 and
    ''' Store4 are not read back and keep the values they had before the dialog. On an exception it
    ''' shows the message and returns the Boolean default, False.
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
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Fills the object from the row that TableName_Load returns for the current ID. Columns are
    ''' read by position 0 to 19, so the procedure must return them in this order, and NULL becomes
    ''' 0 or "". With no row, the fields stay as they were and the result is False. This SqlClient
    ''' version has no Try, so database errors reach the caller.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim StoreProc As String = TableName & "_Load"
        Dim SQLcmd As New SqlCommand
        Dim rd As SqlDataReader
        SQLcmd.CommandText = StoreProc
        SQLcmd.Connection = DBWork
        ' This Add overload infers the parameter's SQL type from the value, here an Integer.
        SQLcmd.Parameters.Add("@mvarID", mvarID)
        SQLcmd.CommandType = CommandType.StoredProcedure

        ' The command needs DBWork to be open already; nothing here opens or closes it.
        rd = SQLcmd.ExecuteReader()
        If rd.Read() Then
            ' IIf evaluates both branches, so GetValue runs even on NULL; its DBNull result is
            ' simply discarded. The chosen Object then converts implicitly to the field's type.
            mvarID = IIf(rd.IsDBNull(0), 0, rd.GetValue(0))
            mvarGeoCode = IIf(rd.IsDBNull(1), 0, rd.GetValue(1))
            mvarMa = IIf(rd.IsDBNull(2), "", rd.GetValue(2))
            mvarTen = IIf(rd.IsDBNull(3), "", rd.GetValue(3))
            mvarDiaChi.ID = IIf(rd.IsDBNull(4), 0, rd.GetValue(4))

            mvarDiaChiText = IIf(rd.IsDBNull(5), "", rd.GetValue(5))
            mvarGiamDoc = IIf(rd.IsDBNull(6), "", rd.GetValue(6))
            mvarDienThoai = IIf(rd.IsDBNull(7), "", rd.GetValue(7))
            mvarFax = IIf(rd.IsDBNull(8), "", rd.GetValue(8))
            mvarTaiKhoan = IIf(rd.IsDBNull(9), "", rd.GetValue(9))
            mvarMaSoThue = IIf(rd.IsDBNull(10), "", rd.GetValue(10))
            mvarKeToanTruong = IIf(rd.IsDBNull(11), "", rd.GetValue(11))
            mvarNguoiGiaoDich = IIf(rd.IsDBNull(12), "", rd.GetValue(12))
            mvarWebSite = IIf(rd.IsDBNull(13), "", rd.GetValue(13))
            mvarEmail = IIf(rd.IsDBNull(14), "", rd.GetValue(14))
            mvarGhiChu = IIf(rd.IsDBNull(15), "", rd.GetValue(15))
            mvarStore1 = IIf(rd.IsDBNull(16), "", rd.GetValue(16))
            mvarStore2 = IIf(rd.IsDBNull(17), "", rd.GetValue(17))
            mvarStore3 = IIf(rd.IsDBNull(18), 0, rd.GetValue(18))
            mvarStore4 = IIf(rd.IsDBNull(19), 0, rd.GetValue(19))

            Load = True
        End If
        ' Closing first frees the connection, because SqlClient allows one open reader per
        ' connection unless multiple active result sets are enabled.
        rd.Close()
        ' Runs whether or not a row was found, so with no row the address reloads for whatever ID
        ' it already held.
        mvarDiaChi.Load()
        SQLcmd = Nothing
    End Function
    ''' <summary>
    ''' The IsAccess value is never read; passing any Boolean selects this OleDb path on ACCWork.
    ''' Unlike the SqlClient version, errors are caught, shown under Title, and returned as False.
    ''' </summary>
    Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim StoreProc As String = TableName & "_Load"
        Dim SQLcmd As New OleDb.OleDbCommand
        Dim rd As OleDb.OleDbDataReader
        SQLcmd.CommandText = StoreProc
        SQLcmd.Connection = ACCWork
        ' OleDb binds parameters by position, not by name, so this value is simply the procedure's
        ' first argument.
        SQLcmd.Parameters.Add("@mvarID", mvarID)
        SQLcmd.CommandType = CommandType.StoredProcedure
        Try
            rd = SQLcmd.ExecuteReader()
            If rd.Read() Then
                mvarID = IIf(rd.IsDBNull(0), 0, rd.GetValue(0))
                mvarGeoCode = IIf(rd.IsDBNull(1), 0, rd.GetValue(1))
                mvarMa = IIf(rd.IsDBNull(2), "", rd.GetValue(2))
                mvarTen = IIf(rd.IsDBNull(3), "", rd.GetValue(3))
                mvarDiaChi.ID = IIf(rd.IsDBNull(4), 0, rd.GetValue(4))
                mvarDiaChiText = IIf(rd.IsDBNull(5), "", rd.GetValue(5))
                mvarGiamDoc = IIf(rd.IsDBNull(6), "", rd.GetValue(6))
                mvarDienThoai = IIf(rd.IsDBNull(7), "", rd.GetValue(7))
                mvarFax = IIf(rd.IsDBNull(8), "", rd.GetValue(8))
                mvarTaiKhoan = IIf(rd.IsDBNull(9), "", rd.GetValue(9))
                mvarMaSoThue = IIf(rd.IsDBNull(10), "", rd.GetValue(10))
                mvarKeToanTruong = IIf(rd.IsDBNull(11), "", rd.GetValue(11))
                mvarNguoiGiaoDich = IIf(rd.IsDBNull(12), "", rd.GetValue(12))
                mvarWebSite = IIf(rd.IsDBNull(13), "", rd.GetValue(13))
                mvarEmail = IIf(rd.IsDBNull(14), "", rd.GetValue(14))
                mvarGhiChu = IIf(rd.IsDBNull(15), "", rd.GetValue(15))
                mvarStore1 = IIf(rd.IsDBNull(16), "", rd.GetValue(16))
                mvarStore2 = IIf(rd.IsDBNull(17), "", rd.GetValue(17))
                mvarStore3 = IIf(rd.IsDBNull(18), 0, rd.GetValue(18))
                mvarStore4 = IIf(rd.IsDBNull(19), 0, rd.GetValue(19))
                Load = True
            End If
            rd.Close()
            ' Passing True makes the address load over the OleDb path as well.
            mvarDiaChi.Load(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Load = False
        End Try
        SQLcmd = Nothing
    End Function
    ''' <summary>
    ''' Looks the record up by the current Ma, so set Ma before calling. It returns True whenever no
    ''' exception occurs, including when no row matched; in that case each field keeps its old
    ''' value, so comparing ID before and after tells the two cases apart. An exception shows a
    ''' message and yields the default False.
    ''' </summary>
    Public Function LoadByMa() As Boolean
        Try
            Dim StoreProc As String = TableName & "_Load_ByMa"
            Dim SQLcmd As New SqlCommand
            Dim rd As SqlDataReader
            SQLcmd.CommandText = StoreProc
            SQLcmd.Connection = DBWork
            ' Ma is sent as it stands: TakeObject trims it, but a value set through the property
            ' arrives unchanged.
            SQLcmd.Parameters.Add("@mvarMa", mvarMa)
            SQLcmd.CommandType = CommandType.StoredProcedure

            rd = SQLcmd.ExecuteReader()
            If rd.Read() Then
                mvarID = IIf(rd.IsDBNull(0), 0, rd.GetValue(0))
                mvarGeoCode = IIf(rd.IsDBNull(1), 0, rd.GetValue(1))
                mvarMa = IIf(rd.IsDBNull(2), "", rd.GetValue(2))
                mvarTen = IIf(rd.IsDBNull(3), "", rd.GetValue(3))
                mvarDiaChi.ID = IIf(rd.IsDBNull(4), 0, rd.GetValue(4))
                mvarDiaChiText = IIf(rd.IsDBNull(5), "", rd.GetValue(5))
                mvarGiamDoc = IIf(rd.IsDBNull(6), "", rd.GetValue(6))
                mvarDienThoai = IIf(rd.IsDBNull(7), "", rd.GetValue(7))
                mvarFax = IIf(rd.IsDBNull(8), "", rd.GetValue(8))
                mvarTaiKhoan = IIf(rd.IsDBNull(9), "", rd.GetValue(9))
                mvarMaSoThue = IIf(rd.IsDBNull(10), "", rd.GetValue(10))
                mvarKeToanTruong = IIf(rd.IsDBNull(11), "", rd.GetValue(11))
                mvarNguoiGiaoDich = IIf(rd.IsDBNull(12), "", rd.GetValue(12))
                mvarWebSite = IIf(rd.IsDBNull(13), "", rd.GetValue(13))
                mvarEmail = IIf(rd.IsDBNull(14), "", rd.GetValue(14))
                mvarGhiChu = IIf(rd.IsDBNull(15), "", rd.GetValue(15))
                mvarStore1 = IIf(rd.IsDBNull(16), "", rd.GetValue(16))
                mvarStore2 = IIf(rd.IsDBNull(17), "", rd.GetValue(17))
                mvarStore3 = IIf(rd.IsDBNull(18), 0, rd.GetValue(18))
                mvarStore4 = IIf(rd.IsDBNull(19), 0, rd.GetValue(19))
            End If
            rd.Close()
            ' Reached with or without a match, so the address also reloads when the lookup found
            ' nothing.
            mvarDiaChi.Load()
            SQLcmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same lookup through ACCWork; the IsAccess value only selects this overload, and the single
    ''' parameter binds by position.
    ''' </summary>
    Public Function LoadByMa(ByVal IsAccess As Boolean) As Boolean
        Try
            Dim StoreProc As String = TableName & "_Load_ByMa"
            Dim SQLcmd As New OleDb.OleDbCommand
            Dim rd As OleDb.OleDbDataReader
            SQLcmd.CommandText = StoreProc
            SQLcmd.Connection = ACCWork
            SQLcmd.Parameters.Add("@mvarMa", mvarMa)
            SQLcmd.CommandType = CommandType.StoredProcedure
            rd = SQLcmd.ExecuteReader()
            If rd.Read() Then
                mvarID = IIf(rd.IsDBNull(0), 0, rd.GetValue(0))
                mvarGeoCode = IIf(rd.IsDBNull(1), 0, rd.GetValue(1))
                mvarMa = IIf(rd.IsDBNull(2), "", rd.GetValue(2))
                mvarTen = IIf(rd.IsDBNull(3), "", rd.GetValue(3))
                mvarDiaChi.ID = IIf(rd.IsDBNull(4), 0, rd.GetValue(4))
                mvarDiaChiText = IIf(rd.IsDBNull(5), "", rd.GetValue(5))
                mvarGiamDoc = IIf(rd.IsDBNull(6), "", rd.GetValue(6))
                mvarDienThoai = IIf(rd.IsDBNull(7), "", rd.GetValue(7))
                mvarFax = IIf(rd.IsDBNull(8), "", rd.GetValue(8))
                mvarTaiKhoan = IIf(rd.IsDBNull(9), "", rd.GetValue(9))
                mvarMaSoThue = IIf(rd.IsDBNull(10), "", rd.GetValue(10))
                mvarKeToanTruong = IIf(rd.IsDBNull(11), "", rd.GetValue(11))
                mvarNguoiGiaoDich = IIf(rd.IsDBNull(12), "", rd.GetValue(12))
                mvarWebSite = IIf(rd.IsDBNull(13), "", rd.GetValue(13))
                mvarEmail = IIf(rd.IsDBNull(14), "", rd.GetValue(14))
                mvarGhiChu = IIf(rd.IsDBNull(15), "", rd.GetValue(15))
                mvarStore1 = IIf(rd.IsDBNull(16), "", rd.GetValue(16))
                mvarStore2 = IIf(rd.IsDBNull(17), "", rd.GetValue(17))
                mvarStore3 = IIf(rd.IsDBNull(18), 0, rd.GetValue(18))
                mvarStore4 = IIf(rd.IsDBNull(19), 0, rd.GetValue(19))
            End If
            rd.Close()
            mvarDiaChi.Load(True)
            SQLcmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Save() As Boolean
        Dim SQLcmd As New SqlCommand
        If mvarID = 0 Then
            SQLcmd.CommandText = TableName & "_Insert"
            ' The 0 sent here is only a placeholder; setting Direction to Output makes the
            ' procedure's assigned value readable after execution.
            SQLcmd.Parameters.Add("@mvarID", mvarID)
            SQLcmd.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            ' On update, ID is an ordinary input parameter that picks the row to change.
            SQLcmd.Parameters.Add("@mvarID", mvarID)
            SQLcmd.CommandText = TableName & "_Update"
        End If
        SQLcmd.Connection = DBWork
        SQLcmd.CommandType = CommandType.StoredProcedure
        ' The SqlClient provider binds these by name, so their order here need not match the
        ' procedure's.
        SQLcmd.Parameters.Add("@mvarGeoCode", mvarGeoCode)
        SQLcmd.Parameters.Add("@mvarMa", mvarMa)
        SQLcmd.Parameters.Add("@mvarTen", mvarTen)
        SQLcmd.Parameters.Add("@mvarDiaChi", mvarDiaChi.ID)

        SQLcmd.Parameters.Add("@mvarDiaChiText", mvarDiaChiText)
        SQLcmd.Parameters.Add("@mvarGiamDoc", mvarGiamDoc)
        SQLcmd.Parameters.Add("@mvarDienThoai", mvarDienThoai)
        SQLcmd.Parameters.Add("@mvarFax", mvarFax)
        SQLcmd.Parameters.Add("@mvarTaiKhoan", mvarTaiKhoan)
        SQLcmd.Parameters.Add("@mvarMaSoThue", mvarMaSoThue)
        SQLcmd.Parameters.Add("@mvarKeToanTruong", mvarKeToanTruong)
        SQLcmd.Parameters.Add("@mvarNguoiGiaoDich", mvarNguoiGiaoDich)
        SQLcmd.Parameters.Add("@mvarWebSite", mvarWebSite)
        SQLcmd.Parameters.Add("@mvarEmail", mvarEmail)
        SQLcmd.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        SQLcmd.Parameters.Add("@mvarStore1", mvarStore1)
        SQLcmd.Parameters.Add("@mvarStore2", mvarStore2)
        SQLcmd.Parameters.Add("@mvarStore3", mvarStore3)
        SQLcmd.Parameters.Add("@mvarStore4", mvarStore4)
        Try
            SQLcmd.ExecuteNonQuery()
            ' ID is still 0 here only on the insert path, because nothing changes it between the
            ' branch above and this point.
            If mvarID = 0 Then
                mvarID = SQLcmd.Parameters("@mvarID").Value
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' OleDb version on ACCWork. Because OleDb binds by position, the insert sends the 19 data
    ''' values starting with GeoCode, while the update sends ID first and then the same 19. The two
    ''' procedures must declare their parameters in these orders. The IsAccess value is not read.
    ''' </summary>
    Public Overrides Overloads Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim SQLcmd As New OleDb.OleDbCommand
        If mvarID = 0 Then
            SQLcmd.CommandText = TableName & "_Insert"
        Else
            SQLcmd.Parameters.Add("@mvarID", mvarID)
            SQLcmd.CommandText = TableName & "_Update"
        End If
        SQLcmd.Connection = ACCWork
        SQLcmd.CommandType = CommandType.StoredProcedure
        SQLcmd.Parameters.Add("@mvarGeoCode", mvarGeoCode)
        SQLcmd.Parameters.Add("@mvarMa", mvarMa)
        SQLcmd.Parameters.Add("@mvarTen", mvarTen)
        SQLcmd.Parameters.Add("@mvarDiaChi", mvarDiaChi.ID)

        SQLcmd.Parameters.Add("@mvarDiaChiText", mvarDiaChiText)
        SQLcmd.Parameters.Add("@mvarGiamDoc", mvarGiamDoc)
        SQLcmd.Parameters.Add("@mvarDienThoai", mvarDienThoai)
        SQLcmd.Parameters.Add("@mvarFax", mvarFax)
        SQLcmd.Parameters.Add("@mvarTaiKhoan", mvarTaiKhoan)
        SQLcmd.Parameters.Add("@mvarMaSoThue", mvarMaSoThue)
        SQLcmd.Parameters.Add("@mvarKeToanTruong", mvarKeToanTruong)
        SQLcmd.Parameters.Add("@mvarNguoiGiaoDich", mvarNguoiGiaoDich)
        SQLcmd.Parameters.Add("@mvarWebSite", mvarWebSite)
        SQLcmd.Parameters.Add("@mvarEmail", mvarEmail)
        SQLcmd.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        SQLcmd.Parameters.Add("@mvarStore1", mvarStore1)
        SQLcmd.Parameters.Add("@mvarStore2", mvarStore2)
        SQLcmd.Parameters.Add("@mvarStore3", mvarStore3)
        SQLcmd.Parameters.Add("@mvarStore4", mvarStore4)
        Try
            SQLcmd.ExecuteNonQuery()
            ' OleDb reads @@IDENTITY per connection, so this query must run on ACCWork, right
            ' after the insert and before any other insert there. If it fails, a message is shown,
            ' ID stays 0 and Save returns False.
            If mvarID = 0 Then
                Dim cmdTemp As New OleDb.OleDbCommand
                cmdTemp.Connection = ACCWork
                cmdTemp.CommandText = "SELECT @@IDENTITY"
                Try
                    ' ExecuteScalar returns Object, which converts to Integer implicitly; a
                    ' returned 12 becomes ID 12, so the next Save runs an update.
                    mvarID = cmdTemp.ExecuteScalar()
                    cmdTemp = Nothing
                Catch ex As Exception
                    cmdTemp = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Lets the keyboard move through the form field by field: Enter in any bound box sends Tab,
    ''' which moves focus to the next control in tab order.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyEventArgs) _
                                           Handles txtFax.KeyDown, txtDienThoai.KeyDown, _
                                              txtMaSoThue.KeyDown, txtKeToanTruong.KeyDown, _
                                              txtNguoiGiaoDich.KeyDown, txtWebSite.KeyDown, _
                                              txtEmail.KeyDown, txtGhiChu.KeyDown, txtGeoCode.KeyDown, txtMa.KeyDown, _
                                              txtTen.KeyDown, txtDiaChi.KeyDown, _
                                              txtDiaChiText.KeyDown, txtGiamDoc.KeyDown, _
                                              txtTaiKhoan.KeyDown, _
                                              txtStore1.KeyDown, txtStore2.KeyDown, _
                                              txtStore3.KeyDown, txtStore4.KeyDown

        ' Keys.Return and Keys.Enter are the same value, so the Enter key on both the main and
        ' numeric keypads matches here.
        If e.KeyCode = Keys.Return Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Colors the focused box yellow. sender is late-bound, so ReadOnly is resolved at run time.
    ''' Read-only boxes keep their color, and txt_UnHilight reverses this when focus leaves.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, _
                           ByVal e As System.EventArgs) _
                           Handles txtMa.GotFocus, txtTen.GotFocus, _
                                 txtDiaChi.GotFocus, _
                                              txtDiaChiText.GotFocus, txtGiamDoc.GotFocus, _
                                              txtFax.GotFocus, txtDienThoai.GotFocus, _
                                              txtMaSoThue.GotFocus, txtKeToanTruong.GotFocus, _
                                              txtNguoiGiaoDich.GotFocus, txtWebSite.GotFocus, _
                                              txtEmail.GotFocus, txtGhiChu.GotFocus, _
                                               txtGeoCode.GotFocus, _
                                              txtTaiKhoan.GotFocus, _
                                              txtStore1.GotFocus, _
                                              txtStore2.GotFocus, txtStore3.GotFocus, _
                                              txtStore4.GotFocus


        If Not sender.ReadOnly Then sender.BackColor = System.Drawing.Color.Yellow
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, _
                              ByVal e As System.EventArgs) _
                              Handles txtMa.LostFocus, _
                                   txtTen.LostFocus, txtDiaChi.LostFocus, txtGiamDoc.LostFocus, _
                                              txtDiaChiText.LostFocus, _
                                              txtFax.LostFocus, txtDienThoai.LostFocus, _
                                              txtMaSoThue.LostFocus, txtKeToanTruong.LostFocus, _
                                              txtNguoiGiaoDich.LostFocus, txtWebSite.LostFocus, _
                                              txtEmail.LostFocus, txtGhiChu.LostFocus, _
                                              txtGeoCode.LostFocus, _
                                              txtTaiKhoan.LostFocus, _
                                              txtStore1.LostFocus, _
                                              txtStore2.LostFocus, txtStore3.LostFocus, _
                                              txtStore4.LostFocus

        ' Sets white, not the box's earlier color, so a box designed with another back color turns
        ' white after its first visit.
        If Not sender.ReadOnly Then sender.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Sets each string field to "" so that ShowObject, the ListView rows and ToString never meet
    ''' Nothing. It also creates the DiaChi and FlagType objects that Load and ShowObject use, and
    ''' sets TableName, from which every procedure name is built, such as TableName &amp; "_Insert".
    ''' Title becomes the caption of the error message boxes.
    ''' </summary>
    Public Sub New()
        mintCount += 1
        mvarDiaChi = New BLData60.BLDiaChi
        mvarMa = ""
        mvarTen = ""
        mvarDiaChiText = ""
        mvarGiamDoc = ""
        mvarDienThoai = ""
        mvarFax = ""
        mvarTaiKhoan = ""
        mvarMaSoThue = ""
        mvarKeToanTruong = ""
        mvarNguoiGiaoDich = ""
        mvarWebSite = ""
        mvarEmail = ""
        mvarGhiChu = ""
        mvarStore1 = ""
        mvarStore2 = ""
        mvarFlagType = New BLData60.BLIndex
        TableName = TABLE_KhachHang
        Title = "Khách hàng"
    End Sub
    ''' <summary>
    ''' Filters key presses in the four numeric boxes: a key that IsNumber rejects is marked
    ''' handled, so the box never receives that character.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, _
                            ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                            Handles txtGeoCode.KeyPress, txtStore4.KeyPress, txtStore3.KeyPress, _
                            txtDiaChi.KeyPress
        If Not BLData60.BNHDataLibrary.IsNumber(e) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lv can be a ListView, which gets a new row, or an existing ListViewItem, which is
    ''' overwritten. Tag keeps this object so the caller can get it back from the row. The layout
    ''' depends on the column count: 1 shows the name, 2 the code and name, and 3 or more add the
    ''' address text. No columns leave the texts as they are.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Dim LvTemp As ListView
        Dim miTemp As ListViewItem
        If TypeOf (Lv) Is ListView Then
            LvTemp = Lv
            miTemp = LvTemp.Items.Add("")
            ' The new row gets one empty subitem per column on top of the one the item already
            ' holds. With 3 columns the row has 4 subitems, so the SubItems(1) and SubItems(2)
            ' written below exist.
            For i As Integer = 1 To LvTemp.Columns.Count
                miTemp.SubItems.Add("")
            Next
        Else
            ' A passed item is reused as it is, so it must already have enough subitems for the
            ' column count, because the Select writes SubItems(1) and SubItems(2) directly.
            miTemp = Lv
        End If
        ' When Lv was an item, LvTemp is still Nothing here, so the item's owning ListView
        ' supplies the column count; the item must belong to a ListView.
        If LvTemp Is Nothing Then LvTemp = miTemp.ListView
        With miTemp
            .Tag = Me
            Select Case LvTemp.Columns.Count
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
        miTemp = Nothing
        LvTemp = Nothing
        Return True
    End Function
    ''' <summary>
    ''' Rewrites the row at index nPos of a ListView, or the item passed, with the same layout and
    ''' Tag as the overload above. No row is added, so nPos must lie between 0 and Items.Count - 1,
    ''' or the indexer throws.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, _
                        ByVal nPos As Integer) As Boolean
        Dim LvTemp As ListView
        Dim miTemp As ListViewItem
        If TypeOf (Lv) Is ListView Then
            LvTemp = Lv
            miTemp = LvTemp.Items(nPos)
        Else
            miTemp = Lv
        End If
        ' As above, an item passed directly supplies its owning ListView for the column count.
        If LvTemp Is Nothing Then LvTemp = miTemp.ListView

        With miTemp
            .Tag = Me
            Select Case LvTemp.Columns.Count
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
        miTemp = Nothing
        LvTemp = Nothing
    End Function
    ''' <summary>
    ''' Deletes the stored row by ID through TableName_Delete. An object never saved (ID 0) counts
    ''' as deleted and returns True with no query. The object keeps its ID afterwards, so a Save
    ''' right after would run an update, not an insert.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim SQLcmd As New SqlCommand
        If mvarID = 0 Then Return True
        SQLcmd = New SqlCommand
        SQLcmd.CommandText = TableName & "_Delete"
        SQLcmd.Connection = DBWork
        SQLcmd.CommandType = CommandType.StoredProcedure
        SQLcmd.Parameters.Add("@mvarID", mvarID)
        Try
            SQLcmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' OleDb version on ACCWork with the same ID 0 shortcut; the IsAccess value is not read.
    ''' </summary>
    Public Overrides Overloads Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim SQLcmd As New OleDb.OleDbCommand
        If mvarID = 0 Then Return True
        SQLcmd = New OleDb.OleDbCommand
        SQLcmd.CommandText = TableName & "_Delete"
        SQLcmd.Connection = ACCWork
        SQLcmd.CommandType = CommandType.StoredProcedure
        SQLcmd.Parameters.Add("@mvarID", mvarID)
        Try
            SQLcmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Removes rows through TableName_Delete_ByParent keyed on GeoCode, so one call may affect
    ''' several rows. The guard checks ID, not GeoCode, so an unsaved object returns True and
    ''' deletes nothing even when GeoCode is set.
    ''' </summary>
    Public Function DeleteByGeoCode() As Boolean
        Dim SQLcmd As New SqlCommand
        If mvarID = 0 Then Return True
        SQLcmd = New SqlCommand
        SQLcmd.CommandText = TableName & "_Delete_ByParent"
        SQLcmd.Connection = DBWork
        SQLcmd.CommandType = CommandType.StoredProcedure
        SQLcmd.Parameters.Add("@mvarGeoCode", mvarGeoCode)
        Try
            SQLcmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' OleDb version of the GeoCode delete on ACCWork, with the same ID guard; the IsAccess value
    ''' only selects this overload.
    ''' </summary>
    Public Function DeleteByGeoCode(ByVal IsAccess As Boolean) As Boolean
        Dim SQLcmd As New OleDb.OleDbCommand
        If mvarID = 0 Then Return True
        SQLcmd = New OleDb.OleDbCommand
        SQLcmd.CommandText = TableName & "_Delete_ByParent"
        SQLcmd.Connection = ACCWork
        SQLcmd.CommandType = CommandType.StoredProcedure
        SQLcmd.Parameters.Add("@mvarGeoCode", mvarGeoCode)
        Try
            SQLcmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns Ten trimmed, so combo boxes and lists that display the object show it. New and the
    ''' Load methods keep Ten non-Nothing, but setting it to Nothing through the property would make
    ''' this line throw.
    ''' </summary>
    Public Overrides Function ToString() As String
        ToString = mvarTen.Trim
    End Function
   
End Class
