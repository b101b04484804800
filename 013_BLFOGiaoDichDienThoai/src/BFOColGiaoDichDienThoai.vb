Option Strict Off
Option Explicit On

''' <summary>
''' The phone calls of one stay, held in a SortedList keyed by count. It loads the calls of a
''' parent through TableName_Load_ByParent, lists them, and opens frmGiaoDichDienThoai to enter
''' several calls in a row.
''' </summary>
Public Class BFOColGiaoDichDienThoai
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable

    Private mCol As New SortedList()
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
    ''' The default table is DATA_FOGiaoDichDienThoai, as for the single call.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        TableName = "DATA_FOGiaoDichDienThoai"
    End Sub

    ''' <summary>
    ''' The key is the count before adding, so the calls come back in the order they were added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOGiaoDichDienThoai)
        Try
            mCol.Add(mCol.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function

    ''' <summary>
    ''' Adds the calls whose Parent is ParentID, through SQL Server on DBWork.
    ''' </summary>
    Public Function LoadByParent(ByRef ParentID As Integer) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = TableName & "_Load_ByParent"
        cmd.Connection = DBWork
        cmd.Parameters.AddWithValue("@mvarParent", ParentID)
        LoadByParent = LoadRows(cmd)
    End Function
    ''' <summary>
    ''' The Access version of LoadByParent, on ACCWork.
    ''' </summary>
    Public Function LoadByParent(ByRef ParentID As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDb.OleDbCommand
        cmd.CommandText = TableName & "_Load_ByParent"
        cmd.Connection = ACCWork
        cmd.Parameters.AddWithValue("@mvarParent", ParentID)
        LoadByParent = LoadRows(cmd)
    End Function

    ''' <summary>
    ''' Reads the rows first and closes the reader, then makes one call per row, with the columns
    ''' in the order of the single call's Load: ID, Parent, Phong, MayLe1, MayLe2, TrungKe,
    ''' SoDuocGoi, BatDau, KetThuc, Duration, MaDonGia, DonGia, ThanhTien, TyleGiamTru,
    ''' SoTienGiamTru, TongSoTien. A NULL number becomes 0, a NULL text "" and a NULL date Nothing.
    ''' </summary>
    Private Function LoadRows(ByVal cmd As IDbCommand) As Boolean
        Try
            cmd.CommandType = CommandType.StoredProcedure
            Dim dr As IDataReader = cmd.ExecuteReader
            Dim List As New ArrayList
            While dr.Read
                Dim DataValues(dr.FieldCount - 1) As Object
                dr.GetValues(DataValues)
                List.Add(DataValues)
            End While
            dr.Close()
            For Each obj As Object() In List
                Dim Item As New BFOGiaoDichDienThoai(TableName)
                Item.DBWork = DBWork
                Item.ACCWork = ACCWork
                Item.DataIOMethod = DataIOMethod
                Item.Title = Title
                Item.ReportFileName = ReportFileName
                Item.ID = IIf(IsDBNull(obj(0)), 0, obj(0))
                Item.Parent = IIf(IsDBNull(obj(1)), 0, obj(1))
                Item.Phong = IIf(IsDBNull(obj(2)), 0, obj(2))
                Item.MayLe1 = IIf(IsDBNull(obj(3)), "", obj(3))
                Item.MayLe2 = IIf(IsDBNull(obj(4)), "", obj(4))
                Item.TrungKe = IIf(IsDBNull(obj(5)), 0, obj(5))
                Item.SoDuocGoi = IIf(IsDBNull(obj(6)), "", obj(6))
                Item.BatDau = IIf(IsDBNull(obj(7)), Nothing, obj(7))
                Item.KetThuc = IIf(IsDBNull(obj(8)), Nothing, obj(8))
                Item.Duration = IIf(IsDBNull(obj(9)), 0, obj(9))
                Item.MaDonGia = IIf(IsDBNull(obj(10)), 0, obj(10))
                Item.DonGia = IIf(IsDBNull(obj(11)), 0, obj(11))
                Item.ThanhTien = IIf(IsDBNull(obj(12)), 0, obj(12))
                Item.TyleGiamTru = IIf(IsDBNull(obj(13)), 0, obj(13))
                Item.SoTienGiamTru = IIf(IsDBNull(obj(14)), 0, obj(14))
                Item.TongSoTien = IIf(IsDBNull(obj(15)), 0, obj(15))
                Add(Item)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends one row a call; with AddItem an add-new row tagged BNH_ADDNEW comes first.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Not Lv Is Nothing Then Lv.ListViewItemSorter = Nothing
        If AddItem = True Then
            Dim lvi As New ListViewItem
            lvi.Text = "<Thêm mới...>"
            lvi.Tag = "BNH_ADDNEW"
            Lv.Items.Add(lvi)
            Dim i As Integer
            For i = 1 To Lv.Columns.Count
                lvi.SubItems.Add("")
            Next
            lvi.Font = New Font(lvi.Font, lvi.Font.Style Or FontStyle.Bold)
        End If
        Dim mObj As BFOGiaoDichDienThoai
        For Each mObj In mCol.Values
            mObj.ShowToListView(Lv)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Opens frmGiaoDichDienThoai in input mode: each OK stores the call (saved when
    ''' bIsSaveInput) and adds it here; Dừng ends with True, Cancel before any entry with False.
    ''' </summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frm As New frmGiaoDichDienThoai
        Try
            With frm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .mObject = New BFOGiaoDichDienThoai(TableName)
                .mObject.Title = Title
                .mObject.SetControlToObject(frm)
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .PrepareControls()
                .mObject.ShowObject()
                .ShowDialog()
                InputData = (.DialogResult = DialogResult.OK)
            End With
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function
End Class
