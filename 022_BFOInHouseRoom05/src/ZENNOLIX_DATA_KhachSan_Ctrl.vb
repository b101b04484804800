' Shared helpers that put ZENNOLIX_DATA_KhachSan_Cls objects into a ListView and open
' ZENNOLIX_DATA_KhachSan_Frm to edit one or enter a new one. Each row carries its object in Tag
' and shows Ma, HotelName and GhiChu in as many of those columns as the view has; the collection
' overload calls the single-object overload for each item. Show and InputData both prepare the
' form by calling PrepareControls, ShowObject and SetStatusControls in that order before
' ShowDialog. Option Compare Text makes string comparisons in this file case-insensitive.
Option Compare Text


Public Class ZENNOLIX_DATA_KhachSan_Ctrl
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Declared like the data class's counter, but the constructor here does not increment it, so
    ''' Count reads 0 for every instance.
    ''' </summary>
    Private Shared mvarCount As Integer
    Private mvarCountMe As Integer
    Public Sub New()

    End Sub
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property

    ''' <summary>
    ''' Lv may be a ListView, which gets a new row appended, or an existing ListViewItem, which is
    ''' refilled in place. Views with one or more columns get text; a view with no columns leaves
    ''' the row blank but still tags it. Returns False after showing the error.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As ZENNOLIX_DATA_KhachSan_Cls, ByRef Lv As Object) As Boolean
        Try
            Dim Itm As ListViewItem
            Dim mListView As ListView
            If TypeOf Lv Is ListView Then
                mListView = Lv
                Itm = mListView.Items.Add("")
                ' Items.Add already gives the row one subitem for its own text, so this adds one
                ' more than needed. For example, 3 columns yield 4 subitems, which guarantees that
                ' SubItems(1) and SubItems(2) exist below.
                For i As Integer = 1 To mListView.Columns.Count
                    Itm.SubItems.Add("")
                Next
            Else
                ' An item passed in is refilled where it is; it must already belong to a ListView
                ' and have enough subitems, otherwise the error is shown.
                Itm = Lv
                mListView = Itm.ListView
            End If
            With Itm
                .Tag = mObj
                Select Case mListView.Columns.Count
                    Case 1
                        .Text = mObj.Ma
                    Case 2
                        .Text = mObj.Ma
                        .SubItems(1).Text = mObj.HotelName
                    ' Columns after the third stay blank.
                    Case Is >= 3
                        .Text = mObj.Ma
                        .SubItems(1).Text = mObj.HotelName
                        .SubItems(2).Text = mObj.GhiChu
                End Select
            End With
            Itm = Nothing
            mListView = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "TelviBex Config Hotel", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Refills the existing row at index nPos instead of appending one. An index out of range
    ''' throws, is shown, and the method returns False by default. When Lv is a ListViewItem, nPos
    ''' is ignored.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As ZENNOLIX_DATA_KhachSan_Cls, ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            Dim Itm As ListViewItem
            Dim mListView As ListView
            If TypeOf Lv Is ListView Then
                mListView = Lv
                Itm = mListView.Items(nPos)
            Else
                Itm = Lv
                mListView = Itm.ListView
            End If
            With Itm
                .Tag = mObj
                Select Case mListView.Columns.Count
                    Case 1
                        .Text = mObj.Ma
                    Case 2
                        .Text = mObj.Ma
                        .SubItems(1).Text = mObj.HotelName
                    Case Is >= 3
                        .Text = mObj.Ma
                        .SubItems(1).Text = mObj.HotelName
                        .SubItems(2).Text = mObj.GhiChu
                End Select
            End With
            Itm = Nothing
            mListView = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "TelviBex Config Hotel", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Appends and keeps the existing rows. Removing the sorter makes rows appear in collection
    ''' order. Returns True even when a row fails, because each failure is shown by the inner call.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mCol As ZENNOLIX_DATA_KhachSan_Coll, ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Not Lv Is Nothing Then
            Lv.ListViewItemSorter = Nothing
        End If
        If AddItem Then
            Dim Itm As New ListViewItem
            ' The optional bold Add New row is tagged ADD_NEW_ITEM, which sets it apart from rows
            ' whose Tag is a data object.
            Itm.Text = "Add New..."
            Itm.Tag = ADD_NEW_ITEM
            Lv.Items.Add(Itm)
            For i As Integer = 1 To Lv.Columns.Count
                Itm.SubItems.Add("")
            Next
            Itm.Font = New Font(Itm.Font, Itm.Font.Style Or FontStyle.Bold)
        End If
        Dim mObj As ZENNOLIX_DATA_KhachSan_Cls
        For Each mObj In mCol
            ' Lv is passed as Object here, so the call resolves to the overload that appends a
            ' row.
            ShowToListView(mObj, Lv)
            mObj = Nothing
        Next
        Return True
    End Function

    ''' <summary>
    ''' Edits an existing object in a modal form and returns True only when the dialog closes with
    ''' OK, otherwise False.
    ''' </summary>
    Public Shared Function Show(ByRef mObj As ZENNOLIX_DATA_KhachSan_Cls, Optional ByRef frmCaption As String = "") As Boolean
        Dim mFrm As New ZENNOLIX_DATA_KhachSan_Frm
        Try
            With mFrm
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                .mObject = mObj
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    Show = True
                End If
                .Dispose()
            End With
            mFrm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "TelviBex Config Hotel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the form in input mode on a new object bound to SQLOpen and to the collection's report
    ''' file. The form also receives the collection and bIsSaveInput. The result is whatever
    ''' InputData value the form holds when it closes.
    ''' </summary>
    Public Shared Function InputData(ByRef SQLOpen As SqlClient.SqlConnection, ByRef mCol As ZENNOLIX_DATA_KhachSan_Coll, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim mFrm As New ZENNOLIX_DATA_KhachSan_Frm
        Try
            With mFrm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = mCol
                .mObject = New ZENNOLIX_DATA_KhachSan_Cls
                .mObject.DBWork = SQLOpen
                .mObject.ReportFileName = mCol.ReportFileName
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    .InputData = True
                End If
            End With
            InputData = mFrm.InputData
            mFrm.Dispose()
            mFrm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "TelviBex Config Hotel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
