' Windows Forms dialog for a hotel supervisor check list: one sheet per date and floor, with
' header fields for supervisors and amenities and a grid of per-room AM and PM status lines. Show
' loads the saved sheet for the typed date and floor, or builds new lines from the room list. Each
' room's status comes from occupancy, SachBan, departures, assigned reservations and room blocks,
' and is written to the AM or PM side depending on whether the server time is past mvarTimeChange.
' Grid edits reach the current row's detail object through the WithEvents CurrCell, and status
' edits are also written to the room record by a stored procedure. OK copies the text boxes into
' the sheet; in input mode it saves the sheet and adds it to the owning collection, otherwise it
' closes the dialog with OK. Show relies on Col and ColPhong being assigned and on
' PrepareTimeChange and PrepareGrid having run; with no switch time set, mvarTimeChange stays zero
' and nearly every check falls on the PM side.
Option Strict Off
Option Explicit On

Imports SyviVex
Imports IxdaLio.ZENLETECDefineApps
Imports BLData60.ZENLETECBaseDataClass

Friend Class frmSupervisorCheckList
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Owning collection. cmdOk copies its connection, IO method, table name, title, report file
	''' and user onto each new sheet, and cmdShow and cmdDelete take the connection and IO method
	''' from it.
	''' </summary>
	Private mvarCol As BHSKColSupervisorCheckList
	''' <summary>
	''' Input mode. When True, OK saves the sheet if IsSaveInput is set, adds it to mvarCol and
	''' keeps the form open for another entry. When False, OK only closes the dialog with OK, and
	''' Load hides cmdNone.
	''' </summary>
	Private mvarInputData As Boolean
    ''' <summary>
    ''' Set while the grid is being built or cleared, so the current-cell, current-column and
    ''' current-row handlers ignore the events that setup raises.
    ''' </summary>
    Private Is_Preparing As Boolean = False
    ''' <summary>
    ''' The sheet being edited. cmdShow, cmdOk in input mode and cmdDelete replace it with a fresh
    ''' instance, so a reference taken earlier no longer points at the form's sheet after those
    ''' calls.
    ''' </summary>
    Dim mvarObjCurrent As BHSKSupervisorCheckList
    ''' <summary>
    ''' Read by cmdOk in input mode. When False, the sheet is added to mvarCol without Save being
    ''' called.
    ''' </summary>
    Dim mvarIsSaveInput As Boolean
    Dim mvarColNguoiDung As ZENLETEC_SECURYTY05.BSColNguoiDung
    ''' <summary>
    ''' Detail line of the grid's current row, taken from the row's Tag. UpdateDataOnGrid writes
    ''' cell edits into it and does nothing while it is Nothing.
    ''' </summary>
    Dim mObjCurrentOnGrid As BHSKDetailSupuvisorCheckList
    ''' <summary>
    ''' WithEvents: each assignment in Grid_CurrentCellChanged moves the ValueChanged subscription
    ''' to the new cell, so only edits to the current cell reach UpdateDataOnGrid.
    ''' </summary>
    Private WithEvents CurrCell As Xceed.Grid.Cell
    Private WithEvents CurrRow As Xceed.Grid.DataRow
    Private WithEvents CurrCol As Xceed.Grid.Column
    ''' <summary>
    ''' Room list that cmdShow walks to build lines for a sheet that has none. Only entries whose
    ''' Parent is isRoom become lines.
    ''' </summary>
    Private mvarColPhong As BLFOPhong05.BFOColPhongMini
    Private mvarColSystemOption As BLColHotelOptions
    ''' <summary>
    ''' Time of day that splits AM from PM. A server time later than this counts as PM and anything
    ''' else as AM in PrepareData, CreateDataPM, UpdateDataPM and cmdRefresh; UpdateDataAM and
    ''' ShowTextCaption test it the other way round.
    ''' </summary>
    Private mvarTimeChange As TimeSpan
    ''' <summary>
    ''' When set, cmdOk records this user on the sheet instead of the collection's user.
    ''' </summary>
    Private mvarUserLogin As ZENLETEC_SECURYTY05.BSNguoiDung

    ''' <summary>
    ''' PrepareTimeChange reads item 21 of this collection to get the switch time.
    ''' </summary>
    Property ColSystemOption() As BLColHotelOptions
        Get
            ColSystemOption = mvarColSystemOption
        End Get
        Set(ByVal Value As BLColHotelOptions)
            mvarColSystemOption = Value
        End Set
    End Property
    ''' <summary>
    ''' Can be assigned directly instead of being parsed from the system options by
    ''' PrepareTimeChange.
    ''' </summary>
    Property TimeChange() As TimeSpan
        Get
            TimeChange = mvarTimeChange
        End Get
        Set(ByVal Value As TimeSpan)
            mvarTimeChange = Value
        End Set
    End Property
    Property ColPhong() As BLFOPhong05.BFOColPhongMini
        Get
            ColPhong = mvarColPhong
        End Get
        Set(ByVal Value As BLFOPhong05.BFOColPhongMini)
            mvarColPhong = Value
        End Set
    End Property
    Property ColNguoiDung() As ZENLETEC_SECURYTY05.BSColNguoiDung
        Get
            ColNguoiDung = mvarColNguoiDung
        End Get
        Set(ByVal Value As ZENLETEC_SECURYTY05.BSColNguoiDung)
            mvarColNguoiDung = Value
        End Set
    End Property
    Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    Property UserLogin() As ZENLETEC_SECURYTY05.BSNguoiDung
        Get
            UserLogin = mvarUserLogin
        End Get
        Set(ByVal Value As ZENLETEC_SECURYTY05.BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property


    Public Property mObject() As BHSKSupervisorCheckList
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BHSKSupervisorCheckList)
            mvarObjCurrent = Value
        End Set
    End Property
    ''' <summary>
    ''' Rejects a read-only sheet and a date text that CDate cannot read; a blank date passes. Both
    ''' failure paths show a message and return False, which makes cmdOk stop before TakeObject
    ''' touches the sheet.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim sError As String
        Dim dNgayThang As Date

        Try
            ' cmdOk has just set IsReadOnly from the latest night charge date, so a sheet dated
            ' before that charge is refused here.
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                CheckValid = False
                Exit Function
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CheckValid = False
            Exit Function
        End Try
        
        ' Repeats the date parse so a text that CDate cannot read is refused; a blank box skips
        ' parsing and passes.
        Try
            If txtNgayThang.Text.Trim <> "" Then
                dNgayThang = CDate(txtNgayThang.Text.Trim)
            End If
        Catch ex As Exception
            sError = "NgayThang sai"
            GoTo Invalid
        End Try

        CheckValid = True
        Exit Function
' Reached only by the GoTo in the date parse. The message title comes from the collection, not
' from the sheet.
Invalid:
        MessageBox.Show(sError, Col.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        CheckValid = False

    End Function
    Public Property Col() As BHSKColSupervisorCheckList
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BHSKColSupervisorCheckList)
            mvarCol = Value
        End Set
    End Property
    ''' <summary>
    ''' Must be set before the form loads, because Load shows or hides cmdNone and rearranges the
    ''' buttons from it.
    ''' </summary>
    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    ''' <summary>
    ''' The order of steps matters. It fetches the latest night charge, parses the date and sets
    ''' IsReadOnly from the two. Then CheckValid reads that flag, and TakeObject copies the text
    ''' boxes into the sheet. Only after that does it save or close. A failing step shows a message,
    ''' or for TakeObject returns False, and leaves the form open with nothing saved.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim mDateLastestNightCharge As Date
        Dim dNgayThang As Date
        ' LastestNightCharge fills mDateLastestNightCharge and returns False when it fails; the
        ' save is then abandoned before anything else runs.
        If mvarObjCurrent.LastestNightCharge(mDateLastestNightCharge, mvarObjCurrent.DBWork) = False Then
            MessageBox.Show("Can't connect to server for check Night Auditor!", "Supervisor Check List", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' A bad date is caught here and the text is selected for retyping; only a date that parses
        ' goes on to the read-only comparison.
        Try
            If txtNgayThang.Text.Trim <> "" Then
                dNgayThang = CDate(txtNgayThang.Text.Trim)
            End If
        Catch ex As Exception
            MessageBox.Show("Invalid Date!", "Supervisor Check List", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtNgayThang.SelectAll()
            txtNgayThang.Focus()
            Exit Sub
        End Try
        ' A sheet dated before the latest night charge becomes read-only, so CheckValid below
        ' rejects the save; a later date clears it again. If the date box is blank, dNgayThang
        ' keeps its default of 1/1/0001, and any night charge date makes the sheet read-only.
        If mDateLastestNightCharge.Date > dNgayThang.Date Then
            mvarObjCurrent.IsReadOnly = True
        Else
            mvarObjCurrent.IsReadOnly = False
        End If
        If Not CheckValid() Then Exit Sub

        If Not TakeObject() Then Exit Sub

        ' A sheet loaded by cmdShow only received the connection and IO method, so input mode
        ' copies the rest of the collection's settings before saving.
        If mvarInputData Then
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            If mvarUserLogin Is Nothing Then
                mvarObjCurrent.NguoiDung = mvarCol.NguoiDung
            Else
                mvarObjCurrent.NguoiDung = mvarUserLogin
            End If

            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            ' Save runs only when IsSaveInput is True. In both cases the sheet is added to mvarCol
            ' next.
            If mvarIsSaveInput Then
                mvarObjCurrent.Save()
                Dim mServeDate As Date
                Call BSHotelSercurity.BSHSubFunctions.GetServeDate(mServeDate, mvarObjCurrent.DBWork)
            End If
            mvarCol.Add(mvarObjCurrent)

            ' A fresh sheet replaces the one just added, so the next entry does not overwrite it.
            ' ACCWork is copied here as well, which cmdShow and cmdDelete do not do.
            mvarObjCurrent = New BHSKSupervisorCheckList(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName

            ' ShowObject on the fresh sheet writes the server date and zeros into the boxes. OK,
            ' Refresh and Cancel stay disabled until cmdShow enables them again.
            Call ShowObject()

            cmdOk.Enabled = False
            cmdRefresh.Enabled = False
            cmdCancel.Enabled = False
        Else
            ' Outside input mode the sheet stays in mObject for the caller, and setting
            ' DialogResult closes a modally shown form.
            DialogResult = System.Windows.Forms.DialogResult.OK
        End If

    End Sub
	
	''' <summary>
	''' Closes with OK without validating or copying the text boxes into the sheet. Load shows this
	''' button only in input mode.
	''' </summary>
	Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
		DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub
	
	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
		DialogResult = System.Windows.Forms.DialogResult.Cancel
	End Sub

    ''' <summary>
    ''' Sets the thread's UI culture from ReadRegistryKeyLangauge before InitializeComponent, so the
    ''' form's localized resources load in that language. A culture name that CultureInfo rejects
    ''' falls back to the invariant culture.
    ''' </summary>
    Sub New()
        sPreferredUICulture = ReadRegistryKeyLangauge()
        Try
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sPreferredUICulture)
        Catch
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try
        'This call is required by the Windows Form Designer.
        Xceed.Grid.Licenser.LicenseKey = "XXXXX-XXXXX-XXXXX-XXXX"
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub
    ''' <summary>
    ''' Same as the parameterless constructor, except that it takes the culture name from the caller
    ''' and does not set the grid licence key.
    ''' </summary>
    Sub New(ByRef sUI As String)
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
    ''' <summary>
    ''' Culture name chosen by a constructor and applied to the thread's UI culture.
    ''' </summary>
    Private sPreferredUICulture As String

	
	''' <summary>
	''' OK starts disabled and is enabled later by edits, the user combo or Show. Without input mode
	''' cmdNone is hidden, OK moves to Cancel's old place and Cancel moves to None's.
	''' </summary>
	Private Sub frmSupervisorCheckList_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Draws cmdOk as the form's default button.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If

    End Sub
    ''' <summary>
    ''' Disables OK and None for a read-only sheet. A writable sheet leaves the buttons as they are.
    ''' Returns True, or False after showing an exception.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            Else
            End If

            SetStatusControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns True; the Try holds no other step.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Writes the chosen user onto the sheet and enables OK. The SelectedIndex assignment in
    ''' ShowObject also raises this when it changes the selection, so loading a sheet can enable OK.
    ''' A selection of -1 gives a Nothing user.
    ''' </summary>
    Sub Combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNguoiDung.SelectedIndexChanged
        Try
            If sender Is cboNguoiDung Then
                mvarObjCurrent.NguoiDung = CType(cboNguoiDung.SelectedItem, ZENLETEC_SECURYTY05.BSNguoiDung)
            End If
            cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a tall, wrapping header row and nine text columns sized from the grid's width at call
    ''' time, then limits selection to one row. Is_Preparing is held True throughout so the
    ''' current-item handlers do nothing during setup. It is reset on both paths, and the function
    ''' returns False after showing an error.
    ''' </summary>
    Public Function PrepareGrid() As Boolean
        Dim mColumnManagerRow As New Xceed.Grid.ColumnManagerRow
 
        Is_Preparing = True

        Try
            'init grid
            Grid.ReadOnly = False
            Dim nWidth As Integer = Grid.Width
            ' Scales the default header height by 2.7; with WordWrap and AutoHeightMode.AllContent
            ' the column titles can wrap onto several lines.
            mColumnManagerRow.Height *= 2.7
            mColumnManagerRow.WordWrap = True
            mColumnManagerRow.VerticalAlignment = Xceed.Grid.VerticalAlignment.Center
            mColumnManagerRow.HorizontalAlignment = Xceed.Grid.HorizontalAlignment.Center
            mColumnManagerRow.AutoHeightMode = Xceed.Grid.AutoHeightMode.AllContent
            mColumnManagerRow.CanBeCurrent = False
            Grid.FixedHeaderRows.Add(mColumnManagerRow)

            ' Widths are eighths of the grid width: 0.6 for R.No, 0.9 for each name, status and
            ' check column and 1.4 for each remark, 8.8 eighths in all. For an 800-pixel grid that
            ' gives 60, 90 and 140 pixels, 880 in total, a tenth wider than the grid.
            Grid.Columns.Add(New Xceed.Grid.Column("R.No", GetType(String)))
            Grid.Columns("R.No").Width = 0.6 * nWidth / 8
            Grid.Columns("R.No").Title = "R.No"
            ' R.No, the two name columns and the two status columns are read-only; the check and
            ' remark columns accept typing.
            Grid.Columns("R.No").ReadOnly = True
            Grid.Columns.Add(New Xceed.Grid.Column("AM Name", GetType(String)))
            Grid.Columns("AM Name").Width = 0.9 * nWidth / 8
            Grid.Columns("AM Name").Title = "AM Name"
            Grid.Columns("AM Name").ReadOnly = True
            Grid.Columns.Add(New Xceed.Grid.Column("AM Status", GetType(String)))
            Grid.Columns("AM Status").Width = 0.9 * nWidth / 8
            Grid.Columns("AM Status").Title = "AM Status"
            Grid.Columns("AM Status").ReadOnly = True
            Grid.Columns.Add(New Xceed.Grid.Column("AM Check", GetType(String)))
            Grid.Columns("AM Check").Width = 0.9 * nWidth / 8
            Grid.Columns("AM Check").Title = "AM Check"
            Grid.Columns.Add(New Xceed.Grid.Column("AM Remark", GetType(String)))
            Grid.Columns("AM Remark").Width = 1.4 * nWidth / 8
            Grid.Columns("AM Remark").Title = "AM Remark"
            Grid.Columns.Add(New Xceed.Grid.Column("PM Name", GetType(String)))
            Grid.Columns("PM Name").Width = 0.9 * nWidth / 8
            Grid.Columns("PM Name").Title = "PM Name"
            Grid.Columns("PM Name").ReadOnly = True
            Grid.Columns.Add(New Xceed.Grid.Column("PM Status", GetType(String)))
            Grid.Columns("PM Status").Width = 0.9 * nWidth / 8
            Grid.Columns("PM Status").Title = "PM Status"
            Grid.Columns("PM Status").ReadOnly = True
            Grid.Columns.Add(New Xceed.Grid.Column("PM Check", GetType(String)))
            Grid.Columns("PM Check").Width = 0.9 * nWidth / 8
            Grid.Columns("PM Check").Title = "PM Check"
            Grid.Columns.Add(New Xceed.Grid.Column("PM Remark", GetType(String)))
            Grid.Columns("PM Remark").Width = 1.4 * nWidth / 8
            Grid.Columns("PM Remark").Title = "PM Remark"

            Grid.SelectionMode = SelectionMode.One

            Is_Preparing = False
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Is_Preparing = False
        End Try
    End Function
    ''' <summary>
    ''' Reads the switch time from system option item 21 after trimming. Hour digits are expected at
    ''' positions 0-1 and minute digits at 3-4, whatever character sits at position 2: "14:30" gives
    ''' 14 h 30 min and "07:05" gives 7 h 5 min. A value shorter than five characters or with
    ''' non-digits there throws, is shown, and returns False with mvarTimeChange unchanged.
    ''' </summary>
    Friend Function PrepareTimeChange() As Boolean
        Try
            Dim nHour, nMinute As Integer
            Dim sTime As String = mvarColSystemOption.Item(21).GiaTri
            sTime = sTime.Trim
            nHour = CInt(sTime.Substring(0, 2))
            nMinute = CInt(sTime.Substring(3, 2))
            mvarTimeChange = New TimeSpan(nHour, nMinute, 0)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds one new detail line for room mO from live data and fills only the side (AM or PM)
    ''' that the current server time falls on. An occupied room gets ED when the in-house guest
    ''' departs on the server date, else OCC, with guest name and in-house ID. A vacant room gets VD
    ''' when SachBan, else VC. Each case except OCC then checks for a reservation assigned to the
    ''' room, and a room block finally overrides the status with OOO or OOS.
    ''' </summary>
    Private Function PrepareData(ByRef mObj As BHSKDetailSupuvisorCheckList, ByRef mO As BLFOPhong05.BFOPhongMini, ByRef dServer As Date) As Boolean
        Try
            mObj = New BHSKDetailSupuvisorCheckList
            mObj.DBWork = mvarObjCurrent.DBWork
            mObj.DataIOMethod = mvarObjCurrent.DataIOMethod
            mObj.NguoiDung = mvarObjCurrent.NguoiDung
            ' Reloads the room and refreshes its current state, so the line reflects the database
            ' rather than the cached room list.
            mO.Load()
            mObj.Room = mO
            'KiemTraTrangThaiPhongHienTai
            mO.KiemTraTrangThaiPhongHienTai()
            If mO.TrangThai = BLFOPhong05.BFOPhongMini.TypeTrangThaiCoKhongKhach.CoKhach Then
                Dim mInHouseRoom As New BFOInHouseRoom05.BFOInHouseMini
                mInHouseRoom.DBWork = mvarObjCurrent.DBWork
                mInHouseRoom.Room = mO.So
                mInHouseRoom.LoadByRoom(mO.So, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.InHouseRoom)
                ' Only the date parts are compared. With a switch time of 12:00 and a guest
                ' departing on the server date, a server time of 15:00 sets PMStatus to ED and
                ' 10:00 sets AMStatus to ED. At exactly 12:00 the < test fails, so the AM side is
                ' filled.
                If mInHouseRoom.DepartureDate.Date = dServer.Date Then
                    If mvarTimeChange < dServer.TimeOfDay Then
                        mObj.PMStatus = "ED"
                        mObj.PMGuestName = mInHouseRoom.GuestFullName
                        mObj.PMInHouseID = mInHouseRoom.ID
                        CheckEAStatusPMKHiDangED(mObj, mObj.Room.So, dServer)
                    Else
                        mObj.AMStatus = "ED"
                        mObj.AMGuestName = mInHouseRoom.GuestFullName
                        mObj.AMInHouseID = mInHouseRoom.ID
                        CheckEAStatusAMKhiDangED(mObj, mObj.Room.So, dServer)
                    End If
                Else
                    If mvarTimeChange < dServer.TimeOfDay Then
                        mObj.PMStatus = "OCC"
                        mObj.PMGuestName = mInHouseRoom.GuestFullName
                        mObj.PMInHouseID = mInHouseRoom.ID
                    Else
                        mObj.AMStatus = "OCC"
                        mObj.AMGuestName = mInHouseRoom.GuestFullName
                        mObj.AMInHouseID = mInHouseRoom.ID
                    End If
                End If
            Else
                ' SachBan gives VD; any other value gives VC.
                If mO.SachBan = BLFOPhong05.BFOPhongMini.TypePhongSachBan.SachBan Then
                    If mvarTimeChange < dServer.TimeOfDay Then
                        mObj.PMStatus = "VD"
                        CheckEAStatusPMKHiDangVD(mObj, mObj.Room.So, dServer)
                    Else
                        mObj.AMStatus = "VD"
                        CheckEAStatusAMKhiDangVD(mObj, mObj.Room.So, dServer)
                    End If
                Else
                    If mvarTimeChange < dServer.TimeOfDay Then
                        mObj.PMStatus = "VC"
                        CheckEAStatusPM(mObj, mObj.Room.So, dServer)
                    Else
                        mObj.AMStatus = "VC"
                        CheckEAStatusAM(mObj, mObj.Room.So, dServer)
                    End If
                End If
            End If


            'KiemTraTinhTrangHienTai
            Dim mValue As Integer = 0
            ' The block lookup runs last, so OOO or OOS overwrites whatever status was chosen
            ' above, on the same side; any other value leaves it.
            mValue = BHSKBlockRooms.GetOOOsOOSs(mObj.DBWork, dServer, mO.So.Trim)
            Select Case mValue
                Case mLib1.mOptIDOOO
                    If mvarTimeChange < dServer.TimeOfDay Then
                        mObj.PMStatus = "OOO"
                    Else
                        mObj.AMStatus = "OOO"
                    End If
                Case mLib1.mOptIDOOS
                    If mvarTimeChange < dServer.TimeOfDay Then
                        mObj.PMStatus = "OOS"
                    Else
                        mObj.AMStatus = "OOS"
                    End If
            End Select
            ' On an exception mObj may be partly filled and the result is False. cmdShow does not
            ' check the result and still adds mObj to the sheet.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Fills the PM side of a saved line, but only when PMStatus is blank; a line that already has
    ''' one is left alone and the result is False. Unlike UpdateDataPM it takes OOO and OOS from the
    ''' room's own TinhTrang. Those two override PMStatus without regard to the switch time.
    ''' </summary>
    Private Function CreateDataPM(ByRef mObj As BHSKDetailSupuvisorCheckList, ByRef dServer As Date) As Boolean
        Try
            If mObj.PMStatus.Trim = "" Then
                '    'KiemTraTrangThaiPhongHienTai
                mObj.Room.Load()
                mObj.Room.KiemTraTrangThaiPhongHienTai()

                If mObj.Room.TrangThai = BLFOPhong05.BFOPhongMini.TypeTrangThaiCoKhongKhach.CoKhach Then
                    Dim mInHouseRoom As New BFOInHouseRoom05.BFOInHouseMini
                    mInHouseRoom.DBWork = mvarObjCurrent.DBWork
                    mInHouseRoom.Room = mObj.Room.So
                    mInHouseRoom.LoadByRoom(mObj.Room.So, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.InHouseRoom)
                    ' Status and guest are written only after the switch time, but the arrival
                    ' check below runs either way. Before the switch time, CheckEAStatusPM can
                    ' therefore still set PMStatus to EA with the reservation's specials.
                    If mInHouseRoom.DepartureDate.Date = dServer.Date Then
                        If mvarTimeChange < dServer.TimeOfDay Then
                            mObj.PMStatus = "ED"
                            mObj.PMInHouseID = mInHouseRoom.ID
                            mObj.PMGuestName = mInHouseRoom.GuestFullName
                        End If
                        CheckEAStatusPM(mObj, mInHouseRoom.Room, dServer)
                    Else
                        If mvarTimeChange < dServer.TimeOfDay Then
                            mObj.PMStatus = "OCC"
                            mObj.PMInHouseID = mInHouseRoom.ID
                            mObj.PMGuestName = mInHouseRoom.GuestFullName
                        End If
                    End If
                Else
                    If mObj.Room.SachBan = BLFOPhong05.BFOPhongMini.TypePhongSachBan.SachBan Then
                        If mvarTimeChange < dServer.TimeOfDay Then
                            mObj.PMStatus = "VD"
                        End If
                    Else
                        If mvarTimeChange < dServer.TimeOfDay Then
                            mObj.PMStatus = "VC"
                        End If
                        CheckEAStatusPM(mObj, mObj.Room.So, dServer)
                    End If
                End If
                'KiemTraTinhTrangHienTai

                Select Case mObj.Room.TinhTrang.ID
                    Case mLib1.mOptIDOOO
                        mObj.PMStatus = "OOO"
                    Case mLib1.mOptIDOOS
                        mObj.PMStatus = "OOS"
                End Select
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Recomputes the PM side of an existing line for cmdRefresh. Status writes happen only when
    ''' the server time is past the switch time. Two writes happen every time: the remark of an
    ''' occupied room, taken from the in-house guest's specials, and OOO or OOS from a block.
    ''' </summary>
    Private Function UpdateDataPM(ByRef mObj As BHSKDetailSupuvisorCheckList, ByRef dServer As Date) As Boolean
        Try
            '    'KiemTraTrangThaiPhongHienTai
            mObj.Room.Load()
            mObj.Room.KiemTraTrangThaiPhongHienTai()

            If mObj.Room.TrangThai = BLFOPhong05.BFOPhongMini.TypeTrangThaiCoKhongKhach.CoKhach Then
                Dim mInHouseRoom As New BFOInHouseRoom05.BFOInHouseMini
                mInHouseRoom.DBWork = mvarObjCurrent.DBWork
                mInHouseRoom.Room = mObj.Room.So
                mInHouseRoom.LoadByRoom(mObj.Room.So, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.InHouseRoom)
                mObj.PMRemark = BFOInHouseRoom05.BFOInHouseRoom.GetSpecials(mvarObjCurrent.DBWork, mInHouseRoom.ID)
                ' Uses <= here, so a guest still in house after the departure date, for example
                ' one due to leave the day before, is also shown as ED.
                If mInHouseRoom.DepartureDate.Date <= dServer.Date Then
                    If mvarTimeChange < dServer.TimeOfDay Then
                        mObj.PMStatus = "ED"
                        CheckEAStatusPMKHiDangED(mObj, mObj.Room.So, dServer)
                    End If
                Else
                    If mvarTimeChange < dServer.TimeOfDay Then
                        mObj.PMStatus = "OCC"
                    End If
                End If
            Else
                If mObj.Room.SachBan = BLFOPhong05.BFOPhongMini.TypePhongSachBan.SachBan Then
                    If mvarTimeChange < dServer.TimeOfDay Then
                        mObj.PMStatus = "VD"
                        CheckEAStatusPMKHiDangVD(mObj, mObj.Room.So, dServer)
                    End If
                Else
                    If mvarTimeChange < dServer.TimeOfDay Then
                        mObj.PMStatus = "VC"
                        CheckEAStatusPM(mObj, mObj.Room.So, dServer)
                    End If
                End If
            End If
            Dim mValue As Integer = 0
            mValue = BHSKBlockRooms.GetOOOsOOSs(mObj.DBWork, dServer, mObj.Room.So.Trim)
            Select Case mValue
                Case mLib1.mOptIDOOO
                    mObj.PMStatus = "OOO"
                Case mLib1.mOptIDOOS
                    mObj.PMStatus = "OOS"
            End Select
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Looks up a reservation assigned to room SoPhong for dServer. If one is found, the remark
    ''' becomes the reservation's specials and PMStatus becomes ED/EA after ED, or EA after anything
    ''' else, so VC becomes EA. If none is found, the remark is cleared and the status kept. When
    ''' mLib1.nIDKhachHang is 2, nothing is checked and the result is False.
    ''' </summary>
    Private Function CheckEAStatusPM(ByRef mObj As BHSKDetailSupuvisorCheckList, ByRef SoPhong As String, ByRef dServer As Date) As Boolean
        Try
            If mLib1.nIDKhachHang = 2 Then Exit Function
            Dim mInHouseTakeEA As New BFOInHouseRoom05.BFOInHouseMini
            mInHouseTakeEA.DBWork = mvarObjCurrent.DBWork
            mInHouseTakeEA.Room = SoPhong
            mInHouseTakeEA.LoadByRoomAssigned(SoPhong, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Reservation, dServer)
            ' An ID of 0 means no reservation was loaded for the room.
            If mInHouseTakeEA.ID <> 0 Then
                mObj.PMRemark = BFOInHouseRoom05.BFOInHouseRoom.GetSpecials(mvarObjCurrent.DBWork, mInHouseTakeEA.ID)
                If mObj.PMStatus = "ED" Then
                    mObj.PMStatus = "ED/EA"
                Else
                    mObj.PMStatus = "EA"
                End If
            Else
                mObj.PMRemark = ""
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Variant for a line already marked ED. A reservation turns it into ED/EA with the
    ''' reservation's specials. Without one, status and remark stay as they were, whereas
    ''' CheckEAStatusPM clears the remark.
    ''' </summary>
    Private Function CheckEAStatusPMKHiDangED(ByRef mObj As BHSKDetailSupuvisorCheckList, ByRef SoPhong As String, ByRef dServer As Date) As Boolean
        Try
            If mLib1.nIDKhachHang = 2 Then Exit Function
            Dim mInHouseTakeEA As New BFOInHouseRoom05.BFOInHouseMini
            mInHouseTakeEA.DBWork = mvarObjCurrent.DBWork
            mInHouseTakeEA.Room = SoPhong
            mInHouseTakeEA.LoadByRoomAssigned(SoPhong, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Reservation, dServer)
            If mInHouseTakeEA.ID <> 0 Then
                mObj.PMRemark = BFOInHouseRoom05.BFOInHouseRoom.GetSpecials(mvarObjCurrent.DBWork, mInHouseTakeEA.ID)
                mObj.PMStatus = "ED/EA"
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same as the ED variant but gives VD/EA for a vacant SachBan room that has an assigned
    ''' reservation.
    ''' </summary>
    Private Function CheckEAStatusPMKHiDangVD(ByRef mObj As BHSKDetailSupuvisorCheckList, ByRef SoPhong As String, ByRef dServer As Date) As Boolean
        Try
            If mLib1.nIDKhachHang = 2 Then Exit Function
            Dim mInHouseTakeEA As New BFOInHouseRoom05.BFOInHouseMini
            mInHouseTakeEA.DBWork = mvarObjCurrent.DBWork
            mInHouseTakeEA.Room = SoPhong
            mInHouseTakeEA.LoadByRoomAssigned(SoPhong, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Reservation, dServer)
            If mInHouseTakeEA.ID <> 0 Then
                mObj.PMRemark = BFOInHouseRoom05.BFOInHouseRoom.GetSpecials(mvarObjCurrent.DBWork, mInHouseTakeEA.ID)
                mObj.PMStatus = "VD/EA"
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' AM counterpart of CheckEAStatusPM without the ED case. A reservation sets AMStatus to EA
    ''' whatever it held; no reservation clears AMRemark.
    ''' </summary>
    Private Function CheckEAStatusAM(ByRef mObj As BHSKDetailSupuvisorCheckList, ByRef SoPhong As String, ByRef dServer As Date) As Boolean
        Try
            If mLib1.nIDKhachHang = 2 Then Exit Function
            Dim mInHouseTakeEA As New BFOInHouseRoom05.BFOInHouseMini
            mInHouseTakeEA.DBWork = mvarObjCurrent.DBWork
            mInHouseTakeEA.Room = SoPhong
            mInHouseTakeEA.LoadByRoomAssigned(SoPhong, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Reservation, dServer)
            If mInHouseTakeEA.ID <> 0 Then
                mObj.AMRemark = BFOInHouseRoom05.BFOInHouseRoom.GetSpecials(mvarObjCurrent.DBWork, mInHouseTakeEA.ID)
                mObj.AMStatus = "EA"
            Else
                mObj.AMRemark = ""
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' AM counterpart of the ED variant. A reservation makes AMStatus ED/EA and AMRemark the
    ''' specials; otherwise nothing changes.
    ''' </summary>
    Private Function CheckEAStatusAMKhiDangED(ByRef mObj As BHSKDetailSupuvisorCheckList, ByRef SoPhong As String, ByRef dServer As Date) As Boolean
        Try
            If mLib1.nIDKhachHang = 2 Then Exit Function
            Dim mInHouseTakeEA As New BFOInHouseRoom05.BFOInHouseMini
            mInHouseTakeEA.DBWork = mvarObjCurrent.DBWork
            mInHouseTakeEA.Room = SoPhong
            mInHouseTakeEA.LoadByRoomAssigned(SoPhong, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Reservation, dServer)
            If mInHouseTakeEA.ID <> 0 Then
                mObj.AMRemark = BFOInHouseRoom05.BFOInHouseRoom.GetSpecials(mvarObjCurrent.DBWork, mInHouseTakeEA.ID)
                mObj.AMStatus = "ED/EA"
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' AM counterpart of the VD variant, giving VD/EA when a reservation is assigned.
    ''' </summary>
    Private Function CheckEAStatusAMKhiDangVD(ByRef mObj As BHSKDetailSupuvisorCheckList, ByRef SoPhong As String, ByRef dServer As Date) As Boolean
        Try
            If mLib1.nIDKhachHang = 2 Then Exit Function
            Dim mInHouseTakeEA As New BFOInHouseRoom05.BFOInHouseMini
            mInHouseTakeEA.DBWork = mvarObjCurrent.DBWork
            mInHouseTakeEA.Room = SoPhong
            mInHouseTakeEA.LoadByRoomAssigned(SoPhong, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Reservation, dServer)
            If mInHouseTakeEA.ID <> 0 Then
                mObj.AMRemark = BFOInHouseRoom05.BFOInHouseRoom.GetSpecials(mvarObjCurrent.DBWork, mInHouseTakeEA.ID)
                mObj.AMStatus = "VD/EA"
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Mirror of UpdateDataPM for the AM side; status writes require the switch time to be later
    ''' than the server time (strict &gt;). cmdRefresh calls this whenever the server time is not
    ''' past the switch time. So at exactly the switch time no status is rewritten, though an
    ''' occupied room's remark and a block result still are.
    ''' </summary>
    Private Function UpdateDataAM(ByRef mObj As BHSKDetailSupuvisorCheckList, ByRef dServer As Date) As Boolean
        Try
            '    'KiemTraTrangThaiPhongHienTai
            mObj.Room.Load()
            mObj.Room.KiemTraTrangThaiPhongHienTai()

            If mObj.Room.TrangThai = BLFOPhong05.BFOPhongMini.TypeTrangThaiCoKhongKhach.CoKhach Then
                Dim mInHouseRoom As New BFOInHouseRoom05.BFOInHouseMini
                mInHouseRoom.DBWork = mvarObjCurrent.DBWork
                mInHouseRoom.Room = mObj.Room.So
                mInHouseRoom.LoadByRoom(mObj.Room.So, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.InHouseRoom)
                mObj.AMRemark = BFOInHouseRoom05.BFOInHouseRoom.GetSpecials(mvarObjCurrent.DBWork, mInHouseRoom.ID)
                If mInHouseRoom.DepartureDate.Date <= dServer.Date Then
                    If mvarTimeChange > dServer.TimeOfDay Then
                        mObj.AMStatus = "ED"
                        CheckEAStatusAMKhiDangED(mObj, mObj.Room.So, dServer)
                    End If
                Else
                    If mvarTimeChange > dServer.TimeOfDay Then
                        mObj.AMStatus = "OCC"
                    End If
                End If
            Else
                If mObj.Room.SachBan = BLFOPhong05.BFOPhongMini.TypePhongSachBan.SachBan Then
                    If mvarTimeChange > dServer.TimeOfDay Then
                        mObj.AMStatus = "VD"
                        CheckEAStatusAMKhiDangVD(mObj, mObj.Room.So, dServer)
                    End If
                Else
                    If mvarTimeChange > dServer.TimeOfDay Then
                        mObj.AMStatus = "VC"
                        CheckEAStatusAM(mObj, mObj.Room.So, dServer)
                    End If
                End If
            End If
            Dim mValue As Integer = 0
            mValue = BHSKBlockRooms.GetOOOsOOSs(mObj.DBWork, dServer, mObj.Room.So.Trim)
            Select Case mValue
                Case mLib1.mOptIDOOO
                    mObj.AMStatus = "OOO"
                Case mLib1.mOptIDOOS
                    mObj.AMStatus = "OOS"
            End Select
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Loads the sheet for the typed date and floor, with its detail lines. If it has no lines,
    ''' they are built from the room list; if it has some, only blank PM sides are filled. Then the
    ''' grid is redrawn and OK, Refresh and Cancel are enabled. CDate and CInt on the text boxes
    ''' throw on text they cannot read, which lands in the catch with the cursor restored.
    ''' </summary>
    Private Sub cmdShow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdShow.Click
        Dim mServeDate As Date
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            mvarObjCurrent = New BHSKSupervisorCheckList
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            ' The search range runs from the start of the typed day to one second before its end,
            ' so a sheet saved at any time that day matches.
            mvarObjCurrent.LoadByNgayThangAndFloor(CDate(txtNgayThang.Text.Trim), CDate(txtNgayThang.Text.Trim).Add(New TimeSpan(23, 59, 59)), CInt(txtFloor.Text.Trim))
            mvarObjCurrent.ColChiTiet.DBWork = mvarObjCurrent.DBWork
            mvarObjCurrent.ColChiTiet.LoadByParent(mvarObjCurrent.ID, Nothing)
            If mvarObjCurrent.ID <> 0 Then
                ShowObject()
            Else
                ' With no saved sheet, ShowObject would put the server date and floor 0 into the
                ' boxes, so the typed values are kept and put back.
                Dim sNgayThang As String = txtNgayThang.Text
                Dim sFloor As String = txtFloor.Text
                ShowObject()
                txtNgayThang.Text = sNgayThang
                txtFloor.Text = sFloor
            End If
            Call BSHotelSercurity.BSHSubFunctions.GetServeDate(mServeDate, mvarObjCurrent.DBWork)
            ' Lines are built from the room list only for a sheet with none, so reopening a saved
            ' sheet does not add rooms to it.
            If mvarObjCurrent.ColChiTiet.Count <= 0 Then
                'LoadBy Floor then ChangeStatusON grid
                Dim mFloor As Integer = 0
                Try
                    mFloor = CInt(txtFloor.Text)
                Catch ex As Exception
                    mFloor = 0
                End Try
                ' A floor of 0 or less takes every room. A positive floor takes the rooms whose
                ' Floor equals the trimmed floor text.
                If mFloor <= 0 Then
                    Dim mObjChiTiet As BHSKDetailSupuvisorCheckList
                    For Each mPhong As BLFOPhong05.BFOPhongMini In mvarColPhong
                        If mPhong.Parent = BLFOPhong05.BFOPhongMini.TypeRoom.isRoom Then
                            Call PrepareData(mObjChiTiet, mPhong, mServeDate)
                            mvarObjCurrent.ColChiTiet.Add(mObjChiTiet)
                        End If
                    Next
                Else
                    Dim mObjChiTiet As BHSKDetailSupuvisorCheckList
                    For Each mPhong As BLFOPhong05.BFOPhongMini In mvarColPhong
                        If mPhong.Floor = txtFloor.Text.Trim And mPhong.Parent = BLFOPhong05.BFOPhongMini.TypeRoom.isRoom Then
                            Call PrepareData(mObjChiTiet, mPhong, mServeDate)
                            mvarObjCurrent.ColChiTiet.Add(mObjChiTiet)
                        End If
                    Next
                End If
            Else
                Dim mObjChiTiet As BHSKDetailSupuvisorCheckList
                For Each mObjChiTiet In mvarObjCurrent.ColChiTiet
                    Call CreateDataPM(mObjChiTiet, mServeDate)
                Next
            End If
            Call ShowTextCaption()

            'Xuat hien o grid
            If Grid.DataRows.Count > 0 Then
                ' Removes Count-1 rows from the top, which leaves the last existing row: with 5
                ' rows the loop runs 0 to 3 and removes four.
                For mCount As Integer = 0 To Grid.DataRows.Count - 2
                    Grid.DataRows.RemoveAt(0)
                Next

            End If
            mvarObjCurrent.ColChiTiet.ShowToXceedGrid(Grid, True)
            Dim mCreateNew As Xceed.Grid.DataRow
            ' Adds and commits an empty row after the loaded lines. Its Tag is not set here, so
            ' cmdRefresh and cmdDelete skip it.
            mCreateNew = Grid.DataRows.AddNew
            mCreateNew.BeginEdit()
            mCreateNew.EndEdit()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            cmdOk.Enabled = True
            cmdRefresh.Enabled = True
            cmdCancel.Enabled = True
            cmdDelete.Enabled = False
            cmdDelete.Visible = False
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Skipped during setup. Storing the cell rebinds the WithEvents ValueChanged handler to it.
    ''' </summary>
    Private Sub Grid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.CurrentCellChanged
        If Is_Preparing Then Exit Sub
        CurrCell = Grid.CurrentCell
    End Sub

    Private Sub Grid_CurrentColumnChanged(sender As Object, e As EventArgs) Handles Grid.CurrentColumnChanged
        If Is_Preparing Then Exit Sub
        CurrCol = Grid.CurrentColumn
    End Sub

    ''' <summary>
    ''' Reads the current row's Tag as a detail line; a row without one leaves mObjCurrentOnGrid as
    ''' Nothing. A Nothing current row throws into the catch and shows the error.
    ''' </summary>
    Private Sub Grid_CurrentRowChanged(sender As Object, e As EventArgs) Handles Grid.CurrentRowChanged
        Try
            If Is_Preparing Then Exit Sub
            CurrRow = Grid.CurrentRow
            mObjCurrentOnGrid = CType(CurrRow.Tag, BHSKDetailSupuvisorCheckList)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the edited cell into the matching field of the current line by column name, and
    ''' status edits are also written to the room record. Select Case True runs the first case whose
    ''' test is True. Any other column changes nothing but still enables OK. CurrCol or CurrCell
    ''' being Nothing throws into the catch.
    ''' </summary>
    Private Function UpdateDataOnGrid() As Boolean
        Try
            If mObjCurrentOnGrid Is Nothing Then Exit Function
            Select Case True
                Case CurrCol.FieldName = "AM Status"
                    mObjCurrentOnGrid.AMStatus = CType(CurrCell.Value, String)
                    Call UpdateTrangThaiPhong(mObjCurrentOnGrid, CType(CurrCell.Value, String))
                Case CurrCol.FieldName = "AM Check"
                    mObjCurrentOnGrid.AMCheck = CType(CurrCell.Value, String)
                Case CurrCol.FieldName = "AM Remark"
                    mObjCurrentOnGrid.AMRemark = CType(CurrCell.Value, String)
                Case CurrCol.FieldName = "PM Status"
                    mObjCurrentOnGrid.PMStatus = CType(CurrCell.Value, String)
                    Call UpdateTrangThaiPhong(mObjCurrentOnGrid, CType(CurrCell.Value, String))
                Case CurrCol.FieldName = "PM Check"
                    mObjCurrentOnGrid.PMCheck = CType(CurrCell.Value, String)
                Case CurrCol.FieldName = "PM Remark"
                    mObjCurrentOnGrid.PMRemark = CType(CurrCell.Value, String)
            End Select
            cmdOk.Enabled = True
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Maps a status, case-insensitive, to the room's occupancy and SachBan values and writes them
    ''' with DMUC_FOPhong_UpdateTrangThaiVaPhongSachBan on the line's connection. OCC gives CoKhach
    ''' with VaoDo_VaoCO, VC gives KhongCoKhach with VaoDo_VaoCO, and VD gives KhongCoKhach with
    ''' SachBan. Returns True only after the procedure runs.
    ''' </summary>
    Private Function UpdateTrangThaiPhong(ByRef mObj As BHSKDetailSupuvisorCheckList, ByVal Value As String) As Boolean
        Try
            If mObj Is Nothing Then Exit Function
            Dim mcmd As New SqlClient.SqlCommand
            mcmd.CommandText = "DMUC_FOPhong_UpdateTrangThaiVaPhongSachBan"
            ' The ID parameter is added before the status is checked, so an early exit below
            ' leaves the command built but never run.
            mcmd.Parameters.Add("@mvarID", mObj.Room.ID)
            Dim mvarTrangThai As BLFOPhong05.BFOPhongMini.TypeTrangThaiCoKhongKhach
            Dim mvarNhom As BLFOPhong05.BFOPhongMini.TypePhongSachBan
            Select Case Value.ToUpper
                Case "OCC"
                    mvarTrangThai = BLFOPhong05.BFOPhongMini.TypeTrangThaiCoKhongKhach.CoKhach
                    mvarNhom = BLFOPhong05.BFOPhongMini.TypePhongSachBan.VaoDo_VaoCO
                Case "VC"
                    mvarTrangThai = BLFOPhong05.BFOPhongMini.TypeTrangThaiCoKhongKhach.KhongCoKhach
                    mvarNhom = BLFOPhong05.BFOPhongMini.TypePhongSachBan.VaoDo_VaoCO
                Case "VD"
                    mvarTrangThai = BLFOPhong05.BFOPhongMini.TypeTrangThaiCoKhongKhach.KhongCoKhach
                    mvarNhom = BLFOPhong05.BFOPhongMini.TypePhongSachBan.SachBan
                ' ED, like any status but OCC, VC and VD, leaves the room record unchanged.
                Case "ED"
                    Exit Function
                Case Else
                    Exit Function
            End Select
            mcmd.Parameters.Add("@mvarTrangThai", mvarTrangThai)
            mcmd.Parameters.Add("@mvarNhom", mvarNhom)
            mcmd.Connection = mObj.DBWork
            mcmd.CommandType = CommandType.StoredProcedure
            mcmd.ExecuteNonQuery()
            mcmd = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Raised only for the cell currently held in CurrCell, through the WithEvents field.
    ''' </summary>
    Private Sub CurrCell_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CurrCell.ValueChanged
        Try
            Call UpdateDataOnGrid()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Show is enabled for a floor of 0 or more. Text that CInt cannot read throws, and the empty
    ''' catch leaves the button as it was.
    ''' </summary>
    Private Sub txtFloor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFloor.TextChanged
        Try
            If CInt(txtFloor.Text.Trim) >= 0 Then
                cmdShow.Enabled = True
            Else
                cmdShow.Enabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Any non-empty amenity text enables OK; clearing a box does not disable it. sender is used
    ''' late-bound, which Option Strict Off allows.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPILLOW.TextChanged, txtADAPTER.TextChanged, txtHAIRDRYER.TextChanged, txtRAROR.TextChanged, txtIRONRBOARD.TextChanged, txtTRANSFOMER.TextChanged, txtRASectionC.TextChanged, txtRASectionB.TextChanged, txtRASectionA.TextChanged, txtOILHEATER.TextChanged, txtVIP.TextChanged, txtLSGP.TextChanged, txtExtraBed.TextChanged, txtBabyCot.TextChanged, txtBATHROBE.TextChanged, txtBLANKET.TextChanged, txtAMSupervisor.TextChanged, txtVASE.TextChanged, txtFLOWERPOT.TextChanged
        If sender.text.trim <> "" Then
            cmdOk.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter is turned into Tab, so pressing Enter moves focus to the next box.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNgayThang.KeyDown, txtFloor.KeyDown, txtStatus.KeyDown, txtADAPTER.KeyDown, txtHAIRDRYER.KeyDown, txtRAROR.KeyDown, txtIRONRBOARD.KeyDown, txtTRANSFOMER.KeyDown, txtRASectionC.KeyDown, txtRASectionB.KeyDown, txtRASectionA.KeyDown, txtOILHEATER.KeyDown, txtVIP.KeyDown, txtLSGP.KeyDown, txtExtraBed.KeyDown, txtBabyCot.KeyDown, txtBATHROBE.KeyDown, txtBLANKET.KeyDown, txtAMSupervisor.KeyDown, txtCapDo.KeyDown, txtPILLOW.KeyDown, txtTGTN.KeyDown, txtVASE.KeyDown, txtFLOWERPOT.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Late-bound on sender; read-only boxes keep their colour.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.GotFocus, txtFloor.GotFocus, txtStatus.GotFocus, txtADAPTER.GotFocus, txtHAIRDRYER.GotFocus, txtRAROR.GotFocus, txtIRONRBOARD.GotFocus, txtTRANSFOMER.GotFocus, txtRASectionC.GotFocus, txtRASectionB.GotFocus, txtRASectionA.GotFocus, txtOILHEATER.GotFocus, txtVIP.GotFocus, txtLSGP.GotFocus, txtExtraBed.GotFocus, txtBabyCot.GotFocus, txtBLANKET.GotFocus, txtBATHROBE.GotFocus, txtAMSupervisor.GotFocus, txtPILLOW.GotFocus, txtCapDo.GotFocus, txtTGTN.GotFocus, txtVASE.GotFocus, txtFLOWERPOT.GotFocus
        If Not sender.ReadOnly Then
            sender.BackColor = System.Drawing.Color.Yellow
        End If
    End Sub
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.LostFocus, txtFloor.LostFocus, txtStatus.LostFocus, txtADAPTER.LostFocus, txtHAIRDRYER.LostFocus, txtRAROR.LostFocus, txtIRONRBOARD.LostFocus, txtTRANSFOMER.LostFocus, txtRASectionC.LostFocus, txtRASectionB.LostFocus, txtRASectionA.LostFocus, txtOILHEATER.LostFocus, txtVIP.LostFocus, txtLSGP.LostFocus, txtExtraBed.LostFocus, txtBabyCot.LostFocus, txtBATHROBE.LostFocus, txtBLANKET.LostFocus, txtAMSupervisor.LostFocus, txtCapDo.LostFocus, txtPILLOW.LostFocus, txtTGTN.LostFocus, txtVASE.LostFocus, txtFLOWERPOT.LostFocus
        If Not sender.ReadOnly Then
            sender.BackColor = System.Drawing.Color.White
        End If
    End Sub
    ''' <summary>
    ''' Drops keys that mLib.IsNumber rejects, limiting what can be typed into floor, status and
    ''' CapDo; text pasted in does not raise KeyPress.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFloor.KeyPress, txtStatus.KeyPress, txtCapDo.KeyPress
        If mLib.IsNumber(e) = False Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Fills every header control from mvarObjCurrent. A sheet without a date first gets the server
    ''' date written into it, so a fresh sheet shows that date and TakeObject later saves it. Zero
    ''' numbers are shown as 0, and the user combo is matched by exact user name.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Try
            If mvarObjCurrent.NgayThang = ZENLETEC_MIN_DATE Then
                Call BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarObjCurrent.NgayThang, mvarObjCurrent.DBWork)
            End If
            ' IIf evaluates both branches, so NgayThang.Date and Today are both computed before
            ' one is chosen.
            txtNgayThang.Text = IIf(mvarObjCurrent.NgayThang <> ZENLETEC_MIN_DATE, mvarObjCurrent.NgayThang.Date, Today)
            txtFloor.Text = IIf(mvarObjCurrent.Floor <> 0, mvarObjCurrent.Floor.ToString(FORMAT_NUMBER), 0)
            txtAMSupervisor.Text = mvarObjCurrent.AMSupervisor
            txtPMSupervisor.Text = mvarObjCurrent.PMSupervisor
            txtRASectionA.Text = mvarObjCurrent.RASectionA
            txtRASectionB.Text = mvarObjCurrent.RASectionB
            txtRASectionC.Text = mvarObjCurrent.RASectionC
            txtVIP.Text = mvarObjCurrent.VIP
            txtLSGP.Text = mvarObjCurrent.LSGP
            txtExtraBed.Text = mvarObjCurrent.ExtraBed
            txtBabyCot.Text = mvarObjCurrent.BabyCot
            txtBLANKET.Text = mvarObjCurrent.BLANKET
            txtPILLOW.Text = mvarObjCurrent.PILLOW
            txtBATHROBE.Text = mvarObjCurrent.BATHROBE
            txtIRONRBOARD.Text = mvarObjCurrent.IRONRBOARD
            txtRAROR.Text = mvarObjCurrent.RAROR
            txtHAIRDRYER.Text = mvarObjCurrent.HAIRDRYER
            txtTRANSFOMER.Text = mvarObjCurrent.TRANSFOMER
            txtADAPTER.Text = mvarObjCurrent.ADAPTER
            txtOILHEATER.Text = mvarObjCurrent.OILHEATER
            txtVASE.Text = mvarObjCurrent.VASE
            txtFLOWERPOT.Text = mvarObjCurrent.FLOWERPOT
            txtStatus.Text = IIf(mvarObjCurrent.Status <> 0, mvarObjCurrent.Status.ToString(FORMAT_NUMBER), 0)
            ' FindStringExact returns -1 when no item matches, which clears the selection. A
            ' Nothing NguoiDung throws here, which skips the remaining fields and returns False
            ' after the message.
            cboNguoiDung.SelectedIndex = cboNguoiDung.FindStringExact((mvarObjCurrent.NguoiDung.UserName.Trim))
            txtCapDo.Text = IIf(mvarObjCurrent.CapDo <> 0, mvarObjCurrent.CapDo.ToString(FORMAT_NUMBER), 0)
            txtRemark.Text = mvarObjCurrent.Remark
            ' Print is disabled for an unsaved sheet; this method does not enable it for a saved
            ' one.
            If mvarObjCurrent.ID = 0 Then
                cmdPrint.Enabled = False
            End If

            ShowObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ShowObject = False
        End Try
    End Function
    ''' <summary>
    ''' Copies the header controls back into mvarObjCurrent, trimming text. A blank date becomes
    ''' ZENLETEC_MIN_DATE and blank numbers become 0. Text that CDate or CInt cannot read shows a
    ''' message and returns False, and fields copied before the failing one keep their new values.
    ''' </summary>
    Friend Function TakeObject() As Boolean

        Try
            If txtNgayThang.Text.Trim <> "" Then
                mvarObjCurrent.NgayThang = CDate(txtNgayThang.Text.Trim)
            Else
                mvarObjCurrent.NgayThang = ZENLETEC_MIN_DATE
            End If
            mvarObjCurrent.Floor = If(txtFloor.Text.Trim <> "", CInt(txtFloor.Text.Trim), 0)
            mvarObjCurrent.AMSupervisor = txtAMSupervisor.Text.Trim
            mvarObjCurrent.PMSupervisor = txtPMSupervisor.Text.Trim
            mvarObjCurrent.RASectionA = txtRASectionA.Text.Trim
            mvarObjCurrent.RASectionB = txtRASectionB.Text.Trim
            mvarObjCurrent.RASectionC = txtRASectionC.Text.Trim
            mvarObjCurrent.VIP = txtVIP.Text.Trim
            mvarObjCurrent.LSGP = txtLSGP.Text.Trim
            mvarObjCurrent.ExtraBed = txtExtraBed.Text.Trim
            mvarObjCurrent.BabyCot = txtBabyCot.Text.Trim
            mvarObjCurrent.BLANKET = txtBLANKET.Text.Trim
            mvarObjCurrent.PILLOW = txtPILLOW.Text.Trim
            mvarObjCurrent.BATHROBE = txtBATHROBE.Text.Trim
            mvarObjCurrent.IRONRBOARD = txtIRONRBOARD.Text.Trim
            mvarObjCurrent.RAROR = txtRAROR.Text.Trim
            mvarObjCurrent.HAIRDRYER = txtHAIRDRYER.Text.Trim
            mvarObjCurrent.TRANSFOMER = txtTRANSFOMER.Text.Trim
            mvarObjCurrent.ADAPTER = txtADAPTER.Text.Trim
            mvarObjCurrent.OILHEATER = txtOILHEATER.Text.Trim
            mvarObjCurrent.VASE = txtVASE.Text.Trim
            mvarObjCurrent.FLOWERPOT = txtFLOWERPOT.Text.Trim

            mvarObjCurrent.Status = If(txtStatus.Text.Trim <> "", CInt(txtStatus.Text.Trim), 0)
            mvarObjCurrent.CapDo = If(txtCapDo.Text.Trim <> "", CInt(txtCapDo.Text.Trim), 0)
            mvarObjCurrent.Remark = txtRemark.Text.Trim

            TakeObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
	
	''' <summary>
	''' Blanks the header controls, putting 0 into floor, VIP, LSGP, status and CapDo.
	''' </summary>
	Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            txtNgayThang.Text = ""
            txtFloor.Text = "0"
            txtAMSupervisor.Text = ""
            txtRASectionA.Text = ""
            txtRASectionB.Text = ""
            txtRASectionC.Text = ""
            txtVIP.Text = "0"
            txtLSGP.Text = "0"
            txtExtraBed.Text = ""
            txtBabyCot.Text = ""
            txtBLANKET.Text = ""
            txtPILLOW.Text = ""
            txtBATHROBE.Text = ""
            txtIRONRBOARD.Text = ""
            txtRAROR.Text = ""
            txtHAIRDRYER.Text = ""
            txtTRANSFOMER.Text = ""
            txtADAPTER.Text = ""
            txtOILHEATER.Text = ""
            txtVASE.Text = ""
            txtFLOWERPOT.Text = ""
            txtStatus.Text = "0"
            cboNguoiDung.Text = ""
            txtCapDo.Text = "0"
            txtTGTN.Text = ""
            txtRemark.Text = ""
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ResetControls = False
        End Try

    End Function

    ''' <summary>
    ''' Recomputes each grid line from live room data on the side chosen by the server time:
    ''' UpdateDataPM when past the switch time, otherwise UpdateDataAM. Each line is redrawn in its
    ''' own row, and the caption counts are recomputed after every line. Rows without a detail in
    ''' Tag, such as the blank row added by Show, are skipped.
    ''' </summary>
    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        Dim mServeDate As Date
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Call BSHotelSercurity.BSHSubFunctions.GetServeDate(mServeDate, mvarObjCurrent.DBWork)
            Dim mDataRow As Xceed.Grid.DataRow
            For Each mDataRow In Grid.DataRows
                Dim mObjChiTiet As BHSKDetailSupuvisorCheckList
                mObjChiTiet = CType(mDataRow.Tag, BHSKDetailSupuvisorCheckList)
                If Not mObjChiTiet Is Nothing Then
                    ' Strict <, so at exactly the switch time the AM routine runs.
                    If mvarTimeChange < mServeDate.TimeOfDay Then
                        UpdateDataPM(mObjChiTiet, mServeDate)
                    Else
                        UpdateDataAM(mObjChiTiet, mServeDate)
                    End If
                    mObjChiTiet.ShowToXceedGrid(mDataRow)
                    ShowTextCaption()
                End If
            Next
           
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Counts the lines by status and puts the totals in the form caption. The AM counts are used
    ''' while the switch time is later than the server time and the PM counts otherwise, so at
    ''' exactly the switch time the PM side is counted. Errors are swallowed and the caption stays
    ''' as it was.
    ''' </summary>
    Private Function ShowTextCaption() As Boolean
        Try
            Dim mServeDate As Date
            Call BSHotelSercurity.BSHSubFunctions.GetServeDate(mServeDate, mvarObjCurrent.DBWork)
            Dim mCountOfEDRooms As Integer
            Dim mCountOfOCCRooms As Integer
            Dim mCountOfOOORooms As Integer
            Dim mCountOfOOSRooms As Integer
            Dim mCountOfVDRooms As Integer
            Dim mCountOfVCRooms As Integer
            If mvarTimeChange > mServeDate.TimeOfDay Then
                mvarObjCurrent.ColChiTiet.CountByAMStatus(mCountOfEDRooms, mCountOfOCCRooms, _
                                        mCountOfOOORooms, mCountOfOOSRooms, mCountOfVCRooms, mCountOfVDRooms)
            Else
                mvarObjCurrent.ColChiTiet.CountByPMStatus(mCountOfEDRooms, mCountOfOCCRooms, _
                                        mCountOfOOORooms, mCountOfOOSRooms, mCountOfVCRooms, mCountOfVDRooms)
            End If
            Me.Text = "Total Rooms OCC: " & mCountOfOCCRooms & " - Total ED: " & mCountOfEDRooms & " - Total VD: " & mCountOfVDRooms & " - Total VC: " & _
             mCountOfVCRooms & " - Total OOO: " & mCountOfOOORooms & " - Total OOS: " & _
             mCountOfOOSRooms
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' After confirmation, with Cancel as the default button, deletes every line found in a row's
    ''' Tag and then the sheet itself. It then replaces the sheet with an empty one and clears the
    ''' grid with Is_Preparing set, so the row-change handler ignores the removal.
    ''' </summary>
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        Try
            If MessageBox.Show("Are you sure delete this object?", "Room Status", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.OK Then Exit Sub
            Dim mIndex As Integer
            Dim mListTemp As New SortedList
            Dim mDataRow As Xceed.Grid.DataRow
            For Each mDataRow In Grid.DataRows
                Dim mObjChiTiet As BHSKDetailSupuvisorCheckList
                mObjChiTiet = CType(mDataRow.Tag, BHSKDetailSupuvisorCheckList)
                If Not mObjChiTiet Is Nothing Then
                    mObjChiTiet.DBWork = mvarObjCurrent.DBWork
                    mObjChiTiet.Delete()
                    ' Lines are removed from the sheet's collection while the loop walks the grid
                    ' rows, not that collection.
                    mvarObjCurrent.ColChiTiet.Remove(mObjChiTiet)
                    mListTemp.Add(mIndex, mDataRow)
                    mIndex += 1
                End If
            Next
            mvarObjCurrent.Delete()
            ' The new sheet gets only the connection and IO method, and ShowObject then writes the
            ' server date into it.
            mvarObjCurrent = New BHSKSupervisorCheckList
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            ShowObject()
            Is_Preparing = True
            Grid.DataRows.Clear()
            Is_Preparing = False
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
End Class
