' Moves package-detail records between their collection, list views and an editing dialog. The
' ShowToListView overloads write one record per row, keeping the record in the row's Tag and
' showing its account name and amount. The collection overload can put a bold "Add New..." row
' first, then appends each record through the single-record overload. Show opens the dialog on an
' existing record, while InputData opens it on a new record built from the connection, parent and
' collection passed in. Both dialog methods set the form's state, then call PrepareControls,
' ShowObject and SetStatusControls before ShowDialog.
Option Compare Text
Imports BLData60
Imports BLKhachHang1
Imports BNH_SECURYTY05
Imports IxdaLio
Imports BLFOPhong
Imports BSHotelSercurity
Imports Folio05

Public Class DMUC_FOPackagesDetails_Ctrl
    Inherits BNHBaseDataClass

    ''' <summary>
    ''' Nothing shown here assigns either counter, so Count reports 0 unless other code sets
    ''' mvarCountMe.
    ''' </summary>
    Private Shared mvarCount As Integer
    Private mvarCountMe As Integer


    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property

#Region "Const && Field"
#End Region

    ''' <summary>
    ''' Lv may be a ListView, which gets a new row, or an existing ListViewItem, whose owning
    ''' ListView is used for the column check. On an exception it shows a message box and returns
    ''' the default False.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As DMUC_FOPackagesDetails_Cls, ByRef Lv As Object) As Boolean
        Try
            Dim lvItem As ListViewItem
            Dim mLv As ListView = Nothing
            If TypeOf Lv Is ListView Then
                mLv = Lv
                lvItem = mLv.Items.Add("")
                Dim I As Integer
                ' Adds one blank subitem per column on top of the item's own text subitem, so
                ' SubItems(1) exists for the write below; with 3 columns the row ends up with 4
                ' subitems.
                For I = 1 To mLv.Columns.Count
                    lvItem.SubItems.Add("")
                Next
            Else
                lvItem = Lv
                mLv = lvItem.ListView
            End If
            With lvItem
                .Tag = mObj
                ' A list view with two or more columns is filled in. With fewer columns the row
                ' keeps blank text, though its Tag is still set.
                Select Case mLv.Columns.Count
                    Case Is >= 2
                        .Text = mObj.MaTK.Ten
                        ' A format with no zero placeholder shows 1234567 as "1,234,567" under a
                        ' comma-grouping culture, but shows 0 as empty text.
                        .SubItems(1).Text = mObj.ThanhTien.ToString("###,###,###,###")
                End Select
            End With
            lvItem = Nothing
            mLv = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Reuses the row at index nPos instead of adding one and adds no subitems, so that row must
    ''' already have at least two. A bad index is caught, reported and gives False.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As DMUC_FOPackagesDetails_Cls, ByRef Lv As Object, nPos As Integer) As Boolean
        Try
            Dim lvItem As ListViewItem
            Dim mLv As ListView = Nothing
            If TypeOf Lv Is ListView Then
                mLv = Lv
                lvItem = mLv.Items(nPos)
            Else
                lvItem = Lv
                mLv = lvItem.ListView
            End If
            With lvItem
                .Tag = mObj
                Select Case mLv.Columns.Count
                    Case Is >= 2
                        .Text = mObj.MaTK.Ten
                        .SubItems(1).Text = mObj.ThanhTien.ToString("###,###,###,###")
                End Select
            End With
            lvItem = Nothing
            mLv = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' There is no Try here, so an exception while adding the "Add New..." row reaches the caller.
    ''' Each record row still catches its own errors.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mCol As DMUC_FOPackagesDetails_Coll, ByRef Lv As ListView, Optional AddItem As Boolean = False) As Boolean
        If Not Lv Is Nothing Then
            ' Removing the sorter keeps rows in the order they are added.
            Lv.ListViewItemSorter = Nothing
        End If
        If AddItem Then
            Dim lvItem As ListViewItem
            lvItem = New ListViewItem
            lvItem.Text = "Add New..."
            ' The Tag holds ADD_NEW_ITEM instead of a record, which sets this row apart from every
            ' record row added below.
            lvItem.Tag = ADD_NEW_ITEM
            Lv.Items.Add(lvItem)
            For i As Integer = 1 To Lv.Columns.Count
                lvItem.SubItems.Add("")
            Next
            lvItem.Font = New Font(lvItem.Font, lvItem.Font.Style Or FontStyle.Bold)
        End If
        For Each mProp As DMUC_FOPackagesDetails_Cls In mCol
            ' The first overload appends a new row for each record, after the optional "Add
            ' New..." row.
            ShowToListView(mProp, Lv)
            mProp = Nothing
        Next
        Return True
    End Function

    ''' <summary>
    ''' Returns True only when the dialog closes with OK. Otherwise the function's implicit value
    ''' stays False.
    ''' </summary>
    Public Shared Function Show(ByRef mObj As DMUC_FOPackagesDetails_Cls, ByRef mColTK As NHTransferAccount.DMUC_CHTaiKhoanThongKe_COLL, _
                          Optional ByRef frmCaption As String = "", Optional ByRef mObjLogin As BSNguoiDung = Nothing) As Boolean

        Dim frm As New DMUC_FOPackagesDetails_Frm
        Try
            With frm
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                .mObject = mObj
                If Not mObjLogin Is Nothing Then
                    .UserLogin = mObjLogin
                End If
                .PrepareControls(mColTK)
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
            MessageBox.Show(ex.Message.ToString, "Erorr", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unlike Show, the form edits a fresh record that takes its connection and report file name
    ''' from the arguments. The collection, login and parent are handed to the form as they are.
    ''' </summary>
    Public Shared Function InputData(ByRef DBW As SqlClient.SqlConnection,
                                     ByRef mObjPackageParrent As BLMaTenParent,
                                     ByRef mCol As DMUC_FOPackagesDetails_Coll,
                                     ByRef mColTK As NHTransferAccount.DMUC_CHTaiKhoanThongKe_COLL,
                                     ByRef mObjLogin As BSNguoiDung,
                          Optional ByRef frmCaption As String = "",
                          Optional ByRef bIsSaveInput As Boolean = True
                          ) As Boolean

        Dim frm As New DMUC_FOPackagesDetails_Frm
        Try
            With frm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = mCol
                If Not mObjLogin Is Nothing Then
                    .UserLogin = mObjLogin
                End If
                .mObjPackageParent = mObjPackageParrent
                .mObject = New DMUC_FOPackagesDetails_Cls
                .mObject.DBWork = DBW
                .mObject.ReportFileName = mCol.ReportFileName
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                .PrepareControls(mColTK)
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    .InputData = True
                End If
            End With
            ' The result is the form's InputData flag read after the dialog closes. It was set
            ' True before showing, and the OK branch sets it True again, so False comes back only
            ' if the form clears it or an exception occurs.
            InputData = frm.InputData
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
