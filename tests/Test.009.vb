''' <summary>
''' Checks that style colours reach the grids of the J009_1 and J014_1 jobs. Also checks that the
''' print preview form shows the data of a printed object, with PrintSample supplying a one-table
''' DataSet through LOADDATA for frmPreview to take.
''' </summary>
<TestFixture()> _
Public Class Test_009

    <Test()> _
    Public Sub J009_1_and_J014_1_StyleColoursReachTheGrid()
        ' Each job is paired with the HTML colour its grid's column headers are expected to have.
        For Each job As KeyValuePair(Of Action(Of String()), String) In New Dictionary(Of Action(Of String()), String) From {{AddressOf Start.Jobs.J009_1, "#C4D8F5"}, {AddressOf Start.Jobs.J014_1, "#E0DFE3"}}
            Dim header As Drawing.Color
            UI.WhenShown(Of Form)(Sub(f)
                                      ' The header colour is read from the first grid on the form,
                                      ' and the form is then closed so the job can return.
                                      header = f.Controls.OfType(Of Xceed.Grid.GridControl)().First().View.ColumnHeadersDefaultCellStyle.BackColor
                                      f.Close()
                                  End Sub)
            job.Key.Invoke(New String() {})
            Assert.AreEqual(job.Value, Drawing.ColorTranslator.ToHtml(header))
        Next
    End Sub

    ''' <summary>A printable object as the parts write them: LOADDATA gives the report's data.</summary>
    Public Class PrintSample
        Inherits PRINT_Reports.ClsBasePrintPreview
        Public Function LOADDATA() As DataSet
            Dim ds As New DataSet
            ds.Tables.Add("Folio").Columns.Add("Amount", GetType(Double))
            ds.Tables(0).Rows.Add(125000.0)
            Return ds
        End Function
        Public Function GETPARA() As Boolean
            Return True
        End Function
    End Class

    <Test()> _
    Public Sub PreviewShowsTheDataOfThePrintedObject()
        Dim obj As New PrintSample
        obj.ReportObject = New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim frm As New PRINT_Reports.frmPreview
        frm.mObjPara = obj
        ' ViewReport is expected to put LOADDATA's table into the report's data source, with the
        ' single 125000 amount in its first row.
        frm.ViewReport()
        Assert.AreEqual(125000.0, obj.ReportObject.DataSource.Tables("Folio").Rows(0)(0))
        frm.Show()
        Dim grid As DataGridView = frm.Controls.OfType(Of DataGridView)().First()
        ' Once the form is shown, its grid is expected to be bound to a DataTable holding the same
        ' amount.
        Assert.AreEqual(125000.0, CType(grid.DataSource, DataTable).Rows(0)(0))
        frm.Close()
    End Sub

End Class
