' Lists View_TIEN_THU_DUOC_Cls records from a collection in an Xceed grid, shows the current
' record in text boxes, and lets the user save edits or pick a record and close. RefreshData
' reloads the collection and refills the grid, and choosing a grid row makes that row's Tag object
' both current and selected and copies it into the text boxes through ShowObject. Saving runs
' CheckValid, then TakeObject, then the object's Save, and then writes the result back to the grid
' as a new row or into the current row. Is_PreparingGrid stops the grid's current-change handlers
' while rows are being built or refilled. InputData, read at load, decides whether OK (edit) or
' Select is enabled.
Imports VBIterator
Imports System.data.sqlclient
Imports BehaviorEngine
Imports DataIOEngine
Friend Class View_TIEN_THU_DUOC_FRM_COLL
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Collection shown in the grid. Col must set it before RefreshData or UpdateObject runs,
    ''' because both call into it directly.
    ''' </summary>
    Private mvarCol As View_TIEN_THU_DUOC_COLL
    ''' <summary>
    ''' Row index where the next Find search starts. It is moved past each match so repeated Find
    ''' clicks step forward, and it is reset to 0 when the search text changes.
    ''' </summary>
    Private SerarchRowStart As Integer
    ''' <summary>
    ''' Read only in the Load handler, where True enables OK (edit mode) and False enables Select
    ''' (pick mode).
    ''' </summary>
    Private mvarInputData As Boolean
    Private mFormIsLoaded As Boolean
    Const mFUN_CODE As String = "View_TIEN_THU_DUOC"


    ''' <summary>
    ''' While True, the grid's CurrentCell, CurrentColumn and CurrentRow handlers return at once, so
    ''' clearing or filling rows does not change the current object.
    ''' </summary>
    Dim Is_PreparingGrid As Boolean


    Public Sub New()
        ' The grid license key is assigned before InitializeComponent creates the form's controls.
        Xceed.Grid.Licenser.LicenseKey = "XXXXX-XXXXX-XXXXX-XXXX"
        Me.InitializeComponent()
    End Sub
    Private WithEvents CurrCell As Xceed.Grid.Cell
    ''' <summary>
    ''' Row that last became current. UpdateObject rewrites this row in place after a successful
    ''' update of an existing record.
    ''' </summary>
    Private WithEvents CurrRow As Xceed.Grid.DataRow
    Dim RowEdit As Xceed.Grid.Row

    Private WithEvents CurrCol As Xceed.Grid.Column

    Dim styleSheet As Xceed.Grid.StyleSheet

    ''' <summary>
    ''' Column names used when AddColumnToGrid creates the grid columns.
    ''' </summary>
    Const GRID_COL_SOPHONG As String = "SOPHONG"
    Const GRID_COL_FULLNAME As String = "FULLNAME"
    Const GRID_COL_MATK3 As String = "MATK3"
    Const GRID_COL_GHICHU As String = "GHICHU"
    Const GRID_COL_TONGSO As String = "TONGSO"
    Const GRID_COL_USERNAME As String = "USERNAME"

    ''' <summary>
    ''' Object handed back to the caller through ObjSelected after Select closes the dialog with OK.
    ''' </summary>
    Private mvarObjSelected As View_TIEN_THU_DUOC_Cls

    Public Property ObjSelected() As View_TIEN_THU_DUOC_Cls
        Get
            Return mvarObjSelected
        End Get
        Set(ByVal Value As View_TIEN_THU_DUOC_Cls)
            mvarObjSelected = Value
        End Set
    End Property

    ''' <summary>
    ''' Clears the selection, reloads the collection from scratch, and rebuilds every grid row while
    ''' the preparing flag blocks row-change handling.
    ''' </summary>
    Private Sub RefreshData()
        Is_PreparingGrid = True
        ObjSelected = Nothing
        mvarCol.RemoveAll()
        mvarCol.LoadAll()

        Grid.DataRows.Clear()
        Grid.SelectedRows.Clear()
        ShowToXceedGrid(mvarCol)
        Is_PreparingGrid = False

        'Parsing to Object....
        If Grid.DataRows.Count > 0 Then
            Grid.SelectedRows.Add(Grid.DataRows(0))
        Else
            mObject = Nothing
            ShowObject()
        End If
    End Sub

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
    Dim mvarObjCurrent As View_TIEN_THU_DUOC_Cls

    Property mObject() As View_TIEN_THU_DUOC_Cls
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As View_TIEN_THU_DUOC_Cls)
            mvarObjCurrent = Value
        End Set
    End Property

    ''' <summary>
    ''' Rejects a read-only current object first. Then each text box must be non-blank after
    ''' trimming, checked in screen order; the first blank one gets focus and its message. Example:
    ''' SoPhong filled and FullName "  " gives "Missing  Fullname!" with focus on txtFullName.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim msg As String
        Try
            If mvarObjCurrent.IsReadOnly = True Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        If (txtSoPhong.Text.Trim = "") Then
            msg = "Missing  Sophong!"
            txtSoPhong.Focus()
            GoTo ExitImmediately
        End If
        If (txtFullName.Text.Trim = "") Then
            msg = "Missing  Fullname!"
            txtFullName.Focus()
            GoTo ExitImmediately
        End If
        If (txtMaTK3.Text.Trim = "") Then
            msg = "Missing  Matk3!"
            txtMaTK3.Focus()
            GoTo ExitImmediately
        End If
        If (txtGhiChu.Text.Trim = "") Then
            msg = "Missing  Ghichu!"
            txtGhiChu.Focus()
            GoTo ExitImmediately
        End If
        If (txtTongSo.Text.Trim = "") Then
            msg = "Missing  Tongso!"
            txtTongSo.Focus()
            GoTo ExitImmediately
        End If
        If (txtUserName.Text.Trim = "") Then
            msg = "Missing  Username!"
            txtUserName.Focus()
            GoTo ExitImmediately
        End If
        Return True ' Passed all test cases !!!
' Shared exit for every failed field check: shows the message chosen above under the object's
' title.
ExitImmediately:
        MessageBox.Show(msg, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function

    Property Col() As View_TIEN_THU_DUOC_COLL
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As View_TIEN_THU_DUOC_COLL)
            mvarCol = Value
        End Set
    End Property

    Property InputData() As Boolean
        Get
            Return mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property
    ''' <summary>
    ''' OK saves the text boxes through UpdateObject; the form stays open.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        UpdateObject()
    End Sub

    'Close the current form
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        'save column width before exit
        GRID_SAVE_COLWIDTH("NHTransferAccount", "TransferAccount", Me.Name, Grid)

        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Cancel throws away unsaved text-box edits by redisplaying the current object.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ShowObject()
    End Sub

    Private Sub View_TIEN_THU_DUOC_FRM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Panel1.Controls.Add(Grid)

        ' InputData True means edit mode with OK available; False means pick mode with Select
        ' available.
        If Me.mvarInputData = True Then
            cmdOk.Enabled = True
            cmdSelect.Enabled = False
        Else
            cmdOk.Enabled = False
            cmdSelect.Enabled = True
        End If
    End Sub

    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        ' Returns the record on screen, not necessarily a grid row, since after a save the current
        ' object is a fresh default one.
        mvarObjSelected = mvarObjCurrent
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Builds the grid's look and header while it is hidden, with the preparing flag set so styling
    ''' and column creation don't fire row-change handling.
    ''' </summary>
    Sub PrepareGrid()
        Dim i As Integer
        Dim ColumnManagerRow As New Xceed.Grid.ColumnManagerRow
        Is_PreparingGrid = True
        'set gridcontrol visible false before edit
        Grid.Visible = False
        styleSheet = New Xceed.Grid.StyleSheet
        styleSheet.ColumnManagerRow.HorizontalAlignment = Xceed.Grid.HorizontalAlignment.Left
        styleSheet.Grid.BackColor = Color.White
        styleSheet.FixedFooter.BackColor = Color.FromKnownColor(KnownColor.Control)
        styleSheet.FixedFooter.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
        Grid.ApplyStyleSheet(styleSheet)

        Grid.Dock = DockStyle.Fill

        'Row for Column Header 
        ColumnManagerRow.Height *= 2.5R
        ColumnManagerRow.WordWrap = True
        ColumnManagerRow.CanBeCurrent = False
        Grid.FixedHeaderRows.Add(ColumnManagerRow)

        ' The header row holds a cell per column, so the columns are added before the loop centers
        ' those cells.
        AddColumnToGrid()
        For i = 0 To ColumnManagerRow.Cells.Count - 1
            ColumnManagerRow.Cells(i).HorizontalAlignment = Xceed.Grid.HorizontalAlignment.Center
            ColumnManagerRow.Cells(i).VerticalAlignment = Xceed.Grid.VerticalAlignment.Center
        Next
        'Paint selection..
        Grid.InactiveSelectionBackColor = SystemColors.Highlight
        Grid.InactiveSelectionForeColor = SystemColors.HighlightText

        '-------------------------------------------------------------------------
        'This is like MS Access Database
        Grid.RowSelectorPane.Visible = True
        Grid.SelectionBackColor = SystemColors.Highlight
        Grid.SelectionForeColor = SystemColors.HighlightText
        ' One row at a time and read-only, because editing happens in the text boxes rather than
        ' in the grid.
        Grid.SelectionMode = SelectionMode.One

        Grid.DataRowTemplate.CanBeSelected = True
        Grid.ReadOnly = True
        'Done...
        '-------------------------------------------------------------------------
        Grid.Visible = True
        Grid.BringToFront()
        Is_PreparingGrid = False
    End Sub

    'Add columns to Xceed grid
    Private Function AddColumnToGrid() As Boolean
        Try
            ' Column order is STT (Int32), then five string columns with TongSo as Double. The
            ' row-filling overloads set every column except STT.
            Grid.Columns.Add(New Xceed.Grid.Column(GRD_COL_STT, GetType(System.Int32)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_SOPHONG, GetType(System.String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_FULLNAME, GetType(System.String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_MATK3, GetType(System.String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_GHICHU, GetType(System.String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_TONGSO, GetType(System.Double)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_USERNAME, GetType(System.String)))

            Grid.Columns(GRD_COL_STT).Title = "STT"
            Grid.Columns(GRID_COL_SOPHONG).Title = "Sophong"
            Grid.Columns(GRID_COL_FULLNAME).Title = "Fullname"
            Grid.Columns(GRID_COL_MATK3).Title = "Matk3"
            Grid.Columns(GRID_COL_GHICHU).Title = "Ghichu"
            Grid.Columns(GRID_COL_TONGSO).Title = "Tongso"
            Grid.Columns(GRID_COL_USERNAME).Title = "Username"

            'set col width
            GRID_SET_COLWIDTH("NHTransferAccount", "TransferAccount", Me.Name, Grid)

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Optionally adds a bold marker row first, then appends one row per object through the private
    ''' overload. It returns True, or shows the error and returns the default False.
    ''' </summary>
    Public Function ShowToXceedGrid(ByRef mCol As View_TIEN_THU_DUOC_COLL, Optional ByRef AddNew As Boolean = False) As Boolean
        Try
            Dim mRow As Xceed.Grid.DataRow
            If AddNew Then
                mRow = Grid.DataRows.AddNew()
                mRow.Font = New Drawing.Font(mRow.Font, mRow.Font.Style Or FontStyle.Bold)
                mRow.Cells(0).Value = "<Add New...>"
                ' The marker string in Tag tells this row apart from data rows, whose Tag holds
                ' the record object.
                mRow.Tag = "ZENLETEC_ADDNEW"
                mRow.EndEdit()
            End If
            For Each mObj As View_TIEN_THU_DUOC_Cls In mCol
                ShowToXceedGrid(mObj)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mCol.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Appends a row whose Tag holds the object, which lets CurrentRowChanged recover the record
    ''' from the row later.
    ''' </summary>
    Private Function ShowToXceedGrid(ByRef mObj As View_TIEN_THU_DUOC_Cls) As Boolean
        Try
            Dim mRow As Xceed.Grid.DataRow
            mRow = Grid.DataRows.AddNew()
            mRow.Tag = mObj
            With Grid
                mRow.Cells("SoPhong").Value = mObj.SoPhong
                mRow.Cells("FullName").Value = mObj.FullName
                mRow.Cells("MaTK3").Value = mObj.MaTK3
                mRow.Cells("GhiChu").Value = mObj.GhiChu
                mRow.Cells("TongSo").Value = mObj.TongSo
                mRow.Cells("UserName").Value = mObj.UserName
                mRow.EndEdit()
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObj.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Overwrites an existing row in place and re-points its Tag, so an updated record keeps its
    ''' grid position.
    ''' </summary>
    Private Shared Function ShowToXceedGrid(ByRef mObj As View_TIEN_THU_DUOC_Cls, ByRef mRow As Xceed.Grid.DataRow) As Boolean
        Dim mvar_CellDate As Xceed.Grid.Cell

        Try
            mRow.Tag = mObj
            mRow.Cells("SoPhong").Value = mObj.SoPhong
            mRow.Cells("FullName").Value = mObj.FullName
            mRow.Cells("MaTK3").Value = mObj.MaTK3
            mRow.Cells("GhiChu").Value = mObj.GhiChu
            mRow.Cells("TongSo").Value = mObj.TongSo
            mRow.Cells("UserName").Value = mObj.UserName
            mRow.EndEdit()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObj.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    Private Sub Grid_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid.CurrentCellChanged
        If Is_PreparingGrid Then Exit Sub
        CurrCell = Grid.CurrentCell
    End Sub

    Private Sub Grid_CurrentColumnChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.CurrentColumnChanged
        If Is_PreparingGrid Then Exit Sub
        CurrCol = Grid.CurrentColumn
    End Sub

    ''' <summary>
    ''' The current row's Tag becomes both the selected and the current object, and its fields are
    ''' copied into the text boxes. Errors are shown instead of propagating out of the event.
    ''' </summary>
    Private Sub Grid_CurrentRowChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.CurrentRowChanged
        If Is_PreparingGrid Then Exit Sub
        Try
            CurrRow = Grid.CurrentRow
            mvarObjSelected = CurrRow.Tag
            mvarObjCurrent = mvarObjSelected
            ShowObject()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '--Buoc 5: update giao dien theo quyen truy xuat
    Friend Function SetStatusControls() As Boolean
        ' Returns True unless an exception occurs.
        Try
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' With no current object, a blank one is created first, so the text boxes are filled with
    ''' empty values instead of raising an error.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        If mvarObjCurrent Is Nothing Then
            mvarObjCurrent = New View_TIEN_THU_DUOC_Cls
        End If
        Try
            With mvarObjCurrent
                txtSoPhong.Text = .SoPhong
                txtFullName.Text = .FullName
                txtMaTK3.Text = .MaTK3
                txtGhiChu.Text = .GhiChu
                ' A non-zero TongSo is shown with group separators and two decimals, for example
                ' 1234567.5 becomes "1,234,567.50" under a culture using comma and point. Zero
                ' shows as "0".
                txtTongSo.Text = IIf(.TongSo <> 0, .TongSo.ToString("###,###,###,###.00"), 0)
                txtUserName.Text = .UserName
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "View_TIEN_THU_DUOC_Cls", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reverse of ShowObject: trimmed text goes back into the current object. A non-numeric TongSo
    ''' makes CDbl throw, the error is shown, and False is returned, so UpdateObject stops before
    ''' saving.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            mvarObjCurrent.SoPhong = txtSoPhong.Text.Trim
            mvarObjCurrent.FullName = txtFullName.Text.Trim
            mvarObjCurrent.MaTK3 = txtMaTK3.Text.Trim
            mvarObjCurrent.GhiChu = txtGhiChu.Text.Trim
            ' Blank TongSo is stored as 0. Otherwise CDbl parses it under the current culture,
            ' which also accepts the group separators ShowObject adds.
            mvarObjCurrent.TongSo = If(txtTongSo.Text.Trim() <> "", CDbl(txtTongSo.Text.Trim()), 0)
            mvarObjCurrent.UserName = txtUserName.Text.Trim

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    'Prepare Controls Data
    Public Function PrepareControls() As Boolean
        Try
            ' Returns True unless an exception occurs.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Protected Friend Function ResetControls() As Boolean
        Try
            txtFullName.Text = ""
            txtMaTK3.Text = ""
            txtGhiChu.Text = ""
            ' TongSo is reset to "0", the same text ShowObject shows for a zero amount.
            txtTongSo.Text = "0"
            txtUserName.Text = ""

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Case-insensitive substring search over the painted text of every cell, starting at
    ''' SerarchRowStart. Example: matches in rows 2 and 5; the first click selects row 2 and sets
    ''' start to 3, the second selects row 5 and sets start to 6, and a third finds nothing and
    ''' leaves the selection unchanged.
    ''' </summary>
    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        Dim Find As String
        Dim aRow As Xceed.Grid.DataRow
        Dim aCell As Xceed.Grid.Cell
        Dim RowIdx As Integer

        Find = txtFind.Text.Trim.ToUpper
        ' A blank search does nothing and leaves the start row as it was.
        If Find.Length = 0 Then Exit Sub


        For RowIdx = SerarchRowStart To Grid.DataRows.Count - 1
            aRow = Grid.DataRows(RowIdx)
            For Each aCell In aRow.Cells
                If aCell.GetTextToPaint.ToUpper.IndexOf(Find) >= 0 Then
                    SelectDataRow(Grid, aRow)
                    SerarchRowStart = RowIdx + 1
                    Exit Sub
                End If
            Next
        Next
    End Sub

    Private Sub txtFind_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFind.KeyPress
        ' Pressing Enter (character 13) in the search box runs the same search as the Find button.
        If Asc(e.KeyChar) = 13 Then
            cmdFind_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub txtFind_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFind.TextChanged
        cmdFind.Enabled = txtFind.Text.Trim.Length > 0
        ' Any edit to the search text restarts the next search from the first row.
        SerarchRowStart = 0
    End Sub

    Private Sub mnuFileUpdateObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileUpdateObject.Click
        UpdateObject()
    End Sub

    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        ' Exit goes through the Close handler, so column widths are saved here too.
        cmdClose_Click(Nothing, Nothing)
    End Sub

    Private Sub mnuFileRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileRefresh.Click
        RefreshData()
    End Sub

    ''' <summary>
    ''' Replaces the current object with a new one holding default values and shows it, so the next
    ''' save works on a fresh record.
    ''' </summary>
    Private Function InsertObject() As Boolean
        MsgBox("Kiem tra lai function Insert")


        mvarObjCurrent = New View_TIEN_THU_DUOC_Cls
        mvarObjCurrent.SET_DEF_VAL()
        ShowObject()
    End Function
    'Auto update
    Private Function UpdateObject() As Boolean
        If CheckValid() = False Then Exit Function
        If TakeObject() = False Then Exit Function
        Dim mIsInsert As Boolean
        ' These settings come from the collection because an object created by this form carries
        ' none of its own.
        mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
        mvarObjCurrent.TableName = mvarCol.TableName
        mvarObjCurrent.Title = mvarCol.Title

        Dim ret As Boolean = mvarObjCurrent.Save(mIsInsert)
        If ret And mIsInsert Then
            ' Only inserted objects join the collection; updated ones are already in it.
            mvarCol.Add(mvarObjCurrent)
        End If

        If ret Then
            If mIsInsert Then
                ShowToXceedGrid(mvarObjCurrent)
            Else
                ' An update rewrites CurrRow, the row last made current, with the saved values.
                ShowToXceedGrid(mvarObjCurrent, CurrRow)
            End If
            ' After a successful save the form moves to a fresh default object with the
            ' collection's settings, so the next OK works on a new record unless a row is chosen.
            mvarObjCurrent = New View_TIEN_THU_DUOC_Cls
            mvarObjCurrent.SET_DEF_VAL()
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            ShowObject()
        Else
            ' After a failed update of an existing record Load is called on the object. A failed
            ' insert leaves the typed values in place.
            If Not mIsInsert Then mvarObjCurrent.Load()
        End If

        Return ret

    End Function
    Private Function DeleteObject() As Boolean

    End Function
    Private Sub mnuFileInsertObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileInsertObject.Click
        InsertObject()
    End Sub

    Private Sub mnuFileDeleteObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileDeleteObject.Click
        DeleteObject()
    End Sub
End Class
