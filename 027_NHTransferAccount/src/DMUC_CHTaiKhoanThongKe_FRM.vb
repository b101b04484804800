' Implements a modal dialog for entering or editing one statistics-account record (code, name,
' note, tax-account codes and numeric amounts) held in a DMUC_CHTaiKhoanThongKe_Cls object. The
' caller sets Col, mObject, InputData and IsSaveInput before showing the form. ShowObject copies
' the object's fields into the text boxes, and TakeObject copies them back. OK runs CheckValid,
' then TakeObject, before anything is stored. In input mode each accepted record is added to Col
' and replaced with a fresh object, so the dialog stays open for more entries; otherwise OK just
' closes it.
Imports System
Imports System.Drawing
Imports System.Data.SqlClient

Imports System.Windows.Forms
Imports BNHMessageBoxs
Imports BLData60.BNHDataLibrary
Imports Xceed.UI
Imports Xceed.Grid
Imports MELREMEX.Coms.FrmModels
Partial Friend Class DMUC_CHTaiKhoanThongKe_FRM : Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The grid license key is assigned before InitializeComponent, so it is already set when the
    ''' designer-created controls are constructed.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Xceed.Grid.Licenser.LicenseKey = "XXXXX-XXXXX-XXXXX-XXXX"
        InitializeComponent()
    End Sub

#End Region

    ' Program variable declaration section
    '--------------------------------------------------------
    ' Declare a private variable for each input property.
    Private mvarCol As DMUC_CHTaiKhoanThongKe_COLL
    ''' <summary>
    ''' When True, OK stores the record and clears the form for another entry; when False, OK only
    ''' closes the dialog with DialogResult.OK.
    ''' </summary>
    Private mvarInputData As Boolean 'Allow to input data
    'Declare class variable
    Private mvarObjCurrent As DMUC_CHTaiKhoanThongKe_Cls
    ''' <summary>
    ''' When True, each accepted record is persisted through its own Save before it is added to the
    ''' collection.
    ''' </summary>
    Private mvarIsSaveInput As Boolean

    Public Property IsSaveInput() As Boolean


        Get
            Return mvarIsSaveInput
        End Get

        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value

        End Set
    End Property

    Property mObject() As DMUC_CHTaiKhoanThongKe_Cls

        Get
            Return mvarObjCurrent

        End Get

        Set(ByVal Value As DMUC_CHTaiKhoanThongKe_Cls)
            mvarObjCurrent = Value

        End Set
    End Property

    ''' <summary>
    ''' Blocks OK for read-only objects. Any exception while checking, such as having no current
    ''' object, is reported and also returns False.
    ''' </summary>
    Private Function CheckValid() As Boolean

        Try
            If mvarObjCurrent.IsReadOnly Then

                MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True
    End Function

    Public Property Col() As DMUC_CHTaiKhoanThongKe_COLL

        Get
            Return mvarCol

        End Get

        Set(ByVal Value As DMUC_CHTaiKhoanThongKe_COLL)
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
    ''' CheckValid runs first so a read-only object is never overwritten by TakeObject. TakeObject
    ''' returns False on any conversion error, which stops the handler before anything is saved or
    ''' added.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then Return
        If Not TakeObject() Then Return
        'check valid and take object?
        If (mvarInputData = True) Then
            With mvarObjCurrent


                ' The collection's settings overwrite whatever the object carried, so the saved
                ' record uses the collection's table and IO method.
                mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                mvarObjCurrent.TableName = mvarCol.TableName
                mvarObjCurrent.Title = mvarCol.Title

                If mvarIsSaveInput Then mvarObjCurrent.Save()
                ' The object is added after Save, so with IsSaveInput set a Save exception escapes
                ' before the collection changes.
                mvarCol.Add(mvarObjCurrent)
                'Create new object for next input
                mvarObjCurrent = New DMUC_CHTaiKhoanThongKe_Cls(mvarCol.TableName)
                mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
                mvarObjCurrent.Title = mvarCol.Title
                mvarObjCurrent.TableName = mvarCol.TableName
                '2. Show object data on screen
                ShowObject()
                ' Both buttons are left disabled after an entry; this form never turns them back
                ' on.
                cmdOk.Enabled = False
                cmdCancel.Enabled = False
                '---------------------------------------------------------------------------
            End With
        Else
            ' Setting DialogResult on a form shown with ShowDialog closes it and returns OK to the
            ' caller.
            DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Closes with OK without taking the form's data into the object.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub DMUC_CHTaiKhoanThongKe_FRM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' OK starts disabled; only a read-only object disables it again in SetStatusControls, and
        ' nothing else on this form enables it.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        cmdOk.NotifyDefault(True)

        cmdOk.Enabled = False
        If (mvarInputData = True) Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            ' Set some command button properties to display the OK button properly.
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' The order matters: OK takes Cancel's position before Cancel moves into the hidden
            ' None button's slot, so both positions are read before they are overwritten.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub

    ''' <summary>
    ''' Read-only objects lose the OK and None buttons. Editable objects leave every control as it
    ''' is.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        'Purpose: Cho phep hoac khong cho phep dien du lieu vao cac control.
        'Integrity checking
        'Task: Enable or dissble control
        'Input: Read only property of object
        '       Input Data property of the form


        Try
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False

            Else


            End If


            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shared by the numeric boxes. Keystrokes that IsNumber rejects are marked Handled, so they
    ''' never reach the text box.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSoTK10.KeyPress, txtSoTK9.KeyPress, txtSoTK8.KeyPress, txtSoTK7.KeyPress, txtSoTK6.KeyPress, txtSoTK5.KeyPress, txtSoTK4.KeyPress, txtSoTK3.KeyPress, txtSoTK2.KeyPress, txtSoTK1.KeyPress, txtFlagType.KeyPress, txtStatus.KeyPress
        If Not BLData60.BNHDataLibrary.IsNumber(e) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Fills every text box from the current object. Any exception is reported and returns False.
    ''' </summary>
    Friend Function ShowObject() As Boolean

        'Purpose: Hien thi du lieu tu object len form
        'Input: current object
        'Output: Form display

        Try
            With mvarObjCurrent
                txtMa.Text = mvarObjCurrent.Ma
                txtTen.Text = mvarObjCurrent.Ten
                txtGhiChu.Text = mvarObjCurrent.GhiChu
                txtMaTK1.Text = mvarObjCurrent.MaTK1
                txtMaTK2.Text = mvarObjCurrent.MaTK2
                txtMaTK3.Text = mvarObjCurrent.MaTK3
                txtMaTk4.Text = mvarObjCurrent.MaTk4
                ' Nonzero amounts get group separators and two decimals, e.g. 1234.5 shows as
                ' "1,234.50" under an en-US culture, and 0.5 shows as ".50" because the pattern
                ' has no required leading digit. Zero makes IIf return the integer 0, which
                ' displays as "0".
                txtSoTK1.Text = IIf(mvarObjCurrent.SoTK1 <> 0, mvarObjCurrent.SoTK1.ToString("###,###,###,###.00"), 0)
                txtSoTK2.Text = IIf(mvarObjCurrent.SoTK2 <> 0, mvarObjCurrent.SoTK2.ToString("###,###,###,###.00"), 0)
                txtFlagType.Text = IIf(mvarObjCurrent.FlagType <> 0, mvarObjCurrent.FlagType.ToString("###,###,###,###.00"), 0)
                txtStatus.Text = IIf(mvarObjCurrent.Status <> 0, mvarObjCurrent.Status.ToString("###,###,###,###.00"), 0)
                txtTinhChat.Text = mvarObjCurrent.TinhChat
                txtMaTK5.Text = mvarObjCurrent.MaTK5
                txtMaTK6.Text = mvarObjCurrent.MaTK6
                txtMaTK7.Text = mvarObjCurrent.MaTK7
                txtMaTK8.Text = mvarObjCurrent.MaTK8
                txtMaTK9.Text = mvarObjCurrent.MaTK9
                txtMaTK10.Text = mvarObjCurrent.MaTK10
                txtMaTK11.Text = mvarObjCurrent.MaTK11
                txtMaTK12.Text = mvarObjCurrent.MaTK12

                txtSoTK3.Text = IIf(mvarObjCurrent.SoTK3 <> 0, mvarObjCurrent.SoTK3.ToString("###,###,###,###.00"), 0)
                txtSoTK4.Text = IIf(mvarObjCurrent.SoTK4 <> 0, mvarObjCurrent.SoTK4.ToString("###,###,###,###.00"), 0)
                txtSoTK5.Text = IIf(mvarObjCurrent.SoTK5 <> 0, mvarObjCurrent.SoTK5.ToString("###,###,###,###.00"), 0)
                txtSoTK6.Text = IIf(mvarObjCurrent.SoTK6 <> 0, mvarObjCurrent.SoTK6.ToString("###,###,###,###.00"), 0)
                txtSoTK7.Text = IIf(mvarObjCurrent.SoTK7 <> 0, mvarObjCurrent.SoTK7.ToString("###,###,###,###.00"), 0)
                txtSoTK8.Text = IIf(mvarObjCurrent.SoTK8 <> 0, mvarObjCurrent.SoTK8.ToString("###,###,###,###.00"), 0)
                txtSoTK9.Text = IIf(mvarObjCurrent.SoTK9 <> 0, mvarObjCurrent.SoTK9.ToString("###,###,###,###.00"), 0)
                txtSoTK10.Text = IIf(mvarObjCurrent.SoTK10 <> 0, mvarObjCurrent.SoTK10.ToString("###,###,###,###.00"), 0)

            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DMUC_CHTaiKhoanThongKe_Cls", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Friend Function TakeObject() As Boolean

        'Purpose: Lay du lieu tu form cho object
        'Input: Form data form
        'Output: object

        Try
            ' Text fields are trimmed, so leading or trailing spaces never reach the object.
            mvarObjCurrent.Ma = txtMa.Text.Trim
            mvarObjCurrent.Ten = txtTen.Text.Trim
            mvarObjCurrent.GhiChu = txtGhiChu.Text.Trim
            mvarObjCurrent.MaTK1 = txtMaTK1.Text.Trim
            mvarObjCurrent.MaTK2 = txtMaTK2.Text.Trim
            mvarObjCurrent.MaTK3 = txtMaTK3.Text.Trim
            mvarObjCurrent.MaTk4 = txtMaTk4.Text.Trim

            ' A blank box becomes 0. CInt rounds half to even, so "12.5" stores 12 and "13.5"
            ' stores 14. Text that cannot be converted throws, and the catch below then returns
            ' False.
            mvarObjCurrent.SoTK1 = If(txtSoTK1.Text.Trim <> "", CInt(txtSoTK1.Text.Trim), 0)
            mvarObjCurrent.SoTK2 = If(txtSoTK2.Text.Trim <> "", CInt(txtSoTK2.Text.Trim), 0)
            mvarObjCurrent.FlagType = If(txtFlagType.Text.Trim <> "", CInt(txtFlagType.Text.Trim), 0)
            mvarObjCurrent.Status = If(txtStatus.Text.Trim <> "", CInt(txtStatus.Text.Trim), 0)
            mvarObjCurrent.TinhChat = txtTinhChat.Text.Trim
            mvarObjCurrent.MaTK5 = txtMaTK5.Text.Trim
            mvarObjCurrent.MaTK6 = txtMaTK6.Text.Trim
            mvarObjCurrent.MaTK7 = txtMaTK7.Text.Trim
            mvarObjCurrent.MaTK8 = txtMaTK8.Text.Trim
            mvarObjCurrent.MaTK9 = txtMaTK9.Text.Trim
            mvarObjCurrent.MaTK10 = txtMaTK10.Text.Trim
            mvarObjCurrent.MaTK11 = txtMaTK11.Text.Trim
            mvarObjCurrent.MaTK12 = txtMaTK12.Text.Trim

            mvarObjCurrent.SoTK3 = If(txtSoTK3.Text.Trim <> "", CInt(txtSoTK3.Text.Trim), 0)
            mvarObjCurrent.SoTK4 = If(txtSoTK4.Text.Trim <> "", CInt(txtSoTK4.Text.Trim), 0)
            mvarObjCurrent.SoTK5 = If(txtSoTK5.Text.Trim <> "", CInt(txtSoTK5.Text.Trim), 0)
            mvarObjCurrent.SoTK6 = If(txtSoTK6.Text.Trim <> "", CInt(txtSoTK6.Text.Trim), 0)
            ' The last four amounts use CDbl, so fractions such as "12.5" are kept rather than
            ' rounded.
            mvarObjCurrent.SoTK7 = If(txtSoTK7.Text.Trim <> "", CDbl(txtSoTK7.Text.Trim), 0)
            mvarObjCurrent.SoTK8 = If(txtSoTK8.Text.Trim <> "", CDbl(txtSoTK8.Text.Trim), 0)
            mvarObjCurrent.SoTK9 = If(txtSoTK9.Text.Trim <> "", CDbl(txtSoTK9.Text.Trim), 0)
            mvarObjCurrent.SoTK10 = If(txtSoTK10.Text.Trim <> "", CDbl(txtSoTK10.Text.Trim), 0)

            Return True
        Catch ex As Exception
            ' With no Return in this path, the function yields its default False, and cmdOk_Click
            ' stops.
            MessageBox.Show(ex.Message.ToString, mvarObjCurrent.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' No controls need preparing; it returns True unless an exception occurs.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try


            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Text fields clear to empty and numeric fields to "0", which TakeObject reads back as 0.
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


End Class
