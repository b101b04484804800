''' <summary>
''' One line of the recipe (norm) of a dish: the ingredient (a goods item), its quantity, price and
''' amount, status, type, level, note, and who stamped it when (NguoiDung/TGTN the last editor,
''' NguoiDung2/TGTN2 the creator). Parent is the dish's ID. Procedures TableName &amp; "_Insert",
''' "_Update" (@mvarID, then the columns below in order), "_Delete"; the list reads
''' "_Load_ByParent" (BLColDinhMucSanPham).
''' </summary>
Public Class BLDinhMucSanPham
    Inherits BLData60.BNHBaseDataClass

    ''' <summary>
    ''' The goods table the ingredients come from.
    ''' </summary>
    Public Const TABLE_HANGHOA As String = "DMUC_CHHangHoaDichVu"

    ''' <summary>
    ''' Zero means the line has not been saved yet. Save relies on this to choose between insert and
    ''' update, and it replaces the zero with the ID returned by the insert.
    ''' </summary>
    Private mvarID As Integer
    Private mvarParent As Integer
    ''' <summary>
    ''' Starts as an empty goods object rather than Nothing, so ShowObject can read Ten on a new
    ''' line without a null check. TakeRecord swaps in a freshly loaded instance.
    ''' </summary>
    Private mvarHangHoa As New BLKVatTu60.BLVatTu1(TABLE_HANGHOA)
    Private mvarSoLuong As Double
    Private mvarDonGia As Double
    Private mvarThanhTien As Double
    Private mvarStatus As Integer
    Private mvarFlagType As Integer
    ''' <summary>
    ''' Stays Nothing when the row holds user 0. ShowObject and Save both test for Nothing before
    ''' reading it, and the same holds for NguoiDung2.
    ''' </summary>
    Private mvarNguoiDung As BNH_SECURYTY05.BSNguoiDung
    ''' <summary>
    ''' Both stamps default to the moment the object is constructed, so an unsaved line carries that
    ''' time unless a caller sets it.
    ''' </summary>
    Private mvarTGTN As Date = Now
    Private mvarNguoiDung2 As BNH_SECURYTY05.BSNguoiDung
    Private mvarTGTN2 As Date = Now
    Private mvarCapDo As Integer
    Private mvarGhiChu As String = ""
    Private mvarReportFileName As String = ""

    ''' <summary>
    ''' The table name is passed in, not fixed, so the procedure names follow the caller.
    ''' BLColDinhMucSanPham passes its own TableName, for example "DMUC_CHDinhMucSanPham" gives
    ''' "DMUC_CHDinhMucSanPham_Insert".
    ''' </summary>
    Public Sub New(ByVal TableName As String)
        MyBase.New()
        Me.TableName = TableName
    End Sub

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property Parent() As Integer
        Get
            Return mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property

    Public Property HangHoa() As BLKVatTu60.BLVatTu1
        Get
            Return mvarHangHoa
        End Get
        Set(ByVal Value As BLKVatTu60.BLVatTu1)
            mvarHangHoa = Value
        End Set
    End Property

    Public Property SoLuong() As Double
        Get
            Return mvarSoLuong
        End Get
        Set(ByVal Value As Double)
            mvarSoLuong = Value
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

    ''' <summary>
    ''' Held exactly as set; no code in this class derives it from SoLuong and DonGia.
    ''' </summary>
    Public Property ThanhTien() As Double
        Get
            Return mvarThanhTien
        End Get
        Set(ByVal Value As Double)
            mvarThanhTien = Value
        End Set
    End Property

    Public Property Status() As Integer
        Get
            Return mvarStatus
        End Get
        Set(ByVal Value As Integer)
            mvarStatus = Value
        End Set
    End Property

    Public Property FlagType() As Integer
        Get
            Return mvarFlagType
        End Get
        Set(ByVal Value As Integer)
            mvarFlagType = Value
        End Set
    End Property

    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property

    Public Property TGTN() As Date
        Get
            Return mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property

    Public Property NguoiDung2() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarNguoiDung2
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung2 = Value
        End Set
    End Property

    Public Property TGTN2() As Date
        Get
            Return mvarTGTN2
        End Get
        Set(ByVal Value As Date)
            mvarTGTN2 = Value
        End Set
    End Property

    Public Property CapDo() As Integer
        Get
            Return mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property

    Public Property GhiChu() As String
        Get
            Return mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property

    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Shows the line in a line dialog (late bound on mForm): the ingredient by name in its combo,
    ''' the numbers and the note; the edit form (frmDinhMucSanPham) also gets status, type, level,
    ''' users and stamps.
    ''' </summary>
    Public Function ShowObject(ByVal mForm As Object) As Boolean
        Try
            mForm.cboHangHoa.Text = mvarHangHoa.Ten
            ' Mixed with the late-bound form, the Double is converted to text by Visual Basic
            ' under the current culture, so 1.5 may appear as "1,5".
            mForm.txtSoLuong.Text = mvarSoLuong
            mForm.txtDonGia.Text = mvarDonGia
            mForm.txtThanhTien.Text = mvarThanhTien
            mForm.txtGhiChu.Text = mvarGhiChu
            ' The TypeOf test limits other dialogs, such as frmChiTietDinhMuc opened by
            ' BLColDinhMucSanPham.InputData, to the five boxes set above.
            If TypeOf mForm Is frmDinhMucSanPham Then
                mForm.txtStatus.Text = mvarStatus
                mForm.txtFlagType.Text = mvarFlagType
                mForm.txtCapDo.Text = mvarCapDo
                mForm.txtTGTN.Text = mvarTGTN
                mForm.txtTGTN2.Text = mvarTGTN2
                ' An unset user shows as an empty combo box instead of failing on UserName.
                mForm.cboNguoiDung.Text = If(mvarNguoiDung Is Nothing, "", mvarNguoiDung.UserName)
                mForm.cboNguoiDung2.Text = If(mvarNguoiDung2 Is Nothing, "", mvarNguoiDung2.UserName)
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Takes a row (0 ID, 1 Parent, 2 HangHoa, 3 SoLuong, 4 DonGia, 5 ThanhTien, 6 Status,
    ''' 7 FlagType, 8 NguoiDung, 9 TGTN, 10 NguoiDung2, 11 TGTN2, 12 CapDo, 13 GhiChu) and loads the
    ''' ingredient and the users on DBWork.
    ''' </summary>
    Friend Sub TakeRecord(ByVal vRow() As Object)
        ' Each Object value is converted implicitly into its typed field, so a DBNull in a numeric
        ' or date column throws. TakeRecord has no handler of its own, so the error reaches
        ' LoadByParent's catch.
        mvarID = vRow(0)
        mvarParent = vRow(1)
        mvarSoLuong = vRow(3)
        mvarDonGia = vRow(4)
        mvarThanhTien = vRow(5)
        mvarStatus = vRow(6)
        mvarFlagType = vRow(7)
        mvarTGTN = vRow(9)
        mvarTGTN2 = vRow(11)
        mvarCapDo = vRow(12)
        ' GhiChu goes through ToString, so a DBNull note becomes an empty string.
        mvarGhiChu = vRow(13).ToString
        ' A new goods object is created for every row, so no two lines share one instance. It
        ' inherits DBWork and Title from this line, which is why DBWork must be set before
        ' TakeRecord, as LoadByParent does.
        mvarHangHoa = New BLKVatTu60.BLVatTu1(TABLE_HANGHOA)
        mvarHangHoa.ID = vRow(2)
        mvarHangHoa.DBWork = DBWork
        mvarHangHoa.Title = Title
        mvarHangHoa.Load()
        ' Each user costs one extra query. An ID of 0 yields Nothing without touching the
        ' database.
        mvarNguoiDung = LoadNguoiDung(vRow(8))
        mvarNguoiDung2 = LoadNguoiDung(vRow(10))
    End Sub

    Private Function LoadNguoiDung(ByVal nID As Integer) As BNH_SECURYTY05.BSNguoiDung
        ' Zero is the value Save writes for a missing user, so a line saved without a user loads
        ' back with Nothing.
        If nID = 0 Then Return Nothing
        LoadNguoiDung = New BNH_SECURYTY05.BSNguoiDung
        LoadNguoiDung.DBWork = DBWork
        LoadNguoiDung.ID = nID
        LoadNguoiDung.Load()
    End Function

    ''' <summary>
    ''' ID 0 inserts (the new ID comes back in @mvarID), any other ID updates. A missing user is
    ''' written as 0.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"
            ' The value sent is 0, but the Output direction lets the insert procedure return the
            ' new ID through the same parameter.
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            myCommand.CommandText = TableName & "_Update"
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
        End If
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        ' These parameters follow the same order for insert and update, after @mvarID.
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        myCommand.Parameters.AddWithValue("@mvarHangHoa", mvarHangHoa.ID)
        myCommand.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
        myCommand.Parameters.AddWithValue("@mvarDonGia", mvarDonGia)
        myCommand.Parameters.AddWithValue("@mvarThanhTien", mvarThanhTien)
        myCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        myCommand.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        ' Both branches yield an Integer, so a missing user goes to the procedure as 0 rather than
        ' as DBNull.
        myCommand.Parameters.AddWithValue("@mvarNguoiDung", If(mvarNguoiDung Is Nothing, 0, mvarNguoiDung.ID))
        myCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        myCommand.Parameters.AddWithValue("@mvarNguoiDung2", If(mvarNguoiDung2 Is Nothing, 0, mvarNguoiDung2.ID))
        myCommand.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        myCommand.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        Try
            myCommand.ExecuteNonQuery()
            ' The new ID is read only after ExecuteNonQuery succeeds. For example, a first Save
            ' that inserts and gets back 57 sets mvarID to 57, and the next Save runs _Update with
            ' @mvarID 57.
            If mvarID = 0 Then mvarID = myCommand.Parameters("@mvarID").Value
            Return True
        Catch ex As Exception
            ' Errors are shown to the user and reported as False, so callers never see an
            ' exception. After a failed insert mvarID is still 0, so the next Save tries the
            ' insert again.
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
