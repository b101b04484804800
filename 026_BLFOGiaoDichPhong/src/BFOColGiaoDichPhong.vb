''' <summary>
''' The room stays of one guest transaction, held in a SortedList keyed by count. LoadByParent finds
''' the stays of a parent through TableName &amp; "_Load_ByParent" and each stay then loads itself
''' with its room, user and charges; InputData opens frmGiaoDichPhong to enter several stays in a row.
''' </summary>
Public Class BFOColGiaoDichPhong
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable

    Private mCol As New System.Collections.SortedList()

    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' The default table is DATA_FOGiaoDichPhong, as for the single stay.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.TableName = "DATA_FOGiaoDichPhong"
    End Sub

    Public Sub Add(ByRef mObj As BFOGiaoDichPhong)
        Try
            mCol.Add(If(mCol.Count = 0, 0, CInt(mCol.GetKey(mCol.Count - 1)) + 1), mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the entry holding this very stay.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BFOGiaoDichPhong)
        Dim nIndex As Integer = mCol.IndexOfValue(mObj)
        If nIndex >= 0 Then mCol.RemoveAt(nIndex)
    End Sub

    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function

    ''' <summary>
    ''' Adds the stays whose Parent is Parent, through SQL Server on DBWork.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = TableName & "_Load_ByParent"
        cmd.Connection = DBWork
        cmd.Parameters.AddWithValue("@mvarParent", Parent)
        LoadByParent = LoadRows(cmd, False)
    End Function

    ''' <summary>
    ''' The Access version of LoadByParent, on ACCWork.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim cmd As New OleDb.OleDbCommand
        cmd.CommandText = TableName & "_Load_ByParent"
        cmd.Connection = ACCWork
        cmd.Parameters.AddWithValue("@mvarParent", Parent)
        LoadByParent = LoadRows(cmd, True)
    End Function

    ''' <summary>
    ''' Reads the stay IDs (column 0) and closes the reader, then loads each stay by its ID.
    ''' </summary>
    Private Function LoadRows(ByVal cmd As IDbCommand, ByVal IsAccess As Boolean) As Boolean
        Try
            cmd.CommandType = CommandType.StoredProcedure
            Dim myReader As IDataReader = cmd.ExecuteReader()
            Dim arrIds As New ArrayList
            While myReader.Read
                arrIds.Add(myReader.GetValue(0))
            End While
            myReader.Close()
            Dim mObj As BFOGiaoDichPhong
            For Each nID As Object In arrIds
                mObj = New BFOGiaoDichPhong
                With mObj
                    .DBWork = DBWork
                    .ACCWork = ACCWork
                    .TableName = TableName
                    .DataIOMethod = DataIOMethod
                    .Title = Title
                    If ReportFileName IsNot Nothing Then .ReportFileName = ReportFileName
                    .ID = nID
                    If IsAccess Then .Load(True) Else .Load()
                End With
                Me.Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Appends the stays to Lv, after a "&lt;Thêm mới...&gt;" row when AddItem is set.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Lv IsNot Nothing Then Lv.ListViewItemSorter = Nothing
        If AddItem Then
            Dim lvItem As New ListViewItem
            lvItem.Text = "<Thêm mới...>"
            lvItem.Tag = "BNH_ADDNEW"
            Lv.Items.Add(lvItem)
            Dim nIndex As Integer
            For nIndex = 1 To Lv.Columns.Count
                lvItem.SubItems.Add("")
            Next
            lvItem.Font = New Font(lvItem.Font, lvItem.Font.Style Or FontStyle.Bold)
        End If
        Dim mObj As BFOGiaoDichPhong
        For Each mObj In mCol.Values
            mObj.ShowToListView(Lv)
        Next
        Return True
    End Function

    ''' <summary>
    ''' The room charge of all the stays.
    ''' </summary>
    Public Function TinhTienPhong() As Double
        Dim mObj As BFOGiaoDichPhong
        For Each mObj In mCol.Values
            TinhTienPhong += mObj.TinhTienPhong
        Next
    End Function

    ''' <summary>
    ''' The room numbers of the stays, in order, separated by ", ".
    ''' </summary>
    Public ReadOnly Property DanhSachPhong() As String
        Get
            Dim mObj As BFOGiaoDichPhong
            DanhSachPhong = ""
            For Each mObj In mCol.Values
                If DanhSachPhong <> "" Then DanhSachPhong &= ", "
                DanhSachPhong &= mObj.Phong.So
            Next
        End Get
    End Property

    ''' <summary>
    ''' Opens the stay dialog for new stays, the room pre-set to mObjPhong when given. Each OK adds
    ''' a stay (saved first when bIsSaveInput) and clears the dialog for the next; Dừng ends. Returns
    ''' True unless the dialog was cancelled.
    ''' </summary>
    Public Function InputData( _
        ByRef mColPhong As BLFOPhong05.BFOColPhong, _
        ByRef mColHangHoa As BLKVatTu60.BLColVatTu1, _
        ByRef mColDichVu As BLKVatTu60.BLColVatTu1, _
        Optional ByVal mObjPhong As BLFOPhong05.BFOPhong = Nothing, _
        Optional ByRef frmCaption As String = "", _
        Optional ByRef bIsSaveInput As Boolean = True _
    ) As Boolean
        Dim Frm As New frmGiaoDichPhong
        Try
            With Frm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .mObject = New BFOGiaoDichPhong
                If Not mObjPhong Is Nothing Then .mObject.Phong = mObjPhong
                .ColHangHoa = mColHangHoa
                .ColDichVu = mColDichVu
                .ColPhong = mColPhong
                .mObject.SetControlToObject(Frm)
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .CreateHeaderListview()
                .PrepareControls()
                .mObject.ShowObject()
                .ShowDialog()
                .InputData = (.DialogResult = DialogResult.OK)
            End With
            InputData = Frm.InputData
            Frm.Dispose()
            Frm = Nothing
        Catch ex As Exception
            If Not Frm Is Nothing Then Frm.Dispose()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function

End Class
