Imports System.Data.SqlClient
Imports BLKVatTu60
Imports BNH_SECURYTY05

''' <summary>
''' One line of a dish's recipe against the MELREMEX materials: the material (HangHoa, code MaVT, unit
''' DonViTinh), quantity, unit price and amount, a note, and who stamped it when (NguoiDung/TGTN the last
''' editor, NguoiDung2/TGTN2 the creator). Parent / ParentGUID are the dish's. Procedures
''' TableName &amp; "_Insert", "_Update" (@mvarID, then the columns in the order of TakeRecord), "_Delete";
''' the list reads "_Load_ByParent".
''' </summary>
Public Class BLDinhMucSanPhamMELREMEX
    Inherits BLData60.BNHBaseDataClass

    ''' <summary>
    ''' Shared with the constructor of BLColDinhMucSanPhamMELREMEX, so a line and its list default
    ''' to the same procedure prefix, e.g. "DMUC_CHDinhMucSanPhamMELREMEX_Load_ByParent".
    ''' </summary>
    Public Const TABLE_NAME As String = "DMUC_CHDinhMucSanPhamMELREMEX"
    Private mvarID As Integer
    Private mvarParent As Integer
    Private mvarParentGUID As Guid
    ''' <summary>
    ''' Starts as an empty material so ShowToListView and Save can read it before any load;
    ''' TakeRecord replaces it with a new instance each time rather than editing this one.
    ''' </summary>
    Private mvarHangHoa As New MELREMEX_VIEW_DM_NVL
    Private mvarMaVT As String = ""
    Private mvarDonViTinh As String = ""
    Private mvarDonGia As Double
    Private mvarSoLuong As Double
    Private mvarThanhTien As Double
    Private mvarGhiChu As String = ""
    ''' <summary>
    ''' Unlike HangHoa, these start as Nothing, so a new line has no users until TakeRecord or the
    ''' setters give them; Save then sends 0 for each.
    ''' </summary>
    Private mvarNguoiDung As BSNguoiDung
    ''' <summary>
    ''' TGTN and TGTN2 have no property here, so they change only at construction (the time the
    ''' object is made) and in TakeRecord, which also falls back to Now on DBNull.
    ''' </summary>
    Private mvarTGTN As Date = Now
    Private mvarNguoiDung2 As BSNguoiDung
    Private mvarTGTN2 As Date = Now

    Public Sub New()
        MyBase.New()
        TableName = TABLE_NAME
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

    Public Property ParentGUID() As Guid
        Get
            Return mvarParentGUID
        End Get
        Set(ByVal Value As Guid)
            mvarParentGUID = Value
        End Set
    End Property

    Public Property HangHoa() As MELREMEX_VIEW_DM_NVL
        Get
            Return mvarHangHoa
        End Get
        Set(ByVal Value As MELREMEX_VIEW_DM_NVL)
            mvarHangHoa = Value
        End Set
    End Property

    Public Property MaVT() As String
        Get
            Return mvarMaVT
        End Get
        Set(ByVal Value As String)
            mvarMaVT = Value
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

    Public Property DonGia() As Double
        Get
            Return mvarDonGia
        End Get
        Set(ByVal Value As Double)
            mvarDonGia = Value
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

    Public Property ThanhTien() As Double
        Get
            Return mvarThanhTien
        End Get
        Set(ByVal Value As Double)
            mvarThanhTien = Value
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

    Public Property NguoiDung() As BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property

    Public Property NguoiDung2() As BSNguoiDung
        Get
            Return mvarNguoiDung2
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarNguoiDung2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Takes a row (0 ID, 1 Parent, 2 ParentGUID, 3 HangHoa, 4 MaVT, 5 DonViTinh, 6 DonGia, 7 SoLuong,
    ''' 8 ThanhTien, 9 GhiChu, 10 NguoiDung, 11 TGTN, 12 NguoiDung2, 13 TGTN2, 14 the material's name).
    ''' </summary>
    Friend Sub TakeRecord(ByVal rs As IDataRecord)
        ' Column 0 is converted without a DBNull test, so the load procedure must return a
        ' non-null ID there.
        mvarID = rs.GetValue(0)
        ' IIf is a function: both branches are evaluated and the result comes back as Object, then
        ' converted implicitly to the field's type, e.g. a DBNull Parent yields 0.
        mvarParent = IIf(rs.IsDBNull(1), 0, rs.GetValue(1))
        mvarParentGUID = IIf(rs.IsDBNull(2), Guid.Empty, rs.GetValue(2))
        ' MaVT and DonViTinh are read before the material is built so that the material built
        ' below can copy them.
        mvarMaVT = IIf(rs.IsDBNull(4), "", rs.GetValue(4))
        mvarDonViTinh = IIf(rs.IsDBNull(5), "", rs.GetValue(5))
        mvarDonGia = IIf(rs.IsDBNull(6), 0, rs.GetValue(6))
        mvarSoLuong = IIf(rs.IsDBNull(7), 0, rs.GetValue(7))
        mvarThanhTien = IIf(rs.IsDBNull(8), 0, rs.GetValue(8))
        mvarGhiChu = IIf(rs.IsDBNull(9), "", rs.GetValue(9))
        mvarTGTN = IIf(rs.IsDBNull(11), Now, rs.GetValue(11))
        mvarTGTN2 = IIf(rs.IsDBNull(13), Now, rs.GetValue(13))
        ' A fresh instance, so a material object handed in earlier through the HangHoa setter, for
        ' example one taken from the material list, is not overwritten with this row's values.
        mvarHangHoa = New MELREMEX_VIEW_DM_NVL
        mvarHangHoa.ID = IIf(rs.IsDBNull(3), 0, rs.GetValue(3))
        mvarHangHoa.ma_vt = mvarMaVT
        mvarHangHoa.dvt = mvarDonViTinh
        ' Column 14 feeds only the material's display name; Save does not send it back.
        mvarHangHoa.ten_vt = IIf(rs.IsDBNull(14), "", rs.GetValue(14))
        ' The users hold only their IDs from columns 10 and 12; nothing here loads their other
        ' details.
        mvarNguoiDung = New BSNguoiDung
        mvarNguoiDung.ID = IIf(rs.IsDBNull(10), 0, rs.GetValue(10))
        mvarNguoiDung2 = New BSNguoiDung
        mvarNguoiDung2.ID = IIf(rs.IsDBNull(12), 0, rs.GetValue(12))
    End Sub

    ''' <summary>ID 0 inserts (the new ID comes back in @mvarID), any other ID updates.</summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim cmd As New SqlCommand
            ' With the default table, ID 0 calls "DMUC_CHDinhMucSanPhamMELREMEX_Insert", while ID
            ' 17 calls "DMUC_CHDinhMucSanPhamMELREMEX_Update".
            cmd.CommandText = TableName & IIf(mvarID = 0, "_Insert", "_Update")
            cmd.Connection = DBWork
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            ' For an insert the same parameter becomes Output so the procedure can return the new
            ' key; for an update it stays Input and identifies the row.
            If mvarID = 0 Then cmd.Parameters("@mvarID").Direction = ParameterDirection.Output
            cmd.Parameters.AddWithValue("@mvarParent", mvarParent)
            cmd.Parameters.AddWithValue("@mvarParentGUID", mvarParentGUID)
            ' A line without a material or user sends 0 rather than failing on .ID; string fields
            ' set to Nothing get "" the same way through If(x, "").
            cmd.Parameters.AddWithValue("@mvarHangHoa", If(mvarHangHoa Is Nothing, 0, mvarHangHoa.ID))
            cmd.Parameters.AddWithValue("@mvarMaVT", mvarMaVT)
            cmd.Parameters.AddWithValue("@mvarDonViTinh", If(mvarDonViTinh, ""))
            cmd.Parameters.AddWithValue("@mvarDonGia", mvarDonGia)
            cmd.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
            cmd.Parameters.AddWithValue("@mvarThanhTien", mvarThanhTien)
            cmd.Parameters.AddWithValue("@mvarGhiChu", If(mvarGhiChu, ""))
            cmd.Parameters.AddWithValue("@mvarNguoiDung", If(mvarNguoiDung Is Nothing, 0, mvarNguoiDung.ID))
            cmd.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
            cmd.Parameters.AddWithValue("@mvarNguoiDung2", If(mvarNguoiDung2 Is Nothing, 0, mvarNguoiDung2.ID))
            cmd.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
            cmd.ExecuteNonQuery()
            ' Storing the new ID makes a second Save on this object go to _Update instead of
            ' inserting a duplicate row.
            If mvarID = 0 Then mvarID = cmd.Parameters("@mvarID").Value
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
        ' A line never saved has no row, so Delete succeeds without calling the database.
        If mvarID = 0 Then Return True
        Try
            Dim cmd As New SqlCommand(TableName & "_Delete", DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Edit dialog of the line (material, quantity, price, note); the line takes the values back on OK.
    ''' </summary>
    Public Function Show(ByRef mColVatTu As MELREMEX_VIEW_DM_NVL_COLL, Optional ByVal frmCaption As String = "", Optional ByRef mObjLogin As BSNguoiDung = Nothing) As Boolean
        ' Created before the Try so the Catch can dispose it; a failure during dialog setup shows
        ' the message and returns False.
        Dim frm As New frmChiTietDinhMucMELREMEX
        Try
            With frm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .ColHangHoa = mColVatTu
                .UserLogin = mObjLogin
                ' The dialog works on this very object, not a copy, so whatever it writes lands on
                ' the line the caller holds.
                .mObject = Me
                .CreateHeaderListview()
                .PrepareControls()
                .ShowObject()
                .ShowDialog()
                Show = (.DialogResult = DialogResult.OK)
            End With
            frm.Dispose()
        Catch ex As Exception
            frm.Dispose()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds the line to the list (columns code, name, unit, quantity), or rewrites row nPos when given.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As ListView, Optional ByVal nPos As Integer = -1) As Boolean
        Try
            Dim lvX As ListViewItem
            If nPos >= 0 Then
                ' With nPos the existing row is reused in place; an nPos beyond the list throws,
                ' and the Catch returns False.
                lvX = Lv.Items(nPos)
            Else
                lvX = Lv.Items.Add("")
            End If
            ' Pads to at least four cells so SubItems(1) to (3) exist even in a list with fewer
            ' columns; e.g. with 3 columns a new row goes from 1 cell to 4.
            While lvX.SubItems.Count < Math.Max(Lv.Columns.Count, 4)
                lvX.SubItems.Add("")
            End While
            ' The Tag lets a caller map a clicked row back to this line.
            lvX.Tag = Me
            lvX.Text = mvarMaVT
            lvX.SubItems(1).Text = If(mvarHangHoa Is Nothing, "", mvarHangHoa.ten_vt)
            lvX.SubItems(2).Text = mvarDonViTinh
            lvX.SubItems(3).Text = CStr(mvarSoLuong)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class

''' <summary>
''' The recipe lines of a dish (BLDinhMucSanPhamMELREMEX), keyed by count. LoadByParent reads them
''' (TableName &amp; "_Load_ByParent"); InputData opens the line entry for a dish; Total is the recipe's cost.
''' </summary>
Public Class BLColDinhMucSanPhamMELREMEX
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable

    ''' <summary>
    ''' Keyed by Integer 0..Count-1 in insertion order; Add and Remove keep the keys contiguous.
    ''' </summary>
    Private mCol As New SortedList

    Public Sub New()
        MyBase.New()
        TableName = BLDinhMucSanPhamMELREMEX.TABLE_NAME
    End Sub

    Public Sub Add(ByRef mObj As BLDinhMucSanPhamMELREMEX)
        ' The next key is Count, which is free only while the keys run 0..Count-1; Remove re-keys
        ' to keep that true, otherwise SortedList.Add would throw on a duplicate key.
        mCol.Add(mCol.Count, mObj)
    End Sub

    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BLDinhMucSanPhamMELREMEX
        Get
            ' Looks up by key, so an Integer 0..Count-1 gives the line at that position; a key
            ' that is not present returns Nothing.
            Return mCol(vntIndexKey)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function

    ''' <summary>Removes the line; the others are keyed again by count.</summary>
    Public Sub Remove(ByRef mObj As Object)
        ' Values come out in key order, so the order survives: with keys 0, 1, 2, removing the
        ' line at 1 re-adds the old key 2 as 1. ArrayList.Remove drops only the first match by
        ' Equals.
        Dim mRest As New ArrayList(mCol.Values)
        mRest.Remove(mObj)
        mCol.Clear()
        For Each o As BLDinhMucSanPhamMELREMEX In mRest
            Add(o)
        Next
    End Sub

    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    ''' <summary>Cost of the recipe: the sum of the lines' amounts.</summary>
    Public ReadOnly Property Total() As Double
        Get
            ' Sums the stored ThanhTien of each line as it is, without recomputing price times
            ' quantity; an empty list gives 0.
            For Each mObj As BLDinhMucSanPhamMELREMEX In mCol.Values
                Total += mObj.ThanhTien
            Next
        End Get
    End Property

    ''' <summary>Appends the lines of the dish whose ID is nParent.</summary>
    Public Function LoadByParent(ByVal nParent As Integer) As Boolean
        Try
            ' Rows are appended to what the list already holds, so call RemoveAll first to reload.
            ' Each row is mapped straight from the open reader, and no further commands are issued
            ' while it is open.
            Dim cmd As New SqlCommand(TableName & "_Load_ByParent", DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarParent", nParent)
            Dim rs As SqlDataReader = cmd.ExecuteReader
            While rs.Read
                Dim mObj As New BLDinhMucSanPhamMELREMEX
                ' Lines share the list's connection, so their later Save or Delete run on DBWork.
                mObj.DBWork = DBWork
                mObj.DataIOMethod = DataIOMethod
                mObj.Title = Title
                mObj.TakeRecord(rs)
                Add(mObj)
            End While
            rs.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Lists the lines; with AddNew a bold "Add New..." row tagged "BNH_ADDNEW" goes first.</summary>
    Public Function ShowToListView(ByRef Lv As ListView, Optional ByVal AddNew As Boolean = False) As Boolean
        ' Clearing the sorter keeps the rows in the order added, with the add row first.
        Lv.ListViewItemSorter = Nothing
        If AddNew Then
            Dim lvX As ListViewItem = Lv.Items.Add("Add New...")
            lvX.Tag = "BNH_ADDNEW"
            ' Adds one extra cell for each column after the first, so the add row has one cell per
            ' column.
            For i As Integer = 1 To Lv.Columns.Count - 1
                lvX.SubItems.Add("")
            Next
            lvX.Font = New System.Drawing.Font(lvX.Font, lvX.Font.Style Or FontStyle.Bold)
        End If
        For Each mObj As BLDinhMucSanPhamMELREMEX In mCol.Values
            mObj.ShowToListView(Lv)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Continuous entry of the lines of the dish ObjectParent: each line accepted in the dialog is stamped
    ''' with the dish and the user, saved when bIsSaveInput, and added here, until Done. True when the
    ''' dialog ends with OK.
    ''' </summary>
    Public Function InputData(ByRef ObjectParent As BLVatTu1, ByRef ColHangHoa As MELREMEX_VIEW_DM_NVL_COLL, ByRef UserLogin As BSNguoiDung, Optional ByVal frmCaption As String = "", Optional ByVal bIsSaveInput As Boolean = True) As Boolean
        Dim frm As New frmChiTietDinhMucMELREMEX
        Try
            With frm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .ObjectParent = ObjectParent
                .ColHangHoa = ColHangHoa
                .UserLogin = UserLogin
                ' The first blank line gets the list's connection and title so it can be saved
                ' from the dialog when bIsSaveInput is set.
                .mObject = New BLDinhMucSanPhamMELREMEX
                .mObject.DBWork = DBWork
                .mObject.Title = Title
                .CreateHeaderListview()
                .PrepareControls()
                .ShowObject()
                .ShowDialog()
                InputData = (.DialogResult = DialogResult.OK)
            End With
            frm.Dispose()
        Catch ex As Exception
            frm.Dispose()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
