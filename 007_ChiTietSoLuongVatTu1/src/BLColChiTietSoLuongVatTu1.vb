''' <summary>
''' The stock-quantity lines (BLChiTietSoLuongVatTu1), keyed by count. LoadAll reads TableName &amp;
''' "_Load_All"; InputData opens the entry dialog for new lines.
''' </summary>
Public Class BLColChiTietSoLuongVatTu1
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable

    Private mCol As New SortedList
    Private mvarReportFileName As String = ""

    Public Sub New()
        MyBase.New()
        TableName = "DATA_ChiTietSoLuongVatTu1"
    End Sub

    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    Public Sub Add(ByRef mObj As BLChiTietSoLuongVatTu1)
        Try
            mCol.Add(mCol.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BLChiTietSoLuongVatTu1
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
    ''' Appends every line on DBWork, each with its item.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Try
            Dim myCommand As New SqlClient.SqlCommand(TableName & "_Load_All", DBWork)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = myCommand.ExecuteReader
            Dim colValues As New ArrayList
            While myReader.Read
                Dim vRow(myReader.FieldCount - 1) As Object
                myReader.GetValues(vRow)
                colValues.Add(vRow)
            End While
            ' All rows are read before the items load on the same connection.
            myReader.Close()
            For Each vRow() As Object In colValues
                Dim mObj As New BLChiTietSoLuongVatTu1
                mObj.DBWork = DBWork
                mObj.DataIOMethod = DataIOMethod
                mObj.TableName = TableName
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
    ''' Continuous entry: each line accepted in the dialog is saved and added here, until "Dừng".
    ''' The items are chosen from ColHangHoa. True when the dialog ends with OK.
    ''' </summary>
    Public Function InputData(ByRef ColHangHoa As BLKVatTu60.BLColVatTu1, Optional ByVal frmCaption As String = "") As Boolean
        Dim frm As New frmChiTietSoLuongVatTu1
        Try
            With frm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .InputData = True
                .IsSaveInput = True
                .Col = Me
                .ColHangHoa = ColHangHoa
                .mObject = New BLChiTietSoLuongVatTu1
                .mObject.DBWork = DBWork
                .mObject.DataIOMethod = DataIOMethod
                .mObject.TableName = TableName
                .mObject.Title = Title
                ColHangHoa.ShowToComboBox(.cboHangHoa)
                .mObject.SetControlToObject(frm)
                .mObject.ShowObject()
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
