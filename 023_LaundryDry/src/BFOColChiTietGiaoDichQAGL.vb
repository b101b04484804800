''' <summary>
''' The lines of one laundry voucher (BFOChiTietGiaoDichQAGL), in a SortedList keyed by count.
''' </summary>
Public Class BFOColChiTietGiaoDichQAGL
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    Private mCol As New SortedList
    Private mvarReportFileName As String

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
    ''' <summary>
    ''' The sum of the line amounts.
    ''' </summary>
    Public ReadOnly Property TongSoTien() As Double
        Get
            ' Sums the stored amounts, not quantity times price; an empty list gives 0, and
            ' amounts 30000 and 15000 give 45000.
            For Each nObj As BFOChiTietGiaoDichQAGL In mCol.Values
                TongSoTien += nObj.ThanhTien
            Next
        End Get
    End Property
    Public Sub Add(ByRef mObj As BFOChiTietGiaoDichQAGL)
        Dim nKey As Integer = 0
        ' The next key is the last key plus one, not Count, because Remove can delete from the
        ' middle: keys 0,1,2 minus index 1 leave 0,2 with Count 2, and key 2 would collide.
        If mCol.Count > 0 Then nKey = mCol.GetKey(mCol.Count - 1) + 1
        mCol.Add(nKey, mObj)
    End Sub
    ''' <summary>
    ''' Removes the line at this position (the row index of the list view that shows the lines).
    ''' </summary>
    Public Sub Remove(ByVal nIndex As Integer)
        ' nIndex is a position, not a key, and out-of-range values do nothing; when ShowToListView
        ' added the Add New row first, a line's list view row index is one more than its position
        ' here.
        If nIndex >= 0 AndAlso nIndex < mCol.Count Then mCol.RemoveAt(nIndex)
    End Sub
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
    Public Function GetEnumerator() As Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator()
    End Function

    ''' <summary>
    ''' Adds the lines of voucher Parent, each with its garment loaded.
    ''' </summary>
    Public Function LoadByParent(ByVal Parent As Integer) As Boolean
        Dim mCommand As New SqlCommand(TableName & "_Load_ByParent", DBWork)
        Dim mReader As SqlDataReader
        Try
            mCommand.CommandType = CommandType.StoredProcedure
            mCommand.Parameters.Add("@mvarParent", Parent)
            mReader = mCommand.ExecuteReader
            ' Whole rows are copied before the reader closes, because each line's garment Load
            ' then runs on the same connection.
            Dim TempArr As New ArrayList
            Do While mReader.Read()
                Dim arr(mReader.FieldCount - 1) As Object
                mReader.GetValues(arr)
                TempArr.Add(arr)
            Loop
            mReader.Close()
            ' Lines are appended; the collection is not cleared first.
            For Each arr As Object In TempArr
                Dim nObj As New BFOChiTietGiaoDichQAGL(TableName)
                nObj.DBWork = DBWork
                nObj.DataIOMethod = DataIOMethod
                nObj.Title = Title
                nObj.GetObject(arr)
                nObj.HangHoa.DBWork = DBWork
                nObj.HangHoa.Load()
                Add(nObj)
            Next
            Return True
        Catch ex As Exception
            ' On error, the lines added so far remain and the function returns False by default.
            If Not mReader Is Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByParent(ByVal Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        ' IsAccess is not read.
        Return LoadByParent(Parent)
    End Function

    Public Function ShowToListView(ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If AddItem Then
            Dim lvItem As ListViewItem = Lv.Items.Add("Add New...")
            ' The string Tag tells this row apart from line rows, whose Tag is the line object.
            lvItem.Tag = "BNH_ADDNEW"
            For i As Integer = 1 To Lv.Columns.Count
                lvItem.SubItems.Add("")
            Next
        End If
        ' Rows are appended after any rows already in the list view; it is not cleared here.
        For Each nObj As BFOChiTietGiaoDichQAGL In mCol.Values
            nObj.ShowToListView(Lv)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Opens frmChiTietGiaoDichQAGL for continuous entry of new lines into this collection.
    ''' </summary>
    Public Function InputData(ByRef mColHangHoa As BHSKPColQuanAoGiatLa, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True, Optional ByRef bIsChangePrice As Boolean = False) As Boolean
        Dim nFrm As New frmChiTietGiaoDichQAGL
        Try
            With nFrm
                ' The dialog gets this collection through Col and a fresh line with ID 0, bound to
                ' the form before PrepareControls; the result is True only when the dialog closes
                ' with OK.
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .IsChangePrice = bIsChangePrice
                .Col = Me
                .ColHangHoa = mColHangHoa
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .mObject = New BFOChiTietGiaoDichQAGL(TableName)
                .mObject.DBWork = DBWork
                .mObject.DataIOMethod = DataIOMethod
                .mObject.SetControlToObject(nFrm)
                .PrepareControls()
                .mObject.ShowObject()
                .SetStatusControls()
                .ShowDialog()
                InputData = (.DialogResult = DialogResult.OK)
                .Dispose()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Sub New()
        ' Same table constant as a single line's default constructor, and LoadByParent hands this
        ' TableName on to each line it creates.
        MyBase.TableName = TABLE_ChiTietGiaoDichGiatLa
    End Sub
End Class
