''' <summary>
''' Print preview: loads the report of mObjPara (its ReportObject, else the file given to NewReport or
''' its ReportFileName), hands it mObjPara.LOADDATA() and shows that data.
''' </summary>
Public Class frmPreview
    ''' <summary>The ClsBasePrintPreview heir that gives the data.</summary>
    Public mObjPara As Object
    Private mReport As CrystalDecisions.CrystalReports.Engine.ReportDocument

    ''' <summary>Loads the report layout file.</summary>
    Public Sub NewReport(ByVal rptFile As String)
        mReport = New CrystalDecisions.CrystalReports.Engine.ReportDocument
        mReport.Load(rptFile)
    End Sub

    ''' <summary>Fills the preview with the report's data.</summary>
    Public Sub ViewReport()
        Try
            If mReport Is Nothing Then
                mReport = mObjPara.ReportObject
                If mReport Is Nothing Then NewReport(mObjPara.ReportFileName)
            End If
            If mObjPara.AllowGetPara Then mObjPara.GETPARA()
            mReport.SetDataSource(mObjPara.LOADDATA())
            cboTable.Items.Clear()
            If mReport.DataSource IsNot Nothing Then
                For Each t As DataTable In mReport.DataSource.Tables
                    cboTable.Items.Add(t.TableName)
                Next
            End If
            If cboTable.Items.Count > 0 Then cboTable.SelectedIndex = 0
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub cboTable_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboTable.SelectedIndexChanged
        grdData.DataSource = mReport.DataSource.Tables(cboTable.SelectedIndex)
    End Sub

    Private Sub mnuFileExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFileExport.Click
        Using dlg As New SaveFileDialog
            dlg.Filter = "XML (*.xml)|*.xml"
            If dlg.ShowDialog(Me) = DialogResult.OK Then mReport.DataSource.WriteXml(dlg.FileName, XmlWriteMode.WriteSchema)
        End Using
    End Sub

    Private Sub mnuFileClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFileClose.Click
        Me.Close()
    End Sub
End Class
