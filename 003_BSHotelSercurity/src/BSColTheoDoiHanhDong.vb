Option Strict Off
Option Explicit On
''' <summary>
''' The activity-log rows entered in one frmTheoDoiHoatDong session. The dialog copies DBWork,
''' DataIOMethod, TableName, Title and ReportFileName from here onto each new row; each row it binds
''' takes NguoiDung as its user (Parent).
''' </summary>
Public Class BSColTheoDoiHanhDong
    Inherits BLData60.BNHBaseDataClass
    Private mCol As New SortedList
    Private mintCount As Integer

    Private mvarNguoiDung As BNH_SECURYTY05.BSNguoiDung
    ''' <summary>The user the rows entered through this collection are written under.</summary>
    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property

    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Adds a row keyed by count.
    ''' </summary>
    Public Sub Add(ByRef mObj As BSTheoDoiHanhDong)
        mintCount += 1
        mCol.Add(mintCount, mObj)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    ''' <summary>
    ''' Opens the entry dialog for new rows; with bIsSaveInput each OK saves the row. True when the
    ''' dialog is left with OK or Stop (Dừng).
    ''' </summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim Frm As New frmTheoDoiHoatDong
        Try
            With Frm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .mObject = New BSTheoDoiHanhDong(TableName)
                .mObject.DBWork = DBWork
                .mObject.DataIOMethod = DataIOMethod
                .mObject.Title = Title
                .mObject.SetControlToObject(Frm)
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                .PrepareControls()
                .mObject.ShowObject()
                .ShowDialog()
                InputData = (.DialogResult = DialogResult.OK)
            End With
            Frm.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function

    Public Sub New()
        MyBase.New()
        TableName = TABLE_TheoDoiHoatDong
    End Sub
End Class
