' Edits, stores and lists one record of fourteen fields plus ID and Parent, kept in private
' backing fields. Show runs the edit cycle: SetControlToObject binds the form's text boxes and
' buttons, ShowObject copies the fields into them, and after an OK close TakeObject copies the
' text back. Load, Save and Delete call stored procedures named TableName plus a suffix, through
' DBWork with SqlClient or through ACCWork with OLE DB when the IsAccess overload is used.
' ShowObject, TakeObject and ResetControls use the bound controls, so SetControlToObject must run
' first. The key-press, focus and text-change handlers act on those same bound controls.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class BFOGiaoDichDienThoai
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Shared by every instance and raised by each constructor call; no shown code lowers it.
    ''' Copy's New also counts, but the clone made by MemberwiseClone does not.
    ''' </summary>
    Private Shared mintCount As Integer
    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property

    ''' <summary>
    ''' These WithEvents fields start as Nothing and take the form's controls in SetControlToObject.
    ''' Assigning a control to one attaches the Handles procedures at the end of the class to that
    ''' control.
    ''' </summary>
    Private WithEvents cmdOK As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents cmdNone As System.Windows.Forms.Button
    Private WithEvents cmdPrint As System.Windows.Forms.Button
    Private WithEvents txtPhong As System.Windows.Forms.TextBox
    Private WithEvents txtMayLe1 As System.Windows.Forms.TextBox
    Private WithEvents txtMayLe2 As System.Windows.Forms.TextBox
    Private WithEvents txtTrungKe As System.Windows.Forms.TextBox
    Private WithEvents txtSoDuocGoi As System.Windows.Forms.TextBox
    Private WithEvents txtBatDau As System.Windows.Forms.TextBox
    Private WithEvents txtKetThuc As System.Windows.Forms.TextBox
    Private WithEvents txtDuration As System.Windows.Forms.TextBox
    Private WithEvents txtMaDonGia As System.Windows.Forms.TextBox
    Private WithEvents txtDonGia As System.Windows.Forms.TextBox
    Private WithEvents txtThanhTien As System.Windows.Forms.TextBox
    Private WithEvents txtTyleGiamTru As System.Windows.Forms.TextBox
    Private WithEvents txtSoTienGiamTru As System.Windows.Forms.TextBox
    Private WithEvents txtTongSoTien As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This state moves between the database row (Load/Save), the form (ShowObject/TakeObject) and
    ''' list rows (ShowToListView). An ID of 0 marks a record not yet stored.
    ''' </summary>
    Private mvarID As Integer
    Private mvarParent As Integer
    Private mvarPhong As Integer
    Private mvarMayLe1 As String = ""
    Private mvarMayLe2 As String = ""
    Private mvarTrungKe As Integer
    Private mvarSoDuocGoi As String = ""
    ''' <summary>
    ''' The default Date.MinValue counts as unset: ShowObject shows today's date in its place.
    ''' </summary>
    Private mvarBatDau As Date
    Private mvarKetThuc As Date
    Private mvarDuration As Double
    Private mvarMaDonGia As Integer
    Private mvarDonGia As Double
    Private mvarThanhTien As Double
    ''' <summary>
    ''' TyleGiamTru and SoTienGiamTru are Integer while the other amounts are Double, so TakeObject
    ''' rounds their text with CInt; "12.6" becomes 13.
    ''' </summary>
    Private mvarTyleGiamTru As Integer
    Private mvarSoTienGiamTru As Integer
    Private mvarTongSoTien As Double
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property

    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal value As Integer)
            mvarParent = value
        End Set
    End Property

    Public Property Phong() As Integer
        Get
            Phong = mvarPhong
        End Get
        Set(ByVal value As Integer)
            mvarPhong = value
        End Set
    End Property

    Public Property MayLe1() As String
        Get
            MayLe1 = mvarMayLe1
        End Get
        Set(ByVal value As String)
            mvarMayLe1 = value
        End Set
    End Property

    Public Property MayLe2() As String
        Get
            MayLe2 = mvarMayLe2
        End Get
        Set(ByVal value As String)
            mvarMayLe2 = value
        End Set
    End Property

    Public Property TrungKe() As Integer
        Get
            TrungKe = mvarTrungKe
        End Get
        Set(ByVal value As Integer)
            mvarTrungKe = value
        End Set
    End Property

    Public Property SoDuocGoi() As String
        Get
            SoDuocGoi = mvarSoDuocGoi
        End Get
        Set(ByVal value As String)
            mvarSoDuocGoi = value
        End Set
    End Property

    Public Property BatDau() As Date
        Get
            BatDau = mvarBatDau
        End Get
        Set(ByVal value As Date)
            mvarBatDau = value
        End Set
    End Property

    Public Property KetThuc() As Date
        Get
            KetThuc = mvarKetThuc
        End Get
        Set(ByVal value As Date)
            mvarKetThuc = value
        End Set
    End Property

    Public Property Duration() As Double
        Get
            Duration = mvarDuration
        End Get
        Set(ByVal value As Double)
            mvarDuration = value
        End Set
    End Property

    Public Property MaDonGia() As Integer
        Get
            MaDonGia = mvarMaDonGia
        End Get
        Set(ByVal value As Integer)
            mvarMaDonGia = value
        End Set
    End Property

    Public Property DonGia() As Double
        Get
            DonGia = mvarDonGia
        End Get
        Set(ByVal value As Double)
            mvarDonGia = value
        End Set
    End Property

    Public Property ThanhTien() As Double
        Get
            ThanhTien = mvarThanhTien
        End Get
        Set(ByVal value As Double)
            mvarThanhTien = value
        End Set
    End Property

    Public Property TyleGiamTru() As Integer
        Get
            TyleGiamTru = mvarTyleGiamTru
        End Get
        Set(ByVal value As Integer)
            mvarTyleGiamTru = value
        End Set
    End Property

    Public Property SoTienGiamTru() As Integer
        Get
            SoTienGiamTru = mvarSoTienGiamTru
        End Get
        Set(ByVal value As Integer)
            mvarSoTienGiamTru = value
        End Set
    End Property

    Public Property TongSoTien() As Double
        Get
            TongSoTien = mvarTongSoTien
        End Get
        Set(ByVal value As Double)
            mvarTongSoTien = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when the dialog closes with OK, after TakeObject has copied the edits
    ''' back. TakeObject's own result is not checked, so an unreadable date still gives True with
    ''' the fields partly updated. A blank or all-space frmCaption keeps the form's own caption.
    ''' </summary>
    Public Function Show(Optional ByRef frmCaption As String = "") As Boolean
        Dim frm As New frmGiaoDichDienThoai
        Try
            With frm
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                ' Gives the form a reference back to this object before its controls are bound and
                ' filled.
                .mObject = Me
                ' Binding must come before PrepareControls and ShowObject, which use the bound
                ' controls.
                SetControlToObject(frm)
                .PrepareControls()
                ShowObject()
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    TakeObject()
                    Show = True
                Else
                    Show = False
                End If
            End With
            ' The form is disposed only after TakeObject has read its text boxes.
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try
    End Function
    ''' <summary>
    ''' mForm is late bound under Option Strict Off, so any object whose members have these names
    ''' will do. A missing member throws at run time; the message is shown and the result is False
    ''' with some fields already bound.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            txtPhong = mForm.txtPhong
            txtMayLe1 = mForm.txtMayLe1
            txtMayLe2 = mForm.txtMayLe2
            txtTrungKe = mForm.txtTrungKe
            txtSoDuocGoi = mForm.txtSoDuocGoi
            txtBatDau = mForm.txtBatDau
            txtKetThuc = mForm.txtKetThuc
            txtDuration = mForm.txtDuration
            txtMaDonGia = mForm.txtMaDonGia
            txtDonGia = mForm.txtDonGia
            txtThanhTien = mForm.txtThanhTien
            txtTyleGiamTru = mForm.txtTyleGiamTru
            txtSoTienGiamTru = mForm.txtSoTienGiamTru
            txtTongSoTien = mForm.txtTongSoTien

            cmdOK = mForm.cmdOK
            cmdCancel = mForm.cmdCancel

            cmdNone = mForm.cmdNone
            cmdPrint = mForm.cmdPrint

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Numeric boxes get "0" and the others get empty text. The date boxes must be filled again
    ''' before TakeObject, whose CDate fails on empty text.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            txtPhong.Text = "0"
            txtMayLe1.Text = ""
            txtMayLe2.Text = ""
            txtTrungKe.Text = "0"
            txtSoDuocGoi.Text = ""
            txtBatDau.Text = ""
            txtKetThuc.Text = ""
            txtDuration.Text = "0"
            txtMaDonGia.Text = "0"
            txtDonGia.Text = "0"
            txtThanhTien.Text = "0"
            txtTyleGiamTru.Text = "0"
            txtSoTienGiamTru.Text = "0"
            txtTongSoTien.Text = "0"

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' A zero number or a Date.MinValue date counts as unset and shows "0" or today's date. The
    ''' all-# format has no decimal places, so doubles are rounded: a DonGia of 1234.56 shows
    ''' "1235", and 0.4 would be blank if it reached the format. IIf evaluates both branches every
    ''' time.
    ''' </summary>
    Function ShowObject() As Boolean
        Try
            txtPhong.Text = IIf(mvarPhong <> Nothing, mvarPhong.ToString("############"), 0)
            txtMayLe1.Text = mvarMayLe1
            txtMayLe2.Text = mvarMayLe2
            txtTrungKe.Text = IIf(mvarTrungKe <> Nothing, mvarTrungKe.ToString("############"), 0)
            txtSoDuocGoi.Text = mvarSoDuocGoi
            txtBatDau.Text = IIf(mvarBatDau <> Nothing, mvarBatDau, Date.Today)
            txtKetThuc.Text = IIf(mvarKetThuc <> Nothing, mvarKetThuc, Date.Today)
            txtDuration.Text = IIf(mvarDuration <> Nothing, mvarDuration.ToString("############"), 0)
            txtMaDonGia.Text = IIf(mvarMaDonGia <> Nothing, mvarMaDonGia.ToString("############"), 0)
            txtDonGia.Text = IIf(mvarDonGia <> Nothing, mvarDonGia.ToString("############"), 0)
            txtThanhTien.Text = IIf(mvarThanhTien <> Nothing, mvarThanhTien.ToString("############"), 0)
            txtTyleGiamTru.Text = IIf(mvarTyleGiamTru <> Nothing, mvarTyleGiamTru.ToString("############"), 0)
            txtSoTienGiamTru.Text = IIf(mvarSoTienGiamTru <> Nothing, mvarSoTienGiamTru.ToString("############"), 0)
            txtTongSoTien.Text = IIf(mvarTongSoTien <> Nothing, mvarTongSoTien.ToString("############"), 0)

            ' A record with ID 0 has no stored row, so printing is turned off here. Nothing in
            ' this method turns it back on.
            If ID = 0 Then
                cmdPrint.Enabled = False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Blank numeric boxes become 0. Non-numeric text, or a date box that CDate cannot read,
    ''' throws; the message is shown and the result is False. The fields assigned before the failing
    ''' box keep their new values. For example, an empty txtBatDau leaves Phong, MayLe1, MayLe2,
    ''' TrungKe and SoDuocGoi updated.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            mvarPhong = If(txtPhong.Text.Trim <> "", CInt(txtPhong.Text.Trim), 0)
            mvarMayLe1 = txtMayLe1.Text.Trim
            mvarMayLe2 = txtMayLe2.Text.Trim
            mvarTrungKe = If(txtTrungKe.Text.Trim <> "", CInt(txtTrungKe.Text.Trim), 0)
            mvarSoDuocGoi = txtSoDuocGoi.Text.Trim
            mvarBatDau = CDate(txtBatDau.Text.Trim)
            mvarKetThuc = CDate(txtKetThuc.Text.Trim)
            mvarDuration = If(txtDuration.Text.Trim <> "", CDbl(txtDuration.Text.Trim), 0)
            mvarMaDonGia = If(txtMaDonGia.Text.Trim <> "", CInt(txtMaDonGia.Text.Trim), 0)
            mvarDonGia = If(txtDonGia.Text.Trim <> "", CDbl(txtDonGia.Text.Trim), 0)
            mvarThanhTien = If(txtThanhTien.Text.Trim <> "", CDbl(txtThanhTien.Text.Trim), 0)
            mvarTyleGiamTru = If(txtTyleGiamTru.Text.Trim <> "", CInt(txtTyleGiamTru.Text.Trim), 0)
            mvarSoTienGiamTru = If(txtSoTienGiamTru.Text.Trim <> "", CInt(txtSoTienGiamTru.Text.Trim), 0)
            mvarTongSoTien = If(txtTongSoTien.Text.Trim <> "", CDbl(txtTongSoTien.Text.Trim), 0)

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Reads only the first row returned by TableName_Load for the current ID. Columns are read by
    ''' position, so the procedure must return them as ID, Parent, Phong, MayLe1, MayLe2, TrungKe,
    ''' SoDuocGoi, BatDau, KetThuc, Duration, MaDonGia, DonGia, ThanhTien, TyleGiamTru,
    ''' SoTienGiamTru, TongSoTien. DBNull becomes 0 or "". When no row matches, the fields are left
    ''' as they were and the result is still True.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim cmd As New SqlCommand
        Try
            Dim strSQL As String, dr As SqlDataReader
            strSQL = TableName & "_Load"
            cmd.CommandText = strSQL
            cmd.Connection = DBWork
            cmd.Parameters.Add("@mvarID", mvarID)
            cmd.CommandType = CommandType.StoredProcedure
            dr = cmd.ExecuteReader
            If dr.Read Then
                mvarID = CInt(IIf(dr.IsDBNull(0), 0, dr.GetValue(0)))
                mvarParent = CInt(IIf(dr.IsDBNull(1), 0, dr.GetValue(1)))
                mvarPhong = CInt(IIf(dr.IsDBNull(2), 0, dr.GetValue(2)))
                mvarMayLe1 = CStr(IIf(dr.IsDBNull(3), "", dr.GetValue(3)))
                mvarMayLe2 = CStr(IIf(dr.IsDBNull(4), "", dr.GetValue(4)))
                mvarTrungKe = CInt(IIf(dr.IsDBNull(5), 0, dr.GetValue(5)))
                mvarSoDuocGoi = CStr(IIf(dr.IsDBNull(6), "", dr.GetValue(6)))
                mvarBatDau = CDate(IIf(dr.IsDBNull(7), 0, dr.GetValue(7)))
                mvarKetThuc = CDate(IIf(dr.IsDBNull(8), 0, dr.GetValue(8)))
                mvarDuration = CDbl(IIf(dr.IsDBNull(9), 0, dr.GetValue(9)))
                mvarMaDonGia = CInt(IIf(dr.IsDBNull(10), 0, dr.GetValue(10)))
                mvarDonGia = CDbl(IIf(dr.IsDBNull(11), 0, dr.GetValue(11)))
                mvarThanhTien = CDbl(IIf(dr.IsDBNull(12), 0, dr.GetValue(12)))
                mvarTyleGiamTru = CInt(IIf(dr.IsDBNull(13), 0, dr.GetValue(13)))
                mvarSoTienGiamTru = CInt(IIf(dr.IsDBNull(14), 0, dr.GetValue(14)))
                mvarTongSoTien = CDbl(IIf(dr.IsDBNull(15), 0, dr.GetValue(15)))
            End If
            dr.Close()
            cmd = Nothing
            Return True
        Catch ex As Exception
            Load = False
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The same as the SqlClient Load, run through OLE DB on ACCWork. The IsAccess argument only
    ''' selects this overload and is never read.
    ''' </summary>
    Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDbCommand
        Try
            Dim strSQL As String, dr As OleDbDataReader
            strSQL = TableName & "_Load"
            cmd.CommandText = strSQL
            cmd.Connection = ACCWork
            cmd.Parameters.Add("@mvarID", mvarID)
            cmd.CommandType = CommandType.StoredProcedure
            dr = cmd.ExecuteReader
            If dr.Read Then
                mvarID = CInt(IIf(dr.IsDBNull(0), 0, dr.GetValue(0)))
                mvarParent = CInt(IIf(dr.IsDBNull(1), 0, dr.GetValue(1)))
                mvarPhong = CInt(IIf(dr.IsDBNull(2), 0, dr.GetValue(2)))
                mvarMayLe1 = CStr(IIf(dr.IsDBNull(3), "", dr.GetValue(3)))
                mvarMayLe2 = CStr(IIf(dr.IsDBNull(4), "", dr.GetValue(4)))
                mvarTrungKe = CInt(IIf(dr.IsDBNull(5), 0, dr.GetValue(5)))
                mvarSoDuocGoi = CStr(IIf(dr.IsDBNull(6), "", dr.GetValue(6)))
                mvarBatDau = CDate(IIf(dr.IsDBNull(7), 0, dr.GetValue(7)))
                mvarKetThuc = CDate(IIf(dr.IsDBNull(8), 0, dr.GetValue(8)))
                mvarDuration = CDbl(IIf(dr.IsDBNull(9), 0, dr.GetValue(9)))
                mvarMaDonGia = CInt(IIf(dr.IsDBNull(10), 0, dr.GetValue(10)))
                mvarDonGia = CDbl(IIf(dr.IsDBNull(11), 0, dr.GetValue(11)))
                mvarThanhTien = CDbl(IIf(dr.IsDBNull(12), 0, dr.GetValue(12)))
                mvarTyleGiamTru = CInt(IIf(dr.IsDBNull(13), 0, dr.GetValue(13)))
                mvarSoTienGiamTru = CInt(IIf(dr.IsDBNull(14), 0, dr.GetValue(14)))
                mvarTongSoTien = CDbl(IIf(dr.IsDBNull(15), 0, dr.GetValue(15)))
            End If
            dr.Close()
            cmd = Nothing
            Return True
        Catch ex As Exception
            Load = False
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Save() As Boolean
        Dim cmd As New SqlCommand
        If mvarID = 0 Then
            cmd.CommandText = TableName & "_Insert"
            cmd.Parameters.Add("@mvarID", mvarID)
            cmd.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            cmd.Parameters.Add("@mvarID", mvarID)
            cmd.CommandText = TableName & "_Update"
        End If
        cmd.Connection = DBWork
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("@mvarParent", mvarParent)
        cmd.Parameters.Add("@mvarPhong", mvarPhong)
        cmd.Parameters.Add("@mvarMayLe1", mvarMayLe1)
        cmd.Parameters.Add("@mvarMayLe2", mvarMayLe2)
        cmd.Parameters.Add("@mvarTrungKe", mvarTrungKe)
        cmd.Parameters.Add("@mvarSoDuocGoi", mvarSoDuocGoi)
        cmd.Parameters.Add("@mvarBatDau", mvarBatDau)
        cmd.Parameters.Add("@mvarKetThuc", mvarKetThuc)
        cmd.Parameters.Add("@mvarDuration", mvarDuration)
        cmd.Parameters.Add("@mvarMaDonGia", mvarMaDonGia)
        cmd.Parameters.Add("@mvarDonGia", mvarDonGia)
        cmd.Parameters.Add("@mvarThanhTien", mvarThanhTien)
        cmd.Parameters.Add("@mvarTyleGiamTru", mvarTyleGiamTru)
        cmd.Parameters.Add("@mvarSoTienGiamTru", mvarSoTienGiamTru)
        cmd.Parameters.Add("@mvarTongSoTien", mvarTongSoTien)
        Try
            cmd.ExecuteNonQuery()
            ' A successful insert gives the object its stored key, so a second Save on the same
            ' object updates instead of inserting again.
            If mvarID = 0 Then
                mvarID = CInt(cmd.Parameters("@mvarID").Value)
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        cmd = Nothing
    End Function
    ''' <summary>
    ''' The OLE DB provider passes stored-procedure parameters by position, not by name. The order
    ''' of the Add calls must therefore match the procedure's declared order: the insert sends no
    ''' ID, and the update sends ID first. The IsAccess argument only selects this overload.
    ''' </summary>
    Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDbCommand
        If mvarID = 0 Then
            cmd.CommandText = TableName & "_Insert"
        Else
            cmd.Parameters.Add("@mvarID", mvarID)
            cmd.CommandText = TableName & "_Update"
        End If
        cmd.Connection = ACCWork
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("@mvarParent", mvarParent)
        cmd.Parameters.Add("@mvarPhong", mvarPhong)
        cmd.Parameters.Add("@mvarMayLe1", mvarMayLe1)
        cmd.Parameters.Add("@mvarMayLe2", mvarMayLe2)
        cmd.Parameters.Add("@mvarTrungKe", mvarTrungKe)
        cmd.Parameters.Add("@mvarSoDuocGoi", mvarSoDuocGoi)
        cmd.Parameters.Add("@mvarBatDau", mvarBatDau)
        cmd.Parameters.Add("@mvarKetThuc", mvarKetThuc)
        cmd.Parameters.Add("@mvarDuration", mvarDuration)
        cmd.Parameters.Add("@mvarMaDonGia", mvarMaDonGia)
        cmd.Parameters.Add("@mvarDonGia", mvarDonGia)
        cmd.Parameters.Add("@mvarThanhTien", mvarThanhTien)
        cmd.Parameters.Add("@mvarTyleGiamTru", mvarTyleGiamTru)
        cmd.Parameters.Add("@mvarSoTienGiamTru", mvarSoTienGiamTru)
        cmd.Parameters.Add("@mvarTongSoTien", mvarTongSoTien)
        Try
            cmd.ExecuteNonQuery()
            If mvarID = 0 Then
                ' @@IDENTITY is read on the same ACCWork connection right after the insert, so it
                ' returns the key that insert generated.
                Dim cmdID As New OleDbCommand
                cmdID.Connection = ACCWork
                cmdID.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = CInt(cmdID.ExecuteScalar)
                    cmdID = Nothing
                Catch ex As Exception
                    cmdID = Nothing
                    ' If the key cannot be read, mvarID stays 0 and Save returns False.
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        cmd = Nothing
    End Function

    ''' <summary>
    ''' TableName decides every procedure name, such as DATA_FOGiaoDichDienThoai_Load.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mintCount = mintCount + 1
        TableName = "DATA_FOGiaoDichDienThoai"
    End Sub
    ''' <summary>
    ''' The default table name is replaced at once by Table, so New("X") calls X_Load, X_Insert,
    ''' X_Update and X_Delete.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mintCount = mintCount + 1
        TableName = "DATA_FOGiaoDichDienThoai"
        TableName = Table
    End Sub

    ''' <summary>
    ''' Serves the nine numeric boxes. Setting Handled stops the key's character from being inserted
    ''' whenever mLib.IsNumber rejects the key.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPhong.KeyPress, txtTrungKe.KeyPress, txtDuration.KeyPress, txtMaDonGia.KeyPress, txtDonGia.KeyPress, txtThanhTien.KeyPress, txtTyleGiamTru.KeyPress, txtSoTienGiamTru.KeyPress, txtTongSoTien.KeyPress
        If Not mLib.IsNumber(e) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The texts of a stay's list of calls, column by column: date, number called, start, end,
    ''' duration, amount. A list with fewer columns shows the first ones.
    ''' </summary>
    Private Function ColumnTexts() As String()
        ' Date and times use the current culture's short formats. Duration and ThanhTien use the
        ' default ToString, so their decimals stay, unlike in ShowObject.
        Return New String() {mvarBatDau.ToShortDateString, mvarSoDuocGoi, mvarBatDau.ToShortTimeString, mvarKetThuc.ToShortTimeString, mvarDuration.ToString, mvarThanhTien.ToString}
    End Function
    ''' <summary>
    ''' Adds a new row for this object and stores the object in Tag so the list can hand it back.
    ''' Lv is a ListView, or one of its rows to refill.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        ' Returns False when anything throws, for example when a row given as Lv belongs to no
        ' list and lvi.ListView is Nothing.
        Try
            Dim i As Integer, lvi As Windows.Forms.ListViewItem, lvs As Windows.Forms.ListView
            If TypeOf (Lv) Is Windows.Forms.ListView Then
                lvs = Lv
                ' A new item gets one extra subitem per column, Columns.Count + 1 in all. With 4
                ' columns the loop below fills subitems 0 to 3 with date, number, start and end;
                ' with 8 columns only the first six get text.
                lvi = lvs.Items.Add("")
                For i = 1 To lvs.Columns.Count
                    lvi.SubItems.Add("")
                Next
            Else
                lvi = Lv
                lvs = lvi.ListView
            End If
            With lvi
                .Tag = Me
                Dim v() As String = ColumnTexts()
                For i = 0 To Math.Min(lvs.Columns.Count, v.Length) - 1
                    .SubItems(i).Text = v(i)
                Next
            End With
            lvi = Nothing
            lvs = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Refills an existing row at index nPos, or the row passed as Lv, without adding subitems.
    ''' That row must already have a subitem for each column filled. An nPos out of range throws,
    ''' the message is shown and the result is False.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            Dim i As Integer, lvi As Windows.Forms.ListViewItem, lvs As Windows.Forms.ListView
            If TypeOf (Lv) Is Windows.Forms.ListView Then
                lvs = Lv
                lvi = lvs.Items(nPos)
            Else
                lvi = Lv
                lvs = lvi.ListView
            End If
            With lvi
                .Tag = Me
                Dim v() As String = ColumnTexts()
                For i = 0 To Math.Min(lvs.Columns.Count, v.Length) - 1
                    .SubItems(i).Text = v(i)
                Next
            End With
            lvi = Nothing
            lvs = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' MemberwiseClone copies every field, so references such as the bound controls are shared, not
    ''' duplicated. The object created by New is replaced at once, though its constructor still
    ''' raised the count. ID 0 makes the copy's Save an insert of a new row. Save's result is not
    ''' checked, so a failed save leaves the copy with ID 0. An exception makes the result Nothing.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BFOGiaoDichDienThoai
        Try
            Copy = New BFOGiaoDichDienThoai
            Copy = CType(Me.MemberwiseClone(), BFOGiaoDichDienThoai)
            Copy.ID = 0
            If IsSave Then
                If Not IsAccess Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' An ID of 0 has no stored row, so the result is True without calling the database. When the
    ''' delete fails, the message is shown and the result is the default False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim cmd As New SqlCommand
        If mvarID = 0 Then Return True
        cmd = New SqlCommand
        cmd.CommandText = TableName & "_Delete"
        cmd.Connection = DBWork
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("@mvarID", mvarID)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
    End Function
    ''' <summary>
    ''' The same as Delete, through OLE DB on ACCWork; the IsAccess argument only selects this
    ''' overload.
    ''' </summary>
    Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDbCommand
        If mvarID = 0 Then Return True
        cmd = New OleDbCommand
        cmd.CommandText = TableName & "_Delete"
        cmd.Connection = ACCWork
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("@mvarID", mvarID)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        cmd = Nothing
    End Function
    ''' <summary>
    ''' Removes every row whose Parent equals this object's Parent, through
    ''' TableName_Delete_ByParent. A Parent of 0 returns True without touching the database.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim cmd As New SqlCommand
        If mvarParent = 0 Then Return True
        cmd = New SqlCommand
        cmd.CommandText = TableName & "_Delete_ByParent"
        cmd.Connection = DBWork
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("@mvarParent", mvarParent)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
    End Function
    ''' <summary>
    ''' The OLE DB form of DeleteByParent on ACCWork; IsAccess only selects the overload.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDbCommand
        If mvarParent = 0 Then Return True
        cmd = New OleDbCommand
        cmd.CommandText = TableName & "_Delete_ByParent"
        cmd.Connection = ACCWork
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.Add("@mvarParent", mvarParent)
        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try
        cmd = Nothing
    End Function

    ''' <summary>
    ''' Enables OK as soon as any bound box holds non-blank text, read late bound from sender.
    ''' Clearing a box never disables OK again.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPhong.TextChanged, txtTrungKe.TextChanged, txtDuration.TextChanged, txtMaDonGia.TextChanged, txtDonGia.TextChanged, txtThanhTien.TextChanged, txtTyleGiamTru.TextChanged, txtSoTienGiamTru.TextChanged, txtTongSoTien.TextChanged, txtMayLe1.TextChanged, txtMayLe2.TextChanged, txtSoDuocGoi.TextChanged, txtBatDau.TextChanged, txtKetThuc.TextChanged
        If sender.text.trim <> "" Then
            cmdOK.Enabled = True
        End If
    End Sub
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPhong.KeyDown, txtTrungKe.KeyDown, txtDuration.KeyDown, txtMaDonGia.KeyDown, txtDonGia.KeyDown, txtThanhTien.KeyDown, txtTyleGiamTru.KeyDown, txtSoTienGiamTru.KeyDown, txtTongSoTien.KeyDown, txtMayLe1.KeyDown, txtMayLe2.KeyDown, txtSoDuocGoi.KeyDown, txtBatDau.KeyDown, txtKetThuc.KeyDown
        ' Enter is turned into Tab, so it moves focus to the next control instead of being typed.
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Only editable boxes are highlighted on focus; read-only boxes keep their color.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPhong.GotFocus, txtTrungKe.GotFocus, txtDuration.GotFocus, txtMaDonGia.GotFocus, txtDonGia.GotFocus, txtThanhTien.GotFocus, txtTyleGiamTru.GotFocus, txtSoTienGiamTru.GotFocus, txtTongSoTien.GotFocus, txtMayLe1.GotFocus, txtMayLe2.GotFocus, txtSoDuocGoi.GotFocus, txtBatDau.GotFocus, txtKetThuc.GotFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If
    End Sub
    ''' <summary>
    ''' Only editable boxes go back to white; this matches the yellow set on focus.
    ''' </summary>
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPhong.LostFocus, txtTrungKe.LostFocus, txtDuration.LostFocus, txtMaDonGia.LostFocus, txtDonGia.LostFocus, txtThanhTien.LostFocus, txtTyleGiamTru.LostFocus, txtSoTienGiamTru.LostFocus, txtTongSoTien.LostFocus, txtMayLe1.LostFocus, txtMayLe2.LostFocus, txtSoDuocGoi.LostFocus, txtBatDau.LostFocus, txtKetThuc.LostFocus
        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If
    End Sub

End Class
