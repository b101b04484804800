' Fills a ListView with room-type objects and opens the room-type edit form. The per-object
' overloads either append a new row or rewrite an existing one. They choose how many of Ma, Ten
' and DonGia to show from the list's column count, and they store the object in the row's Tag. The
' collection overload removes sorting, optionally adds a bold Add New row, then appends each
' object through the first overload. Show runs the form modally and reports whether the user
' closed it with OK.
Imports System.Windows.Forms.ListView
Public Class BFORoomType_Ctrl
    ''' <summary>
    ''' Lv may be a ListView, in which case a new row is appended. It may instead be an existing
    ''' ListViewItem, which is rewritten in place and must belong to a list so that its column count
    ''' can be read.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As BFORoomType, ByRef Lv As Object) As Boolean
        Try
            Dim myLvi As ListViewItem
            Dim myLv As ListView
            If TypeOf Lv Is ListView Then
                myLv = CType(Lv, ListView)
                myLvi = myLv.Items.Add("")
                ' Adds one empty subitem per column on top of the item's own text. With 3 columns
                ' the row has 4 subitems, so indexes 1 and 2 exist for Ten and DonGia.
                For j As Integer = 1 To myLv.Columns.Count
                    myLvi.SubItems.Add("")
                Next
            Else
                myLvi = CType(Lv, ListViewItem)
                myLv = myLvi.ListView
            End If
            'Ten Hien thi
            With myLvi
                .Tag = mObj
                ' One column shows only Ma, two columns add Ten, and three or more add DonGia.
                ' With no columns, only Tag is set.
                Select Case myLv.Columns.Count
                    Case Is = 1
                        .Text = mObj.Ma
                    Case Is = 2
                        .Text = mObj.Ma
                        .SubItems.Item(1).Text = mObj.Ten
                    Case Is >= 3
                        .Text = mObj.Ma
                        .SubItems.Item(1).Text = mObj.Ten
                        .SubItems.Item(2).Text = mObj.DonGia
                End Select

            End With
            myLvi = Nothing
            myLv = Nothing
            Return True

        Catch ex As Exception
            ' After the message, the function returns its default False.
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the row at nPos instead of adding one. That row needs enough subitems for the
    ''' column count, as rows built by the first overload have; otherwise the subitem access throws
    ''' and is reported.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As BFORoomType, ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            Dim myLvi As ListViewItem
            Dim myLv As ListView
            If TypeOf Lv Is ListView Then
                myLv = CType(Lv, ListView)
                myLvi = myLv.Items(nPos)
            Else
                myLvi = CType(Lv, ListViewItem)
                myLv = myLvi.ListView
            End If
            'Ten Hien thi
            With myLvi
                .Tag = mObj
                Select Case myLv.Columns.Count
                    Case Is = 1
                        .Text = mObj.Ma
                    Case Is = 2
                        .Text = mObj.Ma
                        .SubItems.Item(1).Text = mObj.Ten
                    Case Is >= 3
                        .Text = mObj.Ma
                        .SubItems.Item(1).Text = mObj.Ten
                        .SubItems.Item(2).Text = mObj.DonGia
                End Select
            End With
            myLvi = Nothing
            myLv = Nothing
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Shared Function ShowToListView(ByRef mCol As BFOColRoomType, ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Not Lv Is Nothing Then
            ' Removes the sorter so rows keep insertion order and the Add New row stays first.
            Lv.ListViewItemSorter = Nothing
        End If

        Dim mObj As BFORoomType
        Dim myLvi As ListViewItem

        If AddItem = True Then
            myLvi = New ListViewItem
            myLvi.Text = "Add New..."
            ' Tag ADD_NEW_ITEM sets this row apart from rows whose Tag is a room-type object.
            myLvi.Tag = ADD_NEW_ITEM
            Lv.Items.Add(myLvi)
            For j As Integer = 1 To Lv.Columns.Count
                myLvi.SubItems.Add("")
            Next
            myLvi.Font = New Font(myLvi.Font, myLvi.Font.Style Or FontStyle.Bold)
        End If

        For Each mObj In mCol
            ' Passes the ListView itself, so each object is appended as a new row after any
            ' existing rows.
            ShowToListView(mObj, Lv)
            mObj = Nothing
        Next
        Return True

    End Function
#Region "Show and Select object"
    Public Shared Function Show(ByRef mObj As BFORoomType, Optional ByRef frmCaption As String = "") As Boolean
        Dim frm As New frmBFORoomType
        Try
            With frm
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                .mObject = mObj
                ' The form receives the object before these three setup calls, and all three run
                ' before the dialog is shown.
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()

                .ShowDialog()
                ' Returns True only for OK. Any other way of closing leaves the default False.
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    Show = True
                End If
                .Dispose()
            End With
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False    'Neu co loi thi tra ve false
        End Try
    End Function
#End Region
End Class
