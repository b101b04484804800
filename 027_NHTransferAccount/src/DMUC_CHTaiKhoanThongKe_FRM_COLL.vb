''' <summary>
''' Edits a list of account records in a grid-and-form window. Rows are loaded from a collection
''' object into an Xceed grid, and the row the user moves to becomes the object whose fields fill
''' the text boxes. Each grid row keeps its record object in its Tag, so row changes, in-place row
''' rewrites and saves all work on that same instance. Saving goes through UpdateObject, which
''' copies the text boxes back into the object, calls the object's Save, then either appends a new
''' row or rewrites the current one and clears the form for the next entry. PrepareGrid must run
''' before RefreshData or any fill call, because every cell is addressed by a column key that
''' AddColumnToGrid creates.
''' </summary>
Friend Class DMUC_CHTaiKhoanThongKe_FRM_COLL
    Inherits System.Windows.Forms.Form


#Region " Code for Collection Grid "
    ''' <summary>
    ''' Reloads the collection and rebuilds every grid row. The preparing flag is raised first, so
    ''' the row, cell and column handlers return at once while rows are cleared and refilled. It is
    ''' lowered before the first row is selected. With no rows, the current object is dropped and
    ''' ShowObject replaces it with a fresh default instance, so the text boxes show empty values
    ''' instead of the last record.
    ''' </summary>
    Private Sub RefreshData()
        Me.Is_PreparingGrid = True
        Me.ObjSelected = Nothing
        ' The in-memory list and, below, the grid rows are both emptied, so the collection and the
        ' grid are rebuilt from scratch on each refresh.
        Me.mvarCol.RemoveAll()

        Me.mvarCol.LoadAll()
        Me.Grid.DataRows.Clear()
        Me.Grid.SelectedRows.Clear()
        ShowToXceedGrid(Me.mvarCol)
        Me.Is_PreparingGrid = False
        If Me.Grid.DataRows.Count > 0 Then
            Me.Grid.SelectedRows.Add(Me.Grid.DataRows(0))
        Else
            mObject = Nothing
            ShowObject()
        End If
    End Sub


    ''' <summary>
    ''' Reloads from the data source; any unsaved text box edits are not saved first.
    ''' </summary>
    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        RefreshData()
    End Sub

    Dim mvarIsSaveInput As Boolean
    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    'declare a temp current object not reference to any Col object
    'Why: we can re-control when refer to any method or property of object


    Dim mvarObjCurrent As DMUC_CHTaiKhoanThongKe_Cls
    ''' <summary>
    ''' Object shown in the text boxes and written back from them. A row change makes it the same
    ''' instance held in that row's Tag and in ObjSelected, so TakeObject edits that collection
    ''' member directly. After a successful save it is replaced by a fresh default object, and
    ''' ShowObject turns Nothing into a new default instance.
    ''' </summary>
    Public Property mObject() As DMUC_CHTaiKhoanThongKe_Cls
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As DMUC_CHTaiKhoanThongKe_Cls)
            mvarObjCurrent = Value
        End Set
    End Property


    ''' <summary>
    ''' Gate for UpdateObject: a read-only current object is refused with an error box. Any
    ''' exception while checking is also reported and counts as invalid, so UpdateObject stops
    ''' without touching the object.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Try
            If Me.mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True
    End Function

    Dim mvarCol As DMUC_CHTaiKhoanThongKe_COLL
    ''' <summary>
    ''' Collection that supplies the grid rows. It also holds the persistence settings
    ''' (DataIOMethod, TableName, Title, DBWork) that UpdateObject copies onto each object before
    ''' Save. New objects are added to it only after their first successful save.
    ''' </summary>
    Public Property Col() As DMUC_CHTaiKhoanThongKe_COLL
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As DMUC_CHTaiKhoanThongKe_COLL)
            mvarCol = Value
        End Set
    End Property
    Dim mvarInputData As Boolean
    ''' <summary>
    ''' Read only in the Load handler, so it must be set before the form is shown to decide whether
    ''' the OK button is enabled.
    ''' </summary>
    Public Property InputData() As Boolean
        Get
            Return mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    ''' <summary>
    ''' OK saves the text boxes into the current object and does not close the form; closing is done
    ''' by cmdClose.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        UpdateObject()
    End Sub

    ''' <summary>
    ''' Column widths are stored under the same three keys that AddColumnToGrid uses to read them
    ''' back, so resized columns return the next time the grid is built. Setting DialogResult closes
    ''' a modally shown form with OK.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        mConts.GRID_SAVE_COLWIDTH("NHTransferAccount", "TransferAccount", Me.Name, Me.Grid)
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Cancel redraws the text boxes from the current object. TakeObject has not run, so the object
    ''' still holds its loaded values and typed edits are dropped.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ShowObject()
    End Sub

    ''' <summary>
    ''' OK is enabled only when InputData is True, and disabled otherwise.
    ''' </summary>
    Private Sub DMUC_CHTaiKhoanThongKe_FRM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If mvarInputData = True Then
            Me.cmdOk.Enabled = True
        Else
            Me.cmdOk.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Builds the grid's look and columns, and must run before any ShowToXceedGrid call. The grid
    ''' is hidden during setup and shown at the end. The header row is added before AddColumnToGrid
    ''' so it gains one cell per added column, which is why centring its cells has to wait until the
    ''' columns exist.
    ''' </summary>
    Public Sub PrepareGrid()
        Dim mHeaderRow As New Xceed.Grid.ColumnManagerRow
        Dim i As Integer

        Me.Is_PreparingGrid = True

        Me.Grid.Visible = False
        Me.styleSheet = New Xceed.Grid.StyleSheet

        styleSheet.ColumnManagerRow.HorizontalAlignment = System.Drawing.StringAlignment.Near
        Me.styleSheet.Grid.BackColor = Color.White

        Me.styleSheet.FixedFooter.BackColor = Color.FromKnownColor(Drawing.KnownColor.Control)
        Me.styleSheet.FixedFooter.ForeColor = Color.FromKnownColor(Drawing.KnownColor.ControlText)

        Me.Grid.ApplyStyleSheet(Me.styleSheet)
        Me.Grid.Dock = DockStyle.Fill
        ' The header is 2.5 times its default height and word-wraps, leaving room for long titles
        ' such as "Tính chất (D/C)" to break over lines.
        mHeaderRow.Height = mHeaderRow.Height * 2.5

        mHeaderRow.WordWrap = True
        ' The header row cannot become current, so navigation never lands on it.
        mHeaderRow.CanBeCurrent = False

        Grid.FixedHeaderRows.Add(mHeaderRow)

        AddColumnToGrid()

        For i = 0 To mHeaderRow.Cells.Count - 1
            mHeaderRow.Cells(i).HorizontalAlignment = Xceed.Grid.HorizontalAlignment.Center
            mHeaderRow.Cells(i).VerticalAlignment = Xceed.Grid.VerticalAlignment.Center
        Next
        Grid.InactiveSelectionBackColor = SystemColors.Highlight
        Grid.InactiveSelectionForeColor = SystemColors.HighlightText
        Me.Grid.RowSelectorPane.Visible = True
        Grid.SelectionBackColor = System.Drawing.SystemColors.Highlight
        Grid.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        ' One selected row at a time and a read-only grid: all editing goes through the text
        ' boxes, and the grid only chooses which object they show.
        Grid.SelectionMode = SelectionMode.One
        Grid.DataRowTemplate.CanBeSelected = True
        Grid.ReadOnly = True
        Me.Grid.Visible = True
        Me.Grid.BringToFront()
        Me.Is_PreparingGrid = False
    End Sub
    ''' <summary>
    ''' Column keys. Each is used both to create a column and to address its cell in both fill
    ''' methods, so a key must stay identical in all those places.
    ''' </summary>
    Private Const GRID_COL_ID As String = "ID"
    Private Const GRID_COL_PARENT As String = "PARENT"
    Private Const GRID_COL_MA As String = "MA"
    Private Const GRID_COL_TEN As String = "TEN"
    Private Const GRID_COL_GHICHU As String = "GHICHU"
    Private Const GRID_COL_MATK1 As String = "MATK1"
    Private Const GRID_COL_MATK2 As String = "MATK2"
    Private Const GRID_COL_MATK3 As String = "MATK3"
    Private Const GRID_COL_MATK4 As String = "MATK4"
    Private Const GRID_COL_SOTK1 As String = "SOTK1"
    Private Const GRID_COL_SOTK2 As String = "SOTK2"
    Private Const GRID_COL_FLAGTYPE As String = "FLAGTYPE"
    Private Const GRID_COL_STATUS As String = "STATUS"
    Private Const GRID_COL_TINHCHAT As String = "TINHCHAT"
    Private Const GRID_COL_MATK5 As String = "MATK5"
    Private Const GRID_COL_MATK6 As String = "MATK6"
    Private Const GRID_COL_MATK7 As String = "MATK7"
    Private Const GRID_COL_MATK8 As String = "MATK8"
    Private Const GRID_COL_MATK9 As String = "MATK9"
    Private Const GRID_COL_MATK10 As String = "MATK10"
    Private Const GRID_COL_MATK11 As String = "MATK11"
    Private Const GRID_COL_MATK12 As String = "MATK12"
    Private Const GRID_COL_SOTK3 As String = "SOTK3"
    Private Const GRID_COL_SOTK4 As String = "SOTK4"
    Private Const GRID_COL_SOTK5 As String = "SOTK5"
    Private Const GRID_COL_SOTK6 As String = "SOTK6"
    Private Const GRID_COL_SOTK7 As String = "SOTK7"
    Private Const GRID_COL_SOTK8 As String = "SOTK8"
    Private Const GRID_COL_SOTK9 As String = "SOTK9"
    Private Const GRID_COL_SOTK10 As String = "SOTK10"

    ''' <summary>
    ''' Creates 31 columns: the STT column named by mConts plus one per key above. They are typed
    ''' Int32 for IDs and most numbers, Double for SoTK5 and SoTK7 to SoTK10, and String for codes
    ''' and names. If any step throws, it shows the message and returns False.
    ''' </summary>
    Private Function AddColumnToGrid() As Boolean
        Try
            Grid.Columns.Add(New Xceed.Grid.Column(mConts.GRD_COL_STT, GetType(Integer)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_ID, GetType(Int32)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_PARENT, GetType(Int32)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_MA, GetType(String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_TEN, GetType(String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_GHICHU, GetType(String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_MATK1, GetType(String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_MATK2, GetType(String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_MATK3, GetType(String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_MATK4, GetType(String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_SOTK1, GetType(Int32)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_SOTK2, GetType(Int32)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_FLAGTYPE, GetType(Int32)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_STATUS, GetType(Int32)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_TINHCHAT, GetType(String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_MATK5, GetType(String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_MATK6, GetType(String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_MATK7, GetType(String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_MATK8, GetType(String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_MATK9, GetType(String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_MATK10, GetType(String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_MATK11, GetType(String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_MATK12, GetType(String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_SOTK3, GetType(Int32)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_SOTK4, GetType(Int32)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_SOTK5, GetType(Double)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_SOTK6, GetType(Int32)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_SOTK7, GetType(Double)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_SOTK8, GetType(Double)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_SOTK9, GetType(Double)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_SOTK10, GetType(Double)))

            ' Titles only change the header text; cells are still addressed by key. The ID column
            ' keeps its key as its title and is hidden below, while the STT column, filled with
            ' the same ID, stays visible.
            Grid.Columns(mConts.GRD_COL_STT).Title = "STT"
            Grid.Columns(GRID_COL_ID).Title = GRID_COL_ID
            Grid.Columns(GRID_COL_PARENT).Title = "Số TT"
            Grid.Columns(GRID_COL_MA).Title = "Mã"
            Grid.Columns(GRID_COL_TEN).Title = "Tên Tài khoản"
            Grid.Columns(GRID_COL_GHICHU).Title = "Tên tiếng Việt"
            Grid.Columns(GRID_COL_MATK1).Title = "Mã 1"
            Grid.Columns(GRID_COL_MATK2).Title = "Mã 2"
            Grid.Columns(GRID_COL_MATK3).Title = "Mã 3"
            Grid.Columns(GRID_COL_MATK4).Title = "Mã 4"
            Grid.Columns(GRID_COL_SOTK1).Title = "Số 1"
            Grid.Columns(GRID_COL_SOTK2).Title = "Số 2"
            Grid.Columns(GRID_COL_FLAGTYPE).Title = "Kiểu"
            Grid.Columns(GRID_COL_STATUS).Title = "Trạng thái"
            Grid.Columns(GRID_COL_TINHCHAT).Title = "Tính chất (D/C)"
            Grid.Columns(GRID_COL_MATK5).Title = "PS Nợ"
            Grid.Columns(GRID_COL_MATK6).Title = "PS Có"
            Grid.Columns(GRID_COL_MATK7).Title = "PXK Nợ"
            Grid.Columns(GRID_COL_MATK8).Title = "PXK Có"
            Grid.Columns(GRID_COL_MATK9).Title = "Mã kho 1"
            Grid.Columns(GRID_COL_MATK10).Title = "Mã kho 2"
            Grid.Columns(GRID_COL_MATK11).Title = "Mã công nợ"
            Grid.Columns(GRID_COL_MATK12).Title = "Mã 12"
            Grid.Columns(GRID_COL_SOTK3).Title = "Tỷ lệ thuế"
            Grid.Columns(GRID_COL_SOTK4).Title = "Số 4"
            Grid.Columns(GRID_COL_SOTK5).Title = "Số 5"
            Grid.Columns(GRID_COL_SOTK6).Title = "Số 6"
            Grid.Columns(GRID_COL_SOTK7).Title = "Số 7"
            Grid.Columns(GRID_COL_SOTK8).Title = "Số 8"
            Grid.Columns(GRID_COL_SOTK9).Title = "Số 9"
            Grid.Columns(GRID_COL_SOTK10).Title = "Số 10"

            Grid.Columns(GRID_COL_ID).Visible = False

            ' Saved widths are applied only after every column exists, so each stored width finds
            ' its column.
            mConts.GRID_SET_COLWIDTH("NHTransferAccount", "TransferAccount", Me.Name, Me.Grid)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the grid from a collection, appending one row per object in enumeration order. With
    ''' AddNew True, a bold placeholder row comes first; its Tag is the string "BNH_ADDNEW" rather
    ''' than a record, which tells it apart from record rows. On an exception it shows the message
    ''' and returns False, the default result when no Return runs; rows added before the failure
    ''' stay in the grid.
    ''' </summary>
    Public Function ShowToXceedGrid(ByRef mCol As DMUC_CHTaiKhoanThongKe_COLL, Optional ByRef AddNew As Boolean = False) As Boolean
        Try
            If AddNew Then
                Dim rNew As Xceed.Grid.DataRow = Grid.DataRows.AddNew
                rNew.Font = New Font(rNew.Font, rNew.Font.Style Or FontStyle.Bold)
                ' Cell 0 is the STT column, since AddColumnToGrid adds it first.
                rNew.Cells(0).Value = "<Add New...>"
                rNew.Tag = "BNH_ADDNEW"
                rNew.EndEdit()
            End If

            Dim mObj As DMUC_CHTaiKhoanThongKe_Cls
            ' Each call resolves to the one-argument overload, because mObj is a single record
            ' rather than a collection.
            For Each mObj In mCol
                ShowToXceedGrid(mObj)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mCol.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Appends one row for a record and stores the record itself in the row's Tag, which is where
    ''' Grid_CurrentRowChanged reads it back from. UpdateObject also calls this for a newly saved
    ''' record, so the record appears at the bottom without a full reload. The STT cell gets the
    ''' object's ID, not a running row number: a record with ID 57 shows 57 both there and in the
    ''' hidden ID column.
    ''' </summary>
    Private Function ShowToXceedGrid(ByRef mObj As DMUC_CHTaiKhoanThongKe_Cls) As Boolean
        Try
            With Grid
                Dim mRow As Xceed.Grid.DataRow = Grid.DataRows.AddNew
                mRow.Tag = mObj
                mRow.Cells(mConts.GRD_COL_STT).Value = mObj.ID
                mRow.Cells(GRID_COL_ID).Value = mObj.ID
                mRow.Cells(GRID_COL_PARENT).Value = mObj.Parent
                mRow.Cells(GRID_COL_MA).Value = mObj.Ma
                mRow.Cells(GRID_COL_TEN).Value = mObj.Ten
                mRow.Cells(GRID_COL_GHICHU).Value = mObj.GhiChu
                mRow.Cells(GRID_COL_MATK1).Value = mObj.MaTK1
                mRow.Cells(GRID_COL_MATK2).Value = mObj.MaTK2
                mRow.Cells(GRID_COL_MATK3).Value = mObj.MaTK3
                mRow.Cells(GRID_COL_MATK4).Value = mObj.MaTk4
                mRow.Cells(GRID_COL_SOTK1).Value = mObj.SoTK1
                mRow.Cells(GRID_COL_SOTK2).Value = mObj.SoTK2
                mRow.Cells(GRID_COL_FLAGTYPE).Value = mObj.FlagType
                mRow.Cells(GRID_COL_STATUS).Value = mObj.Status
                mRow.Cells(GRID_COL_TINHCHAT).Value = mObj.TinhChat
                mRow.Cells(GRID_COL_MATK5).Value = mObj.MaTK5
                mRow.Cells(GRID_COL_MATK6).Value = mObj.MaTK6
                mRow.Cells(GRID_COL_MATK7).Value = mObj.MaTK7
                mRow.Cells(GRID_COL_MATK8).Value = mObj.MaTK8
                mRow.Cells(GRID_COL_MATK9).Value = mObj.MaTK9
                mRow.Cells(GRID_COL_MATK10).Value = mObj.MaTK10
                mRow.Cells(GRID_COL_MATK11).Value = mObj.MaTK11
                mRow.Cells(GRID_COL_MATK12).Value = mObj.MaTK12
                mRow.Cells(GRID_COL_SOTK3).Value = mObj.SoTK3
                mRow.Cells(GRID_COL_SOTK4).Value = mObj.SoTK4
                mRow.Cells(GRID_COL_SOTK5).Value = mObj.SoTK5
                mRow.Cells(GRID_COL_SOTK6).Value = mObj.SoTK6
                mRow.Cells(GRID_COL_SOTK7).Value = mObj.SoTK7
                mRow.Cells(GRID_COL_SOTK8).Value = mObj.SoTK8
                mRow.Cells(GRID_COL_SOTK9).Value = mObj.SoTK9
                mRow.Cells(GRID_COL_SOTK10).Value = mObj.SoTK10
                ' EndEdit commits the values set on the row returned by AddNew.
                mRow.EndEdit()
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObj.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Rewrites the cells of an existing row in place from a record, so an existing record keeps
    ''' its row position after saving. It is Shared because it uses only its arguments and the
    ''' column key constants. Its assignments mirror the instance overload above, so an edited row
    ''' looks the same as one loaded fresh.
    ''' </summary>
    Private Shared Function ShowToXceedGrid(ByRef mObj As DMUC_CHTaiKhoanThongKe_Cls, ByRef mRow As Xceed.Grid.DataRow) As Boolean
        Try
            mRow.Tag = mObj
            mRow.Cells(mConts.GRD_COL_STT).Value = mObj.ID
            mRow.Cells(GRID_COL_ID).Value = mObj.ID
            mRow.Cells(GRID_COL_PARENT).Value = mObj.Parent
            mRow.Cells(GRID_COL_MA).Value = mObj.Ma
            mRow.Cells(GRID_COL_TEN).Value = mObj.Ten
            mRow.Cells(GRID_COL_GHICHU).Value = mObj.GhiChu
            mRow.Cells(GRID_COL_MATK1).Value = mObj.MaTK1
            mRow.Cells(GRID_COL_MATK2).Value = mObj.MaTK2
            mRow.Cells(GRID_COL_MATK3).Value = mObj.MaTK3
            mRow.Cells(GRID_COL_MATK4).Value = mObj.MaTk4
            mRow.Cells(GRID_COL_SOTK1).Value = mObj.SoTK1
            mRow.Cells(GRID_COL_SOTK2).Value = mObj.SoTK2
            mRow.Cells(GRID_COL_FLAGTYPE).Value = mObj.FlagType
            mRow.Cells(GRID_COL_STATUS).Value = mObj.Status
            mRow.Cells(GRID_COL_TINHCHAT).Value = mObj.TinhChat
            mRow.Cells(GRID_COL_MATK5).Value = mObj.MaTK5
            mRow.Cells(GRID_COL_MATK6).Value = mObj.MaTK6
            mRow.Cells(GRID_COL_MATK7).Value = mObj.MaTK7
            mRow.Cells(GRID_COL_MATK8).Value = mObj.MaTK8
            mRow.Cells(GRID_COL_MATK9).Value = mObj.MaTK9
            mRow.Cells(GRID_COL_MATK10).Value = mObj.MaTK10
            mRow.Cells(GRID_COL_MATK11).Value = mObj.MaTK11
            mRow.Cells(GRID_COL_MATK12).Value = mObj.MaTK12
            mRow.Cells(GRID_COL_SOTK3).Value = mObj.SoTK3
            mRow.Cells(GRID_COL_SOTK4).Value = mObj.SoTK4
            mRow.Cells(GRID_COL_SOTK5).Value = mObj.SoTK5
            mRow.Cells(GRID_COL_SOTK6).Value = mObj.SoTK6
            mRow.Cells(GRID_COL_SOTK7).Value = mObj.SoTK7
            mRow.Cells(GRID_COL_SOTK8).Value = mObj.SoTK8
            mRow.Cells(GRID_COL_SOTK9).Value = mObj.SoTK9
            mRow.Cells(GRID_COL_SOTK10).Value = mObj.SoTK10
            mRow.EndEdit()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObj.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Record of the row last made current. RefreshData clears it, and the row-change handler sets
    ''' it and the current object to the same instance.
    ''' </summary>
    Private mvarObjSelected As DMUC_CHTaiKhoanThongKe_Cls
    Public Property ObjSelected() As DMUC_CHTaiKhoanThongKe_Cls
        Get
            Return mvarObjSelected
        End Get
        Set(ByVal Value As DMUC_CHTaiKhoanThongKe_Cls)
            mvarObjSelected = Value
        End Set
    End Property

    ''' <summary>
    ''' Current cell, row and column, tracked from grid events. CurrRow is the row that UpdateObject
    ''' rewrites after saving an existing record, so it has to be the row whose Tag is the current
    ''' object, which the row-change handler ensures.
    ''' </summary>
    Private WithEvents CurrCell As Xceed.Grid.Cell
    Private WithEvents CurrRow As Xceed.Grid.DataRow
    Private RowEdit As Xceed.Grid.Row
    Private WithEvents CurrCol As Xceed.Grid.Column


    ''' <summary>
    ''' Skipped while Is_PreparingGrid is set, as are the column and row handlers, so rebuilding
    ''' rows does not update these fields.
    ''' </summary>
    Private Sub Grid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.CurrentCellChanged
        If Me.Is_PreparingGrid Then Exit Sub
        CurrCell = Grid.CurrentCell
    End Sub
    Private Sub Grid_CurrentColumnChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.CurrentColumnChanged
        If Me.Is_PreparingGrid Then Exit Sub
        CurrCol = Grid.CurrentColumn
    End Sub
    ''' <summary>
    ''' This handler links the grid to the text boxes. The row's Tag record becomes both ObjSelected
    ''' and the current object, and ShowObject then fills the boxes. Any exception is shown in an
    ''' error box.
    ''' </summary>
    Private Sub Grid_CurrentRowChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.CurrentRowChanged
        If Me.Is_PreparingGrid Then Exit Sub
        Try
            CurrRow = Grid.CurrentRow
            mvarObjSelected = CurrRow.Tag
            mvarObjCurrent = mvarObjSelected
            ShowObject()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Friend Function SetStatusControls() As Boolean
        Try
            If (Me.mFlag_Show = DMUC_CHTaiKhoanThongKe_CTRL.COLL_FORM_SHOW_Type.COLL_FORM_SHOW_To_Select) Then
            Else

            End If
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Copies the current object into the text boxes. It first replaces Nothing with a new default
    ''' record, so TakeObject always has an object to write into. Nonzero numeric fields get group
    ''' separators and two decimals, e.g. 1234 becomes "1,234.00" under a culture using comma
    ''' grouping. Returns False after an error box if any read or format fails.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        If mvarObjCurrent Is Nothing Then
            mvarObjCurrent = New DMUC_CHTaiKhoanThongKe_Cls
        End If
        Try
            With mvarObjCurrent
                Me.txtParent.Text = CStr(.Parent)
                Me.txtMa.Text = .Ma
                Me.txtTen.Text = CStr(.Ten)
                Me.txtGhiChu.Text = .GhiChu
                Me.txtMaTK1.Text = .MaTK1
                Me.txtMaTK2.Text = .MaTK2
                Me.txtMaTK3.Text = .MaTK3
                Me.txtMaTk4.Text = .MaTk4
                ' IIf evaluates both branches, so ToString runs even for zero. This format turns 0
                ' into ".00", which is why zero takes the other branch and shows "0".
                Me.txtSoTK1.Text = IIf(.SoTK1 <> 0, .SoTK1.ToString("###,###,###,###.00"), 0)
                Me.txtSoTK2.Text = IIf(.SoTK2 <> 0, .SoTK2.ToString("###,###,###,###.00"), 0)
                Me.txtFlagType.Text = IIf(.FlagType <> 0, .FlagType.ToString("###,###,###,###.00"), 0)
                Me.txtStatus.Text = IIf(.Status <> 0, .Status.ToString("###,###,###,###.00"), 0)
                Me.txtTinhChat.Text = .TinhChat
                Me.txtMaTK5.Text = .MaTK5
                Me.txtMaTK6.Text = .MaTK6
                Me.txtMaTK7.Text = .MaTK7
                Me.txtMaTK8.Text = .MaTK8
                Me.txtMaTK9.Text = .MaTK9
                Me.txtMaTK10.Text = .MaTK10
                Me.txtMaTK11.Text = .MaTK11
                Me.txtMaTK12.Text = .MaTK12
                Me.txtSoTK3.Text = IIf(.SoTK3 <> 0, .SoTK3.ToString("###,###,###,###.00"), 0)
                Me.txtSoTK4.Text = IIf(.SoTK4 <> 0, .SoTK4.ToString("###,###,###,###.00"), 0)
                Me.txtSoTK5.Text = IIf(.SoTK5 <> 0, .SoTK5.ToString("###,###,###,###.00"), 0)
                Me.txtSoTK6.Text = IIf(.SoTK6 <> 0, .SoTK6.ToString("###,###,###,###.00"), 0)
                Me.txtSoTK7.Text = IIf(.SoTK7 <> 0, .SoTK7.ToString("###,###,###,###.00"), 0)
                Me.txtSoTK8.Text = IIf(.SoTK8 <> 0, .SoTK8.ToString("###,###,###,###.00"), 0)
                Me.txtSoTK9.Text = IIf(.SoTK9 <> 0, .SoTK9.ToString("###,###,###,###.00"), 0)
                Me.txtSoTK10.Text = IIf(.SoTK10 <> 0, .SoTK10.ToString("###,###,###,###.00"), 0)
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DMUC_CHTaiKhoanThongKe_Cls", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes every text box back into the current object, trimming text. Blank numeric boxes
    ''' become 0, except Parent, whose CInt has no blank check. A conversion failure shows an error
    ''' box and returns False, which stops UpdateObject. Fields assigned before the failing one keep
    ''' their new values on the object. The current object must not be Nothing, which ShowObject
    ''' ensures once it has run.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            mvarObjCurrent.Parent = CInt(Me.txtParent.Text)
            mvarObjCurrent.Ma = Me.txtMa.Text.Trim
            mvarObjCurrent.Ten = Me.txtTen.Text.Trim
            mvarObjCurrent.GhiChu = Me.txtGhiChu.Text.Trim
            mvarObjCurrent.MaTK1 = Me.txtMaTK1.Text.Trim
            mvarObjCurrent.MaTK2 = Me.txtMaTK2.Text.Trim
            mvarObjCurrent.MaTK3 = Me.txtMaTK3.Text.Trim
            mvarObjCurrent.MaTk4 = Me.txtMaTk4.Text.Trim
            ' CInt rounds fractional text to the nearest integer, with halves going to the even
            ' neighbour, so "2.5" stores 2 and "3.5" stores 4.
            mvarObjCurrent.SoTK1 = If(Me.txtSoTK1.Text.Trim <> "", CInt(Me.txtSoTK1.Text.Trim), 0)
            mvarObjCurrent.SoTK2 = If(Me.txtSoTK2.Text.Trim <> "", CInt(Me.txtSoTK2.Text.Trim), 0)
            mvarObjCurrent.FlagType = If(Me.txtFlagType.Text.Trim <> "", CInt(Me.txtFlagType.Text.Trim), 0)
            mvarObjCurrent.Status = If(Me.txtStatus.Text.Trim <> "", CInt(Me.txtStatus.Text.Trim), 0)
            mvarObjCurrent.TinhChat = Me.txtTinhChat.Text.Trim
            mvarObjCurrent.MaTK5 = Me.txtMaTK5.Text.Trim
            mvarObjCurrent.MaTK6 = Me.txtMaTK6.Text.Trim
            mvarObjCurrent.MaTK7 = Me.txtMaTK7.Text.Trim
            mvarObjCurrent.MaTK8 = Me.txtMaTK8.Text.Trim
            mvarObjCurrent.MaTK9 = Me.txtMaTK9.Text.Trim
            mvarObjCurrent.MaTK10 = Me.txtMaTK10.Text.Trim
            mvarObjCurrent.MaTK11 = Me.txtMaTK11.Text.Trim
            mvarObjCurrent.MaTK12 = Me.txtMaTK12.Text.Trim
            mvarObjCurrent.SoTK3 = If(Me.txtSoTK3.Text.Trim <> "", CInt(Me.txtSoTK3.Text.Trim), 0)
            mvarObjCurrent.SoTK4 = If(Me.txtSoTK4.Text.Trim <> "", CInt(Me.txtSoTK4.Text.Trim), 0)
            mvarObjCurrent.SoTK5 = If(Me.txtSoTK5.Text.Trim <> "", CInt(Me.txtSoTK5.Text.Trim), 0)
            mvarObjCurrent.SoTK6 = If(Me.txtSoTK6.Text.Trim <> "", CInt(Me.txtSoTK6.Text.Trim), 0)
            ' SoTK7 to SoTK10 use CDbl and keep fractions, like their Double grid columns.
            mvarObjCurrent.SoTK7 = If(Me.txtSoTK7.Text.Trim <> "", CDbl(Me.txtSoTK7.Text.Trim), 0)
            mvarObjCurrent.SoTK8 = If(Me.txtSoTK8.Text.Trim <> "", CDbl(Me.txtSoTK8.Text.Trim), 0)
            mvarObjCurrent.SoTK9 = If(Me.txtSoTK9.Text.Trim <> "", CDbl(Me.txtSoTK9.Text.Trim), 0)
            mvarObjCurrent.SoTK10 = If(Me.txtSoTK10.Text.Trim <> "", CDbl(Me.txtSoTK10.Text.Trim), 0)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function PrepareControls() As Boolean
        Try
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Clears the entry boxes: code and name fields become blank, and numeric fields become "0" so
    ''' TakeObject can parse them.
    ''' </summary>
    Protected Friend Function ResetControls() As Boolean
        Try

            txtMa.Text = ""
            txtTen.Text = ""
            txtGhiChu.Text = ""
            txtMaTK1.Text = ""
            txtMaTK2.Text = ""
            txtMaTK3.Text = ""
            txtMaTk4.Text = ""
            txtSoTK1.Text = "0"
            txtSoTK2.Text = "0"
            txtFlagType.Text = "0"
            txtStatus.Text = "0"
            txtTinhChat.Text = ""
            txtMaTK5.Text = ""
            txtMaTK6.Text = ""
            txtMaTK7.Text = ""
            txtMaTK8.Text = ""
            txtMaTK9.Text = ""
            txtMaTK10.Text = ""
            txtMaTK11.Text = ""
            txtMaTK12.Text = ""
            txtSoTK3.Text = "0"
            txtSoTK4.Text = "0"
            txtSoTK5.Text = "0"
            txtSoTK6.Text = "0"
            txtSoTK7.Text = "0"
            txtSoTK8.Text = "0"
            txtSoTK9.Text = "0"
            txtSoTK10.Text = "0"

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Private Sub txtFind_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub
    Dim SerarchRowStart As Integer
    Private Sub txtFind_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SerarchRowStart = 0
    End Sub
    Private Sub mnuFileUpdateObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UpdateObject()
    End Sub

    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        cmdClose_Click(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Starts a new entry: a fresh object with its defaults is shown, but it is not added to the
    ''' collection or grid until UpdateObject saves it. The collection settings are not copied here,
    ''' because UpdateObject sets them before every save.
    ''' </summary>
    Private Function InsertObject() As Boolean
        mvarObjCurrent = New DMUC_CHTaiKhoanThongKe_Cls
        mvarObjCurrent.SET_DEF_VAL()
        ShowObject()
    End Function

    ''' <summary>
    ''' Saves the text boxes in order: CheckValid, then TakeObject, then the collection's data
    ''' settings are copied onto the object and Save is called. Returns False when either check
    ''' fails, and True once TakeObject succeeds, whether or not Save succeeds.
    ''' </summary>
    Private Function UpdateObject() As Boolean
        If Not CheckValid() Then Exit Function
        Dim mIsAddNew As Boolean
        If TakeObject() Then
            'set value to current object from controls
            mvarObjCurrent.DataIOMethod = Col.DataIOMethod
            mvarObjCurrent.TableName = Col.TableName
            mvarObjCurrent.Title = Col.Title
            ' Whether this is an insert is decided from ID = 0 before Save runs, so the branches
            ' below act on the state the user started from.
            mIsAddNew = (mvarObjCurrent.ID = 0)
            mvarObjCurrent.DBWork = Col.DBWork

            If mvarObjCurrent.Save() = True Then
                ' A new record joins the collection and gets an appended row. An existing one has
                ' the current row rewritten in place, keeping its position.
                If mIsAddNew Then
                    mvarCol.Add(mvarObjCurrent)
                End If
                If mIsAddNew Then
                    ShowToXceedGrid(mvarObjCurrent)
                Else
                    ShowToXceedGrid(mvarObjCurrent, CurrRow)
                End If

                ' After a successful save, the form moves on to a fresh default object carrying
                ' the collection's settings, so the next OK inserts a new record unless the user
                ' picks a row. DBWork is set again before each Save.
                mvarObjCurrent = New DMUC_CHTaiKhoanThongKe_Cls
                mvarObjCurrent.SET_DEF_VAL()
                mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                mvarObjCurrent.Title = mvarCol.Title
                mvarObjCurrent.TableName = mvarCol.TableName
                ShowObject()
            Else
                ' When Save fails, an existing record is reloaded through Load, replacing the
                ' values TakeObject wrote into the object that the grid row's Tag shares. A new
                ' record simply stays in the form.
                If mIsAddNew Then

                Else
                    mvarObjCurrent.Load()
                End If
            End If
            Return True
        End If

    End Function
    ''' <summary>
    ''' Deletes the current record after a Yes confirmation. Nothing returns False at once, and an
    ''' unsaved object with ID 0 is only redrawn. After a successful Delete, the whole collection
    ''' and grid are reloaded through RefreshData rather than removing one row.
    ''' </summary>
    Private Function DeleteObject() As Boolean
        If mvarObjCurrent Is Nothing Then
            Exit Function
        End If
        If mvarObjCurrent.ID = 0 Then
            ShowObject()
            Exit Function
        End If

        If MessageBox.Show("Are you sure to Delete this Object", "Account Setting", MessageBoxButtons.YesNo) = DialogResult.Yes Then

            If mvarObjCurrent.Delete() Then
                RefreshData()
                Return True
            End If
        End If

    End Function

    Private Sub mnuFileInsertObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        InsertObject()
    End Sub

    Private Sub mnuFileDeleteObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DeleteObject()
    End Sub

#End Region

    Private Const mFUN_CODE As String = "DMUC_CHTaiKhoanThongKe"
    Private mFormIsLoaded As Boolean
    ''' <summary>
    ''' Shared guard between RefreshData or PrepareGrid and the grid event handlers; while True, the
    ''' handlers return without reading the grid.
    ''' </summary>
    Private Is_PreparingGrid As Boolean
    Private mFlag_Show As DMUC_CHTaiKhoanThongKe_CTRL.COLL_FORM_SHOW_Type
    ''' <summary>
    ''' Display mode set by callers; SetStatusControls compares it with the select mode.
    ''' </summary>
    Public Property Flag_Show() As DMUC_CHTaiKhoanThongKe_CTRL.COLL_FORM_SHOW_Type
        Get
            Return mFlag_Show
        End Get
        Set(ByVal Value As DMUC_CHTaiKhoanThongKe_CTRL.COLL_FORM_SHOW_Type)
            mFlag_Show = Value
        End Set
    End Property
    Public Sub New()
        MyBase.New()

        ' The grid licence key is assigned before InitializeComponent, so it is in place before
        ' the designer creates the form's controls.
        Xceed.Grid.Licenser.LicenseKey = "<XCEED_LICENSE_KEY>"

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Replaced with a new instance each time PrepareGrid runs, and applied to the grid there.
    ''' </summary>
    Private styleSheet As Xceed.Grid.StyleSheet
End Class
