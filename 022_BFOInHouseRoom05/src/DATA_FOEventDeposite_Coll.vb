''' <summary>
''' Deposits paid for a banquet event.
''' Items are keyed by their order of addition (SortedList keyed by count).
''' </summary>
Public Class DATA_FOEventDeposite_Coll
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Keys are the count before each Add, so they run 0, 1, 2… and Values come back in insertion
    ''' order. No member removes items, so a key is never reused.
    ''' </summary>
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
    Public Sub Add(ByRef mObj As DATA_FOEventDeposite_Cls)
        Try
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
        ' Enumerates Values, so For Each yields deposit objects rather than key/value pairs; the
        ' list control's ShowToListView relies on this.
        Return mCol.Values.GetEnumerator
    End Function
    Public Sub New()
        MyBase.New()
        TableName = "DATA_FOEventDeposite"
    End Sub
    ''' <summary>
    ''' Loads the rows of TableName_Load_ByParent for nParent (reader columns as the item's GetObject reads them).
    ''' </summary>
    Public Function LoadByParent(ByVal nParent As Integer, Optional ByRef prg As Object = Nothing) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Dim mObj As DATA_FOEventDeposite_Cls
        Try
            cmd.CommandText = TableName & "_Load_ByParent"
            cmd.Connection = DBWork
            cmd.CommandType = CommandType.StoredProcedure
            ' Rows are appended to the existing items, so calling this twice for the same parent
            ' lists each deposit twice.
            cmd.Parameters.AddWithValue("@mvarParent", nParent)
            myReader = cmd.ExecuteReader
            Do While myReader.Read
                ' Each item takes the collection's TableName, connection, DataIOMethod and Title,
                ' so its own Save or Delete runs against the same table and connection.
                mObj = New DATA_FOEventDeposite_Cls(TableName)
                mObj.DBWork = DBWork
                mObj.DataIOMethod = DataIOMethod
                mObj.Title = Title
                mObj.GetObject(myReader)
                Add(mObj)
            Loop
            myReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Total of the deposits (SoTien).
    ''' </summary>
    Public ReadOnly Property Sum() As Double
        Get
            ' Sum starts at 0 as the implicit return variable, so an empty collection totals 0.
            ' For example, deposits of 1,000,000 and 250,000.50 give 1,250,000.50.
            For Each mObj As DATA_FOEventDeposite_Cls In mCol.Values
                Sum += mObj.SoTien
            Next
        End Get
    End Property
    ''' <summary>
    ''' Saves every deposit; stops at the first that fails.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        For Each mObj As DATA_FOEventDeposite_Cls In mCol.Values
            ' Items lacking a connection borrow the collection's. Each item saves in its own
            ' transaction, so deposits saved before a failure stay committed.
            If mObj.DBWork Is Nothing Then mObj.DBWork = DBWork
            If Not mObj.Save() Then Return False
        Next
        Return True
    End Function
End Class
