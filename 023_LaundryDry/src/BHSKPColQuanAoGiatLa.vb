''' <summary>
''' The laundry price list: a collection of garments (BHSKPQuanAoGiatLa) held in a SortedList keyed
''' by count. It loads the whole list through TableName_Load_All, fills pick lists and opens
''' frmDMUC_HSKPQuanAoGiatLa for continuous entry.
''' </summary>
Public Class BHSKPColQuanAoGiatLa
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Keys are the count at each Add, so they run 0, 1, 2 in the order garments were added, and
    ''' enumeration, list views and combo boxes show garments in that order.
    ''' </summary>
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
    Public Sub Add(ByRef mObj As BHSKPQuanAoGiatLa)
        Try
            ' A failed Add shows a message and leaves the garment out, and the caller is not told.
            mCol.Add(mCol.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub RemoveAll()
        ' Clearing sets Count back to 0, so the next Add starts the keys at 0 again.
        mCol.Clear()
    End Sub
    Public Function GetEnumerator() As Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator()
    End Function

    ''' <summary>
    ''' Adds every garment of TableName to the list; each one is read again by its ID through the
    ''' garment's own Load.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Dim Cmd As New SqlCommand
        Dim mReader As SqlDataReader
        Try
            ' The procedure name comes from TableName, so New(Table) needs a matching
            ' "<Table>_Load_All"; only column 0 of each row is read, as the garment ID.
            Cmd.CommandText = TableName & "_Load_All"
            Cmd.Connection = DBWork
            Cmd.CommandType = CommandType.StoredProcedure
            mReader = Cmd.ExecuteReader
            ' The IDs are buffered and the reader is closed before any garment Load runs, because
            ' those loads use the same DBWork connection and a SqlConnection allows only one open
            ' reader unless multiple active result sets are enabled.
            Dim arrID As New ArrayList
            Do While mReader.Read()
                arrID.Add(mReader.GetValue(0))
            Loop
            mReader.Close()
            For Each nID As Object In arrID
                Dim nObj As New BHSKPQuanAoGiatLa(TableName)
                nObj.DBWork = DBWork
                nObj.DataIOMethod = DataIOMethod
                nObj.Title = Title
                nObj.ID = nID
                ' The first garment that fails to load stops the loop with False, and garments
                ' added before it stay in the list; the list is not cleared first, so a second
                ' LoadAll appends every garment again.
                If Not nObj.Load() Then Return False
                Add(nObj)
            Next
            Return True
        Catch ex As Exception
            ' After the message the function returns False, the default Boolean.
            If Not mReader Is Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Each garment adds its own row and the ListView is not cleared here, so a caller that repeats
    ''' this must clear it first.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As ListView) As Boolean
        For Each nObj As BHSKPQuanAoGiatLa In mCol.Values
            nObj.ShowToListView(Lv)
        Next
        Return True
    End Function

    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            ' The list is cleared so repeated calls do not duplicate entries; each entry is the
            ' garment object itself.
            cbShow.Items.Clear()
            For Each nObj As BHSKPQuanAoGiatLa In mCol.Values
                cbShow.Items.Add(nObj)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Opens frmDMUC_HSKPQuanAoGiatLa for continuous entry of new garments into this list; each OK
    ''' saves one (when bIsSaveInput) and adds it. Returns True when the dialog closes with OK.
    ''' </summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True, Optional ByRef mObjLogin As BNH_SECURYTY05.BSNguoiDung = Nothing) As Boolean
        Dim nfrmInput As New frmDMUC_HSKPQuanAoGiatLa
        Try
            With nfrmInput
                .InputData = True
                .IsSaveInput = bIsSaveInput
                ' The form receives this collection through Col, together with a blank garment
                ' that shares its connection, I/O method and title.
                .Col = Me
                If Not mObjLogin Is Nothing Then .UserLogin = mObjLogin
                .mObject = New BHSKPQuanAoGiatLa(TableName)
                .mObject.DBWork = DBWork
                .mObject.DataIOMethod = DataIOMethod
                .mObject.Title = Title
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                ' Controls are bound to the object before PrepareControls and ShowObject fill
                ' them.
                .mObject.SetControlToObject(nfrmInput)
                .PrepareControls()
                .mObject.ShowObject()
                .SetStatusControls()
                .ShowDialog()
                InputData = (.DialogResult = DialogResult.OK)
                ' If an exception occurs, the catch shows the message and the function returns
                ' False.
                .Dispose()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Sub New()
        ' By default the collection uses TABLE_HSKPQuanAoGiatLa; New(Table) swaps in another
        ' table, which then also names the load procedure.
        MyBase.TableName = TABLE_HSKPQuanAoGiatLa
    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.TableName = Table
    End Sub
End Class
