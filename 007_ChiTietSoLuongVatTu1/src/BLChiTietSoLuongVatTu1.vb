''' <summary>
''' One stock-quantity line: the date, the goods item (BLKVatTu60.BLVatTu1 of the goods catalogue) and its
''' quantity, with a note. Procedures TableName &amp; "_Load" (@mvarID), "_Insert", "_Update",
''' "_Delete"; columns 0 ID, 1 NgayThang, 2 HangHoa, 3 SoLuong, 4 GhiChu. The dialog's boxes are
''' bound through SetControlToObject.
''' </summary>
Public Class BLChiTietSoLuongVatTu1
    Inherits BLData60.BNHBaseDataClass

    ''' <summary>
    ''' The goods table the items of the lines come from.
    ''' </summary>
    Public Const TABLE_HANGHOA As String = "DMUC_CHVatTu"

    Private mvarID As Integer
    Private mvarNgayThang As Date = Today
    Private mvarHangHoa As New BLKVatTu60.BLVatTu1(TABLE_HANGHOA)
    Private mvarSoLuong As Double
    Private mvarGhiChu As String = ""
    Private mvarReportFileName As String = ""
    Private txtNgayThang As TextBox
    Private txtMa As TextBox
    Private txtSoLuong As TextBox
    Private txtGhiChu As TextBox

    Public Sub New()
        MyBase.New()
        TableName = "DATA_ChiTietSoLuongVatTu1"
    End Sub

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property NgayThang() As Date
        Get
            Return mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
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
    ''' Binds the dialog's boxes (late bound on mForm, which must have these names).
    ''' </summary>
    Public Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            txtNgayThang = mForm.txtNgayThang
            txtMa = mForm.txtMa
            txtSoLuong = mForm.txtSoLuong
            txtGhiChu = mForm.txtGhiChu
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shows the line in the bound boxes; the item is shown through its code, which the dialog looks
    ''' up in its list.
    ''' </summary>
    Public Function ShowObject() As Boolean
        Try
            txtNgayThang.Text = mvarNgayThang.ToShortDateString()
            txtMa.Text = mvarHangHoa.Ma
            txtSoLuong.Text = mvarSoLuong
            txtGhiChu.Text = mvarGhiChu
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Takes the date, the quantity (empty = 0) and the note from the bound boxes; the item is
    ''' taken by the dialog when it is chosen.
    ''' </summary>
    Public Function TakeObject() As Boolean
        Try
            mvarNgayThang = CDate(txtNgayThang.Text.Trim)
            mvarSoLuong = If(txtSoLuong.Text.Trim <> "", CDbl(txtSoLuong.Text.Trim), 0)
            mvarGhiChu = txtGhiChu.Text.Trim
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the dialog to edit this line; the edited values are taken only on OK. Nothing is
    ''' saved here.
    ''' </summary>
    Public Function Show(ByRef ColHangHoa As BLKVatTu60.BLColVatTu1, Optional ByVal frmCaption As String = "") As Boolean
        Dim frm As New frmChiTietSoLuongVatTu1
        Try
            If Trim(frmCaption) <> "" Then frm.Text = frmCaption
            frm.ColHangHoa = ColHangHoa
            frm.mObject = Me
            ColHangHoa.ShowToComboBox(frm.cboHangHoa)
            SetControlToObject(frm)
            ShowObject()
            frm.ShowDialog()
            Show = frm.DialogResult = DialogResult.OK AndAlso TakeObject()
            frm.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try
    End Function

    ''' <summary>
    ''' Takes a row (0 ID, 1 NgayThang, 2 HangHoa, 3 SoLuong, 4 GhiChu) and loads its item on DBWork.
    ''' </summary>
    Friend Sub TakeRecord(ByVal vRow() As Object)
        mvarID = vRow(0)
        mvarNgayThang = vRow(1)
        mvarSoLuong = vRow(3)
        mvarGhiChu = vRow(4).ToString
        mvarHangHoa = New BLKVatTu60.BLVatTu1(TABLE_HANGHOA)
        mvarHangHoa.ID = vRow(2)
        mvarHangHoa.DBWork = DBWork
        mvarHangHoa.Title = Title
        mvarHangHoa.Load()
    End Sub

    ''' <summary>
    ''' Loads by ID. Set ID first.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Try
            Dim myCommand As New SqlClient.SqlCommand(TableName & "_Load", DBWork)
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            Dim myReader As SqlClient.SqlDataReader = myCommand.ExecuteReader
            Dim vRow() As Object = Nothing
            If myReader.Read Then
                ReDim vRow(myReader.FieldCount - 1)
                myReader.GetValues(vRow)
            End If
            ' The reader is closed before the item loads on the same connection.
            myReader.Close()
            If vRow Is Nothing Then Return False
            TakeRecord(vRow)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' ID 0 inserts (the new ID comes back in @mvarID), any other ID updates.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            myCommand.CommandText = TableName & "_Update"
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
        End If
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        myCommand.Parameters.AddWithValue("@mvarHangHoa", mvarHangHoa.ID)
        myCommand.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        Try
            myCommand.ExecuteNonQuery()
            If mvarID = 0 Then mvarID = myCommand.Parameters("@mvarID").Value
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
