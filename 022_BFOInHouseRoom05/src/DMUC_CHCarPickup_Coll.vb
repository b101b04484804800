''' <summary>
''' Pickup vehicles of the car catalogue.
''' Items are keyed by their order of addition (SortedList keyed by count).
''' </summary>
Public Class DMUC_CHCarPickup_Coll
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
    Public Sub Add(ByRef mObj As DMUC_CHCarPickup_Cls)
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
        Return mCol.Values.GetEnumerator
    End Function
    Public Sub New()
        MyBase.New()
        TableName = "DMUC_CHCarPickup"
    End Sub
    ''' <summary>
    ''' Loads the vehicle catalogue: TableName_Load_All gives the IDs (column 0), each vehicle is then
    ''' loaded by its own Load.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Dim cmd As New SqlClient.SqlCommand(TableName & "_Load_All", DBWork)
        Dim mArr As New ArrayList
        Try
            cmd.CommandType = CommandType.StoredProcedure
            Using dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                Do While dr.Read
                    mArr.Add(dr.GetValue(0))
                Loop
            End Using
            For Each nID As Object In mArr
                Dim mObj As New DMUC_CHCarPickup_Cls(TableName)
                mObj.DBWork = DBWork
                mObj.Title = Title
                mObj.ID = nID
                If mObj.Load() Then Add(mObj)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The items are the vehicles themselves (the pickup dialog casts SelectedItem back), shown by
    ''' their ToString, the licence plate.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            cbShow.Items.Clear()
            For Each mObj As DMUC_CHCarPickup_Cls In Me.mCol.Values
                cbShow.Items.Add(mObj)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
