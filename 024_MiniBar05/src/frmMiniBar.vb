' Collects bar records for a bar collection, or confirms one existing record, in a dialog whose
' rows of detail items are shown in a list view. The caller sets Col, mObject, InputData,
' IsSaveInput and ColHangHoa before showing the form, because the Load and click handlers read
' them straight away. In input mode, OK copies the collection's settings onto the current record,
' stores it, and rebinds the form to a fresh record. Outside input mode, OK only closes the
' dialog. OK stays disabled until a detail row has been added or edited by double-clicking the
' list.
Option Compare Text
Option Strict Off
Option Explicit On 
Friend Class frmMiniBar
    Inherits System.Windows.Forms.Form
    Private mvarCol As BFOColMiniBar
    Private mvarInputData As Boolean
    Private mvarObjCurrent As BFOMiniBar
    Private mvarIsSaveInput As Boolean
    Private mvarColHangHoa As BLKVatTu60.BLColVatTu1

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    '-------------------------------------------------------
    Public Property ColHangHoa() As BLKVatTu60.BLColVatTu1
        Get
            ColHangHoa = mvarColHangHoa
        End Get
        Set(ByVal Value As BLKVatTu60.BLColVatTu1)
            mvarColHangHoa = Value
        End Set
    End Property
    '-------------------------------------------------------
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    '-------------------------------------------------------
    Public Property mObject() As BFOMiniBar
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BFOMiniBar)
            mvarObjCurrent = Value
        End Set
    End Property
    '-------------------------------------------------------
    Private Function CheckValid() As Boolean
        Return True
    End Function
    '-------------------------------------------------------
    Public Property Col() As BFOColMiniBar
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BFOColMiniBar)
            mvarCol = Value
        End Set
    End Property
    '-------------------------------------------------------
    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property
    '-------------------------------------------------------
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        'kiemtra du lieu truoc khi khi cap nhat
        If Not CheckValid() Then Exit Sub

        ' In input mode the dialog stays open so several records can be entered in a row. Each
        ' stored record gets the collection's database, IO method, table, title and report
        ' settings before it is optionally saved and added to Col.
        If mvarInputData Then
            mvarObjCurrent.TakeObject()
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            If mvarIsSaveInput Then
                mvarObjCurrent.Save()
            End If
            mvarCol.Add(mvarObjCurrent)
            ' A new blank record takes the place of the stored one and is bound to this form's
            ' controls. OK and Cancel are then disabled until the next detail edit turns OK back
            ' on, so an empty record can't be stored by accident.
            mvarObjCurrent = New BFOMiniBar
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.SetControlToObject(Me)
            mvarObjCurrent.ResetControls(Me)
            mvarObjCurrent.ShowObject()
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            ' Outside input mode the caller reads the result from mObject after the dialog closes.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    '-------------------------------------------------------
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    '-------------------------------------------------------
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    '-------------------------------------------------------
    Private Sub frmMiniBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' OK is the default button but starts disabled, so Enter does nothing until a detail row
        ' has been added or edited.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' The order matters here. OK takes Cancel's position before Cancel moves into the
            ' hidden None button's slot; if these two lines were swapped, both buttons would land
            ' on the same spot.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If

    End Sub

    Public Function PrepareControls() As Boolean
        Try
            PrepareControls = True

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Friend Function CreateHeaderListview()
        Try
            Dim SngWidthDesired As Single


            ' The widths split the list view into quarters of 1/4, 2/4 and 1/4, with 5 pixels
            ' taken off the last column. For example, a width of 400 gives columns of 100, 200 and
            ' 95.
            SngWidthDesired = lvChiTietDinhMucHangHoa.Width
            'lay thong tin cot hang hoa
            lvChiTietDinhMucHangHoa.Columns.Add("Ngày tháng", CInt(SngWidthDesired / 4), HorizontalAlignment.Left)
            lvChiTietDinhMucHangHoa.Columns.Add("Tên", CInt(2 * SngWidthDesired / 4), HorizontalAlignment.Left)
            lvChiTietDinhMucHangHoa.Columns.Add("Số lượng", CInt(SngWidthDesired / 4 - 5), HorizontalAlignment.Right)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub lvChiTietDinhMucHangHoa_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvChiTietDinhMucHangHoa.DoubleClick
        Try
            Dim objDetail As BFOChiTietDinhMucHangHoaMiniBar
            Dim objTag As Object
            Dim ColTemp As BFOColChiTietDinhMucHangHoaMiniBar
            ' A row whose Tag is a String is treated as the add row, and any other Tag must be a
            ' detail object. A Tag of another type makes CType throw, and the error is then shown
            ' in the message box.
            If lvChiTietDinhMucHangHoa.SelectedItems.Count = 0 Then Exit Sub
            objTag = lvChiTietDinhMucHangHoa.SelectedItems(0).Tag
            If TypeOf objTag Is String Then
                ' New details are added to the current record's detail collection through the
                ' ByRef argument, then appended to the list. Cancel is disabled once the record
                ' holds changes.
                ColTemp = Me.CreateInputDinhMucHangHoaMiniBar(mvarObjCurrent.ChiTietDinhMucHangHoa)
                If Not ColTemp Is Nothing AndAlso ColTemp.Count > 0 Then
                    For Each objDetail In ColTemp
                        objDetail.ShowToListView(lvChiTietDinhMucHangHoa)
                    Next
                    cmdCancel.Enabled = False
                    cmdOk.Enabled = True
                End If
            Else
                objDetail = CType(lvChiTietDinhMucHangHoa.SelectedItems(0).Tag, BFOChiTietDinhMucHangHoaMiniBar)
                If objDetail.Show(mvarColHangHoa, "Cập nhật hàng hoá") Then

                    If objDetail.Save() Then
                        ' The edited detail is redrawn at its own index, so its row is replaced
                        ' rather than duplicated.
                        objDetail.ShowToListView(lvChiTietDinhMucHangHoa, lvChiTietDinhMucHangHoa.SelectedItems(0).Index())
                        cmdCancel.Enabled = False
                        cmdOk.Enabled = True
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The returned collection takes its settings from Col in input mode and from the current
    ''' record otherwise. If an exception is caught, the function returns Nothing, which is why the
    ''' caller checks for Nothing.
    ''' </summary>
    Private Function CreateInputDinhMucHangHoaMiniBar(Optional ByRef mColAdd As BFOColChiTietDinhMucHangHoaMiniBar = Nothing) As BFOColChiTietDinhMucHangHoaMiniBar
        Try
            Dim ColTemp As New BFOColChiTietDinhMucHangHoaMiniBar
            Dim objDetail As BFOChiTietDinhMucHangHoaMiniBar

            '-------------------------
            ColTemp.IsSaveInput = False
            If mvarInputData Then
                ColTemp.DBWork = mvarCol.DBWork
                ColTemp.ACCWork = mvarCol.ACCWork
                ColTemp.Title = mvarCol.Title
                ColTemp.DataIOMethod = mvarCol.DataIOMethod
            Else
                ColTemp.DBWork = mvarObjCurrent.DBWork
                ColTemp.ACCWork = mvarObjCurrent.ACCWork
                ColTemp.Title = mvarObjCurrent.Title
                ColTemp.DataIOMethod = mvarObjCurrent.DataIOMethod
            End If
            ' Details are copied into mColAdd only when the input succeeds. The returned ColTemp
            ' still holds them, so the caller can display the same objects.
            If ColTemp.InputData(mvarColHangHoa, "Thêm hàng hoá", True) Then
                If Not mColAdd Is Nothing Then
                    For Each objDetail In ColTemp
                        mColAdd.Add(objDetail)
                        objDetail = Nothing
                    Next
                End If
            End If
            Return ColTemp

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


End Class
