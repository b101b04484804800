' A dialog edits one supervisor check-list detail object chosen by the caller, who sets mObject,
' Col and the mode flags before showing it. Changing either combo writes the selection straight
' into that object and enables OK. OK first runs CheckValid. In plain mode it then closes with OK.
' In input mode it fills the object from the collection's settings, optionally saves it, adds it
' to Col, and binds a fresh object to the same form for the next entry. Both constructors set the
' thread's UI culture before InitializeComponent, so the controls are built under that culture.
Option Explicit On 
Imports System.Threading
Imports System.Globalization
Imports IxdaLio.BNHDefineApps
Friend Class frmDetailSupuvisorCheckList
    '
    Dim sPreferredUICulture As String
    '
    Public Sub New()
        MyBase.New()
        ' The culture name comes from ReadRegistryKeyLangauge, and the Try below handles a name
        ' that CultureInfo rejects.
        sPreferredUICulture = ReadRegistryKeyLangauge()
        ' Set the Preferred UI Language based on the value stored in the registry.
        Try
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sPreferredUICulture)
        Catch
            ' If the stored name is missing or not a valid culture, the thread falls back to the
            ' culture built from an empty name, with user overrides turned off.
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("", False)
        End Try

        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Works like the parameterless constructor, except that the caller supplies the culture name
    ''' instead of the registry.
    ''' </summary>
    Public Sub New(ByRef sUI As String)
        MyBase.New()
        sPreferredUICulture = sUI
        Try
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sPreferredUICulture)
        Catch
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("", False)
        End Try
        InitializeComponent()
    End Sub
    Private mvarColNguoiDung As BNH_SECURYTY05.BSColNguoiDung
    '--------------------------------------------------------
    'Purpose: Public member to handle 
    'Creates: Oct 29 2009 08:21AM
    '--------------------------------------------------------
    Public Property ColNguoiDung() As BNH_SECURYTY05.BSColNguoiDung
        Get
            Return mvarColNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSColNguoiDung)
            mvarColNguoiDung = Value
        End Set
    End Property
    ''' <summary>
    ''' Read only in input mode, where it decides whether cmdOk_Click calls Save before adding the
    ''' object to Col.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    '--------------------------------------------------------
    'Purpose: Public member to handle 
    'Creates: Oct 29 2009 08:21AM
    '--------------------------------------------------------
    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    ''' <summary>
    ''' When set, this user replaces the collection's NguoiDung on each object accepted in input
    ''' mode.
    ''' </summary>
    Private mvarUserLogin As BNH_SECURYTY05.BSNguoiDung
    '--------------------------------------------------------
    'Purpose: Public member to handle 
    'Creates: Oct 29 2009 08:21AM
    '--------------------------------------------------------
    Public Property UserLogin() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarUserLogin
        End Get
        Set(ByVal value As BNH_SECURYTY05.BSNguoiDung)
            mvarUserLogin = value
        End Set
    End Property
    ''' <summary>
    ''' The object being edited. CheckValid, SetStatusControls and the combo handler all dereference
    ''' it, so the caller must set it before the form is used.
    ''' </summary>
    Private mvarObjCurrent As BHSKDetailSupuvisorCheckList
    '--------------------------------------------------------
    'Purpose: Public member to handle 
    'Creates: Oct 29 2009 08:21AM
    '--------------------------------------------------------
    Public Property mObject() As BHSKDetailSupuvisorCheckList
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal value As BHSKDetailSupuvisorCheckList)
            mvarObjCurrent = value
        End Set
    End Property
    '--------------------------------------------------------
    'Purpose: To check validation before Ok
    'Creates: Oct 29 2009 08:21AM
    '--------------------------------------------------------
    Private Function CheckValid() As Boolean
        Dim sMsg As String
        Dim dDate As DateTime
        Try
            ' Any exception raised while reading the flag is reported and counts as invalid, so OK
            ' does nothing.
            If mvarObjCurrent.IsReadOnly Then
                System.Windows.Forms.MessageBox.Show("Object is Read Only!", mvarObjCurrent.Title, Windows.Forms.MessageBoxButtons.OK Or MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                Return False
            End If
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mObject.Title, Windows.Forms.MessageBoxButtons.OK Or MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
        Try
            ' An empty or all-blank TGTN passes. Other text must convert with CDate under the
            ' current culture, so "abc" fails. The converted date itself is not kept; only the
            ' check matters.
            If txtTGTN.Text.Trim <> "" Then
                dDate = CDate(txtTGTN.Text.Trim)
            End If
        Catch ex As System.Exception
            sMsg = "TGTN sai"
            ' Jumps to the shared error exit below, which shows sMsg under the collection's title.
            GoTo ExitError
        End Try
        Return True
ExitError:
        System.Windows.Forms.MessageBox.Show(sMsg, Col.Title, Windows.Forms.MessageBoxButtons.OK Or MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Return False

    End Function
    ''' <summary>
    ''' Supplies DBWork, DataIOMethod, TableName, Title and the other settings copied onto each
    ''' object in input mode. It also receives every accepted object.
    ''' </summary>
    Private mvarCol As BHSKColDetailSupuvisorCheckList
    '--------------------------------------------------------
    'Purpose: Public member to handle 
    'Creates: Oct 29 2009 08:21AM
    '--------------------------------------------------------
    Public Property Col() As BHSKColDetailSupuvisorCheckList
        Get
            Return mvarCol
        End Get
        Set(ByVal value As BHSKColDetailSupuvisorCheckList)
            mvarCol = value
        End Set
    End Property
    ''' <summary>
    ''' True selects repeated-entry mode: OK adds to Col and keeps the form open, and cmdNone is
    ''' shown. False makes OK simply close the dialog.
    ''' </summary>
    Private mvarInputData As Boolean
    '--------------------------------------------------------
    'Purpose: Public member to handle 
    'Creates: Oct 29 2009 08:21AM
    '--------------------------------------------------------
    Public Property InputData() As Boolean
        Get
            Return mvarInputData
        End Get
        Set(ByVal value As Boolean)
            mvarInputData = value
        End Set
    End Property
    '--------------------------------------------------------
    'Purpose: Handle Click Event of a button
    'Creates: Oct 29 2009 08:21AM
    '--------------------------------------------------------
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then
            Exit Sub
        End If
        ' TakeObject runs after validation and before any settings are copied, so those settings
        ' overwrite whatever it set.
        mvarObjCurrent.TakeObject()
        If mvarInputData Then

            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            ' A set UserLogin wins over the collection's user. For example, with UserLogin Nothing
            ' the object gets Col.NguoiDung.
            If mvarUserLogin Is Nothing Then
                mvarObjCurrent.NguoiDung = mvarCol.NguoiDung
            Else
                mvarObjCurrent.NguoiDung = mvarUserLogin
            End If
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            If mvarIsSaveInput Then
                mvarObjCurrent.Save()
            End If
            ' The object is added to Col whether or not Save ran.
            mvarCol.Add(mvarObjCurrent)
            ' Builds the next entry from the collection's table name and settings, then binds it
            ' to this form so further edits go to the new object.
            mvarObjCurrent = New BHSKDetailSupuvisorCheckList(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.SetControlToObject(Me)
            mvarObjCurrent.ShowObject()
            ' Both buttons are turned off. OK comes back on only after a combo changes, and
            ' nothing in this form re-enables Cancel, so the remaining way out is cmdNone.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False
        Else
            ' Plain mode: the caller reads the edited object through mObject after the dialog
            ' returns OK.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub
    '--------------------------------------------------------
    'Purpose: Handle Click Event of a button
    'Creates: Oct 29 2009 08:21AM
    '--------------------------------------------------------
    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' Returns OK without taking the current object. In input mode, objects already added to
        ' Col stay there.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    '--------------------------------------------------------
    'Purpose: Handle Click Event of a button
    'Creates: Oct 29 2009 08:21AM
    '--------------------------------------------------------
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    '--------------------------------------------------------
    'Purpose: Set the button Ok as default among buttons.
    'Creates: Oct 29 2009 08:21AM
    '--------------------------------------------------------
    Private Sub frmDetailSupuvisorCheckList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' OK stays disabled until a combo selection changes, as Combo_SelectedIndexChanged turns
        ' it on.
        cmdOk.NotifyDefault(True)
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' With cmdNone hidden, OK moves into Cancel's slot and Cancel into None's, closing the
            ' gap. OK must move first, because it reads Cancel's old location.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub
    '--------------------------------------------------------
    'Purpose: To finally set enable/disable for controls
    'Creates: Oct 29 2009 08:21AM
    '--------------------------------------------------------
    Friend Function SetStatusControls() As Boolean
        Try
            ' Only disables buttons for a read-only object and never enables them. When an
            ' exception occurs, the function returns its default False.
            If mvarObjCurrent.IsReadOnly Then
                cmdOk.Enabled = False
                cmdNone.Enabled = False

            Else

            End If
            Return True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mObject.Title, Windows.Forms.MessageBoxButtons.OK Or MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
    '--------------------------------------------------------
    'Purpose: To prepare load datas for controls
    'Creates: Oct 29 2009 08:21AM
    '--------------------------------------------------------
    Public Function PrepareControls() As Boolean
        Try
            ' Performs no work and always returns True.
            Return True
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mObject.Title, Windows.Forms.MessageBoxButtons.OK Or MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Function
    '--------------------------------------------------------
    'Purpose: Handle Change Event of a combo
    'Creates: Oct 29 2009 08:21AM
    '--------------------------------------------------------
    Public Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRoom.SelectedIndexChanged, cboNguoiDung.SelectedIndexChanged
        Try

            ' Select Case True runs the first branch whose test holds, matching the sender by
            ' reference to the combo that raised the event.
            Select Case True
                Case sender Is cboRoom
                    mvarObjCurrent.Room = cboRoom.SelectedItem
                Case sender Is cboNguoiDung
                    mvarObjCurrent.NguoiDung = cboNguoiDung.SelectedItem
            End Select
            ' Any selection change enables OK, including one whose SelectedItem is Nothing; the
            ' assignment above is not checked first.
            cmdOk.Enabled = True

        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message.ToString, mObject.Title, Windows.Forms.MessageBoxButtons.OK Or MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

End Class
