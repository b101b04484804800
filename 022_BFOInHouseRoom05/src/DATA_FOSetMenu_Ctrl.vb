' Fills Windows Forms list views from set-menu objects and opens the set-menu form to edit an
' existing object or enter a new one. The collection overload of ShowToListView calls the
' single-object overload once per item, which appends a row, while the nPos overload rewrites a
' row that already exists. Show and InputData both set up the form, then call PrepareControls,
' ShowObject and SetStatusControls in that order before showing it modally.
Option Compare Text
Imports System.Data.SqlClient
Imports BLData60
Imports BNH_SECURYTY05
Imports System.Windows
Public Class DATA_FOSetMenu_Ctrl
    Inherits BNHBaseDataClass
    Private Shared mvarCount As Integer
    Private mvarCountMe As Integer
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Returns the per-instance counter mvarCountMe, not the shared mvarCount.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property
    ''' <summary>
    ''' Lv may be a ListView, in which case a new row is appended, or a ListViewItem, in which case
    ''' that row is overwritten. Returns True on success; on an exception it shows a message box and
    ''' returns False.
    ''' </summary>
    Overloads Shared Function ShowToListView(ByRef mObj As DATA_FOSetMenu_Cls, ByRef Lv As Object) As Boolean
        Dim Lvw As ListViewItem
        Dim LvView As Windows.Forms.ListView
        Dim i As Integer
        Try
            If TypeOf Lv Is ListView Then
                LvView = Lv
                Lvw = LvView.Items.Add("")
                ' Adds one blank subitem per column on top of the item's own first subitem, so a
                ' 3-column view gives a row with 4 subitems and indexes 1 and 2 exist before they
                ' are written.
                For i = 1 To LvView.Columns.Count
                    Lvw.SubItems.Add("")
                Next
            Else
                ' A row passed in directly gets no new subitems, so it must already have at least
                ' three for the writes below.
                Lvw = Lv
                LvView = Lvw.ListView
            End If
            With Lvw
                .Tag = mObj
                ' A view with three or more columns gets code, name and unit price. Fewer columns
                ' leaves the row blank, but it is still tagged with the object.
                Select Case LvView.Columns.Count
                    Case Is >= 3

                        .Text = mObj.mvarObejctSetmenuChils.Ma
                        .SubItems(1).Text = mObj.mvarObejctSetmenuChils.Ten
                        .SubItems(2).Text = mObj.mvarObejctSetmenuChils.DonGia


                End Select
            End With
            Lvw = Nothing
            LvView = Nothing
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Set Menu", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the existing row at the zero-based index nPos without adding subitems. An index out
    ''' of range raises inside the Try, so a message box is shown and False is returned.
    ''' </summary>
    Overloads Shared Function ShowToListView(ByRef mObj As DATA_FOSetMenu_Cls, ByRef Lv As Object, nPos As Integer) As Boolean
        Dim Lvw As ListViewItem
        Dim LvView As Windows.Forms.ListView
        Try
            If TypeOf Lv Is ListView Then
                LvView = Lv
                Lvw = LvView.Items(nPos)
            Else
                Lvw = Lv
                LvView = Lvw.ListView
            End If
            With Lvw
                .Tag = mObj
                Select Case LvView.Columns.Count
                    Case Is >= 3

                        .Text = mObj.mvarObejctSetmenuChils.Ma
                        .SubItems(1).Text = mObj.mvarObejctSetmenuChils.Ten
                        .SubItems(2).Text = mObj.mvarObejctSetmenuChils.DonGia


                End Select
            End With
            Lvw = Nothing
            LvView = Nothing
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Set Menu", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Clearing the sorter keeps rows in collection order. Rows are appended without clearing the
    ''' existing items.
    ''' </summary>
    Overloads Shared Function ShowToListView(ByRef mCol As DATA_FOSetMenu_Coll, ByRef Lv As System.Windows.Forms.ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Not Lv Is Nothing Then
            Lv.ListViewItemSorter = Nothing
        End If
        Dim mObject As DATA_FOSetMenu_Cls
        Dim LvwItem As ListViewItem
        Dim i As Integer
        ' The optional bold "Add New..." row goes in before the data rows, and callers can tell it
        ' apart by its ADD_NEW_ITEM tag.
        If AddItem = True Then
            LvwItem = New ListViewItem
            LvwItem.Text = "Add New..."
            LvwItem.Tag = ADD_NEW_ITEM
            Lv.Items.Add(LvwItem)

            For i = 1 To Lv.Columns.Count
                LvwItem.SubItems.Add("")
            Next
            LvwItem.Font = New Font(LvwItem.Font, LvwItem.Font.Style Or FontStyle.Bold)
        End If
        For Each mObject In mCol
            ' Calls the single-object overload with the ListView, so each object appends one row.
            ShowToListView(mObject, Lv)
            mObject = Nothing
        Next
        ShowToListView = True
    End Function
    ''' <summary>
    ''' Edits an existing object. The caption is replaced only when it is not blank, and the login
    ''' only when one is given. Returns True only if the dialog closes with OK, and False on any
    ''' other result or an error.
    ''' </summary>
    Shared Function Show(ByRef mObj As DATA_FOSetMenu_Cls, Optional ByRef frmCaption As String = "", Optional ByRef mObjLogin As BSNguoiDung = Nothing) As Boolean

        Dim frmDATA_FOSetMenu_frm As New DATA_FOSetMenu_frm

        Try
            With frmDATA_FOSetMenu_frm
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                .mObject = mObj
                If Not mObjLogin Is Nothing Then
                    .UserLogin = mObjLogin
                End If
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    Show = True
                End If
                .Dispose()

            End With
            frmDATA_FOSetMenu_frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Set Menu", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try

    End Function
    ''' <summary>
    ''' Opens the form in input mode for a new object that takes the connection and the collection's
    ''' report file name. The result is whatever the form's InputData flag holds after the dialog
    ''' closes. An OK result forces it to True; otherwise the form decides.
    ''' </summary>
    Shared Function InputData(ByRef DBW As SqlConnection, ByRef mCol As DATA_FOSetMenu_Coll, ByRef mObjLogin As BSNguoiDung, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frmDATA_FOSetMenu_frm As New DATA_FOSetMenu_frm
        Try
            With frmDATA_FOSetMenu_frm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = mCol

                If Not mObjLogin Is Nothing Then
                    .UserLogin = mObjLogin
                End If
                .mObject = New DATA_FOSetMenu_Cls
                .mObject.DBWork = DBW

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
            ' The flag is read before Dispose, since the form is unusable afterwards.
            InputData = frmDATA_FOSetMenu_frm.InputData
            frmDATA_FOSetMenu_frm.Dispose()
            frmDATA_FOSetMenu_frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Set Menu", MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function


End Class
