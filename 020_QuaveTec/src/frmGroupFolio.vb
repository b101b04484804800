' A dialog for entering or editing a BFOGroupFolio against the BFOColGroupFolio set through Col.
' The caller sets Col, mObject, InputData and IsSaveInput before showing it. In input mode each OK
' validates, fills the current object, optionally saves it, adds it to the collection and binds a
' fresh object to the form, so several entries can be made in a row. Otherwise OK just closes with
' DialogResult.OK. Choosing an item in cboNguoiDung stores it on the current object and is what
' enables OK.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports BNH_SECURYTY05
Friend Class frmGroupFolio
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Supplies DBWork, DataIOMethod, TableName, Title and report names to each object entered, and
    ''' receives those objects.
    ''' </summary>
    Private mvarCol As BFOColGroupFolio
	
	
    ''' <summary>
    ''' Switches between repeated entry (True) and single edit (False); read at Load and on every
    ''' OK.
    ''' </summary>
    Private mvarInputData As Boolean
	
    ''' <summary>
    ''' Replaced by a new object after each add in input mode, so mObject then returns that new
    ''' object.
    ''' </summary>
    Private mvarObjCurrent As BFOGroupFolio

    ''' <summary>
    ''' Read only in input mode; when False the object is added to the collection without Save.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal value As Boolean)
            mvarIsSaveInput = value
        End Set
    End Property

    Public Property mObject() As BFOGroupFolio
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal value As BFOGroupFolio)
            mvarObjCurrent = value
        End Set
    End Property
	
	''' <summary>
	''' An empty txtTGTN passes; any other text must convert with CDate, or the error box, titled
	''' with Col.Title, is shown and False is returned.
	''' </summary>
	Private Function CheckValid() As Boolean
		Const conProcName As String = "CheckValid"
		Dim strError As String
		
		Try
			If txtTGTN.Text.Trim <> "" Then
				Dim dteTmp As Date
				' The converted value is discarded; the conversion only tests the text.
				dteTmp = CDate(txtTGTN.Text.Trim)
			End If
		Catch ex As Exception
			strError = "TGTN sai"
			GoTo Show_Err
		End Try
		
		Return True
		
Show_Err: 
		Call MessageBox.Show(strError, Col.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
		CheckValid = False
		Exit Function
	End Function
    Public Property Col() As BFOColGroupFolio
        Get
            Col = mvarCol
        End Get
        Set(ByVal value As BFOColGroupFolio)
            mvarCol = value
        End Set
    End Property
	
    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal value As Boolean)
            mvarInputData = value
        End Set
    End Property
	
	Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
		Const conProcName As String = "cmdOk_Click"
		Dim strError As String

        If Not CheckValid() Then
            Exit Sub
        End If
		' Runs before the mode check, so both modes act on the object after TakeObject.
		Call mvarObjCurrent.TakeObject()
		If mvarInputData Then
			' The collection's settings are copied before Save, so the save uses the collection's
			' table and data access.
			mvarObjCurrent.DBWork = mvarCol.DBWork
			mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
			mvarObjCurrent.TableName = mvarCol.TableName
			mvarObjCurrent.Title = mvarCol.Title
			mvarObjCurrent.ReportFileNameDraft = mvarCol.ReportFileNameDraft
			mvarObjCurrent.ReportFileNameFolio = mvarCol.ReportFileNameFolio
            If mvarIsSaveInput Then
                Call mvarObjCurrent.Save()
            End If
			Call mvarCol.Add(mvarObjCurrent)
			' The report file names are not set here; they are copied at the next OK before
			' saving.
			mvarObjCurrent = New BFOGroupFolio(mvarCol.TableName)
			mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
			mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
			mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName
            ' Binds the form to the new object and shows it, so the next entry starts from this
            ' object.
            Call mvarObjCurrent.SetControlToObject(Me)
            Call mvarObjCurrent.ShowObject()

			Call Me.SetStatusControls()
			' OK stays off until a new cboNguoiDung selection; with Cancel also off, cmdNone is
			' the way to close.
			cmdOk.Enabled = False
			cmdCancel.Enabled = False
		Else
			Me.DialogResult = System.Windows.Forms.DialogResult.OK
		End If
	End Sub
	
	''' <summary>
	''' Closes with OK without calling TakeObject, ending an input session.
	''' </summary>
	Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNone.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub
	
	Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
	End Sub
	
	Private Sub frmGroupFolio_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' OK is the default button but starts disabled until a user is chosen.
		cmdOk.NotifyDefault(True)
		cmdOk.Enabled = False
		If mvarInputData Then
			cmdNone.Enabled = True
			cmdNone.Visible = True
		Else
			cmdNone.Enabled = False
			cmdNone.Visible = False
			
			' With cmdNone hidden, OK takes Cancel's place and Cancel takes cmdNone's, closing the
			' gap.
			cmdOk.Location = cmdCancel.Location
			cmdCancel.Location = cmdNone.Location
		End If
	End Sub
	
	''' <summary>
	''' Always returns True; the Try body has nothing that can throw.
	''' </summary>
	Friend Function SetStatusControls() As Boolean
		Const conProcName As String = "SetStatusControls"
		Dim strError As String
		
		
		Try
			SetStatusControls = True
			Exit Function
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
		
	End Function
	
	Public Function PrepareControls() As Boolean
		Const conProcName As String = "PrepareControls"
		Dim strError As String
        Try
            PrepareControls = True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
		
		
	End Function
	
	Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNguoiDung.SelectedIndexChanged
        Const conProcName As String = "cboNguoiDung_SelectedIndexChanged"
        Dim strError As String

        Try
            If True = (sender Is cboNguoiDung) Then
                ' If CType throws, the message box is shown and the next line is skipped, so OK
                ' keeps its previous state.
                Me.mvarObjCurrent.NguoiDung = CType(cboNguoiDung.SelectedItem, BSNguoiDung)
            End If

            cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
	
	
End Class
