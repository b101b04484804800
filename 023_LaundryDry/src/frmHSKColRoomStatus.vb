' Shows and edits a day's housekeeping room-status sheet for one floor, or for all floors, in an
' Xceed grid. cmdShow_Click loads saved rows for the chosen date and floor. When none exist, it
' builds one BHSKRoomStatus per room in ColPhong through PrepareData, which derives the occupancy,
' clean/dirty, departure, arrival and block flags. The grid's current-cell, current-row and
' current-column handlers record where the user is, so each cell edit flows through
' UpdateDataOnGrid into the row's status object and is saved at once. Save, Clear Dirty, Refresh
' and Delete then act on mCol and the grid rows. Callers must assign mCol and ColPhong before the
' user presses Show.
Imports Xceed.Grid
Imports Xceed.Utils
Imports Xceed.Grid.Printing
Imports BSHotelSercurity.BSHSubFunctions


''' <summary>
''' A dialog form: OK and Cancel only set DialogResult, so the caller reads mCol and the room data
''' back after it closes.
''' </summary>
Public Class frmHSKColRoomStatus
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Holds the status object behind the grid's current row, taken from that row's Tag.
    ''' UpdateDataOnGrid ignores edits while it is Nothing, as it is on the blank row appended after
    ''' Show.
    ''' </summary>
    Dim mObjCurrentOnGrid As BHSKRoomStatus
    ''' <summary>
    ''' Supplied by the caller. Its DBWork, DataIOMethod and NguoiDung are copied onto every status
    ''' object PrepareData creates, and its counters feed the window title.
    ''' </summary>
    Public mCol As BHSKColRoomStatus
    Public mObject As BHSKRoomStatus
    ''' <summary>
    ''' Culture name applied to the UI thread before InitializeComponent runs, so the designer's
    ''' resources load in that language.
    ''' </summary>
    Dim sPreferredUICulture As String


    ''' <summary>
    ''' Reads the preferred language from the registry. The culture must be set before
    ''' InitializeComponent for localized resources to be picked up.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Licenser.LicenseKey = "XXXXX-XXXXX-XXXXX-XXXX"

        sPreferredUICulture = IxdaLio.BNHDefineApps.ReadRegistryKeyLangauge
        Try
            ' An unrecognized culture name makes the CultureInfo constructor throw. The catch then
            ' falls back to the invariant culture, and False turns off user overrides.
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sPreferredUICulture)
        Catch
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
    ''' <summary>
    ''' Takes the culture name from the caller instead of the registry. The ByRef argument is only
    ''' read, never changed.
    ''' </summary>
    Public Sub New(ByRef sUI As String)
        MyBase.New()
        sPreferredUICulture = sUI
        Try
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sPreferredUICulture)
        Catch
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
#End Region

#Region " My Grid Designation "
    ''' <summary>
    ''' These three fields are declared WithEvents. Assigning a new cell to CurrCell in
    ''' Grid_CurrentCellChanged moves the ValueChanged, ValueChanging and EditEntered handlers onto
    ''' that cell.
    ''' </summary>
    Private WithEvents CurrCell As Xceed.Grid.Cell
    Private WithEvents CurrRow As Xceed.Grid.DataRow
    Private WithEvents CurrCol As Xceed.Grid.Column
    ''' <summary>
    ''' While True, the current-cell, current-row and current-column handlers return at once. It is
    ''' raised while PrepareGrid builds columns and while cmdDelete_Click clears the rows.
    ''' </summary>
    Private Is_Preparing As Boolean = False
    Private Is_PreparingGrid As Boolean
    ''' <summary>
    ''' The room list that cmdShow_Click walks when no saved status exists for the date.
    ''' cmdClearDirty_Click also updates it so it stays in step with the database.
    ''' </summary>
    Private mvarColPhong As BLFOPhong05.BFOColPhongMini

    Public Property ColPhong() As BLFOPhong05.BFOColPhongMini
        Get
            Return mvarColPhong
        End Get
        Set(ByVal Value As BLFOPhong05.BFOColPhongMini)
            mvarColPhong = Value
        End Set
    End Property


    ''' <summary>
    ''' Builds a wrapped, centered header row and thirteen columns, with widths given as sixteenths
    ''' of the grid's width. For example, an 800-pixel grid gives 50 per sixteenth: R.No gets 70,
    ''' each of the eleven flag columns gets 55 and Remark gets 100, which totals 775. Returns True
    ''' on success. After an error it shows a message and returns False, the default value of the
    ''' function.
    ''' </summary>
    Function PrepareGrid() As Boolean
        Dim vrow As New ColumnManagerRow
        Is_Preparing = True
        Try
            Grid.ReadOnly = False
            Dim bRateWidth As Integer = Grid.Width
            ' Gives the header 1.5 times its default height. AutoHeightMode.AllContent then lets
            ' it grow further when wrapped titles need more room.
            vrow.Height *= 1.5
            vrow.WordWrap = True
            vrow.VerticalAlignment = Xceed.Grid.VerticalAlignment.Center
            vrow.HorizontalAlignment = Xceed.Grid.HorizontalAlignment.Center
            vrow.AutoHeightMode = Xceed.Grid.AutoHeightMode.AllContent
            ' Keeps the header row from taking focus, so the current-row handler only ever sees
            ' data rows.
            vrow.CanBeCurrent = False

            Grid.FixedHeaderRows.Add(vrow)

            Grid.Columns.Add(New Column("R.No", GetType(System.String)))
            Grid.Columns("R.No").Width = CType(1.4 * bRateWidth / 16, Integer)
            Grid.Columns("R.No").Title = "R.No"
            ' R.No, OCC, ED and OOO are read-only because they come from the room and stay data.
            ' VD, VC, EA, OOS, SO, LB, NB, XB and Remark remain editable.
            Grid.Columns("R.No").ReadOnly = True

            Grid.Columns.Add(New Column("OCC", GetType(System.Boolean)))
            Grid.Columns("OCC").Width = CType(1.1 * bRateWidth / 16, Integer)
            Grid.Columns("OCC").Title = "OCC"
            Grid.Columns("OCC").ReadOnly = True

            Grid.Columns.Add(New Column("ED", GetType(System.Boolean)))
            Grid.Columns("ED").Width = CType(1.1 * bRateWidth / 16, Integer)
            Grid.Columns("ED").Title = "ED"
            Grid.Columns("ED").ReadOnly = True

            Grid.Columns.Add(New Column("VD", GetType(System.Boolean)))
            Grid.Columns("VD").Width = CType(1.1 * bRateWidth / 16, Integer)
            Grid.Columns("VD").Title = "VD"

            Grid.Columns.Add(New Column("VC", GetType(System.Boolean)))
            Grid.Columns("VC").Width = CType(1.1 * bRateWidth / 16, Integer)
            Grid.Columns("VC").Title = "VC"

            Grid.Columns.Add(New Column("EA", GetType(System.Boolean)))
            Grid.Columns("EA").Width = CType(1.1 * bRateWidth / 16, Integer)
            Grid.Columns("EA").Title = "EA"

            Grid.Columns.Add(New Column("OOO", GetType(System.Boolean)))
            Grid.Columns("OOO").Width = CType(1.1 * bRateWidth / 16, Integer)
            Grid.Columns("OOO").Title = "OOO"
            Grid.Columns("OOO").ReadOnly = True

            Grid.Columns.Add(New Column("OOS", GetType(System.Boolean)))
            Grid.Columns("OOS").Width = CType(1.1 * bRateWidth / 16, Integer)
            Grid.Columns("OOS").Title = "OOS"

            Grid.Columns.Add(New Column("SO", GetType(System.Boolean)))
            Grid.Columns("SO").Width = CType(1.1 * bRateWidth / 16, Integer)
            Grid.Columns("SO").Title = "SO"

            Grid.Columns.Add(New Column("LB", GetType(System.Boolean)))
            Grid.Columns("LB").Width = CType(1.1 * bRateWidth / 16, Integer)
            Grid.Columns("LB").Title = "LB"

            Grid.Columns.Add(New Column("NB", GetType(System.Boolean)))
            Grid.Columns("NB").Width = CType(1.1 * bRateWidth / 16, Integer)
            Grid.Columns("NB").Title = "NB"

            Grid.Columns.Add(New Column("XB", GetType(System.Boolean)))
            Grid.Columns("XB").Width = CType(1.1 * bRateWidth / 16, Integer)
            Grid.Columns("XB").Title = "XB"

            Grid.Columns.Add(New Column("Remark", GetType(System.String)))
            Grid.Columns("Remark").Width = CType(2 * bRateWidth / 16, Integer)
            Grid.Columns("Remark").Title = "Remark"

            ' Multi-row selection is what cmdDelete_Click relies on when it checks IsSelected on
            ' each row.
            Grid.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended

            Is_Preparing = False
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Is_Preparing = False
        End Try
    End Function

    ''' <summary>
    ''' Called from CurrCell_ValueChanged. Uses CurrCol.FieldName to choose which property of
    ''' mObjCurrentOnGrid receives the new cell value, applies the VD/VC rules on the grid row,
    ''' saves the object at once and enables OK. Returns True, or False after an error message. It
    ''' depends on the current cell, column and row handlers having run first.
    ''' </summary>
    Private Function UpdateDataOnGrid() As Boolean
        Try
            If Not mObjCurrentOnGrid Is Nothing Then
                ' Select Case True runs only the first case whose comparison is True, so each edit
                ' updates exactly one field.
                Select Case True
                    Case CurrCol.FieldName = "EA"
                        mObjCurrentOnGrid.EA = CBool(CurrCell.Value)
                    Case CurrCol.FieldName = "ED"
                        mObjCurrentOnGrid.ED = CBool(CurrCell.Value)
                    Case CurrCol.FieldName = "OCC"
                        mObjCurrentOnGrid.OCC = CBool(CurrCell.Value)
                        ' Ticking OCC clears the VC cell in the grid, but only the grid cell; the
                        ' object's VC is left as it was.
                        If mObjCurrentOnGrid.OCC Then
                            CType(CurrRow, CellRow).Cells("VC").Value = False
                        End If

                    Case CurrCol.FieldName = "VD"
                        mObjCurrentOnGrid.VD = CBool(CurrCell.Value)
                        ' The VD and VC cells mirror each other: ticking VD sets the VC cell to
                        ' False, and unticking VD sets it to True. The object's VC changes only
                        ' when VD becomes True.
                        CType(CurrRow, CellRow).Cells("VC").Value = Not mObjCurrentOnGrid.VD
                        If mObjCurrentOnGrid.VD Then
                            mObjCurrentOnGrid.VC = Not mObjCurrentOnGrid.VD
                        End If
                        ' A room ticked OCC, ED or EA in the grid cannot be VD or VC. For example,
                        ' on a row with ED ticked, ticking VD first sets VD to True, then this
                        ' branch resets both VD and VC to False in the object and in the grid.
                        If CType(CurrRow, CellRow).Cells("OCC").Value Or _
                                   CType(CurrRow, CellRow).Cells("ED").Value Or _
                        CType(CurrRow, CellRow).Cells("EA").Value Then
                            mObjCurrentOnGrid.VC = False
                            mObjCurrentOnGrid.VD = False
                            CType(CurrRow, CellRow).Cells("VC").Value = mObjCurrentOnGrid.VC
                            CType(CurrRow, CellRow).Cells("VD").Value = mObjCurrentOnGrid.VD
                        End If

                    ' The mirror image of the VD case: VC drives the VD cell, and the same
                    ' OCC/ED/EA check then clears both flags.
                    Case CurrCol.FieldName = "VC"
                        mObjCurrentOnGrid.VC = CBool(CurrCell.Value)
                        CType(CurrRow, CellRow).Cells("VD").Value = Not mObjCurrentOnGrid.VC
                        If mObjCurrentOnGrid.VC Then
                            mObjCurrentOnGrid.VD = Not mObjCurrentOnGrid.VC
                        End If
                        If CType(CurrRow, CellRow).Cells("OCC").Value Or _
                                    CType(CurrRow, CellRow).Cells("ED").Value Or _
                        CType(CurrRow, CellRow).Cells("EA").Value Then
                            mObjCurrentOnGrid.VC = False
                            mObjCurrentOnGrid.VD = False
                            CType(CurrRow, CellRow).Cells("VC").Value = mObjCurrentOnGrid.VC
                            CType(CurrRow, CellRow).Cells("VD").Value = mObjCurrentOnGrid.VD
                        End If

                    ' Putting a room out of order clears its VD and VC cells in the grid only; the
                    ' object's flags are not changed here.
                    Case CurrCol.FieldName = "OOO"
                        mObjCurrentOnGrid.OOO = CBool(CurrCell.Value)
                        CType(CurrRow, CellRow).Cells("VD").Value = False
                        CType(CurrRow, CellRow).Cells("VC").Value = False

                    Case CurrCol.FieldName = "OOS"
                        mObjCurrentOnGrid.OOS = CBool(CurrCell.Value)
                    Case CurrCol.FieldName = "SO"
                        mObjCurrentOnGrid.SO = CBool(CurrCell.Value)
                    Case CurrCol.FieldName = "LB"
                        mObjCurrentOnGrid.LB = CBool(CurrCell.Value)
                    Case CurrCol.FieldName = "NB"
                        mObjCurrentOnGrid.NB = CBool(CurrCell.Value)
                    Case CurrCol.FieldName = "XB"
                        mObjCurrentOnGrid.XB = CBool(CurrCell.Value)
                    Case CurrCol.FieldName = "Remark"
                        ' The Remark column maps to the object's GhiChu field.
                        mObjCurrentOnGrid.GhiChu = CStr(CurrCell.Value)

                End Select

                ' Each single cell change is written to the database right away, so edits last
                ' even if Save is never pressed.
                mObjCurrentOnGrid.Save()
                cmdOk.Enabled = True
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Clears mCol, reads the server date, then loads saved rows for the floor across the whole day
    ''' typed in txtNgayThang. When nothing is saved yet, it builds rows from ColPhong: a floor of
    ''' zero or less takes every room whose Parent is 0, and any other floor takes only those rooms
    ''' on that floor. It then refills the grid, updates the title totals and enables the action
    ''' buttons. Any conversion or load error restores the cursor and shows a message.
    ''' </summary>
    Private Sub cmdShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShow.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            If Not mCol Is Nothing Then
                Call mCol.RemoveAll()
            End If
            Dim dServer As Date
            BSHotelSercurity.BSHSubFunctions.GetServeDate(dServer, mCol.DBWork)
            ' Adding 23:59:59 to the entered date makes the range run from midnight to the last
            ' second of that day.
            mCol.LoadByNgayThangAndFloor(CDate(Me.txtNgayThang.Text.Trim), CDate(Me.txtNgayThang.Text.Trim).Add(New System.TimeSpan(23, 59, 59)), CInt(Me.txtFloor.Text.Trim))
            Dim mObj As BHSKRoomStatus
            If mCol.Count = 0 Then
                Dim iCountFloor As Integer
                Try
                    iCountFloor = CInt(Me.txtFloor.Text)
                Catch ex As Exception
                    iCountFloor = 0
                End Try
                If iCountFloor <= 0 Then
                    Dim mObjPhong As BLFOPhong05.BFOPhongMini
                    For Each mObjPhong In Me.mvarColPhong
                        If mObjPhong.Parent = 0 Then
                            ' PrepareData returns False after an error, so that room is skipped
                            ' rather than added half-built.
                            If PrepareData(mObj, mObjPhong, dServer) Then
                                mObj.Supervisor = Me.txtSections.Text.Trim
                                mCol.Add(mObj)
                            End If
                        End If
                    Next

                Else
                    For Each mObjPhong As BLFOPhong05.BFOPhongMini In Me.mvarColPhong
                        ' The floor text is converted with CDbl to compare against the room's
                        ' Floor value, and Parent must still be 0.
                        If mObjPhong.Floor = CDbl(Me.txtFloor.Text.Trim) And mObjPhong.Parent = 0 Then
                            If PrepareData(mObj, mObjPhong, dServer) Then
                                mObj.Supervisor = Me.txtSections.Text.Trim
                                mCol.Add(mObj)
                            End If
                        End If
                    Next
                End If
            End If

            ' Removes the first Count − 1 rows. For example, with 5 rows the loop runs for i = 0
            ' to 3 and removes four rows from the front, leaving one.
            If Grid.DataRows.Count > 0 Then
                For i As Integer = 0 To Grid.DataRows.Count - 2
                    Grid.DataRows.RemoveAt(0)
                Next
            End If
            ' ShowToXceedGrid fills the grid from the collection. The other handlers later read
            ' each row's status object back from its Tag.
            mCol.ShowToXceedGrid(Grid)
            Me.Text = "Room Status: Total OCC:" & mCol.CountOCC & " - Total VD: " & mCol.CountVD & " Total VC: " & mCol.CountVC & " - Total OOO: " & mCol.CountOOO
            Dim fRow As Xceed.Grid.DataRow
            ' Appends one empty row after the data. Its Tag is Nothing, so the Clear Dirty,
            ' Refresh and Delete loops skip it and UpdateDataOnGrid ignores edits made in it.
            fRow = Grid.DataRows.AddNew
            fRow.BeginEdit()
            fRow.EndEdit()
            ' A supervisor stored on the first loaded record takes the place of whatever is typed
            ' in txtSections.
            If mCol.Count > 0 AndAlso mCol.Item(0).Supervisor.Trim <> "" Then
                Me.txtSections.Text = mCol.Item(0).Supervisor.Trim
            End If
            Me.Cursor = Cursors.Default
            ' These buttons are enabled only once a Show has succeeded, because they all work on
            ' the rows it produced.
            Me.cmdClearDirty.Enabled = True
            Me.cmdSave.Enabled = True
            Me.cmdRefresh.Enabled = True
            Me.cmdSave.Visible = True
            Me.cmdDelete.Enabled = True
            Me.cmdDelete.Visible = True
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Creates a new status object in mObj (ByRef output) for room mO and copies the collection's
    ''' database context onto it. It then reloads the room and derives the flags. An occupied room
    ''' is ED if its stay departs on the server date, otherwise OCC. A vacant room is VC if clean,
    ''' otherwise VD, and a vacant clean room becomes EA instead of VC when a reservation is
    ''' assigned to it for that date. Block status is applied last. Returns True, or False after an
    ''' error message.
    ''' </summary>
    Function PrepareData(ByRef mObj As BHSKRoomStatus, ByRef mO As BLFOPhong05.BFOPhongMini, ByRef dServer As Date) As Boolean
        Try
            mObj = New BHSKRoomStatus
            mObj.DBWork = mCol.DBWork
            mObj.DataIOMethod = mCol.DataIOMethod
            mObj.NguoiDung = mCol.NguoiDung

            mO.Load()
            ' The room is reloaded and its current state checked before TrangThai and SachBan are
            ' read below, so the derived flags follow the database rather than the cached list.
            mO.KiemTraTrangThaiPhongHienTai()
            mObj.Room = mO
            ' Stamped with the date typed in the form. cmdSave_Click later replaces it with the
            ' server date.
            mObj.NgayThang = CDate(Me.txtNgayThang.Text.Trim)
            mObj.RoomNo = mO.So

            If mO.TrangThai = BLFOPhong05.BFOPhongMini.TypeTrangThaiCoKhongKhach.CoKhach Then
                Dim mInHouse As New BFOInHouseRoom05.BFOInHouseMini
                mInHouse.DBWork = mCol.DBWork
                mInHouse.Room = mObj.RoomNo
                mInHouse.LoadByRoom(mObj.Room.So, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Experiod)
                ' The remark starts as the special requests of the room's in-house stay found by
                ' LoadByRoom.
                mObj.GhiChu = BFOInHouseRoom05.BFOInHouseRoom.GetSpecials(mCol.DBWork, mInHouse.ID)
                ' Comparing only the date parts: a stay whose departure date equals the server
                ' date makes the room ED, with OCC, VD and VC all cleared.
                If mInHouse.DepartureDate.Date = dServer.Date Then
                    mObj.ED = True
                    mObj.OCC = False
                    mObj.VD = False
                    mObj.VC = False
                    ' The arrival lookup runs only when mLib1.nIDKhachHang is not 2. Otherwise EA
                    ' keeps whatever value a new object starts with.
                    If mLib1.nIDKhachHang <> 2 Then
                        Dim mArrival As New BFOInHouseRoom05.BFOInHouseMini
                        mArrival.DBWork = mCol.DBWork
                        mArrival.Room = mObj.RoomNo
                        mArrival.LoadByRoomAssigned(mObj.Room.So, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Reservation, dServer)
                        ' An ID of 0 means no reservation was found for this room on the server
                        ' date.
                        If mArrival.ID <> 0 Then
                            mObj.EA = True
                        Else
                            mObj.EA = False
                        End If
                    End If

                Else
                    mObj.ED = False
                    mObj.OCC = True
                    mObj.VD = False
                    mObj.VC = False
                    mObj.EA = False
                End If
            Else
                mObj.OCC = False
                If mO.SachBan = BLFOPhong05.BFOPhongMini.TypePhongSachBan.Sach Then

                    mObj.VD = False
                    mObj.VC = True
                    mObj.ED = False
                    If mLib1.nIDKhachHang <> 2 Then

                        Dim mArrival As New BFOInHouseRoom05.BFOInHouseMini
                        mArrival.DBWork = mCol.DBWork
                        mArrival.Room = mObj.RoomNo
                        mArrival.LoadByRoomAssigned(mObj.Room.So, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Reservation, dServer)
                        If mArrival.ID <> 0 Then
                            ' In a vacant clean room an expected arrival replaces VC with EA, and
                            ' the remark comes from the arrival's special requests.
                            mObj.GhiChu = BFOInHouseRoom05.BFOInHouseRoom.GetSpecials(mCol.DBWork, mArrival.ID)
                            mObj.EA = True
                            mObj.VC = False
                        Else
                            mObj.EA = False
                        End If
                    End If
                Else
                    ' A vacant room that is not clean is VD, with no arrival check.
                    mObj.VD = True
                    mObj.VC = False
                    mObj.ED = False
                    mObj.EA = False
                End If

            End If
            Dim iBlocks As Integer = 0
            ' The block lookup result is compared with mLib1's option IDs. Any other value leaves
            ' OOO and OOS untouched.
            iBlocks = BHSKBlockRooms.GetOOOsOOSs(mObj.DBWork, dServer, mO.So.Trim)
            Select Case iBlocks
                Case mLib1.mOptIDOOO
                    ' OOO clears OCC, VD and VC but leaves ED and EA. OOS only sets OOS and leaves
                    ' the occupancy flags as derived above.
                    mObj.OOO = True
                    mObj.OOS = False
                    mObj.OCC = False
                    mObj.VD = False
                    mObj.VC = False
                Case mLib1.mOptIDOOS
                    mObj.OOO = False
                    mObj.OOS = True
                Case mLib1.mOptIDOK
                    mObj.OOO = False
                    mObj.OOS = False

            End Select
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Repeats PrepareData's arrival lookup for an existing status object. On a match it sets EA
    ''' and takes the remark from the reservation, otherwise it clears EA. Returns True when the
    ''' lookup runs. It returns False, the default, when mLib1.nIDKhachHang is 2 or after an error.
    ''' cmdRefresh_Click ignores the return value.
    ''' </summary>
    Private Function CheckEAStatus(ByRef mObj As BHSKRoomStatus, ByRef dServer As Date) As Boolean
        Try
            If mLib1.nIDKhachHang <> 2 Then
                Dim mInHouse As New BFOInHouseRoom05.BFOInHouseMini
                mInHouse.DBWork = mCol.DBWork
                mInHouse.Room = mObj.RoomNo
                mInHouse.LoadByRoomAssigned(mObj.Room.So, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Reservation, dServer)
                If mInHouse.ID <> 0 Then
                    mObj.GhiChu = BFOInHouseRoom05.BFOInHouseRoom.GetSpecials(mCol.DBWork, mInHouse.ID)
                    mObj.EA = True
                Else
                    mObj.EA = False
                End If
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub Grid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.CurrentCellChanged
        If Is_Preparing Then Exit Sub
        ' Rebinding CurrCell here is what routes the new cell's ValueChanged event to
        ' UpdateDataOnGrid.
        CurrCell = Grid.CurrentCell
        If Is_PreparingGrid Then Exit Sub

    End Sub
    Private Sub Grid_CurrentColumnChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.CurrentColumnChanged
        If Is_Preparing Then Exit Sub
        ' UpdateDataOnGrid reads this column's FieldName to decide which flag an edit changes.
        CurrCol = Grid.CurrentColumn
    End Sub
    Private Sub Grid_CurrentRowChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.CurrentRowChanged
        Try
            If Is_Preparing Then Exit Sub
            CurrRow = CType(Grid.CurrentRow, DataRow)
            ' The Tag carries the row's BHSKRoomStatus, as the other handlers also read it. On the
            ' blank trailing row this yields Nothing, which turns edits off.
            mObjCurrentOnGrid = CType(CurrRow.Tag, BHSKRoomStatus)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' UpdateDataOnGrid enables this button after it saves an edit.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub CurrCell_EditEntered(ByVal sender As Object, ByVal e As System.EventArgs) Handles CurrCell.EditEntered
        If Is_PreparingGrid Then Exit Sub

    End Sub

    Private Sub CurrCell_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CurrCell.ValueChanged
        Try
            If Is_PreparingGrid Then Exit Sub
            ' Fires only for the cell CurrCell points to, which is the current cell, so
            ' UpdateDataOnGrid can use CurrCol and CurrRow safely.
            UpdateDataOnGrid()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Refused when the collection is read-only. Otherwise it stamps every record with the server
    ''' date and the supervisor text, saves it, and writes the room's clean/dirty and occupied state
    ''' back to the room table. VC marks the room clean and VD marks it dirty; with neither set, the
    ''' clean/dirty state is left alone. OCC marks the room occupied, and any other record marks it
    ''' not occupied. The form is then reset until the next Show.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try


            If mCol.IsReadOnly Then
                MessageBox.Show("Sorry! Your request is not allowed!", "Room Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Dim dServer As Date
            BSHotelSercurity.BSHSubFunctions.GetServeDate(dServer, mCol.DBWork)
            For Each mObj As BHSKRoomStatus In mCol
                mObj.NgayThang = dServer
                mObj.Supervisor = Me.txtSections.Text.Trim
                mObj.Save()
                If mObj.VC Then
                    BLFOPhong05.BFOPhongMini.UpdateTrangThaiPhongSachBan(mCol.DBWork, BLFOPhong05.BFOPhongMini.TypePhongSachBan.Sach, mObj.RoomNo)
                End If
                If mObj.VD Then
                    BLFOPhong05.BFOPhongMini.UpdateTrangThaiPhongSachBan(mCol.DBWork, BLFOPhong05.BFOPhongMini.TypePhongSachBan.BAN, mObj.RoomNo)
                End If

                If mObj.OCC Then
                    BLFOPhong05.BFOPhongMini.UpdateTrangThaiPhong(mCol.DBWork, BLFOPhong05.BFOPhongMini.TypeTrangThaiCoKhongKhach.CoKhach, mObj.RoomNo)
                Else
                    BLFOPhong05.BFOPhongMini.UpdateTrangThaiPhong(mCol.DBWork, BLFOPhong05.BFOPhongMini.TypeTrangThaiCoKhongKhach.ChuaLenKhach, mObj.RoomNo)
                End If
            Next
            ' Flips the button's current state, so a Save that started enabled leaves it disabled.
            Me.cmdSave.Enabled = Not Me.cmdSave.Enabled
            Me.txtFloor.SelectAll()
            Me.txtSections.Text = ""
            Me.cmdRefresh.Enabled = False
            Me.cmdClearDirty.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub txtFloor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFloor.TextChanged
        ' Show is possible only once a floor has been typed, since cmdShow_Click converts that
        ' text to a number.
        Me.cmdShow.Enabled = (Me.txtFloor.Text.Trim <> "")
    End Sub

    ''' <summary>
    ''' After confirmation, every VD room in the grid is marked clean in the room table and in the
    ''' cached ColPhong entry. Its status object is switched from VD to VC and the row redrawn. The
    ''' status objects themselves are not saved here; cmdSave_Click persists them.
    ''' </summary>
    Private Sub cmdClearDirty_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClearDirty.Click
        Try
            If mCol.IsReadOnly Then
                MessageBox.Show("Sorry! Your request is not allowed!", "Room Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' The OK button is the default, so pressing Enter confirms.
            If MessageBox.Show("Are you sure Clear All Dirty Rooms?", "Confirmation", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Cancel Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            For Each xRow As DataRow In Grid.DataRows
                Dim mObj As BHSKRoomStatus = CType(xRow.Tag, BHSKRoomStatus)
                If Not mObj Is Nothing Then
                    If mObj.VD Then
                        BLFOPhong05.BFOPhong.UpdateTrangThaiPhongSachBan(mCol.DBWork, BLFOPhong05.BFOPhong.TypePhongSachBan.Sach, mObj.Room.So.Trim)
                        Dim mPhong As BLFOPhong05.BFOPhongMini = mvarColPhong.TimPhongTheoSo(mObj.Room.So.Trim)
                        If Not mPhong Is Nothing Then
                            ' The cached room is updated only if it was found and has a nonzero
                            ' ID.
                            If mPhong.ID <> 0 Then mPhong.SachBan = BLFOPhong05.BFOPhongMini.TypePhongSachBan.Sach
                        End If
                        mObj.VD = False
                        mObj.VC = True
                    End If
                    mObj.ShowToXceedGrid(xRow)
                End If
            Next
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes every grid row's flags from the database without saving them. The order is: block
    ''' status first, then the in-house stay (departure today gives ED, otherwise OCC), then the
    ''' room's clean/dirty state, and finally the arrival check. It ends by redrawing each row and
    ''' recounting the totals in the title.
    ''' </summary>
    Private Sub cmdRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        Try


            Me.Cursor = Cursors.WaitCursor
            Dim dServer As Date
            BSHotelSercurity.BSHSubFunctions.GetServeDate(dServer, mCol.DBWork)
            For Each xRow As DataRow In Grid.DataRows
                Dim mObj As BHSKRoomStatus = CType(xRow.Tag, BHSKRoomStatus)
                If Not mObj Is Nothing Then
                    Dim mBLoCKRoom As New BLFOPhong05.BFOPhongMini
                    mBLoCKRoom.DBWork = mCol.DBWork
                    mBLoCKRoom.So = mObj.RoomNo
                    mBLoCKRoom.LoadBySo()
                    ' The block check runs only when the room number resolves to a room with a
                    ' nonzero ID.
                    If mBLoCKRoom.ID <> 0 Then
                        Dim iBlocks As Integer = 0
                        iBlocks = BHSKBlockRooms.GetOOOsOOSs(mObj.DBWork, dServer, mObj.RoomNo.Trim)
                        Select Case iBlocks
                            Case mLib1.mOptIDOOO
                                mObj.OOO = True
                                mObj.VC = False
                                mObj.VD = False
                                mObj.OOS = False
                                mObj.EA = False
                                mObj.ED = False
                            Case mLib1.mOptIDOOS
                                mObj.OOO = False
                                mObj.VC = False
                                mObj.VD = False
                                mObj.OOS = True
                                mObj.EA = False
                                mObj.ED = False
                            Case mLib1.mOptIDOK
                                mObj.OOO = False
                                mObj.OOS = False
                        End Select
                    End If
                    Dim mInHouse As New BFOInHouseRoom05.BFOInHouseMini
                    mInHouse.DBWork = mCol.DBWork
                    ' An in-house stay found here overrides the occupancy flags whatever the block
                    ' status. An OOO room with a guest still comes out OCC.
                    mInHouse.LoadByRoom(mObj.RoomNo, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Experiod)
                    If mInHouse.ID <> 0 Then
                        mObj.GhiChu = BFOInHouseRoom05.BFOInHouseRoom.GetSpecials(mCol.DBWork, mInHouse.ID)
                        If dServer.Date = mInHouse.DepartureDate.Date Then
                            mObj.OCC = False
                            mObj.VC = False
                            mObj.VD = False
                            mObj.EA = False
                            mObj.ED = True
                        Else
                            mObj.OCC = True
                            mObj.VC = False
                            mObj.VD = False
                            mObj.EA = False
                            mObj.ED = False
                        End If

                    Else
                        mObj.OCC = False
                        If mBLoCKRoom.SachBan = BLFOPhong05.BFOPhongMini.TypePhongSachBan.Sach Then
                            ' A blocked vacant room keeps VC and VD False. For example, an OOO
                            ' room that is clean stays OOO with VC off.
                            If Not mObj.OOO And Not mObj.OOS Then
                                mObj.VD = False
                                mObj.VC = True
                                mObj.ED = False
                            End If

                        Else
                            If Not mObj.OOO And Not mObj.OOS Then

                                mObj.VC = False
                                mObj.VD = True
                                mObj.ED = False
                            End If
                        End If
                    End If
                    ' The arrival check runs for VC and ED rooms. A VC room with an arrival
                    ' becomes EA only: VC goes from True to False and EA becomes True. An ED room
                    ' keeps ED and gains EA.
                    If mObj.VC = True Or mObj.ED = True Then
                        CheckEAStatus(mObj, dServer)
                        If mObj.VC = True And mObj.EA = True Then
                            mObj.VC = False
                        End If
                    End If
                    mObj.ShowToXceedGrid(xRow)
                End If
            Next
            Me.Text = "Room Status: Total OCC:" & mCol.CountOCC & " - Total VD: " & mCol.CountVD & " Total VC: " & mCol.CountVC & " - Total OOO: " & mCol.CountOOO
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, each selected row that carries a status object is deleted from the
    ''' database and removed from mCol. All grid rows are then cleared, so the remaining records
    ''' show again only after the next Show.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Try
            ' Button2 (Cancel) is the default, so pressing Enter does not delete.
            If MessageBox.Show("Are you sure delete this object?", "Room Status", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.OK Then
                Dim moList As New SortedList
                Dim i As Integer
                For Each xRow As Xceed.Grid.DataRow In Grid.DataRows
                    If xRow.IsSelected AndAlso Not xRow.Tag Is Nothing Then
                        Dim mObj As BHSKRoomStatus = CType(xRow.Tag, BHSKRoomStatus)
                        mObj.DBWork = mCol.DBWork
                        mObj.Delete()
                        mCol.Remove(mObj)
                        moList.Add(i, xRow)
                        i += 1
                    End If
                Next
                ' Raising Is_Preparing makes the current-cell, current-row and current-column
                ' handlers return early while every row is removed.
                Is_Preparing = True
                Grid.DataRows.Clear()
                Is_Preparing = False

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmHSKColRoomStatus_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Private Sub CurrCell_ValueChanging(ByVal sender As Object, ByVal e As Xceed.Grid.ValueChangingEventArgs) Handles CurrCell.ValueChanging
        Try

            If Is_PreparingGrid Then Exit Sub

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub Grid_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Grid.Validating
        Try

            If Is_PreparingGrid Then Exit Sub

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

End Class
