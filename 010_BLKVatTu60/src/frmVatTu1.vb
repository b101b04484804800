''' <summary>
''' Edits one item object (BLVatTu1) through text boxes, either as a dialog that returns OK or
''' Cancel or, when InputData is True, as a repeated-entry form that saves each item and adds it to
''' the collection. The caller sets Col, mObject, NhomHang, InputData and Loai before showing the
''' form. ShowObject copies the current object's values into the controls, and TakeObject copies
''' them back. In input mode a successful save swaps in a fresh object built from the collection's
''' table name and DBWork, so the form stays open for the next entry.
''' </summary>
Friend Class frmVatTu1
    Inherits System.Windows.Forms.Form
    Dim mvarCol As BLColVatTu1 'Local collection of BLVatTu objects
    Dim mvarInputData As Boolean
    Dim mvarNhomHang As DMUC_CHNhomHang_Cls
    Dim mvarObjCurrent As BLVatTu1 'Local BLVatTu object 
    ''' <summary>
    ''' Copied into PhanLoai of each new object created after a save in input mode.
    ''' </summary>
    Friend Loai As Integer
    Private mvarOutlet As Integer

    Public Property Outlet() As Integer
        Get
            Return mvarOutlet
        End Get
        Set(ByVal Value As Integer)
            mvarOutlet = Value
        End Set
    End Property

    Public Property mObject() As BLVatTu1
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As BLVatTu1)
            mvarObjCurrent = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Always returns True, so the OK handler goes straight on to TakeObject.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Return True
    End Function
    Public Property Col() As BLColVatTu1
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BLColVatTu1)
            mvarCol = Value
        End Set
    End Property

    Public Property InputData() As Boolean
        Get
            Return mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    ''' <summary>
    ''' TakeObject must run first so the object holds the typed values. If it fails, it returns
    ''' False and nothing is saved.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then Exit Sub
        If Not TakeObject() Then Exit Sub
        If mvarInputData Then
            If Not mvarNhomHang Is Nothing Then
                mvarObjCurrent.NhomHang = mvarNhomHang
            End If
            ' The object gets the collection's DBWork and TableName before Save is called.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.TableName = mvarCol.TableName
            If mvarObjCurrent.Save() Then
                mvarCol.Add(mvarObjCurrent)

                ' The saved object now sits in the collection. Further typing therefore goes into
                ' this new object, not the entry just added.
                mvarObjCurrent = New BLVatTu1(mvarCol.TableName)
                mvarObjCurrent.DBWork = mvarCol.DBWork
                mvarObjCurrent.TableName = mvarCol.TableName
                mvarObjCurrent.PhanLoai = Loai

                ' ShowObject then fills the controls from the fresh object. OK stays disabled
                ' until text is typed again, and focus returns to the code box.
                mvarObjCurrent.SetControlToObject(Me)
                ShowObject()
                cmdOk.Enabled = False
                txtMa.Select()
            End If
        Else
            ' Outside input mode nothing is saved here. The caller gets OK and reads mObject,
            ' which TakeObject has already updated.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' Also returns OK but skips TakeObject, so the typed values never reach the object.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmVatTu_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' With cmdNone hidden, OK takes Cancel's place and Cancel takes None's, closing the
            ' gap.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    Public Property NhomHang() As DMUC_CHNhomHang_Cls
        Get
            Return mvarNhomHang
        End Get
        Set(ByVal Value As DMUC_CHNhomHang_Cls)
            mvarNhomHang = Value

        End Set
    End Property

    Private Sub txtMa_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTen.TextChanged, txtTenNN.TextChanged, txtMa.TextChanged, txtQuyCachNN.TextChanged, txtQuyCach.TextChanged, txtDonViTinh.TextChanged, txtTenDayDu.TextChanged, txtOutlet.TextChanged, txtOutlet.TextChanged, txtDonGia.TextChanged, txtMaTK.TextChanged
        ' OK is enabled only when both txtTen and the box that raised the event are non-blank
        ' after trimming. For example, typing in txtMa while txtTen is empty keeps OK disabled.
        If txtTen.Text.Trim <> "" And sender.text.trim <> "" Then
            cmdOk.Enabled = True
        Else
            cmdOk.Enabled = False
        End If
    End Sub


    Friend Function PrepareControls() As Boolean

        Try

            ' Nothing in the Try can fail, so this only ever returns True.
            PrepareControls = True

        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try


    End Function
    Public Function ShowObject() As Boolean
        Dim obj As BLVatTu1
        Try
            obj = mvarObjCurrent
            ' A missing group or any other exception is caught below, shows a message and returns
            ' False.
            txtNhomHang.Text = obj.NhomHang.Ten
            txtMa.Text = obj.Ma
            txtTen.Text = obj.Ten
            txtDonGia.Text = obj.DonGia
            txtOutlet.Text = obj.Outlet
            txtTenNN.Text = obj.TenNN
            txtQuyCach.Text = obj.QuyCach
            txtQuyCachNN.Text = obj.QuyCachNN
            txtDonViTinh.Text = obj.DonViTinh
            txtDonViTinh2.Text = obj.DonViTinh2
            txtGhiChu1.Text = obj.GhiChu1
            txtGhiChu2.Text = obj.GhiChu2

            txtTenDayDu.Text = obj.FullName
            txtMaTK.Text = obj.AccountCode

            obj = Nothing
            ShowObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Show Object", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ShowObject = False
        End Try

    End Function
    Public Function TakeObject() As Boolean
        Dim obj As BLVatTu1

        Try

            obj = mvarObjCurrent
            obj.Ma = txtMa.Text.Trim
            obj.Ten = txtTen.Text.Trim()

            ' An empty price becomes 0. Text that CDbl cannot convert, such as "abc", throws; the
            ' Catch shows the message and the function returns False, so the OK handler stops
            ' before saving.
            obj.DonGia = If(txtDonGia.Text.Trim <> "", CDbl(txtDonGia.Text.Trim), 0)
            obj.TenNN = txtTenNN.Text.Trim()
            obj.QuyCach = txtQuyCach.Text.Trim()
            obj.QuyCachNN = txtQuyCachNN.Text.Trim()
            obj.DonViTinh = txtDonViTinh.Text.Trim()
            obj.DonViTinh2 = txtDonViTinh2.Text.Trim()
            obj.GhiChu1 = txtGhiChu1.Text.Trim()
            obj.GhiChu2 = txtGhiChu2.Text.Trim()

            ' Follows the same empty-means-0 rule as the price.
            obj.Outlet = If(txtOutlet.Text.Trim <> "", CDbl(txtOutlet.Text.Trim), 0)


            obj.FullName = txtTenDayDu.Text.Trim()
            obj.AccountCode = txtMaTK.Text.Trim

            ' The group GUID is set only when NhomHang was supplied; otherwise the object keeps
            ' its existing value.
            If Not NhomHang Is Nothing Then
                obj.NhomHangGUID = NhomHang.Guid
            End If

            obj = Nothing
            TakeObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Function

    Private Sub frmVatTu1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        ' A double-click on the form shows the current object's ID.
        MessageBox.Show("Object ID: " & mvarObjCurrent.ID, "Security", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub


    Private Sub lblQuyCach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblQuyCach.Click

    End Sub
End Class
