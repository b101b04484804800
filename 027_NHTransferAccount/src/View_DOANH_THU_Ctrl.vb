' Shared helpers put View_DOANH_THU_Cls objects and View_DOANH_THU_COLL collections on screen as
' WinForms ListView items, as Xceed grid rows, or in a modal collection form. Each collection
' overload loops over its items and hands each one to a per-object overload. The per-object
' overloads copy MaTK3, GhiChu, SoPhong and TongSo into cells and store the object in the row's
' Tag, so a chosen row leads back to its object. An optional bold "Add New" row, tagged with the
' string "BNH_ADDNEW", is written before the objects. Most helpers catch errors, show a message
' box, and then return the Boolean default False.
Imports System.Data.SqlClient
Imports BLData60.BNHBaseDataClass
Public Class View_DOANH_THU_CTRL
    Inherits BLData60.BNHBaseDataClass

    ''' <summary>
    ''' Display modes for a single-object form.
    ''' </summary>
    Enum FORM_SHOW_Type
        FORM_SHOW_To_Update
        FORM_SHOW_To_View
    End Enum
    ''' <summary>
    ''' Display modes for the collection form. In ShowCollection only To_Update turns on input and
    ''' saving.
    ''' </summary>
    Enum COLL_FORM_SHOW_Type
        COLL_FORM_SHOW_To_Update
        COLL_FORM_SHOW_To_Select
        COLL_FORM_SHOW_To_MDI
    End Enum
    Shared mvarCount As Integer
    Private mvarCountMe As Integer


    ''' <summary>
    ''' Read-only view of the per-instance counter mvarCountMe.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property
    ''' <summary>
    ''' Adding overload: when Lv is a ListView, a new item is appended. Otherwise Lv is cast to an
    ''' existing ListViewItem, which is overwritten in place, and its owning ListView supplies the
    ''' column count. Returns True on success. On an exception it shows a message and returns False.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As View_DOANH_THU_Cls, ByRef Lv As Object) As Boolean
        Dim myLv As ListView = Nothing
        Try
            Dim myItem As ListViewItem
            If TypeOf (Lv) Is ListView Then
                myLv = CType(Lv, ListView)
                myItem = myLv.Items.Add("")
                ' An item starts with one subitem, its own text, so four columns give five
                ' subitems here. That makes SubItems(1) to (3) valid below.
                For i As Integer = 1 To myLv.Columns.Count
                    myItem.SubItems.Add("")
                Next
            Else
                myItem = CType(Lv, ListViewItem)
                myLv = myItem.ListView
            End If
            With myItem
                .Tag = mObj
                ' Only a view with four or more columns gets its cells filled; with fewer
                ' columns the item keeps its Tag but its text stays blank.
                Select Case myLv.Columns.Count

                    Case 2
                    Case 3
                    Case Is >= 4
                        .Text = mObj.MaTK3
                        .SubItems(1).Text = mObj.GhiChu
                        .SubItems(2).Text = mObj.SoPhong
                        .SubItems(3).Text = CType(mObj.TongSo, String)
                End Select
            End With
            myItem = Nothing
            myLv = Nothing
            Return True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, "View_DOANH_THU_Cls", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Positional overload: rewrites the item at index nPos instead of adding one. It adds no
    ''' subitems, so with four or more columns that item must already hold at least four subitems.
    ''' An nPos out of range throws, is caught, and the call returns False.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As View_DOANH_THU_Cls, ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim myLv As ListView = Nothing
        Try
            Dim myItem As ListViewItem
            If TypeOf (Lv) Is ListView Then
                myLv = CType(Lv, ListView)
                myItem = myLv.Items(nPos)
            Else
                myItem = CType(Lv, ListViewItem)
                myLv = myItem.ListView
            End If
            With myItem
                .Tag = mObj
                ' The same four-or-more-column rule applies as in the adding overload.
                Select Case myLv.Columns.Count

                    Case 1
                    Case 2
                    Case 3
                    Case Is >= 4
                        .Text = mObj.MaTK3
                        .SubItems(1).Text = mObj.GhiChu
                        .SubItems(2).Text = mObj.SoPhong
                        .SubItems(3).Text = CType(mObj.TongSo, String)
                End Select
            End With
            myItem = Nothing
            myLv = Nothing
            Return True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, "View_DOANH_THU_Cls", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Setting the sorter to Nothing means appended items stay in collection order and are not
    ''' re-sorted as they arrive.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mCol As View_DOANH_THU_COLL, ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Not Lv Is Nothing Then
            Lv.ListViewItemSorter = Nothing
        End If
        ' The Add New row is added before any object, so it appears first. Its string Tag tells it
        ' apart from rows tagged with objects.
        If AddItem Then
            Dim LvAddNew As New ListViewItem
            LvAddNew.Text = "Add New..."
            LvAddNew.Tag = "BNH_ADDNEW"
            Lv.Items.Add(LvAddNew)
            For i As Integer = 1 To Lv.Columns.Count
                LvAddNew.SubItems.Add("")
            Next
            LvAddNew.Font = New Font(LvAddNew.Font, LvAddNew.Font.Style Or FontStyle.Bold)
        End If
        ' Lv is passed as Object, so the adding overload takes its ListView branch and appends one
        ' item per object.
        For Each FPTemp As View_DOANH_THU_Cls In mCol
            ShowToListView(FPTemp, Lv)
        Next
        Return True

    End Function
    Public Shared Function Show(ByRef mObj As View_DOANH_THU_Cls, Optional ByRef frmCaption As String = "") As Boolean

    End Function
    ''' <summary>
    ''' Collection overload for the Xceed grid. An optional bold row whose first cell reads "&lt;Add
    ''' New...&gt;" comes first, and then one new row per object. Errors are reported under the
    ''' collection's Title.
    ''' </summary>
    Public Function ShowToXceedGrid(ByRef mCol As View_DOANH_THU_COLL, ByRef Grid As Xceed.Grid.GridControl, Optional ByRef AddNew As Boolean = False) As Boolean
        Try
            If AddNew Then
                Dim dtrowNew As Xceed.Grid.DataRow
                dtrowNew = Grid.DataRows.AddNew
                dtrowNew.Font = New Font(dtrowNew.Font, dtrowNew.Font.Style Or FontStyle.Bold)
                dtrowNew.Cells(0).Value = "<Add New...>"
                dtrowNew.Tag = "BNH_ADDNEW"
                dtrowNew.EndEdit()
            End If
            For Each Temp As View_DOANH_THU_Cls In mCol
                ShowToXceedGrid(Temp, Grid)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mCol.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Appends a new row and fills cells by column name. The grid must define the columns MaTK3,
    ''' GhiChu, SoPhong and TongSo, or the lookup throws and the error is shown.
    ''' </summary>
    Public Function ShowToXceedGrid(ByRef mObj As View_DOANH_THU_Cls, ByRef Grid As Xceed.Grid.GridControl) As Boolean
        Try
            Dim mRow As Xceed.Grid.DataRow
            mRow = Grid.DataRows.AddNew()
            mRow.Tag = mObj
            With Grid
                'handle fields
                mRow.Cells("MaTK3").Value = mObj.MaTK3
                mRow.Cells("GhiChu").Value = mObj.GhiChu
                mRow.Cells("SoPhong").Value = mObj.SoPhong
                mRow.Cells("TongSo").Value = mObj.TongSo

                ' EndEdit commits the row that AddNew opened.
                mRow.EndEdit()
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObj.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Updates an existing row in place instead of adding one. The row's Tag is replaced with the
    ''' given object.
    ''' </summary>
    Public Shared Function ShowToXceedGrid(ByRef mObj As View_DOANH_THU_Cls, ByRef mRow As Xceed.Grid.DataRow) As Boolean
        Try
            mRow.Tag = mObj
            'handle fields
            mRow.Cells("MaTK3").Value = mObj.MaTK3
            mRow.Cells("GhiChu").Value = mObj.GhiChu
            mRow.Cells("SoPhong").Value = mObj.SoPhong
            mRow.Cells("TongSo").Value = mObj.TongSo

            mRow.EndEdit()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObj.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Opens the collection form as a modal dialog. Returns True only when the dialog ends with OK.
    ''' On an exception it disposes the form, shows the message and returns False.
    ''' </summary>
    Public Shared Function ShowCollection(ByRef mColShow As View_DOANH_THU_COLL, ByRef mObjSelected As View_DOANH_THU_Cls, ByVal nTypeShow As COLL_FORM_SHOW_Type, Optional ByRef frmCaption As String = "") As Boolean
        Dim frm As New View_DOANH_THU_FRM_COLL()
        Try
            With frm
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                ' Update mode allows input and saving. Select and MDI modes turn both off.
                If nTypeShow = COLL_FORM_SHOW_Type.COLL_FORM_SHOW_To_Update Then
                    .InputData = True
                    .IsSaveInput = True
                Else
                    .InputData = False
                    .IsSaveInput = False
                End If
                .Flag_Show = nTypeShow
                .mObject = New View_DOANH_THU_Cls
                .Col = mColShow
                ' The form is prepared in this order: controls, grid layout, current object,
                ' control states. Only then are the rows loaded and the dialog shown.
                .PrepareControls()
                .PrepareGrid()
                .ShowObject()
                .SetStatusControls()
                .ShowToXceedGrid(mColShow)
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    ShowCollection = True
                End If
                ' The form's ObjSelected is copied back whatever the dialog result was, so callers
                ' should check the return value before using it.
                mObjSelected = .ObjSelected
                .Dispose()
            End With
            frm = Nothing
            Return ShowCollection
        Catch ex As System.Exception
            If Not frm Is Nothing Then frm.Dispose()

            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, "View_DOANH_THU_Cls", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try

    End Function
    Public Shared Function InputData(ByRef SQLOpen As SqlConnection, ByRef mCol As View_DOANH_THU_COLL, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean

    End Function
End Class
