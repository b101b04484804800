' Presents reservation-type objects in WinForms. It links them to ListView rows and opens
' DMUC_FOReservationType_Frm either on an existing object or on a new one for data entry. Option
' Compare Text makes the string comparisons here case-insensitive. The ListView helpers store each
' object in an item's Tag and write no cell text, and the collection overload relies on the
' single-object overload. Both dialog helpers call PrepareControls, ShowObject and
' SetStatusControls on the form, in that order, before showing it modally.
Option Compare Text
Imports System.Data.OleDb
Imports BLData60
Imports BNH_SECURYTY05
Public Class DMUC_FOReservationType_Ctrl
    Inherits BNHBaseDataClass

    Private Shared mvarCount As Integer
    ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property
    Dim mvarCountMe As Integer

    ''' <summary>
    ''' Lv may be a ListView, in which case a new row is appended, or an existing ListViewItem,
    ''' which is reused as it is.
    ''' </summary>
    Shared Function ShowToListView(ByRef mObj As DMUC_FOReservationType_Cls, ByRef Lv As Object) As Boolean
        Try
            Dim Item As Windows.Forms.ListViewItem

            'Kiem tra xem lv la' listview hay listview item ma ta dang Call theo
            If TypeOf Lv Is Windows.Forms.ListView Then
                Dim LVList As Windows.Forms.ListView
                LVList = Lv
                Dim nCol As Integer
                Item = LVList.Items.Add("")
                ' Adds one blank subitem per column on top of the item's own text, so a 3-column
                ' list gets 4 blank entries.
                For nCol = 1 To LVList.Columns.Count
                    Item.SubItems.Add("")
                Next
            Else
                Item = Lv
            End If

            ' The row only carries the object in its Tag; no cell text is written here.
            Item.Tag = mObj
            Item = Nothing
            ShowToListView = True
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message.ToString, "Reservation Type", Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Re-tags the existing row at index nPos instead of adding one. An out-of-range nPos raises an
    ''' error, which is shown in a message box, and the function returns False.
    ''' </summary>
    Shared Function ShowToListView(ByRef mObj As DMUC_FOReservationType_Cls, ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            Dim Item As Windows.Forms.ListViewItem
            'Kiem tra xem lv la' listview hay listview item ma ta dang Call theo
            If TypeOf Lv Is Windows.Forms.ListView Then
                Dim LVList As Windows.Forms.ListView
                LVList = Lv
                Item = LVList.Items.Item(nPos)
            Else
                Item = Lv
            End If

            Item.Tag = mObj
            Item = Nothing
            ShowToListView = True
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message.ToString, "Reservation Type", Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Appends one row per object in mCol. When AddItem is True, a bold "Add New..." row tagged
    ''' with ADD_NEW_ITEM goes first.
    ''' </summary>
    Shared Function ShowToListView(ByRef mCol As DMUC_FOReservationType_Coll, ByRef Lv As Windows.Forms.ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        'Xoa sap xep cua Listview, neu co:
        If Not Lv Is Nothing Then Lv.ListViewItemSorter = Nothing
        'Lap qua moi item cua collection
        Dim mObj As DMUC_FOReservationType_Cls

        'Neu co yeu cau them dong "Add New..." thi them vao
        If AddItem Then
            Dim itmAddNew As New Windows.Forms.ListViewItem
            itmAddNew.Text = "Add New..."
            itmAddNew.Tag = ADD_NEW_ITEM
            Lv.Items.Add(itmAddNew)
            Dim nCol, nColCount As Integer
            nColCount = Lv.Columns.Count
            For nCol = 1 To nColCount
                itmAddNew.SubItems.Add("")
            Next
            itmAddNew.Font = New System.Drawing.Font(itmAddNew.Font, itmAddNew.Font.Style Or System.Drawing.FontStyle.Bold)
            itmAddNew = Nothing
        End If
        'Hien thi tiep cac item khac
        For Each mObj In mCol
            ' Lv is passed as Object here, so the call resolves to the single-object overload that
            ' appends a row.
            ShowToListView(mObj, Lv)
            mObj = Nothing
        Next
        Return True

    End Function

    ''' <summary>
    ''' Edits an existing object in the form and returns True only if the dialog closes with OK; an
    ''' error returns False.
    ''' </summary>
    Shared Function Show(ByRef mObj As DMUC_FOReservationType_Cls, Optional ByRef frmCaption As String = "", Optional ByRef mObjLogin As BSNguoiDung = Nothing) As Boolean
        Dim frm As New DMUC_FOReservationType_Frm
        Try
            With frm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .mObject = mObj
                If mObjLogin IsNot Nothing Then .UserLogin = mObjLogin
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    Show = True
                End If
                .Dispose()
            End With
            frm = Nothing
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message.ToString, "Reservation Type", Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Opens the form on a new object bound to the given connection and the collection's
    ''' ReportFileName. The form also receives mCol as Col, the login and bIsSaveInput.
    ''' </summary>
    Shared Function InputData(ByRef DBWork As SqlClient.SqlConnection, ByVal mCol As DMUC_FOReservationType_Coll, ByRef mObjLogin As BSNguoiDung, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frm As New DMUC_FOReservationType_Frm
        Try
            With frm
                ' The flag starts True and is read back after the dialog, so the result is True
                ' unless the form clears it; an OK result sets it True again.
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = mCol
                If mObjLogin IsNot Nothing Then .UserLogin = mObjLogin
                .mObject = New DMUC_FOReservationType_Cls
                .mObject.DBWork = DBWork
                .mObject.ReportFileName = mCol.ReportFileName
                If Trim(frmCaption) <> "" Then .Text = frmCaption

                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then .InputData = True
            End With
            InputData = frm.InputData
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message.ToString, "Reservation Type", Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
