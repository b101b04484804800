''' <summary>
''' One detail line of a charge: goods item, quantity, unit price and amount (a row of TableName,
''' default DATA_FOChiTietGiaoDichMiniBar).
''' </summary>
Public Class BFOChiTietGiaoDichVatTu1
    Inherits BLData60.BNHBaseDataClass

    Private mvarID As Integer
    Private mvarParent As Integer
    ''' <summary>
    ''' Created with the line so that LoadByParent can fill HangHoa.ID, Ma and Ten at once, and Save
    ''' and ShowToListView can read them; the dialog's OK replaces it with the goods object picked
    ''' from its list.
    ''' </summary>
    Private mvarHangHoa As New BLKVatTu60.BLVatTu1
    Private mvarSoLuong As Double
    Private mvarDonGia As Double
    ''' <summary>
    ''' Stored, not derived: the dialog's OK sets it to SoLuong times DonGia and loads take the
    ''' saved column, but changing SoLuong or DonGia on this object leaves it as it was.
    ''' </summary>
    Private mvarThanhTien As Double
    ''' <summary>
    ''' Save does not pass this, so it stays False on lines read by LoadByParent; new lines from the
    ''' collection's dialog take the dialog's setting.
    ''' </summary>
    Private mvarIsChangePrice As Boolean

    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property

    Public Property HangHoa() As BLKVatTu60.BLVatTu1
        Get
            HangHoa = mvarHangHoa
        End Get
        Set(ByVal Value As BLKVatTu60.BLVatTu1)
            mvarHangHoa = Value
        End Set
    End Property

    Public Property SoLuong() As Double
        Get
            SoLuong = mvarSoLuong
        End Get
        Set(ByVal Value As Double)
            mvarSoLuong = Value
        End Set
    End Property

    Public Property DonGia() As Double
        Get
            DonGia = mvarDonGia
        End Get
        Set(ByVal Value As Double)
            mvarDonGia = Value
        End Set
    End Property

    Public Property ThanhTien() As Double
        Get
            ThanhTien = mvarThanhTien
        End Get
        Set(ByVal Value As Double)
            mvarThanhTien = Value
        End Set
    End Property

    ''' <summary>
    ''' When False the unit price is the goods item's price and cannot be typed over.
    ''' </summary>
    Public Property IsChangePrice() As Boolean
        Get
            IsChangePrice = mvarIsChangePrice
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangePrice = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        ' TableName is also the prefix of the stored procedures Save and Delete call
        ' (TableName_Insert, _Update, _Delete); the collection and the charge overwrite it with
        ' their own.
        TableName = "DATA_FOChiTietGiaoDichMiniBar"
    End Sub

    ''' <summary>
    ''' Opens the line dialog on this line; True when the user pressed OK (the line then holds the
    ''' new values; it is not saved here).
    ''' </summary>
    Public Function Show(ByRef mColHangHoa As BLKVatTu60.BLColVatTu1, Optional ByVal frmCaption As String = "") As Boolean
        Dim frm As New frmChiTietGiaoDichVatTu1
        Try
            If Trim(frmCaption) <> "" Then frm.Text = frmCaption
            ' The goods list is filled before ShowObject, because ShowObject selects the line's
            ' item by searching that list for its ID.
            frm.ColHangHoa = mColHangHoa
            frm.mObject = Me
            frm.ShowObject()
            ' The dialog's Col stays Nothing here, so OK writes the line's fields and closes with
            ' OK; Cancel closes without touching the line and gives False.
            Show = (frm.ShowDialog() = DialogResult.OK)
            frm.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends a row (code, name, unit price, quantity, amount) whose Tag is this line.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView) As Boolean
        Dim vItem As ListViewItem = Lv.Items.Add("")
        Dim i As Integer
        ' SubItems already holds the row text as item 0, so four more give indexes 1 to 4, which
        ' the other overload writes into.
        For i = 1 To 4
            vItem.SubItems.Add("")
        Next
        Return ShowToListView(Lv, vItem.Index)
    End Function

    ''' <summary>
    ''' Writes this line into the row at nPos.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView, ByVal nPos As Integer) As Boolean
        Try
            With Lv.Items(nPos)
                .Tag = Me
                .Text = mvarHangHoa.Ma
                .SubItems(1).Text = mvarHangHoa.Ten
                ' For example 1234.5 shows as 1,234.50 and 0 as 0.00, with the current culture's
                ' separators.
                .SubItems(2).Text = mvarDonGia.ToString("###,###,###,##0.00")
                ' The Double is turned into text by implicit conversion, so 2 shows as 2 and 1.5
                ' as 1.5.
                .SubItems(3).Text = mvarSoLuong
                .SubItems(4).Text = mvarThanhTien.ToString("###,###,###,##0.00")
            End With
            Return True
        Catch ex As Exception
            ' After the message the function ends without a Return, so its result is False.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Save() As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Try
            cmd.Connection = DBWork
            cmd.CommandType = CommandType.StoredProcedure
            ' ID 0 marks a line not yet stored: the insert procedure hands the new ID back through
            ' this output parameter, which is read after the call.
            If mvarID = 0 Then
                cmd.CommandText = TableName & "_Insert"
                cmd.Parameters.AddWithValue("@mvarID", mvarID).Direction = ParameterDirection.Output
            Else
                cmd.CommandText = TableName & "_Update"
                cmd.Parameters.AddWithValue("@mvarID", mvarID)
            End If
            cmd.Parameters.AddWithValue("@mvarParent", mvarParent)
            ' Only the goods item's ID is stored; its code and name come back later through the
            ' load procedure's extra columns.
            cmd.Parameters.AddWithValue("@mvarHangHoa", mvarHangHoa.ID)
            cmd.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
            cmd.Parameters.AddWithValue("@mvarDonGia", mvarDonGia)
            cmd.Parameters.AddWithValue("@mvarThanhTien", mvarThanhTien)
            cmd.ExecuteNonQuery()
            ' Once the ID is set, the next Save of the same object takes the update path instead
            ' of inserting again.
            If mvarID = 0 Then mvarID = CInt(cmd.Parameters("@mvarID").Value)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
        Dim cmd As New SqlClient.SqlCommand
        ' A line never saved has no row, so there is nothing to delete and the call counts as a
        ' success.
        If mvarID = 0 Then Return True
        Try
            cmd.Connection = DBWork
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = TableName & "_Delete"
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Class
