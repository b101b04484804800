''' <summary>
''' The room lines (BHSKDetailSupuvisorCheckList) of one supervisor check list, in a SortedList
''' keyed by count.
''' </summary>
Public Class BHSKColDetailSupuvisorCheckList
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    Private mCol As New SortedList
    ''' <summary>
    ''' Only stored; nothing in this class reads it.
    ''' </summary>
    Private mvarNguoiDung As BNH_SECURYTY05.BSNguoiDung
    Private mvarReportFileName As String

    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(ByVal value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = value
        End Set
    End Property
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property
    Public Sub Add(ByRef mObj As BHSKDetailSupuvisorCheckList)
        Dim nKey As Integer = 0
        ' Last key plus one keeps keys unique after Remove: keys 0,1,2 with 1 removed give next
        ' key 3, where Count would give a second 2.
        If mCol.Count > 0 Then nKey = mCol.GetKey(mCol.Count - 1) + 1
        mCol.Add(nKey, mObj)
    End Sub
    Public Sub Remove(ByRef mObj As BHSKDetailSupuvisorCheckList)
        ' IndexOfValue finds the first matching value, so an object added twice loses only its
        ' first entry; an object not in the list is ignored.
        Dim nIndex As Integer = mCol.IndexOfValue(mObj)
        If nIndex >= 0 Then mCol.RemoveAt(nIndex)
    End Sub
    Public Function GetEnumerator() As Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator()
    End Function

    ''' <summary>
    ''' Adds the lines of check list Parent (TableName_Load_ByParent gives their IDs first); each
    ''' line is read by its own Load. prg, when given, is stepped per line.
    ''' </summary>
    Public Function LoadByParent(ByVal Parent As Integer, Optional ByRef prg As Object = Nothing) As Boolean
        Dim mCommand As New SqlCommand(TableName & "_Load_ByParent", DBWork)
        Dim mReader As SqlDataReader
        Try
            mCommand.CommandType = CommandType.StoredProcedure
            mCommand.Parameters.Add("@mvarParent", Parent)
            mReader = mCommand.ExecuteReader
            Dim arrID As New ArrayList
            Do While mReader.Read()
                arrID.Add(mReader.GetValue(0))
            Loop
            ' The IDs are gathered and the reader closed before any line's Load runs on the shared
            ' DBWork.
            mReader.Close()
            ' prg is late bound: its Maximum becomes the ID count and Value starts at 0.
            If Not prg Is Nothing Then prg.Maximum = arrID.Count : prg.Value = 0
            For Each nID As Object In arrID
                Dim nObj As New BHSKDetailSupuvisorCheckList(TableName)
                nObj.DBWork = DBWork
                nObj.DataIOMethod = DataIOMethod
                nObj.ID = nID
                ' The first line that fails to load stops the whole load with False; lines added
                ' before it stay, and prg keeps its partial value.
                If Not nObj.Load() Then Return False
                Add(nObj)
                If Not prg Is Nothing Then prg.Value += 1
            Next
            ' prg is not reset at the end, so it stays at its maximum.
            Return True
        Catch ex As Exception
            If Not mReader Is Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Adds one grid row per line.
    ''' </summary>
    Public Function ShowToXceedGrid(ByRef grid As Xceed.Grid.GridControl, Optional ByVal bAll As Boolean = True) As Boolean
        For Each nObj As BHSKDetailSupuvisorCheckList In mCol.Values
            nObj.ShowToXceedGrid(grid)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Counts the lines by AM status; a combined status such as "ED-EA" or "VD-EA" counts under
    ''' its first part.
    ''' </summary>
    Public Sub CountByAMStatus(ByRef nED As Integer, ByRef nOCC As Integer, ByRef nOOO As Integer, ByRef nOOS As Integer, ByRef nVC As Integer, ByRef nVD As Integer)
        CountByStatus(True, nED, nOCC, nOOO, nOOS, nVC, nVD)
    End Sub
    Public Sub CountByPMStatus(ByRef nED As Integer, ByRef nOCC As Integer, ByRef nOOO As Integer, ByRef nOOS As Integer, ByRef nVC As Integer, ByRef nVD As Integer)
        CountByStatus(False, nED, nOCC, nOOO, nOOS, nVC, nVD)
    End Sub
    Private Sub CountByStatus(ByVal bAM As Boolean, ByRef nED As Integer, ByRef nOCC As Integer, ByRef nOOO As Integer, ByRef nOOS As Integer, ByRef nVC As Integer, ByRef nVD As Integer)
        ' Every counter is zeroed first, so callers need not reset them.
        nED = 0 : nOCC = 0 : nOOO = 0 : nOOS = 0 : nVC = 0 : nVD = 0
        For Each nObj As BHSKDetailSupuvisorCheckList In mCol.Values
            ' Appending "" turns a Nothing status into an empty string, so Split has a string to
            ' work on.
            Dim sStatus As String = IIf(bAM, nObj.AMStatus, nObj.PMStatus) & ""
            ' The part before the first dash, trimmed and upper-cased, picks the counter, so "
            ' vd-ea" counts as VD; empty or unknown statuses count nowhere, so with "OCC",
            ' "vd-ea", "" and "XYZ" the six totals add up to 2, not 4.
            Select Case sStatus.Split("-"c)(0).Trim.ToUpper
                Case "ED" : nED += 1
                Case "OCC" : nOCC += 1
                Case "OOO" : nOOO += 1
                Case "OOS" : nOOS += 1
                Case "VC" : nVC += 1
                Case "VD" : nVD += 1
            End Select
        Next
    End Sub

    Public Sub New()
        ' A literal table name, unlike the constants used by the laundry collections.
        MyBase.TableName = "DATA_HSKDetailSupuvisorCheckList"
    End Sub
End Class
