Imports System.Windows.Forms.ListView
Public Class BFORoomType_Ctrl
    ''' <summary>
    ''' Lv is either a ListView, in which case a new row is appended, or an existing ListViewItem
    ''' that is overwritten in place. Only the first three columns are written, so any further
    ''' columns stay blank.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As BFORoomType, ByRef Lv As Object) As Boolean
        Try
            Dim lv1 As ListViewItem
            Dim Lv2 As ListView
            If TypeOf Lv Is ListView Then
                Lv2 = CType(Lv, ListView)
                lv1 = Lv2.Items.Add("")
                ' Adds one sub-item per column so the indexed writes below exist. The row text is
                ' sub-item 0, which leaves one spare.
                For j As Integer = 1 To Lv2.Columns.Count
                    lv1.SubItems.Add("")
                Next
            Else
                lv1 = CType(Lv, ListViewItem)
                Lv2 = lv1.ListView
            End If
            'Ten Hien thi
            With lv1
                ' Tag keeps the BFORoomType so a selected row maps back to its object.
                .Tag = mObj
                Select Case Lv2.Columns.Count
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
            lv1 = Nothing
            Lv2 = Nothing
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the row at index nPos. An index out of range is caught, shown, and yields False.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As BFORoomType, ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            Dim lv1 As ListViewItem
            Dim Lv2 As ListView
            If TypeOf Lv Is ListView Then
                Lv2 = CType(Lv, ListView)
                lv1 = Lv2.Items(nPos)
            Else
                lv1 = CType(Lv, ListViewItem)
                Lv2 = lv1.ListView
            End If
            'Ten Hien thi
            With lv1
                .Tag = mObj
                Select Case Lv2.Columns.Count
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
            lv1 = Nothing
            Lv2 = Nothing
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Shared Function ShowToListView(ByRef mCol As BFOColRoomType, ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Not Lv Is Nothing Then
            ' Cleared so the rows being added are not sorted through the previous comparer.
            Lv.ListViewItemSorter = Nothing
        End If

        Dim mObj As BFORoomType
        Dim lv1 As ListViewItem

        If AddItem = True Then
            lv1 = New ListViewItem
            lv1.Text = "Add New..."
            ' This row's Tag is a string, not a BFORoomType, so code reading Tag must check the
            ' type before casting.
            lv1.Tag = ADD_NEW_ITEM
            Lv.Items.Add(lv1)
            For j As Integer = 1 To Lv.Columns.Count
                lv1.SubItems.Add("")
            Next
            lv1.Font = New Font(lv1.Font, lv1.Font.Style Or FontStyle.Bold)
        End If

        For Each mObj In mCol
            ShowToListView(mObj, Lv)
            mObj = Nothing
        Next
        Return True

    End Function
#Region "Show and Select object"
    ''' <summary>
    ''' Opens the room-type editor modally and returns True only when it closes with OK. A blank
    ''' caption keeps the form's own text.
    ''' </summary>
    Public Shared Function Show(ByRef mObj As BFORoomType, Optional ByRef frmCaption As String = "") As Boolean
        Dim frm As New frmBFORoomType
        Try
            With frm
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
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here.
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
