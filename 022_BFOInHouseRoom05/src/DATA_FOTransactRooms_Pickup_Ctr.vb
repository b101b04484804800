' Fills Windows Forms ListViews with pickup records and opens the pickup detail form, either to
' view one record or to enter a new one. Every ShowToListView row carries its record in Tag and
' fills up to three columns: pickup point, the vehicle's BienSo and phone. The collection overload
' can add a bold "Add New..." row and then appends one row per record through the single-record
' overload. Show and InputData set up the form, call PrepareControls, ShowObject and
' SetStatusControls in that order, and then open it modally. Errors go to a message box, and the
' function then returns False.
Option Compare Text
Imports System.Data.SqlClient
Public Class DATA_FOTransactRooms_Pickup_Ctr
    Inherits BLData60.BNHBaseDataClass

    Private Shared mvarCount As Integer
    Private mvarCountMe As Integer

    ''' <summary>
    ''' Returns the per-instance counter, not the Shared mvarCount.
    ''' </summary>
    Public ReadOnly Property Count As Integer
        Get
            Return mvarCountMe
        End Get
    End Property

    ''' <summary>
    ''' Chiển thị thông tin đối tượng ra control
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As DATA_FOTransactRooms_Pickup_Cls, ByRef Lv As Object) As Boolean
        Try
            Dim lvi As ListViewItem, ListViewStruct As Windows.Forms.ListView
            If TypeOf Lv Is ListView Then
                ListViewStruct = CType(Lv, ListView)
                ' The new row gets one empty subitem per column, so indexes 1 and 2 exist later.
                ' For example, 3 columns give Text plus subitems 0 to 3.
                lvi = ListViewStruct.Items.Add("")
                For i As Integer = 1 To ListViewStruct.Columns.Count
                    lvi.SubItems.Add("")
                Next
            Else
                ' When an existing item is passed, its owning ListView supplies the column count,
                ' and the item must already have enough subitems.
                lvi = CType(Lv, ListViewItem)
                ListViewStruct = lvi.ListView
            End If
            With lvi
                .Tag = mObj
                ' Lists with one or more columns get text; a list with no columns leaves the cells
                ' blank, but Tag still holds the object.
                Select Case ListViewStruct.Columns.Count
                    Case 1
                        .Text = mObj.TenDiemDon
                    Case 2
                        .Text = mObj.TenDiemDon
                        .SubItems(1).Text = mObj.PickUpVehicleObj.BienSo
                    ' Four or more columns still get only the first three values.
                    Case Is >= 3
                        .Text = mObj.TenDiemDon
                        .SubItems(1).Text = mObj.PickUpVehicleObj.BienSo
                        .SubItems(2).Text = mObj.DienThoai
                End Select
            End With
            lvi = Nothing : ListViewStruct = Nothing : Return True
        Catch ex As Exception
            ' After the message, the function ends with the default Boolean, which is False.
            MessageBox.Show(ex.Message.ToString, "PickUp", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Shared Function ShowToListView(ByRef mObj As DATA_FOTransactRooms_Pickup_Cls, ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            Dim lvi As ListViewItem, ListViewStruct As Windows.Forms.ListView
            If TypeOf Lv Is ListView Then
                ListViewStruct = CType(Lv, ListView)
                ' If nPos is out of range, the exception is caught here and the function returns
                ' False.
                lvi = ListViewStruct.Items(nPos)
            Else
                lvi = CType(Lv, ListViewItem)
                ListViewStruct = lvi.ListView
            End If
            With lvi
                .Tag = mObj
                Select Case ListViewStruct.Columns.Count
                    Case 1
                        .Text = mObj.TenDiemDon
                    Case 2
                        .Text = mObj.TenDiemDon
                        .SubItems(1).Text = mObj.PickUpVehicleObj.BienSo
                    Case Is >= 3
                        .Text = mObj.TenDiemDon
                        .SubItems(1).Text = mObj.PickUpVehicleObj.BienSo
                        .SubItems(2).Text = mObj.DienThoai
                End Select
            End With
            lvi = Nothing : ListViewStruct = Nothing : Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "PickUp", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Shared Function ShowToListView(ByRef mCol As DATA_FOTransactRooms_Pickup_Coll, ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
		' Removes any custom comparer so it does not reorder rows as they are added.
		If Not Lv Is Nothing Then Lv.ListViewItemSorter = Nothing
		Dim mObj As DATA_FOTransactRooms_Pickup_Cls
        If AddItem Then
            ' The ADD_NEW_ITEM tag lets callers tell this row from record rows, whose Tag holds
            ' the record.
            Dim lvItem As New ListViewItem : lvItem.Text = "Add New..." : lvItem.Tag = ADD_NEW_ITEM
            Lv.Items.Add(lvItem) : For i As Integer = 1 To Lv.Columns.Count : lvItem.SubItems.Add("") : Next
            lvItem.Font = New System.Drawing.Font(lvItem.Font, lvItem.Font.Style Or System.Drawing.FontStyle.Bold)
        End If
        For Each mObj In mCol
            ' Lv goes in as a ListView, so each record becomes a new appended row after the
            ' optional Add New row.
            ShowToListView(mObj, Lv)
            mObj = Nothing
        Next
        Return True
    End Function
    ''' <summary>
    ''' Hiển thị màn hình vào thông tin
    ''' </summary>
    Public Overloads Shared Function Show(ByRef mObj As DATA_FOTransactRooms_Pickup_Cls, ByRef mColCar As DMUC_CHCarPickup_Coll, Optional ByRef frmCaption As String = "", Optional ByRef mObjLogin As BNH_SECURYTY05.BSNguoiDung = Nothing) As Boolean
        Dim frmDetails As New DATA_FOTransactRooms_Pickup_Frm
        Try
            With frmDetails
                ' A blank or all-space caption keeps the form's own title.
                If Not Trim(frmCaption) = "" Then .Text = frmCaption
                ' Gan doi tuong can xem thong tin
                .mObject = mObj
                .mObjColCarsPickup = mColCar
                If Not mObjLogin Is Nothing Then .UserLogin = mObjLogin
                ' The form is loaded with its object before controls are filled and their states
                ' set.
                .PrepareControls() : .ShowObject() : .SetStatusControls()
                .ShowDialog()
                ' Show stays False unless the dialog closed with OK.
                If .DialogResult = Windows.Forms.DialogResult.OK Then Show = True
                .Dispose() : End With : frmDetails = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "PickUp", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Public Overloads Shared Function InputData(ByRef DBWork As SqlConnection, ByRef mCol As DATA_FOTransactRooms_Pickup_Coll, ByRef mObjLogin As BNH_SECURYTY05.BSNguoiDung, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frmDetails As New DATA_FOTransactRooms_Pickup_Frm
        Try
            With frmDetails
                ' The form gets the target collection and whether to save the entry.
                .InputData = True : .IsSaveInput = bIsSaveInput : .Col = mCol
                If Not mObjLogin Is Nothing Then .UserLogin = mObjLogin
                ' The entry starts as a fresh record on the caller's connection and uses the
                ' collection's report file name.
                .mObject = New DATA_FOTransactRooms_Pickup_Cls : .mObject.DBWork = DBWork
                .mObject.ReportFileName = mCol.ReportFileName
                If Not Trim(frmCaption) = "" Then .Text = frmCaption
                .PrepareControls() : .ShowObject() : .SetStatusControls()
                ' OK forces InputData to True. Otherwise the form's own value is kept.
                .ShowDialog() : If .DialogResult = Windows.Forms.DialogResult.OK Then .InputData = True
            End With
            ' The result is read before the form is disposed.
            InputData = frmDetails.InputData : frmDetails.Dispose() : frmDetails = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "PickUp", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
