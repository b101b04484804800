' Fills WinForms ListViews and Xceed grids with rows built from View_TIEN_THU_DUOC_Cls objects,
' and opens the View_TIEN_THU_DUOC_FRM_COLL form to show a collection. Each collection overload
' loops over the collection and hands each object to a per-object overload. That overload stores
' the object in the row's Tag and writes the fields SoPhong, FullName, MaTK3, GhiChu, TongSo and
' UserName. An optional bold first row tagged "BNH_ADDNEW" lets callers tell the add-new entry
' apart from data rows. Most overloads catch errors, show them in a message box and then return
' the default False.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports Xceed.Grid
Imports Xceed.Editors
Imports System.Drawing

Imports BusinessLogic.CConnect
Imports BusinessLogic.CConnect.VS.Net.Data.DPBaseType
Imports System.Windows.Forms
Public Class View_TIEN_THU_DUOC_CTRL
    Inherits BLData60.BNHBaseDataClass
    Private Shared mvarCount As Integer
    Private mvarCountMe As Integer
    '----------------------------------------------------------------------------------------}
    '* Enum
    Enum FORM_SHOW_Type
        FORM_SHOW_To_Update
        FORM_SHOW_To_View
    End Enum
    ''' <summary>
    ''' Only the Update value turns on input and saving in ShowCollection; Select and MDI both open
    ''' the form read-only.
    ''' </summary>
    Enum COLL_FORM_SHOW_Type
        COLL_FORM_SHOW_To_Update
        COLL_FORM_SHOW_To_Select
        COLL_FORM_SHOW_To_MDI
    End Enum
    '----------------------------------------------------------------------------------------}

    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property

    ''' <summary>
    ''' Lv may be a ListView, in which case a new item is appended. Otherwise it is taken as an
    ''' existing ListViewItem, which must already belong to a ListView, since its column count is
    ''' read.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As View_TIEN_THU_DUOC_Cls, ByRef Lv As Object) As Boolean
        '----------------------------------------------------------------------------------------}
        Dim nPos As Integer
        Dim mLi As ListViewItem
        Dim LvType As ListView
        Try
            If TypeOf (Lv) Is ListView Then
                LvType = Lv
                mLi = LvType.Items.Add("")
                ' A new item already has one subitem for its text, so this loop brings the total
                ' to Columns.Count + 1. With 6 columns that gives 7 subitems, so indexes 1 to 5
                ' below exist.
                For nPos = 1 To LvType.Columns.Count
                    mLi.SubItems.Add("")
                Next
            Else
                mLi = Lv
            End If
            With mLi
                .Tag = mObj
                ' Only a view with six or more columns gets values. With 2 or 3 columns the item
                ' stays blank but still carries the object in Tag.
                Select Case .ListView.Columns.Count
                    Case 2
                    Case 3
                    Case Is >= 6
                        .Text = mObj.SoPhong
                        .SubItems(1).Text = mObj.FullName
                        .SubItems(2).Text = mObj.MaTK3
                        .SubItems(3).Text = mObj.GhiChu
                        .SubItems(4).Text = mObj.TongSo
                        .SubItems(5).Text = mObj.UserName
                End Select
            End With
            mLi = Nothing
            LvType = Nothing
            ' Reached only when nothing threw; after a caught error the function returns False.
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "View_TIEN_THU_DUOC_Cls", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Overwrites the item already at index nPos instead of appending one. An index out of range
    ''' throws and is reported by the catch. No subitems are added here, so for six or more columns
    ''' the item must already have at least six.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As View_TIEN_THU_DUOC_Cls, ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        '----------------------------------------------------------------------------------------}
        Dim mLi As ListViewItem
        Dim LvType As ListView
        Try
            If TypeOf Lv Is ListView Then
                LvType = Lv
                mLi = LvType.Items.Item(nPos)
            Else
                mLi = Lv
            End If
            With mLi
                .Tag = mObj
                Select Case .ListView.Columns.Count
                    Case 1
                    Case 2
                    Case 3
                    Case Is >= 6
                        .Text = mObj.SoPhong
                        .SubItems(1).Text = mObj.FullName
                        .SubItems(2).Text = mObj.MaTK3
                        .SubItems(3).Text = mObj.GhiChu
                        .SubItems(4).Text = mObj.TongSo
                        .SubItems(5).Text = mObj.UserName


                End Select
            End With
            mLi = Nothing
            LvType = Nothing
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "View_TIEN_THU_DUOC_Cls", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    Public Shared Function ShowToListView(ByRef mCol As View_TIEN_THU_DUOC_COLL, ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        ' With a sorter set, each Add would re-sort the list. Clearing it keeps items in
        ' collection order, with the add-new row first.
        If Not (Lv Is Nothing) Then Lv.ListViewItemSorter = Nothing

        Dim mObj As View_TIEN_THU_DUOC_Cls

        Dim mLi As ListViewItem

        ' The add-new row gets a string Tag while data rows carry an object, so code reading Tag
        ' can tell them apart by type.
        If AddItem = True Then

            mLi = New ListViewItem()
            mLi.Text = "Add New..."
            mLi.Tag = "BNH_ADDNEW"

            Lv.Items.Add(mLi)

            For i As Integer = 1 To Lv.Columns.Count
                mLi.SubItems.Add("")
            Next

            mLi.Font = New Font(mLi.Font, mLi.Font.Style Or FontStyle.Bold)
        End If

        ' Each object goes through the first overload, which appends one item. An error on one
        ' item shows its own message, yet the loop goes on and the function still returns True.
        For Each mObj In mCol
            ShowToListView(mObj, Lv)
            mObj = Nothing
        Next
        Return True
    End Function
    Public Shared Function Show(ByRef mObj As View_TIEN_THU_DUOC_Cls, Optional ByRef frmCaption As String = "") As Boolean

    End Function
    ''' <summary>
    ''' Instance overload that fills a grid from a whole collection. Errors are titled with
    ''' mCol.Title.
    ''' </summary>
    Public Function ShowToXceedGrid(ByRef mCol As View_TIEN_THU_DUOC_COLL, ByRef Grid As Xceed.Grid.GridControl, Optional ByRef AddNew As Boolean = False) As Boolean
        Dim mObj As View_TIEN_THU_DUOC_Cls

        Dim mRow As Xceed.Grid.DataRow


        Try

            If AddNew = True Then
                mRow = Grid.DataRows.AddNew()

                mRow.Font = New Font(mRow.Font, mRow.Font.Style Or FontStyle.Bold)
                ' The marker text sits in the first cell only; EndEdit commits the row before the
                ' data rows are added after it.
                mRow.Cells(0).Value = "<Add New...>"
                mRow.Tag = "BNH_ADDNEW"
                mRow.EndEdit()
            End If

            For Each mObj In mCol
                Call ShowToXceedGrid(mObj, Grid)
            Next

            ShowToXceedGrid = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mCol.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Appends a new grid row for one object. Cells are addressed by column name, so the grid must
    ''' already have columns with these six names, or the lookup fails and the catch reports it.
    ''' </summary>
    Public Function ShowToXceedGrid(ByRef mObj As View_TIEN_THU_DUOC_Cls, ByRef Grid As Xceed.Grid.GridControl) As Boolean
        Dim mRow As Xceed.Grid.DataRow

        Try
            mRow = Grid.DataRows.AddNew

            mRow.Tag = mObj

            With Grid

                mRow.Cells("SoPhong").Value = mObj.SoPhong
                mRow.Cells("FullName").Value = mObj.FullName
                mRow.Cells("MaTK3").Value = mObj.MaTK3
                mRow.Cells("GhiChu").Value = mObj.GhiChu
                mRow.Cells("TongSo").Value = mObj.TongSo
                mRow.Cells("UserName").Value = mObj.UserName

                ' AddNew leaves the row in edit mode; EndEdit commits the written values into the
                ' grid.
                mRow.EndEdit()

            End With

            ShowToXceedGrid = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObj.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Refreshes a row that already exists rather than adding one, so grid order and row count stay
    ''' as they are.
    ''' </summary>
    Public Shared Function ShowToXceedGrid(ByRef mObj As View_TIEN_THU_DUOC_Cls, ByRef mRow As Xceed.Grid.DataRow) As Boolean

        Try
            mRow.Tag = mObj


            mRow.Cells("SoPhong").Value = mObj.SoPhong
            mRow.Cells("FullName").Value = mObj.FullName
            mRow.Cells("MaTK3").Value = mObj.MaTK3
            mRow.Cells("GhiChu").Value = mObj.GhiChu
            mRow.Cells("TongSo").Value = mObj.TongSo
            mRow.Cells("UserName").Value = mObj.UserName
            mRow.EndEdit()


            ShowToXceedGrid = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObj.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Builds the collection form, runs its setup calls in a fixed order and shows it modally.
    ''' Returns True only when the dialog closes with OK.
    ''' </summary>
    Public Shared Function ShowCollection(ByRef mColShow As View_TIEN_THU_DUOC_COLL, ByRef mObjSelected As View_TIEN_THU_DUOC_Cls, ByVal nTypeShow As COLL_FORM_SHOW_Type, Optional ByRef frmCaption As String = "") As Boolean

        Dim mFrm As New View_TIEN_THU_DUOC_FRM_COLL
        Try
            With mFrm
                If Trim(frmCaption) <> "" Then .Text = frmCaption

                If nTypeShow = COLL_FORM_SHOW_Type.COLL_FORM_SHOW_To_Update Then
                    .InputData = True
                    .IsSaveInput = True
                Else
                    .InputData = False
                    .IsSaveInput = False
                End If

                ' The form gets a fresh empty object before PrepareControls and the later setup
                ' calls run.
                .mObject = New View_TIEN_THU_DUOC_Cls
                .Col = mColShow
                .PrepareControls()
                .PrepareGrid()
                .ShowObject()
                .SetStatusControls()
                '-------------------------------------------}
                .ShowToXceedGrid(mColShow, False)
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then ShowCollection = True

                ' The selection is copied out whatever the dialog result was. It must be read
                ' before Dispose below.
                mObjSelected = .ObjSelected

                .Dispose()
            End With
            mFrm = Nothing
        Catch ex As Exception
            ' The form is released on failure too, then False is returned after the message.
            If Not mFrm Is Nothing Then mFrm.Dispose()
            MessageBox.Show(ex.Message.ToString, "View_TIEN_THU_DUOC_Cls", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ShowCollection = False
        End Try


    End Function
    Public Shared Function InputData(ByRef SQLOpen As SqlClient.SqlConnection, ByRef mCol As View_TIEN_THU_DUOC_COLL, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean

    End Function

End Class
