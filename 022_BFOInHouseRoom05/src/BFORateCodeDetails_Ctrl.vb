' Option Compare Text makes string comparisons here case-insensitive. This code puts rate code
' detail objects into Windows Forms list views and opens the detail form to view or enter one. The
' row overloads write an object's rate, benefit and room type code into a row and keep the object
' in the row's Tag. The collection overload calls the single-row overload once per item,
' optionally after an "Add New..." row. Show and InputData both set up the form, then call
' PrepareControls, ShowObject and SetStatusControls in that order before showing it modally.
' Errors go to a message box instead of being raised.
Option Compare Text

Imports BNH_SECURYTY05
Imports System.Data.SqlClient
Imports TransferAccount
Imports CrystalDecisions.CrystalReports.Engine
Imports DataTable = System.Data.DataTable
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Convert
Imports HotelSystemOptions

Public Class BFORateCodeDetails_Ctrl
    Inherits BLData60.BNHBaseDataClass
    Private Shared mvarCount As Integer
    Private mvarCountMe As Integer

    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property

#Region " ListView "
    ''' <summary>
    ''' Adds a new row when Lv is a ListView, or otherwise treats Lv as an existing row and uses its
    ''' owning list. Returns True on success; after an exception it returns the default False.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As BFORateCodeDetails, ByRef Lv As Object) As Boolean
        Dim o As ListViewItem
        Dim mLv As ListView
        Dim i, nCount As Integer
        Try
            If TypeOf Lv Is ListView Then
                mLv = CType(Lv, ListView)
                o = mLv.Items.Add("") ''caption of ListView
                ''Add empty SubItems in ListView
                nCount = mLv.Columns.Count
                ' One subitem per column plus the caption gives Columns.Count + 1 subitems, so 3
                ' columns give 4 and SubItems(1) and SubItems(2) both exist.
                For i = 1 To nCount
                    o.SubItems.Add("")
                Next
            Else
                o = CType(Lv, ListViewItem)
                mLv = o.ListView
            End If

            With o
                .Tag = mObj
                ' The column count picks the layout. With no columns, only Tag is set and the
                ' row text stays as it was.
                Select Case mLv.Columns.Count
                    Case 1 ''Rate

                        .Text = mObj.Rate
                    Case 2 'Rate, Benefit
                        .Text = mObj.Rate
                        .SubItems(1).Text = mObj.Benefit

                    ' With three or more columns the caption becomes the room type code, and rate
                    ' and benefit shift one column right; any further columns stay empty.
                    Case Is >= 3 ''Room Type, Rate, Benefit

                        .Text = mObj.RoomType.Ma
                        .SubItems(1).Text = mObj.Rate
                        .SubItems(2).Text = mObj.Benefit

                End Select

            End With
            o = Nothing
            mLv = Nothing
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Show Rate Code Details", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the existing row at nPos instead of adding one. That row must already have enough
    ''' subitems for the layout, and an nPos outside the list raises an exception, which makes the
    ''' method return False.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As BFORateCodeDetails, ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim o As ListViewItem
        Dim mLv As ListView
        Dim i, nCount As Integer
        Try
            If TypeOf Lv Is ListView Then
                mLv = CType(Lv, ListView)
                o = mLv.Items(nPos)
            Else
                o = CType(Lv, ListViewItem)
                mLv = o.ListView
            End If

            With o
                .Tag = mObj
                Select Case mLv.Columns.Count
                    Case 1 ''Rate

                        .Text = mObj.Rate
                    Case 2 'Rate, Benefit
                        .Text = mObj.Rate
                        .SubItems(1).Text = mObj.Benefit

                    Case Is >= 3 ''Room Type, Rate, Benefit

                        .Text = mObj.RoomType.Ma
                        .SubItems(1).Text = mObj.Rate
                        .SubItems(2).Text = mObj.Benefit

                End Select

            End With
            o = Nothing
            mLv = Nothing
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Show Rate Code Details", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Function
    ''' <summary>
    ''' Appends rows without clearing existing ones and always returns True, because failures are
    ''' reported per item by the single-row overload.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mCol As BFOColRateCodeDetails, ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        ' Clearing the sorter means no custom comparer is applied while the rows are added.
        If Lv Is Nothing = False Then Lv.ListViewItemSorter = Nothing
        Dim mObj As BFORateCodeDetails
        Dim o As ListViewItem
        Dim i, nCount As Integer
        If AddItem Then
            ''un ListViewItem la Add New (linh tinh)
            o = New ListViewItem
            o.Text = "Add New..."
            o.Tag = ADD_NEW_ITEM ''Dau hieu danh dau de biet la AddNew
            Lv.Items.Add(o)
            nCount = Lv.Columns.Count
            For i = 1 To nCount
                o.SubItems.Add("")
            Next
            ' The bold font is built from the row's current font, so its family and size stay the
            ' same.
            o.Font = New Font(o.Font, o.Font.Style Or FontStyle.Bold)

        End If

        For Each mObj In mCol
            ShowToListView(mObj, Lv)
            mObj = Nothing
        Next
        Return True
    End Function
#End Region
    ''' <summary>
    ''' Returns True only when the dialog closes with OK. The caption is replaced only when it is
    ''' not blank, and the login is passed only when one is given.
    ''' </summary>
    Public Shared Function Show(ByRef mObj As BFORateCodeDetails, Optional ByRef frmCaption As String = "", Optional ByRef mObjLogin As BSNguoiDung = Nothing) As Boolean
        Dim frm As New frmRateCodeDetails
        Try
            With frm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .mObject = mObj
                If mObjLogin Is Nothing = False Then
                    .UserLogin = mObjLogin
                End If
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    Show = True
                End If
                .Dispose()
            End With
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Show Rate Code Details", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Opens the form in input mode for a new object. That object shares the given connection and
    ''' takes its report file name from the collection.
    ''' </summary>
    Public Shared Function InputData(ByRef SQLOpen As SqlConnection, ByRef mCol As BFOColRateCodeDetails, ByRef mObjLogin As BSNguoiDung, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frm As New frmRateCodeDetails
        Try
            With frm
                .InputData = True
                ' bIsSaveInput is passed through as the form's IsSaveInput flag.
                .IsSaveInput = bIsSaveInput ''co Save moi insert vao DB
                .Col = mCol
                If mObjLogin Is Nothing = False Then
                    .UserLogin = mObjLogin
                End If
                .mObject = New BFORateCodeDetails
                .mObject.DBWork = SQLOpen
                .mObject.ReportFileName = mCol.ReportFileName
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    ' OK forces the flag to True; on any other result the value the form left in
                    ' InputData is returned.
                    .InputData = True
                End If
            End With
            ' The result is read before Dispose, while the form still holds it.
            InputData = frm.InputData
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Show Rate Code Details", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End Try


    End Function
End Class
