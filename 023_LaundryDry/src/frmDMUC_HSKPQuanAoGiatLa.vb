''' <summary>
''' A dialog that edits one current object (mObject) and, in input mode, adds each entered object to
''' a collection (Col). The caller sets Col, mObject, InputData and IsSaveInput before showing it.
''' On load, the buttons are arranged for the mode. OK first rejects a read-only object, then calls
''' TakeObject. In edit mode OK then closes the dialog with OK. In input mode it copies the
''' collection's settings onto the object, saves it only if IsSaveInput is set, adds it to the
''' collection and binds a fresh object to the form for the next entry, keeping the dialog open.
''' </summary>
Friend Class frmDMUC_HSKPQuanAoGiatLa
    ''' <summary>
    ''' Gives each entered object its settings and receives it; it must be set before OK is pressed
    ''' in input mode.
    ''' </summary>
    Private mvarCol As BHSKPColQuanAoGiatLa
	''' <summary>
	''' True for repeated entry into Col, where OK keeps the dialog open; False for editing a single
	''' object, where OK closes it.
	''' </summary>
	Private mvarInputData As Boolean

    Public Sub New()
        MyBase.New()
        ' The UI culture is set before InitializeComponent so the form's resources load in it; an
        ' invalid culture name falls back to the invariant culture.
        sPreferredUICulture = IxdaLio.BNHDefineApps.ReadRegistryKeyLangauge()
        Try
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sPreferredUICulture)
        Catch ex As System.Exception
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try
        InitializeComponent()
    End Sub

    Public Sub New(ByRef sUI As String)
        MyBase.New()
        ' The given culture name is used as is, with the same fallback as the parameterless
        ' constructor.
        sPreferredUICulture = sUI
        Try
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(sPreferredUICulture)
        Catch ex As System.Exception
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("", False)
        End Try
        InitializeComponent()
    End Sub

#Region "Cai dat cac thuoc tinh cua Form"
    ''Nguoi dung dang nhap
    Private mvarColNguoiDung As BNH_SECURYTY05.BSColNguoiDung
    ''''TTinh thuoc truong du lieu ta
    Public Property ColNguoiDung() As BNH_SECURYTY05.BSColNguoiDung
        Get
            ColNguoiDung = mvarColNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSColNguoiDung)
            mvarColNguoiDung = Value
        End Set
    End Property
    '''''''Cho biet co hay khong cho phep luu du lieu nhap truc tiep
    Private mvarIsSaveInput As Boolean
    ''''TTinh thuoc truong du lieu ta
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    ''''' mota ngu canh form: sPreferredUICulture
    Private sPreferredUICulture As String
    ''''' mota ngu canh form: mvarUserLogin
    ''''''' NGUOI SU DUNG DANG NHAP
    Private mvarUserLogin As BNH_SECURYTY05.BSNguoiDung
    ''''TTinh thuoc truong du lieu ta
    Public Property UserLogin() As BNH_SECURYTY05.BSNguoiDung
        Get
            UserLogin = mvarUserLogin
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property
#End Region
#Region "The hien va nhan du lieu theo doi tuong"
    ''' <summary>
    ''' The object the form currently shows; in input mode it is replaced by a new one after each
    ''' accepted entry.
    ''' </summary>
    Private mvarObjCurrent As BHSKPQuanAoGiatLa
    ''''TTinh thuoc truong du lieu ta
    Public Property mObject() As BHSKPQuanAoGiatLa
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal Value As BHSKPQuanAoGiatLa)
            mvarObjCurrent = Value
        End Set
    End Property
    ''''''''ktra du lieu hop le: true -- dung
    Private Function CheckValid() As Boolean
        ' Returns False, after showing a message, for a read-only object or any exception;
        ' otherwise True.
        Try
            '''kiem tra object co chi doc khong?
            If mvarObjCurrent.IsReadOnly Then
                MessageBox.Show( _
                        "Object is Read Only!", _
                        mvarObjCurrent.Title, _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString(), _
                mObject.Title, MessageBoxButtons.OK, _
                MessageBoxIcon.Error)
            Return False
        End Try
        Return True
    End Function
#End Region

    Public Property Col() As BHSKPColQuanAoGiatLa
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BHSKPColQuanAoGiatLa)
            mvarCol = Value
        End Set
    End Property
    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    Private Sub cmdOk_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles cmdOk.Click
        If CheckValid() = False Then Exit Sub
        ' TakeObject runs before the collection's settings are copied in, so those settings are
        ' applied after it.
        mvarObjCurrent.TakeObject()
        If mvarInputData Then
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            ' Without IsSaveInput the object is only added to Col in memory, not saved.
            If mvarIsSaveInput Then mvarObjCurrent.Save()
            mvarCol.Add(mvarObjCurrent)
            ' The next object is built from the collection's table name and given its settings,
            ' then bound to this form by SetControlToObject and displayed by ShowObject.
            mvarObjCurrent = New BHSKPQuanAoGiatLa(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.SetControlToObject(Me)
            mvarObjCurrent.ShowObject()

            ' After an entry is added, OK and Cancel are disabled and the dialog stays open;
            ' cmdNone, shown in input mode, still closes it.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub
    ''' <summary>
    ''' Closes with OK without validating or calling TakeObject, so data on the form is not taken.
    ''' </summary>
    Private Sub cmdNone_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles cmdNone.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub frmDMUC_HSKPQuanAoGiatLa_Load( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles MyBase.Load
        ' OK is shown as the default button but starts disabled.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' When not in input mode cmdNone is hidden, so OK moves to Cancel's place and Cancel
            ' to cmdNone's, leaving no gap.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub

    ''' <summary>
    ''' Disables OK and cmdNone for a read-only object and enables nothing otherwise; returns False
    ''' only when an exception was caught.
    ''' </summary>
    Friend Function SetStatusControls() As Boolean
        Try
            '''kiem tra object co chi doc khong?
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False
            Else
            End If
            Return True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString(), _
                mObject.Title, MessageBoxButtons.OK, _
                MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' As shown, this always returns True.
    ''' </summary>
    Public Function PrepareControls() As Boolean
        Try
            Return True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString(), _
                mObject.Title, MessageBoxButtons.OK, _
                MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Class
