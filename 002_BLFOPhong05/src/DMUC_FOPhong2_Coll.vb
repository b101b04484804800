Imports System.Data.SqlClient
Imports BLData60
''' <summary>
''' The connecting-rooms records, keyed by entry or load order (TableName &amp; "_Load_All" gives the
''' saved ones). InputData opens the entry dialog that adds them one after another; Show edits one.
''' </summary>
Public Class DMUC_FOPhong2_Coll
    Inherits BNHBaseDataClass
    Implements System.Collections.IEnumerable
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
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator()
    End Function
    ''' <summary>
    ''' Appends every saved record; each one takes this collection's connection, table and title.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Try
            Dim cmd As New SqlCommand(TableName & "_Load_All", DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            Dim Reader As SqlDataReader = cmd.ExecuteReader()
            While Reader.Read()
                Dim mObj As New DMUC_FOPhong2_Cls(TableName)
                mObj.DBWork = DBWork
                mObj.DataIOMethod = DataIOMethod
                mObj.Title = Title
                mObj.GetObject(Reader)
                Add(mObj)
            End While
            Reader.Close()
            LoadAll = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Opens DMUC_FOPhong2_frm in input mode on a new record; each OK adds the entry to this list
    ''' (and saves it with bIsSaveInput), Done closes the dialog. True when it closes with Done.
    ''' </summary>
    Public Function InputData(Optional ByVal frmCaption As String = "", Optional ByVal bIsSaveInput As Boolean = True) As Boolean
        Dim mObj As New DMUC_FOPhong2_Cls(TableName)
        mObj.DBWork = DBWork
        mObj.ACCWork = ACCWork
        mObj.DataIOMethod = DataIOMethod
        mObj.Title = Title
        Return ShowForm(mObj, frmCaption, True, bIsSaveInput)
    End Function
    ''' <summary>
    ''' Opens DMUC_FOPhong2_frm on mObj to edit it: OK writes the boxes into mObj and closes, and
    ''' saving is left to the caller. True when it closes with OK.
    ''' </summary>
    Public Function Show(ByRef mObj As DMUC_FOPhong2_Cls, Optional ByVal frmCaption As String = "") As Boolean
        Return ShowForm(mObj, frmCaption, False, False)
    End Function
    Private Function ShowForm(ByVal mObj As DMUC_FOPhong2_Cls, ByVal frmCaption As String, ByVal bInputData As Boolean, ByVal bIsSaveInput As Boolean) As Boolean
        Dim frm As New DMUC_FOPhong2_frm
        Try
            With frm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .Col = Me
                .InputData = bInputData
                .IsSaveInput = bIsSaveInput
                .mObject = mObj
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                ShowForm = (.ShowDialog() = DialogResult.OK)
                .Dispose()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
