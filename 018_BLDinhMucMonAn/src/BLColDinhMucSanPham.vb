''' <summary>
''' The recipe lines (BLDinhMucSanPham), keyed by count. LoadByParent reads the lines of one dish
''' (TableName &amp; "_Load_ByParent"); InputData opens the line entry dialog for a dish.
''' </summary>
Public Class BLColDinhMucSanPham
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable

    Private mCol As New SortedList
    Private mvarReportFileName As String = ""

    Public Sub New()
        MyBase.New()
        TableName = "DMUC_CHDinhMucSanPham"
    End Sub

    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    Public Sub Add(ByRef mObj As BLDinhMucSanPham)
        Try
            mCol.Add(mCol.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BLDinhMucSanPham
        Get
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

    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    ''' <summary>
    ''' Appends the lines of the dish whose ID is Parent, each with its ingredient and users.
    ''' </summary>
    Public Function LoadByParent(ByVal Parent As Integer) As Boolean
        Try
            Dim myCommand As New SqlClient.SqlCommand(TableName & "_Load_ByParent", DBWork)
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.AddWithValue("@mvarParent", Parent)
            Dim myReader As SqlClient.SqlDataReader = myCommand.ExecuteReader
            Dim colValues As New ArrayList
            While myReader.Read
                Dim vRow(myReader.FieldCount - 1) As Object
                myReader.GetValues(vRow)
                colValues.Add(vRow)
            End While
            ' All rows are read before the ingredients load on the same connection.
            myReader.Close()
            For Each vRow() As Object In colValues
                Dim mObj As New BLDinhMucSanPham(TableName)
                mObj.DBWork = DBWork
                mObj.DataIOMethod = DataIOMethod
                mObj.Title = Title
                mObj.TakeRecord(vRow)
                Add(mObj)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Continuous entry of the lines of the dish ObjectParent: each line accepted in the dialog is
    ''' saved under the dish and added here, until "Dừng". Ingredients come from ColHangHoa (their
    ''' groups listed from ColNhomHang when given); UserLogin stamps the lines and decides whether the
    ''' price may be changed. True when the dialog ends with OK.
    ''' </summary>
    Public Function InputData(ByRef ObjectParent As BLKVatTu60.BLVatTu1, ByRef ColHangHoa As BLKVatTu60.BLColVatTu1, ByRef UserLogin As BNH_SECURYTY05.BSNguoiDung, Optional ByRef ColNhomHang As BLKVatTu60.DMUC_CHNhomHang_Coll = Nothing, Optional ByVal frmCaption As String = "") As Boolean
        Dim frm As New frmChiTietDinhMuc
        Try
            With frm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .InputData = True
                .IsSaveInput = True
                .Col = Me
                .ObjectParent = ObjectParent
                .ColHangHoa = ColHangHoa
                .ColNhomHang = ColNhomHang
                .UserLogin = UserLogin
                .mObject = New BLDinhMucSanPham(TableName)
                .mObject.DBWork = DBWork
                .mObject.DataIOMethod = DataIOMethod
                .mObject.Title = Title
                .CreateHeaderListview()
                .PrepareControls()
                .SetStatusControls()
                .mObject.ShowObject(frm)
                .ShowDialog()
                InputData = .DialogResult = DialogResult.OK
            End With
            frm.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
