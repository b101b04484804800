''' <summary>
''' The supervisor check lists (BHSKSupervisorCheckList) entered in one session, in a SortedList
''' keyed by count; InputData opens frmSupervisorCheckList with the rooms and the hotel options it
''' works from.
''' </summary>
Public Class BHSKColSupervisorCheckList
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Keys are the item count at the time of each Add, so they run 0, 1, 2 in the order items were
    ''' added, and enumeration follows that order; this class never removes an item, so keys stay
    ''' unique.
    ''' </summary>
    Private mCol As New SortedList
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
    Public Sub Add(ByRef mObj As BHSKSupervisorCheckList)
        ' The key is the current Count, so the third check list added gets key 2.
        mCol.Add(mCol.Count, mObj)
    End Sub
    Public Function GetEnumerator() As Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator()
    End Function

    ''' <summary>
    ''' Opens frmSupervisorCheckList for entry of check lists by date and floor.
    ''' </summary>
    Public Function InputData(ByRef mColPhong As BLFOPhong05.BFOColPhongMini, ByRef mColSystemOption As SyviVex.BLColHotelOptions, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True, Optional ByRef mObjLogin As BNH_SECURYTY05.BSNguoiDung = Nothing) As Boolean
        Dim nFrm As New frmSupervisorCheckList
        Try
            With nFrm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .ColPhong = mColPhong
                .ColSystemOption = mColSystemOption
                ' The login is given to the form and also kept as NguoiDung, so it outlasts the
                ' dialog; when mObjLogin is Nothing, NguoiDung keeps whatever value it had before.
                If Not mObjLogin Is Nothing Then .UserLogin = mObjLogin : mvarNguoiDung = mObjLogin
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                ' The blank check list uses this collection's TableName, DBWork and DataIOMethod,
                ' so the form reads and saves it through the same table and connection.
                .mObject = New BHSKSupervisorCheckList(TableName)
                .mObject.DBWork = DBWork
                .mObject.DataIOMethod = DataIOMethod
                ' The controls, grid and time handling are prepared and the object is shown before
                ' ShowDialog, which blocks until the form closes.
                .PrepareControls()
                .PrepareGrid()
                .PrepareTimeChange()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                ' The result is True only when the form closes with OK; any exception shows a
                ' message and returns False.
                InputData = (.DialogResult = DialogResult.OK)
                .Dispose()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Sub New()
        ' Every check list that InputData creates takes this table name.
        MyBase.TableName = "DATA_HSKSupervisorCheckList"
    End Sub
End Class
