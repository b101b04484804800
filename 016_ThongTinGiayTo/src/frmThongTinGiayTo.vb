' Runs a dialog for entering or editing one BLThongTinGiayTo paper record. PrepareControls fills
' the classification combo box from ColPhanLoaiGiayTo, and choosing a classification enables OK.
' OK first validates the date. In input mode it then copies the collection's settings onto the
' current object, optionally saves it, adds it to Col and binds a fresh object to the form.
' Otherwise OK simply closes the dialog. The caller must set mObject, Col and ColPhanLoaiGiayTo
' before PrepareControls or showing the form, because the handlers use them directly.
Option Strict Off
Option Explicit On 
Friend Class frmThongTinGiayTo
	Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Source list for the classification combo box; PrepareControls reads it.
    ''' </summary>
    Dim mvarColPhanLoaiGiayTo As BLData60.BLColIndex
    Public Property ColPhanLoaiGiayTo() As BLData60.BLColIndex
        Get
            ColPhanLoaiGiayTo = mvarColPhanLoaiGiayTo
        End Get
        Set(ByVal Value As BLData60.BLColIndex)
            mvarColPhanLoaiGiayTo = Value
        End Set
    End Property
    ''' <summary>
    ''' When True, input mode saves each object before adding it to Col; when False, the object is
    ''' only added to the collection.
    ''' </summary>
    Dim mvarIsSaveInput As Boolean
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    ''' <summary>
    ''' Object currently bound to the form's controls; in input mode it is replaced after each add.
    ''' </summary>
    Dim mvarObjCurrent As BLThongTinGiayTo
    Public Property mObject() As BLThongTinGiayTo

        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BLThongTinGiayTo)
            mvarObjCurrent = Value
        End Set
    End Property
    


    ''' <summary>
    ''' The date must parse with CDate under the current culture, so an empty or unreadable entry
    ''' fails. The error message takes the edited paper's title.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim strError As String

        Try
            Dim dNgayThang As DateTime
            ' The parsed value is discarded; the conversion only tests that the text is a date.
            dNgayThang = CDate(txtNgayThang.Text.Trim)
        Catch ex As Exception
            strError = "NgayThang sai"
            GoTo CatchError
        End Try

        CheckValid = True
        Exit Function
CatchError:
        System.Windows.Forms.MessageBox.Show(strError, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function
    ''' <summary>
    ''' Collection that receives objects in input mode and supplies DBWork, DataIOMethod, TableName
    ''' and Title to each object.
    ''' </summary>
    Dim mvarCol As BLColThongTinGiayTo
    Public Property Col() As BLColThongTinGiayTo
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BLColThongTinGiayTo)
            mvarCol = Value
        End Set
    End Property

    ''' <summary>
    ''' True gives repeated entry, where each OK adds a record and keeps the form open; False gives
    ''' a single edit that closes with OK.
    ''' </summary>
    Dim mvarInputData As Boolean
    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        If CheckValid() = False Then
            Exit Sub
        End If
        If mvarInputData Then
            mvarObjCurrent.TakeObject()
            ' These assignments run after TakeObject, so the collection's values end up on the
            ' object.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName

            If mvarIsSaveInput Then
                mvarObjCurrent.Save()
            End If

            mvarCol.Add(mvarObjCurrent)

            ' The replacement gets the collection settings plus ACCWork, is bound to this form,
            ' has its controls reset, and is then shown, ready for the next entry.
            mvarObjCurrent = New BLThongTinGiayTo
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName

            mvarObjCurrent.SetControlToObject(Me)
            mvarObjCurrent.ResetControls(Me)
            mvarObjCurrent.ShowObject()
            ' Only OK is re-enabled in this file, when a new classification is selected; cmdNone
            ' stays available to close the form.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Closes with OK without validating or saving; in input mode this ends the entry loop.
    ''' </summary>
    Private Sub cmdNone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmThongTinGiayTo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        cmdOk.NotifyDefault(True)
        ' OK only becomes enabled once a classification has been selected.
        cmdOk.Enabled = False ' Chi cho Save khi da co Input
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False

            ' With cmdNone hidden, OK moves to Cancel's spot and Cancel moves to None's, so no gap
            ' is left where None was.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub


    ''' <summary>
    ''' Returns True only if the combo box filled; on an exception it shows the message and returns
    ''' the default False.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try
            mvarColPhanLoaiGiayTo.ShowToComboBox(cboPhanLoai)
            PrepareControls = True
        Catch E As Exception
            System.Windows.Forms.MessageBox.Show(E.Message.ToString, Me.mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    Private Sub cboPhanLoai_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboPhanLoai.SelectedIndexChanged
        Try
            ' SelectedItem.id is resolved late-bound under Option Strict Off; if SelectedIndex
            ' becomes -1, SelectedItem is Nothing and the error appears in the message box.
            mvarObjCurrent.PhanLoai = cboPhanLoai.SelectedItem.id
            cmdOk.Enabled = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, Me.mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub
End Class
