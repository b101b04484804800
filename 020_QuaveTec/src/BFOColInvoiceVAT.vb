''' <summary>
''' A list of VAT invoices (SortedList keyed by count, or by the key given) and the entry of new
''' ones through frmInvoiceVAT.
''' </summary>
Public Class BFOColInvoiceVAT
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    Private mCol As New SortedList
    Private mvarNguoiDung As BNH_SECURYTY05.BSNguoiDung
    Private mvarReportFileName As String

    ''' <summary>The user the invoices entered through this list are written under.</summary>
    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        Me.TableName = "DATA_FOInvoiceVAT"
    End Sub

    ''' <summary>Adds under Key; an empty Key adds under the current count.</summary>
    Public Sub Add(ByRef mObj As BFOInvoiceVAT, Optional ByVal Key As String = "")
        Try
            If Key = "" Then
                mCol.Add(mCol.Count, mObj)
            Else
                mCol.Add(Key, mObj)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function

    ''' <summary>
    ''' Enters invoices one after the other in frmInvoiceVAT: each OK adds one to this list (saved
    ''' first when bIsSaveInput); Done ends. Returns the dialog's InputData.
    ''' </summary>
    Public Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frmInput As New frmInvoiceVAT
        Try
            With frmInput
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .mObject = New BFOInvoiceVAT(Me.TableName)
                .mObject.DBWork = Me.DBWork
                .mObject.Title = Me.Title
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .PrepareControls()
                .mObject.ShowObject(frmInput)
                .SetStatusControls()
                .ShowDialog()
            End With
            InputData = frmInput.InputData
            frmInput.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function
End Class
