''' <summary>
''' One price line of a material: purchase and issue price from a date, with a note. Procedures
''' TableName &amp; "_Insert" / "_Update" / "_Delete"; the list reads "_Load_All" (BLColDonGiaVatTu).
''' </summary>
Public Class BLDonGiaVatTu
    Inherits BLData60.BNHBaseDataClass

    Private mvarID As Integer
    ''' <summary>
    ''' A new material comes with every price line. The DBWork setter hands it the connection.
    ''' Assigning VatTu later replaces it without doing so, so set DBWork after VatTu when the
    ''' material needs the connection.
    ''' </summary>
    Private mvarVatTu As New BLVatTu
    ''' <summary>
    ''' A new line is dated today unless NgayThang is set.
    ''' </summary>
    Private mvarNgayThang As Date = Today
    Private mvarDonGiaNhap As Double
    Private mvarDonGiaXuat As Double
    Private mvarGhiChu As String = ""

    Public Sub New()
        MyBase.New()
        ' Procedure names build on this, for example "DMUC_CHDonGiaVatTu_Insert".
        TableName = "DMUC_CHDonGiaVatTu"
    End Sub

    ''' <summary>
    ''' The open connection; the material of the line works on the same one.
    ''' </summary>
    Public Shadows Property DBWork() As SqlClient.SqlConnection
        Get
            Return MyBase.DBWork
        End Get
        Set(ByVal Value As SqlClient.SqlConnection)
            ' Because the property is Shadows, only code that sees the object as BLDonGiaVatTu
            ' reaches this setter. Setting DBWork through a BNHBaseDataClass reference sets only
            ' the base connection, not the material's.
            MyBase.DBWork = Value
            mvarVatTu.DBWork = Value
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

    Public Property VatTu() As BLVatTu
        Get
            Return mvarVatTu
        End Get
        Set(ByVal Value As BLVatTu)
            mvarVatTu = Value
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

    Public Property DonGiaNhap() As Double
        Get
            Return mvarDonGiaNhap
        End Get
        Set(ByVal Value As Double)
            mvarDonGiaNhap = Value
        End Set
    End Property

    Public Property DonGiaXuat() As Double
        Get
            Return mvarDonGiaXuat
        End Get
        Set(ByVal Value As Double)
            mvarDonGiaXuat = Value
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

    ''' <summary>
    ''' ID 0 inserts (the new ID comes back in @mvarID), any other ID updates.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        ' An ID of 0 inserts, and @mvarID becomes an output that carries the new key back.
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
        ' Only the material's ID is stored; its code and name are not.
        myCommand.Parameters.AddWithValue("@mvarVatTu", mvarVatTu.ID)
        myCommand.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
        myCommand.Parameters.AddWithValue("@mvarDonGiaNhap", mvarDonGiaNhap)
        myCommand.Parameters.AddWithValue("@mvarDonGiaXuat", mvarDonGiaXuat)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
        Try
            myCommand.ExecuteNonQuery()
            ' The new ID is read only after an insert. An update keeps the ID it already had.
            If mvarID = 0 Then mvarID = myCommand.Parameters("@mvarID").Value
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
        ' A line with ID 0 was never saved, so there is no row to remove. The method reports
        ' success without calling the database.
        If mvarID = 0 Then Return True
        Dim myCommand As New SqlClient.SqlCommand(TableName & "_Delete", DBWork)
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends a row: material code, material name, date, purchase price, issue price, note; Tag
    ''' holds the line.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As ListView) As Boolean
        Try
            ' The material code is the item's text, so it fills the first column.
            Dim Lvi As ListViewItem = Lv.Items.Add(mvarVatTu.Ma)
            Lvi.SubItems.Add(mvarVatTu.Ten)
            Lvi.SubItems.Add(mvarNgayThang.ToString("dd/MM/yyyy"))
            ' Prices use group separators and at most two decimals. For example, 1234.5 shows as
            ' "1,234.5" and 1000 as "1,000", with separators following the current culture.
            Lvi.SubItems.Add(mvarDonGiaNhap.ToString("#,##0.##"))
            Lvi.SubItems.Add(mvarDonGiaXuat.ToString("#,##0.##"))
            Lvi.SubItems.Add(mvarGhiChu)
            ' Tag keeps the line, so a selected row leads back to it.
            Lvi.Tag = Me
            Return True
        Catch ex As Exception
            ' After the message, the function returns False, since no value was set.
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
