''' <summary>
''' One restaurant bill charged to a guest transaction (Parent) or made for an event (ParentGuid): its
''' date, restaurant, price and amount, customer, description, rate, user and amounts collected, in
''' TableName (default DATA_FOGiaoDichNhaHang), with its lines ColChiTiet. Each database method has a
''' SQL Server form (DBWork) and an IsAccess form (ACCWork).
''' </summary>
Public Class BFOGiaoDichNhaHang
    Inherits BLData60.BNHBaseDataClass

    Private mvarID As Integer
    Private mvarParent As Integer
    Private mvarNgayThang As Date = Date.Today
    Private mvarNhaHang As New BFONhaHang
    Private mvarDonGia As Double
    Private mvarTongSoTien As Double
    Private mvarGUID As Guid = Guid.Empty
    Private mvarParentGuid As Guid = Guid.Empty
    Private mvarKhachHang As String = ""
    Private mvarDienGiai As String = ""
    Private mvarTyGia As Double
    Private mvarNguoiDung As New BNH_SECURYTY05.BSNguoiDung
    Private mvarTongSoThucThu As Double
    Private mvarColChiTiet As New BFOColChiTietGiaoDichNhaHang

    Public Sub New()
        MyBase.New()
        TableName = "DATA_FOGiaoDichNhaHang"
    End Sub

#Region "Properties"
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    ''' <summary>
    ''' The guest transaction the bill is charged to.
    ''' </summary>
    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property

    Public Property NgayThang() As Date
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property

    Public Property NhaHang() As BFONhaHang
        Get
            NhaHang = mvarNhaHang
        End Get
        Set(ByVal Value As BFONhaHang)
            mvarNhaHang = Value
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

    Public Property TongSoTien() As Double
        Get
            TongSoTien = mvarTongSoTien
        End Get
        Set(ByVal Value As Double)
            mvarTongSoTien = Value
        End Set
    End Property

    ''' <summary>
    ''' The bill's own GUID, given by the first Save.
    ''' </summary>
    Public Property GUID() As Guid
        Get
            GUID = mvarGUID
        End Get
        Set(ByVal Value As Guid)
            mvarGUID = Value
        End Set
    End Property

    ''' <summary>
    ''' The GUID of the object the bill was made for (an event).
    ''' </summary>
    Public Property ParentGuid() As Guid
        Get
            ParentGuid = mvarParentGuid
        End Get
        Set(ByVal Value As Guid)
            mvarParentGuid = Value
        End Set
    End Property

    Public Property KhachHang() As String
        Get
            KhachHang = mvarKhachHang
        End Get
        Set(ByVal Value As String)
            mvarKhachHang = Value
        End Set
    End Property

    Public Property DienGiai() As String
        Get
            DienGiai = mvarDienGiai
        End Get
        Set(ByVal Value As String)
            mvarDienGiai = Value
        End Set
    End Property

    Public Property TyGia() As Double
        Get
            TyGia = mvarTyGia
        End Get
        Set(ByVal Value As Double)
            mvarTyGia = Value
        End Set
    End Property

    ''' <summary>
    ''' The user who made the bill; its ID is stored.
    ''' </summary>
    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property

    ''' <summary>
    ''' The amount collected in foreign currency; TongSoThucThu_VND holds it in VND.
    ''' </summary>
    Public Property TongSoThucThu() As Double
        Get
            TongSoThucThu = mvarTongSoThucThu
        End Get
        Set(ByVal Value As Double)
            mvarTongSoThucThu = Value
        End Set
    End Property

    ''' <summary>
    ''' The bill's lines; Save stores those not yet saved and rewrites the others.
    ''' </summary>
    Public ReadOnly Property ColChiTiet() As BFOColChiTietGiaoDichNhaHang
        Get
            ColChiTiet = mvarColChiTiet
        End Get
    End Property
#End Region

#Region "Interface methods"
    ''' <summary>
    ''' Opens the bill dialog with the restaurants of mColNhaHang; the fields are taken only on OK,
    ''' and True is returned then.
    ''' </summary>
    Public Function Show(ByRef mColNhaHang As BFOColNhaHang, Optional ByRef frmCaption As String = "") As Boolean
        Dim frm As New frmGiaoDichNhaHang
        Try
            If Trim(frmCaption) <> "" Then frm.Text = frmCaption
            If Not mColNhaHang Is Nothing Then
                For Each oNhaHang As BFONhaHang In mColNhaHang
                    frm.cboNhaHang.Items.Add(oNhaHang)
                    If oNhaHang.ID = mvarNhaHang.ID Then frm.cboNhaHang.SelectedItem = oNhaHang
                Next
            End If
            frm.txtNgayThang.Text = CStr(mvarNgayThang)
            frm.txtDonGia.Text = CStr(mvarDonGia)
            frm.txtTongSoTien.Text = CStr(mvarTongSoTien)
            If frm.ShowDialog() = DialogResult.OK Then
                mvarNgayThang = CDate(frm.txtNgayThang.Text.Trim)
                If Not frm.cboNhaHang.SelectedItem Is Nothing Then mvarNhaHang = frm.cboNhaHang.SelectedItem
                mvarDonGia = Val(frm.txtDonGia.Text)
                mvarTongSoTien = Val(frm.txtTongSoTien.Text)
                Show = True
            End If
            frm.Dispose()
        Catch e As Exception
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try
    End Function

    ''' <summary>
    ''' Lv is a ListView (a row is appended) or one of its rows (rewritten). Three columns: date,
    ''' restaurant, amount.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Dim ItemLv As ListViewItem
        If TypeOf Lv Is ListView Then
            ItemLv = CType(Lv, ListView).Items.Add("")
            ItemLv.SubItems.Add("")
            ItemLv.SubItems.Add("")
        Else
            ItemLv = Lv
        End If
        ItemLv.Tag = Me
        ItemLv.Text = CStr(mvarNgayThang)
        ItemLv.SubItems(1).Text = mvarNhaHang.Ten
        ItemLv.SubItems(2).Text = CStr(mvarTongSoTien)
        ShowToListView = True
    End Function

    ''' <summary>
    ''' Rewrites row nPos of Lv.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        If TypeOf Lv Is ListView Then
            ShowToListView = ShowToListView(CType(Lv, ListView).Items(nPos))
        Else
            ShowToListView = ShowToListView(Lv)
        End If
    End Function
#End Region

#Region "Database method"
    ''' <summary>
    ''' Reads bill ID (TableName &amp; "_Load"); False when there is no such bill.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Try
            Dim adoCommand As New SqlClient.SqlCommand(TableName & "_Load", DBWork)
            adoCommand.CommandType = CommandType.StoredProcedure
            adoCommand.Parameters.AddWithValue("@mvarID", mvarID)
            Dim rd As SqlClient.SqlDataReader = adoCommand.ExecuteReader()
            If rd.Read() Then
                TakeRecord(rd)
                Load = True
            End If
            rd.Close()
        Catch e As Exception
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Columns: ID, Parent, NgayThang, NhaHang, the restaurant's name, DonGia, TongSoTien, GUID,
    ''' ParentGUID, So, KhachHang, DienGiai, TyGia, NguoiDung, TongSoThucThu, TongSoThucThu_VND.
    ''' </summary>
    Friend Sub TakeRecord(ByVal rd As IDataRecord)
        mvarID = rd.GetValue(0)
        mvarParent = rd.GetValue(1)
        mvarNgayThang = rd.GetValue(2)
        mvarNhaHang.ID = rd.GetValue(3)
        mvarNhaHang.Ten = IIf(rd.IsDBNull(4), "", rd.GetValue(4))
        mvarDonGia = rd.GetValue(5)
        mvarTongSoTien = rd.GetValue(6)
        mvarGUID = IIf(rd.IsDBNull(7), Guid.Empty, rd.GetValue(7))
        mvarParentGuid = IIf(rd.IsDBNull(8), Guid.Empty, rd.GetValue(8))
        So = rd.GetValue(9)
        mvarKhachHang = rd.GetValue(10)
        mvarDienGiai = rd.GetValue(11)
        mvarTyGia = rd.GetValue(12)
        mvarNguoiDung.ID = rd.GetValue(13)
        mvarTongSoThucThu = rd.GetValue(14)
        TongSoThucThu_VND = rd.GetValue(15)
    End Sub

    ''' <summary>
    ''' Inserts when ID is 0 (the new ID comes back in @mvarID, a new bill gets its GUID), otherwise
    ''' updates; then saves the lines of ColChiTiet with the bill's ID and GUID.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim adoCommand As New SqlClient.SqlCommand
        adoCommand.Connection = DBWork
        adoCommand.Parameters.AddWithValue("@mvarID", mvarID)
        If mvarID = 0 Then
            adoCommand.CommandText = TableName & "_Insert"
            adoCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            adoCommand.CommandText = TableName & "_Update"
        End If
        If mvarGUID = Guid.Empty Then mvarGUID = Guid.NewGuid
        Save = Ghi(adoCommand)
        If Save And mvarID = 0 Then mvarID = CInt(adoCommand.Parameters("@mvarID").Value)
        If Save Then
            For Each mObj As BFOChiTietGiaoDichNhaHang In mvarColChiTiet
                mObj.DBWork = DBWork
                mObj.Parent = mvarID
                mObj.ParentGUID = mvarGUID
                If Not mObj.Save() Then Return False
            Next
        End If
    End Function

    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim adoCommand As New OleDb.OleDbCommand
        adoCommand.Connection = ACCWork
        If mvarID = 0 Then
            adoCommand.CommandText = TableName & "_Insert"
        Else
            adoCommand.Parameters.AddWithValue("@mvarID", mvarID)
            adoCommand.CommandText = TableName & "_Update"
        End If
        Save = Ghi(adoCommand)
        If Save And mvarID = 0 Then
            adoCommand = New OleDb.OleDbCommand("SELECT @@IDENTITY", ACCWork)
            mvarID = CInt(adoCommand.ExecuteScalar())
        End If
    End Function

    Private Function Ghi(ByVal adoCommand As Object) As Boolean
        Try
            adoCommand.CommandType = CommandType.StoredProcedure
            adoCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
            adoCommand.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)
            adoCommand.Parameters.AddWithValue("@mvarNhaHang", mvarNhaHang.ID)
            adoCommand.Parameters.AddWithValue("@mvarDonGia", mvarDonGia)
            adoCommand.Parameters.AddWithValue("@mvarTongSoTien", mvarTongSoTien)
            adoCommand.Parameters.AddWithValue("@mvarGUID", mvarGUID)
            adoCommand.Parameters.AddWithValue("@mvarParentGUID", mvarParentGuid)
            adoCommand.Parameters.AddWithValue("@mvarSo", So)
            adoCommand.Parameters.AddWithValue("@mvarKhachHang", mvarKhachHang)
            adoCommand.Parameters.AddWithValue("@mvarDienGiai", mvarDienGiai)
            adoCommand.Parameters.AddWithValue("@mvarTyGia", mvarTyGia)
            adoCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
            adoCommand.Parameters.AddWithValue("@mvarTongSoThucThu", mvarTongSoThucThu)
            adoCommand.Parameters.AddWithValue("@mvarTongSoThucThu_VND", TongSoThucThu_VND)
            adoCommand.ExecuteNonQuery()
            Ghi = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' A separate bill with ID 0 and no GUID, so that its Save inserts a row with a GUID of its own;
    ''' it takes no lines (the bills read by LoadByParent hold none).
    ''' </summary>
    Public Function Copy() As BFOGiaoDichNhaHang
        Copy = CType(Me.MemberwiseClone(), BFOGiaoDichNhaHang)
        Copy.mvarID = 0
        Copy.mvarGUID = Guid.Empty
        Copy.mvarColChiTiet = New BFOColChiTietGiaoDichNhaHang
    End Function

    Public Overrides Function Delete() As Boolean
        If mvarID = 0 Then Return True
        Delete = Xoa(New SqlClient.SqlCommand(TableName & "_Delete", DBWork), "@mvarID", mvarID)
    End Function

    ''' <summary>
    ''' Deletes every bill of this bill's Parent.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        DeleteByParent = Xoa(New SqlClient.SqlCommand(TableName & "_Delete_ByParent", DBWork), "@mvarParent", mvarParent)
    End Function

    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        DeleteByParent = Xoa(New OleDb.OleDbCommand(TableName & "_Delete_ByParent", ACCWork), "@mvarParent", mvarParent)
    End Function

    Private Function Xoa(ByVal adoCommand As Object, ByVal sParameter As String, ByVal nValue As Integer) As Boolean
        Try
            adoCommand.CommandType = CommandType.StoredProcedure
            adoCommand.Parameters.AddWithValue(sParameter, nValue)
            adoCommand.ExecuteNonQuery()
            Xoa = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
End Class
