' Binds event records to Windows Forms list views and opens the event form for viewing, editing or
' entering a record. The list helpers accept either a ListView or a single ListViewItem, write the
' event's fields into cells according to the column count, and store the event object in the
' item's Tag. The collection helper passes each event to the appending overload. Show loads the
' supplied lookup collections, login and exchange rate into a frmFOEvents instance, runs its setup
' calls in a fixed order, loads deposits and set menus, and reports whether the dialog closed with
' OK. InputData opens the same form for a new event on a given SQL connection.
Option Compare Text
Imports BLData60
Imports BNH_SECURYTY05
Imports IxdaLio
Imports IxdaLio.BHMDefineTypeObject
Imports SyviVex
Imports NHTransferAccount
Imports BLKVatTu60
Public Class BFOEvents_Control
    Inherits BNHBaseDataClass
    Shared mvarCount As Integer
    Dim mvarCountMe As Integer
    '************************************End Declare*************************************
    Public ReadOnly Property Count As Integer
        Get
            Return mvarCountMe
        End Get
    End Property

    ''' <summary>
    ''' Given a ListView, this appends a new row; given a ListViewItem, it fills that existing item.
    ''' The loop adds one blank subitem per column on top of the item's own text cell, so subitem
    ''' indexes 1 to 4 exist for the layouts below. Returns True on success; on an exception it
    ''' shows the message and returns the Boolean default, False.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As BFOEvents, ByRef Lv As Object) As Boolean
        Dim Lvi As ListViewItem
        Dim I As Integer
        Dim Lvs As ListView
        Try
            If TypeOf Lv Is ListView Then
                Lvs = CType(Lv, ListView)
                Lvi = Lvs.Items.Add("")
                For I = 1 To Lvs.Columns.Count
                    Lvi.SubItems.Add("")
                Next
            Else
                Lvi = CType(Lv, ListViewItem)
                Lvs = Lvi.ListView
            End If
            With Lvi
                ' Cancelled events are drawn in red; new rows otherwise keep the list's default
                ' colour.
                If mObj.Status = TypeStatusEvent.Cancel Then Lvi.ForeColor = Color.Red
                ' The Tag holds the event object itself, so handlers can read the record back from
                ' the row.
                .Tag = mObj
                ' The column count picks the layout: 4 columns fill date, title, summary and note,
                ' and 5 or more add the status text. With fewer, only the color and Tag are set.
                Select Case Lvs.Columns.Count
                    'Câu lệnh Switch chọn động số căt để hiển thị cho phù hợp
                    Case 4
                        .Text = mObj.NgayThang
                        .SubItems(1).Text = mObj.Title
                        .SubItems(2).Text = mObj.Summaze
                        .SubItems(3).Text = mObj.GhiChu
                    Case Is >= 5
                        .Text = mObj.NgayThang
                        .SubItems(1).Text = mObj.Title
                        .SubItems(2).Text = mObj.Summaze
                        .SubItems(3).Text = mObj.GhiChu
                        .SubItems(4).Text = mObj.StatusShow
                End Select
            End With
            Lvi = Nothing
            Lvs = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Events", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Refreshes an existing row in place. With a ListView, nPos is the zero-based index of the
    ''' item to overwrite, and no cells are added, so that row must already have its subitems. With
    ''' a ListViewItem, nPos is ignored.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As BFOEvents, ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim Lvi As ListViewItem
        Dim Lvs As ListView
        Try
            If TypeOf Lv Is ListView Then
                Lvs = CType(Lv, ListView)
                Lvi = Lvs.Items.Item(nPos)
            Else
                Lvi = CType(Lv, ListViewItem)
                Lvs = Lvi.ListView
            End If
            With Lvi
                ' Unlike the appending overload, this resets the colour to the list's colour when
                ' the event is not cancelled. A row left red by an earlier cancelled state
                ' therefore turns back to normal.
                If mObj.Status = TypeStatusEvent.Cancel Then Lvi.ForeColor = Color.Red Else Lvi.ForeColor = Lvs.ForeColor
                .Tag = mObj
                Select Case Lvs.Columns.Count
                    'Câu lệnh Switch chọn động số căt để hiển thị cho phù hợp
                    Case 4
                        .Text = mObj.NgayThang
                        .SubItems(1).Text = mObj.Title
                        .SubItems(2).Text = mObj.Summaze
                        .SubItems(3).Text = mObj.GhiChu
                    Case Is >= 5
                        .Text = mObj.NgayThang
                        .SubItems(1).Text = mObj.Title
                        .SubItems(2).Text = mObj.Summaze
                        .SubItems(3).Text = mObj.GhiChu
                        .SubItems(4).Text = mObj.StatusShow
                End Select
            End With
            Lvi = Nothing
            Lvs = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Events", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Appends every event in mCol without clearing the list first, so callers clear Items
    ''' beforehand to avoid duplicate rows.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mCol As BFOColEvents, ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean

        ' With no sorter, rows stay in the order they are added, and the optional Add New row
        ' comes first.
        If Lv IsNot Nothing Then Lv.ListViewItemSorter = Nothing
        Dim mObj As BFOEvents
        If AddItem = True Then
            Dim Lvi As New ListViewItem
            Lvi.Text = "Add New..."
            ' The ADD_NEW_ITEM tag marks this row as the entry point for a new record, setting it
            ' apart from rows whose Tag is an event object.
            Lvi.Tag = ADD_NEW_ITEM
            Lv.Items.Add(Lvi)
            Dim I As Int32
            For I = 1 To Lv.Columns.Count
                Lvi.SubItems.Add("")
            Next
            Lvi.Font = New Font(Lvi.Font, Lvi.Font.Style Or FontStyle.Bold)
        End If
        For Each mObj In mCol
            ' Passing the ListView selects the first overload, which appends a row for this event.
            ShowToListView(mObj, Lv)
            mObj = Nothing
        Next
        Return True
    End Function
    ''' <summary>
    ''' Opens the form for an existing event and returns True only when the dialog closes with OK;
    ''' any other result, or an exception, gives False.
    ''' </summary>
    Public Shared Function Show(ByRef mColTKTK As BFOColTaiKhoanThongKe, ByVal mTyGiaNgamDinh As Double, ByRef mColOption As BLColHotelOptions, ByRef mColLocation As BLColMaTenParent, ByRef mObjNhomHang As DMUC_CHNhomHang_Cls, ByRef mColAllMenu As BLColVatTu1, ByRef mObj As BFOEvents, ByRef mColEventType As BLColMaTenParent, ByRef mColSource As BLColMaTenParent, ByRef mColEventMarket As BLColMaTenParent, Optional ByRef frmCaption As String = "", Optional ByRef mObjLogin As BSNguoiDung = Nothing, Optional ByVal dNgay As Date = BNH_MIN_DATE, Optional ByRef mObjLocationSelected As BLMaTenParent = Nothing) As Boolean
        Dim frm As New frmFOEvents
        Try

            With frm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                ' BNH_MIN_DATE is the default meaning no date was passed, in which case the event
                ' keeps its own date.
                If dNgay <> BNH_MIN_DATE Then mObj.NgayThang = dNgay
                .mObject = mObj
                .DBW = mObj.DBWork

                .mObjUserLogIn = mObjLogin
                .mColHangBan = mColAllMenu
                .mObjNhomHang = mObjNhomHang
                .mColLocation = mColLocation
                .mColEventMarket = mColEventMarket
                .mColEventType = mColEventType
                .mColResSource = mColSource
                .mObjLocationSelected = mObjLocationSelected
                .mColSystemOptional = mColOption
                .mTyGiaNgamDinh = mTyGiaNgamDinh
                .mColTaiKhoanTK = mColTKTK
                ' The location code is set on the event before the form's setup calls and set
                ' again after ShowObject; the second assignment keeps the untrimmed code.
                If mObjLocationSelected IsNot Nothing Then .mObject.DiaDiemMa = mObjLocationSelected.Ma.Trim
                If mObjLogin IsNot Nothing Then .UserLogin = mObjLogin
                ' Order matters here: headers and controls are prepared before deposits are loaded
                ' and the object is displayed. The deposit list is cleared before it is refilled
                ' with an Add New row.
                .CreateHeaderListview()
                .PrepareControls()
                .mObject.LoadCollectionDeposite()
                .ShowCollectionPrepareData()
                .ShowObject()
                If mObjLocationSelected IsNot Nothing Then .mObject.DiaDiemMa = mObjLocationSelected.Ma
                .lvDeposite.Items.Clear()
                Call DATA_FOEventDeposite_Ctrl.ShowToListView(.mObject.DepositeCol, .lvDeposite, True)
                'Load Set Menu Share Here
                Dim IDHangHoaDichVuShare As Integer = 0
                ' The shared set menus are found through the event's GUID. A fresh collection on
                ' the event's connection is filled from that ID, then builds its goods objects
                ' from the child IDs before being listed.
                IDHangHoaDichVuShare = .GetIDHangHoaDichVuFromEvent(.mObject.GUID)
                .mObject.SetMenuCol = New DATA_FOSetMenu_Coll
                .mObject.SetMenuCol.DBWork = mObj.DBWork
                Call .mObject.SetMenuCol.LoadAllSetMenu(IDHangHoaDichVuShare)
                .mObject.SetMenuCol.CreatObjectHangHoaFromIDChild()

                .lvMenuSelected.Items.Clear()
                Call DATA_FOSetMenu_Ctrl.ShowToListView(.mObject.SetMenuCol, .lvMenuSelected, False)
                .SetStatusControls()

                .cmdOk.Enabled = True
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    Show = True
                End If
                ' The form is disposed explicitly because a form shown with ShowDialog is not
                ' disposed when it closes.
                .Dispose()
            End With
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Events", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Opens the form in input mode for a new event bound to SQLOpen, with mCol as the form's
    ''' collection; bIsSaveInput is passed through to the form.
    ''' </summary>
    Public Shared Function InputData(ByRef SQLOpen As SqlClient.SqlConnection, ByRef mCol As BFOColEvents, ByRef mObjLogin As BSNguoiDung, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frm As New frmFOEvents
        Try

            With frm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = mCol
                If mObjLogin IsNot Nothing Then .UserLogin = mObjLogin
                .mObject = New BFOEvents
                .mObject.DBWork = SQLOpen
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    .InputData = True
                End If
            End With
            ' The result is the form's InputData flag as it stands after the dialog closes. It is
            ' set True before showing and again on OK, so on other outcomes any change the form
            ' makes decides the result.
            InputData = frm.InputData
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Events", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
