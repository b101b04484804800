''' <summary>
''' Hotels of a licensee customer.
''' Items are keyed by their order of addition (SortedList keyed by count).
''' </summary>
Public Class ZENNOLIX_DATA_KhachSan_Coll
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    Dim mCol As New SortedList()
    Dim mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property
    Public Sub Add(ByRef mObj As ZENNOLIX_DATA_KhachSan_Cls)
        Try
            ' Count works as the key because nothing here removes items; a failing Add is reported
            ' under Title and the row is dropped.
            mCol.Add(mCol.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function
    Public Sub New()
        MyBase.New()
        TableName = "DATA_KhachSan"
    End Sub
    ''' <summary>
    ''' Loads the rows whose Parent is nParent: TableName_Load_ByParent gives their IDs (column 0), each
    ''' row is then loaded by its own Load. prg, when given, is a progress bar (Maximum/Value).
    ''' </summary>
    Public Function LoadByParent(ByRef nParent As Integer, Optional ByRef prg As Object = Nothing) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim mRowsData As SqlClient.SqlDataReader
        Dim mArr As New ArrayList
        Dim mObj As ZENNOLIX_DATA_KhachSan_Cls
        Try
            ' The procedure name is built from TableName, and the rows it returns are read only
            ' for their first column, the ID.
            cmd.CommandText = TableName & "_Load_ByParent"
            cmd.Connection = DBWork
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarParent", nParent)
            mRowsData = cmd.ExecuteReader
            Do While mRowsData.Read
                mArr.Add(mRowsData.GetValue(0))
            Loop
            ' All IDs are read and the reader closed before any item loads, so no item's Load,
            ' which gets this same DBWork, runs while the reader is still open.
            mRowsData.Close()
            If Not prg Is Nothing Then
                prg.Maximum = mArr.Count
                ' prg is late bound; for example 3 IDs set Maximum to 3, Value climbs from 0 to 3,
                ' then is reset to 0 once loading ends.
                prg.Value = 0
            End If
            For Each nID As Object In mArr
                mObj = New ZENNOLIX_DATA_KhachSan_Cls(TableName)
                mObj.DBWork = DBWork
                mObj.DataIOMethod = DataIOMethod
                mObj.Title = Title
                mObj.ID = nID
                ' An item whose Load fails is skipped and loading goes on; existing items are
                ' kept, so a second call appends rather than replaces.
                If mObj.Load() Then Add(mObj)
                If Not prg Is Nothing Then prg.Value += 1
            Next
            If Not prg Is Nothing Then prg.Value = 0
            Return True
        Catch ex As Exception
            ' After an error the function returns False by default, and the items added before it
            ' remain.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
