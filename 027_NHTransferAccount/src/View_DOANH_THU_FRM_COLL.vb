''' <summary>
''' Lists View_DOANH_THU_Cls records from a View_DOANH_THU_COLL in an Xceed grid, mirrors the
''' current row into four text boxes, and either saves edits or hands the chosen record back to the
''' caller. RefreshData empties and reloads the collection, then refills the grid through the
''' ShowToXceedGrid overloads, and each row's Tag holds its object. When the current row changes,
''' its Tag goes into mvarObjSelected and mvarObjCurrent and ShowObject displays it. UpdateObject
''' runs CheckValid and TakeObject before Save, then adds a row or redraws the existing one. The
''' form's own handlers never call PrepareGrid, so columns must exist and Col must be set before
''' rows are loaded.
''' </summary>
Friend Class View_DOANH_THU_FRM_COLL

    ''' <summary>
    ''' Collection behind the grid: RefreshData empties and reloads it, and UpdateObject adds newly
    ''' saved objects to it and copies its DataIOMethod, TableName and Title onto each object before
    ''' Save.
    ''' </summary>
    Private mvarCol As View_DOANH_THU_COLL

    'Bien xu dung cho Search
    Dim SerarchRowStart As Integer

    ''' <summary>
    ''' Read only by the Load handler: True enables cmdOk and disables cmdSelect, False does the
    ''' reverse.
    ''' </summary>
    Private mvarInputData As Boolean

    'Bien kiem tra la da Load Form chua
    Dim mFormIsLoaded As Boolean

    'Bien dung khai bao ten cua function
    Const mFUN_CODE As String = "View_DOANH_THU"

    'Bien kiem tra xem co dang prepare Grid khong
    Dim Is_PreparingGrid As Boolean


    'Current Cell va Current Row 
    Private WithEvents CurrCell As Xceed.Grid.Cell
    ''' <summary>
    ''' Last row reported by CurrentRowChanged; UpdateObject compares its Tag with mvarObjCurrent to
    ''' tell an edit of that row from a new object.
    ''' </summary>
    Private WithEvents CurrRow As Xceed.Grid.DataRow
    'Dung de bien cho ROW Value duoc Edit
    Dim RowEdit As Xceed.Grid.Row
    'Current Column
    Private WithEvents CurrCol As Xceed.Grid.Column

    'Dinh nghia Style cho Grid se dung
    Dim styleSheet As Xceed.Grid.StyleSheet

    '-----------------------------------------------------
    'Khai bao cac Column
    '-----------------------------------------------------

    Const GRID_COL_MATK3 As String = "MATK3"
    Const GRID_COL_GHICHU As String = "GHICHU"
    Const GRID_COL_SOPHONG As String = "SOPHONG"
    ''' <summary>
    ''' TONGSO is the only numeric data column; AddColumnToGrid types it as Double.
    ''' </summary>
    Const GRID_COL_TONGSO As String = "TONGSO"

    ''' <summary>
    ''' The Xceed licence key is assigned before InitializeComponent creates the grid control.
    ''' </summary>
    Public Sub New()
        Xceed.Grid.Licenser.LicenseKey = "<XCEED_GRID_LICENSE_KEY>"
        InitializeComponent()
    End Sub

    'Ham refresh du lieu tren LOWGrid
    Private Sub RefreshData()
        ' Raised so the grid's current-cell, column and row handlers ignore the events fired while
        ' rows are cleared and re-added; it is lowered before the first row is selected.
        Is_PreparingGrid = True
        ''Trong truong hop truyen vao thi truyen vao Function nay
        ''cac bien nay phai truyen la bien Public thi khac
        ''Do Couldn't use Param for Procidure

        'Thiet lap gia tri mac dinh cho LowGrid cai nay dung cho vu Delete
        'object trong li do LowGrid la second priority if user use low Grid
        'make en error on delete Event
        Me.ObjSelected = Nothing

        'Goi Store de lay du lieu tu DB vao

        'Remove All to reload
        mvarCol.RemoveAll()

        ' Nothing is passed as the load parameter; RemoveAll has just emptied the collection, so
        ' reloading does not duplicate records.
        mvarCol.LoadAll(Nothing) 'Param pass in Function is eg such as Ngay report
        'Show Du lieu ra Grid
        'Clear Ket Qua truoc do
        Grid.DataRows.Clear()
        Grid.SelectedRows.Clear()

        Me.ShowToXceedGrid(mvarCol)
        Is_PreparingGrid = False

        ' With rows, the first one is selected; with none, mObject is cleared and ShowObject
        ' replaces it with a fresh View_DOANH_THU_Cls to fill the text boxes.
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



    'Input data
    Private mvarIsSaveInput As Boolean
    Public Property IsSaveInput() As Boolean
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
        Get
            Return mvarIsSaveInput
        End Get
    End Property


    'Current Object
    Private mvarObjCurrent As View_DOANH_THU_Cls
    ''' <summary>
    ''' Wraps mvarObjCurrent, the record shown in the text boxes and the one TakeObject writes into.
    ''' </summary>
    Property mObject() As View_DOANH_THU_Cls
        Set(ByVal Value As View_DOANH_THU_Cls)
            mvarObjCurrent = Value
        End Set
        Get
            Return mvarObjCurrent
        End Get
    End Property
    'Check Form validate
    Private Function CheckValid() As Boolean
        Dim mStr As String
        Try
            ' Read-only objects are refused before any field is checked.
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End Try


        ' Fields are checked in screen order and the first one that is empty after Trim gets the
        ' focus and the message, so only one problem is reported per attempt; blank MaTK3 and
        ' GhiChu report only "Missing Matk3!".
        If txtMaTK3.Text.Trim = "" Then
            mStr = "Missing  Matk3!"
            txtMaTK3.Focus()
        ElseIf txtGhiChu.Text.Trim = "" Then
            mStr = "Missing  Ghichu!"
            txtGhiChu.Focus()
        ElseIf txtSoPhong.Text.Trim = "" Then
            mStr = "Missing  Sophong!"
            txtSoPhong.Focus()
        ElseIf txtTongSo.Text.Trim = "" Then
            mStr = "Missing  Tongso!"
            txtTongSo.Focus()
        Else
            Return True
        End If

        MessageBox.Show(mStr, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Return False
    End Function


    Property Col() As View_DOANH_THU_COLL
        Set(ByVal Value As View_DOANH_THU_COLL)
            mvarCol = Value
        End Set
        Get
            Return mvarCol
        End Get
    End Property

    Property InputData() As Boolean
        Set(ByVal mvarInputData As Boolean)
            Me.mvarInputData = mvarInputData
        End Set
        Get
            Return mvarInputData
        End Get
    End Property

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        'Sub nay dung de Update Object ra Grid
        UpdateObject()
    End Sub

    ''' <summary>
    ''' Column widths are saved under the same "NHTransferAccount", "TransferAccount" and form-name
    ''' keys that AddColumnToGrid passes to GRID_SET_COLWIDTH; the form then closes with OK without
    ''' changing ObjSelected.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        'Dung de exit Form
        mConts.GRID_SAVE_COLWIDTH("NHTransferAccount", "TransferAccount", Me.Name, Grid)

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Re-displays mvarObjCurrent, which only TakeObject changes, so any unsaved text-box edits are
    ''' dropped.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ShowObject()
    End Sub

    ''' <summary>
    ''' The grid is put into Panel1 at load time; the button states set here replace whatever the
    ''' Flag_Show setter did earlier, as Load runs when the form is shown.
    ''' </summary>
    Private Sub View_DOANH_THU_FRM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Dung de add grid vao Tren Me duoc
        Me.Panel1.Controls.Add(Grid)

        '----------------------------------
        If mvarInputData Then
            Me.cmdOk.Enabled = True
            Me.cmdSelect.Enabled = False
        Else
            Me.cmdOk.Enabled = False
            Me.cmdSelect.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Hands the current record to the caller through ObjSelected and closes with OK.
    ''' </summary>
    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        mvarObjSelected = mvarObjCurrent
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Builds the grid's look, adds a header row 2.5 times its default height with word wrap so
    ''' long titles can wrap, and adds the columns. The grid is read-only with single selection,
    ''' since editing happens in the text boxes. It stays hidden while it is built.
    ''' </summary>
    Public Sub PrepareGrid()

        Dim mRow As New Xceed.Grid.ColumnManagerRow
        Dim i As Integer

        Is_PreparingGrid = True
        Me.Grid.Visible = False

        styleSheet = New Xceed.Grid.StyleSheet()
        styleSheet.ColumnManagerRow.HorizontalAlignment = Xceed.Grid.HorizontalAlignment.Left
        styleSheet.Grid.BackColor = Color.White
        styleSheet.FixedFooter.BackColor = Color.FromKnownColor(KnownColor.Control)
        styleSheet.FixedFooter.ForeColor = Color.FromKnownColor(KnownColor.ControlText)

        Grid.ApplyStyleSheet(styleSheet)
        Grid.Dock = DockStyle.Fill
        mRow.Height = mRow.Height * 2.5
        mRow.WordWrap = True
        mRow.CanBeCurrent = False
        Grid.FixedHeaderRows.Add(mRow)

        ''Add Cac Column vao Grid
        AddColumnToGrid()

        'Handle Icon and Align on Grid
        For i = 0 To mRow.Cells.Count - 1
            ' Header cells exist only after AddColumnToGrid has added the columns, so this loop
            ' must follow that call.
            mRow.Cells(i).HorizontalAlignment = Xceed.Grid.HorizontalAlignment.Center
            mRow.Cells(i).VerticalAlignment = Xceed.Grid.VerticalAlignment.Center
        Next

        '        Inactive Selection Background Color
        Grid.InactiveSelectionBackColor = SystemColors.Highlight

        '        Inactive Selection Foreground Color 
        Grid.InactiveSelectionForeColor = SystemColors.HighlightText

        Grid.RowSelectorPane.Visible = True

        'Selection Background Color 
        Grid.SelectionBackColor = SystemColors.Highlight

        'Selection Foreground Color 
        Grid.SelectionForeColor = SystemColors.HighlightText

        ' One row at a time, so the selection and CurrentRow refer to the same record.
        Grid.SelectionMode = SelectionMode.One

        Grid.DataRowTemplate.CanBeSelected = True
        Grid.ReadOnly = True
        Grid.Visible = True
        Grid.BringToFront()

        Is_PreparingGrid = False
    End Sub


    Private Function AddColumnToGrid() As Boolean
        Try
            ' The first column takes its name from mConts.GRD_COL_STT and is typed Int32; the
            ' ShowToXceedGrid overloads never fill it.
            Grid.Columns.Add(New Xceed.Grid.Column(mConts.GRD_COL_STT, GetType(System.Int32)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_MATK3, GetType(System.String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_GHICHU, GetType(System.String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_SOPHONG, GetType(System.String)))
            Grid.Columns.Add(New Xceed.Grid.Column(GRID_COL_TONGSO, GetType(System.Double)))

            Grid.Columns(mConts.GRD_COL_STT).Title = "STT"
            Grid.Columns(GRID_COL_MATK3).Title = "Matk3"
            Grid.Columns(GRID_COL_GHICHU).Title = "Ghichu"
            Grid.Columns(GRID_COL_SOPHONG).Title = "Sophong"
            Grid.Columns(GRID_COL_TONGSO).Title = "Tongso"

            ''-----------------------------------------
            'Set Column Width
            mConts.GRID_SET_COLWIDTH("NHTransferAccount", "TransferAccount", Me.Name, Grid)

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Optionally adds a bold "&lt;Add New...&gt;" row with the Tag "BNH_ADDNEW" first, then one
    ''' row per object in collection order. Returns True, or the default False after an exception
    ''' message.
    ''' </summary>
    Public Function ShowToXceedGrid(ByRef mCol As View_DOANH_THU_COLL, Optional ByRef AddNew As Boolean = False) As Boolean
        Try
            'Dua vao Grid
            Dim mRow As Xceed.Grid.DataRow

            If AddNew Then
                'Them Dong AddNew
                mRow = Grid.DataRows.AddNew()
                mRow.Font = New Font(mRow.Font, mRow.Font.Style Or FontStyle.Bold)
                ' Placeholder text goes in cell 0, the STT column.
                mRow.Cells(0).Value = "<Add New...>"
                mRow.Tag = "BNH_ADDNEW"
                mRow.EndEdit()
            End If

            'Show phan con lai
            Dim mObj As View_DOANH_THU_Cls
            For Each mObj In mCol
                Me.ShowToXceedGrid(mObj)
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mCol.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Function

    Private Function ShowToXceedGrid(ByRef mObj As View_DOANH_THU_Cls) As Boolean
        Try
            'Them Row du lieu
            Dim mRow As Xceed.Grid.DataRow
            ' Appends a new row at the bottom; its Tag stores the object itself so that
            ' CurrentRowChanged can recover it later.
            mRow = Grid.DataRows.AddNew()

            'Gan du lieu vao row
            Dim mGrd As Xceed.Grid.GridControl

            mGrd = Grid

            mRow.Tag = mObj

            'Cac column hien thi tren grid

            mRow.Cells("MaTK3").Value = mObj.MaTK3
            mRow.Cells("GhiChu").Value = mObj.GhiChu
            mRow.Cells("SoPhong").Value = mObj.SoPhong
            mRow.Cells("TongSo").Value = mObj.TongSo

            ' EndEdit commits the cell values of the row.
            mRow.EndEdit()
            mGrd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObj.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Function

    ''' <summary>
    ''' Refills an existing row in place; UpdateObject uses it to redraw an edited record. It is
    ''' Shared because it touches only its arguments.
    ''' </summary>
    Private Shared Function ShowToXceedGrid(ByRef mObj As View_DOANH_THU_Cls, ByRef mRow As Xceed.Grid.DataRow) As Boolean
        Try
            'Gan du lieu vao row
            mRow.Tag = mObj

            'Cac column hien thi tren grid

            mRow.Cells("MaTK3").Value = mObj.MaTK3
            mRow.Cells("GhiChu").Value = mObj.GhiChu
            mRow.Cells("SoPhong").Value = mObj.SoPhong
            mRow.Cells("TongSo").Value = mObj.TongSo

            mRow.EndEdit()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObj.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Function

    Private Sub Grid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.CurrentCellChanged
        If Is_PreparingGrid Then Exit Sub
        CurrCell = Grid.CurrentCell
    End Sub
    Private Sub Grid_CurrentColumnChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.CurrentColumnChanged
        If Is_PreparingGrid Then Exit Sub
        CurrCol = Grid.CurrentColumn
    End Sub
    Private Sub Grid_CurrentRowChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.CurrentRowChanged
        If Is_PreparingGrid Then Exit Sub
        Try
            CurrRow = Grid.CurrentRow
            ' Both fields get the row's object, so the text boxes, UpdateObject and cmdSelect all
            ' act on the record in the current row.
            mvarObjSelected = CurrRow.Tag
            mvarObjCurrent = Me.mvarObjSelected
            ShowObject()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub


    Private mvarObjSelected As View_DOANH_THU_Cls

    Public Property ObjSelected() As View_DOANH_THU_Cls
        Set(ByVal Value As View_DOANH_THU_Cls)
            mvarObjSelected = Value
        End Set
        Get
            Return mvarObjSelected
        End Get
    End Property


    'Current Flag Form Show
    Private mFlag_Show As View_DOANH_THU_CTRL.COLL_FORM_SHOW_Type
    ''' <summary>
    ''' The setter enables cmdSelect only for COLL_FORM_SHOW_To_Select; SetStatusControls applies
    ''' the same rule again from the stored value.
    ''' </summary>
    Public Property Flag_Show() As View_DOANH_THU_CTRL.COLL_FORM_SHOW_Type
        Set(ByVal Value As View_DOANH_THU_CTRL.COLL_FORM_SHOW_Type)
            mFlag_Show = Value
            'If Flag of Form is not Select Then hide command
            Me.cmdSelect.Enabled = (mFlag_Show = View_DOANH_THU_CTRL.COLL_FORM_SHOW_Type.COLL_FORM_SHOW_To_Select)
        End Set
        Get
            Return mFlag_Show
        End Get
    End Property

    Friend Function SetStatusControls() As Boolean
        Try
            'Dung de check cac Status cua Control cho ngay detail
            If mFlag_Show = View_DOANH_THU_CTRL.COLL_FORM_SHOW_Type.COLL_FORM_SHOW_To_Select Then
                Me.cmdSelect.Enabled = True
            Else
                Me.cmdSelect.Enabled = False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Function

    '--------------------------------------------
    ' Thao tac tu Control den Object
    '-------------------------------------------
    Friend Function ShowObject() As Boolean
        'khai bao object
        If mvarObjCurrent Is Nothing Then mvarObjCurrent = New View_DOANH_THU_Cls
        ' A Nothing current object is first replaced by a new one, so the text boxes always have a
        ' source.
        Try
            'trai du lieu tu object len cac control
            With mvarObjCurrent

                ' gan gia tri moi len 
                Me.txtMaTK3.Text = .MaTK3
                Me.txtGhiChu.Text = .GhiChu
                Me.txtSoPhong.Text = .SoPhong
                ' A non-zero TongSo gets group separators and two decimals, so 1234567.5 shows as
                ' "1,234,567.50" and 0.5 as ".50" under a culture with comma grouping; zero shows
                ' "0".
                Me.txtTongSo.Text = IIf(.TongSo <> 0, .TongSo.ToString("###,###,###,###.00"), 0)

            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "View_DOANH_THU_Cls", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End Try
    End Function

    Friend Function TakeObject() As Boolean
        'khai bao object
        Try
            'Trai gia tri tu control vao object
            With mvarObjCurrent

                ' gan gia tri moi len 
                .MaTK3 = Me.txtMaTK3.Text.Trim
                .GhiChu = Me.txtGhiChu.Text.Trim
                .SoPhong = Me.txtSoPhong.Text.Trim
                ' Trimmed text is copied back and an empty TongSo becomes 0; a value CDbl cannot
                ' parse raises an exception, shows a message and returns the default False, which
                ' makes UpdateObject stop before Save.
                .TongSo = If(txtTongSo.Text.Trim <> "", CDbl(Me.txtTongSo.Text.Trim), 0)

            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Function

    Public Function PrepareControls() As Boolean
        Try

            'Fill gia tri vao cac combox neu can

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Function

    Protected Friend Function ResetControls() As Boolean
        Try
            Me.txtGhiChu.Text = ""
            Me.txtSoPhong.Text = ""
            ' TongSo is reset to "0", not blank, and txtMaTK3 is left as it is.
            Me.txtTongSo.Text = "0"

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Case-insensitive substring search over every cell's displayed text, starting at
    ''' SerarchRowStart. A hit selects the row through mConts.SelectDataRow and moves the start past
    ''' it, so with matches in rows 2 and 5 the clicks select row 2, then row 5, then nothing until
    ''' the search text changes.
    ''' </summary>
    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        Dim mStr As String

        mStr = Me.txtFind.Text.Trim.ToUpper
        If mStr.Length = 0 Then Exit Sub

        Dim iRow As Integer
        For iRow = SerarchRowStart To Grid.DataRows.Count - 1
            Dim mRow As Xceed.Grid.DataRow = Grid.DataRows(iRow)
            Dim cell As Xceed.Grid.Cell
            For Each cell In mRow.Cells
                ' GetTextToPaint compares the text as displayed, so numeric cells match in their
                ' formatted form.
                If cell.GetTextToPaint.ToUpper.IndexOf(mStr) >= 0 Then
                    mConts.SelectDataRow(Grid, mRow)

                    Me.SerarchRowStart = iRow + 1
                    Exit Sub
                End If
            Next
        Next
    End Sub


    Private Sub txtFind_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFind.KeyPress
        'If press Enter key then search
        If Asc(e.KeyChar) = 13 Then
            cmdFind_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub txtFind_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFind.TextChanged
        cmdFind.Enabled = Me.txtFind.Text.Trim.Length > 0
        ' Any change to the search text restarts the search from the first row.
        Me.SerarchRowStart = 0
    End Sub



    Private Sub mnuFileUpdateObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileUpdateObject.Click
        UpdateObject()
    End Sub

    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        cmdClose_Click(Nothing, Nothing)
    End Sub

    Private Sub mnuFileRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileRefresh.Click
        RefreshData()
    End Sub

    ''' <summary>
    ''' Replaces the current object with a fresh one holding SET_DEF_VAL defaults and displays it;
    ''' its reference differs from CurrRow.Tag, so the next UpdateObject treats it as new.
    ''' </summary>
    Private Function InsertObject() As Boolean
        MsgBox("Kiem tra lai function Insert")
        mvarObjCurrent = New View_DOANH_THU_Cls
        mvarObjCurrent.SET_DEF_VAL()

        'Show a new blank object for add New
        ShowObject()

    End Function


    ''' <summary>
    ''' Validates, copies the text boxes into the object, gives it the collection's DataIOMethod,
    ''' TableName and Title, then saves. Returns the Save result, or the default False when
    ''' validation or TakeObject stops it.
    ''' </summary>
    Private Function UpdateObject() As Boolean
        Dim mAddingNewObj As Boolean
        Dim mResult As Boolean

        MsgBox("Kiem tra lai function Update")

        'Kiem tra hop le truoc khi Update
        If CheckValid() = False Then Exit Function

        mResult = TakeObject()
        If mResult = False Then
            Exit Function
        End If

        mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
        mvarObjCurrent.TableName = mvarCol.TableName
        mvarObjCurrent.Title = mvarCol.Title
        ' New when no row is current or the current row holds another object, for example after
        ' InsertObject or after a successful save has replaced mvarObjCurrent.
        mAddingNewObj = CurrRow Is Nothing OrElse CurrRow.Tag IsNot mvarObjCurrent
        mResult = mvarObjCurrent.Save()

        ' Only a successfully saved new object joins the collection, and its row is appended at
        ' the bottom.
        If mResult And mAddingNewObj Then
            mvarCol.Add(mvarObjCurrent)
        End If

        If mResult Then
            If mAddingNewObj Then
                Me.ShowToXceedGrid(mvarObjCurrent)
            Else
                ShowToXceedGrid(mvarObjCurrent, CurrRow)
            End If

            'Get a New Object and Init Value
            mvarObjCurrent = New View_DOANH_THU_Cls
            ' After a save the form moves to a fresh object carrying the collection's settings, so
            ' the next OK adds a record instead of editing the one just saved.
            mvarObjCurrent.SET_DEF_VAL()
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            'Show a new blank object for add New
            ShowObject()
        Else
            If mAddingNewObj Then
                Exit Function
            Else
                ' A failed edit of an existing row reloads the object, which discards the values
                ' TakeObject copied in; a failed new object keeps what was typed.
                mvarObjCurrent.Load()
            End If
        End If
        Return mResult
    End Function

    Private Function DeleteObject() As Boolean

    End Function

    Private Sub mnuFileInsertObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileInsertObject.Click
        Me.InsertObject()
    End Sub

    Private Sub mnuFileDeleteObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileDeleteObject.Click
        Me.DeleteObject()
    End Sub


End Class
