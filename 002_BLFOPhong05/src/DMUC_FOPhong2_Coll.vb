Imports BLData60
''' <summary>
''' The connecting-rooms records entered in one session, keyed by entry order. InputData opens the
''' entry dialog that adds them one after another.
''' </summary>
Public Class DMUC_FOPhong2_Coll
    Inherits BNHBaseDataClass
    Private mCol As New System.Collections.SortedList
    Private mvarReportFileName As String

    Public Sub New()
        MyBase.New()
        TableName = "DMUC_FOPhong2"
    End Sub
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    Public Sub Add(ByRef mObj As DMUC_FOPhong2_Cls)
        Try
            mCol.Add(mCol.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Opens DMUC_FOPhong2_frm in input mode on a new record; each OK adds the entry to this list
    ''' (and saves it with bIsSaveInput), Done closes the dialog. True when it closes with Done.
    ''' </summary>
    Public Function InputData(Optional ByVal frmCaption As String = "", Optional ByVal bIsSaveInput As Boolean = True) As Boolean
        Dim frm As New DMUC_FOPhong2_frm
        Try
            With frm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .Col = Me
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .mObject = New DMUC_FOPhong2_Cls(TableName)
                .mObject.DBWork = DBWork
                .mObject.ACCWork = ACCWork
                .mObject.DataIOMethod = DataIOMethod
                .mObject.Title = Title
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                InputData = (.ShowDialog() = DialogResult.OK)
                .Dispose()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
