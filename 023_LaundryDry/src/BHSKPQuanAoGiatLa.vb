' Holds one price record (code, name, second-language name, laundry, dry-cleaning and pressing
' prices in VND and USD, a note, a flag type and a status) and moves it between a database, an
' edit dialog and list views. Data reaches the fields from a reader in GetObject (through Load or
' LoadByMa), goes to the dialog's text boxes in ShowObject, comes back in TakeObject and is
' written by Save. Each database operation has a SqlClient overload on DBWork and an OleDb
' overload on ACCWork, picked by passing a Boolean. Every stored procedure name is TableName plus
' a suffix, so TableName must be set, as both constructors do. The text-box fields stay Nothing
' until SetControlToObject binds them to a form, so binding must come before ShowObject,
' TakeObject or ResetControls.
Option Strict Off
Option Explicit On

Imports BLData60.IxdaLio.BNHDataControl
Imports BSHotelSercurity.BSHSubFunctions
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports BLData60.BNHBaseDataClass
''' <summary>
''' With Option Strict Off, the late-bound form members, the Object sender in the event handlers and
''' the implicit Object-to-number conversions from readers and IIf all compile here and are resolved
''' at run time.
''' </summary>
Public Class BHSKPQuanAoGiatLa
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Shared by all instances and advanced by each constructor, so it counts the objects of this
    ''' class created in the process.
    ''' </summary>
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' Ordinal of this instance, taken from mvarCount at construction; for example, the third
    ''' object built gets 3.
    ''' </summary>
    Private mvarCountMe As Integer
    ''' <summary>
    ''' When True, a successful SqlClient Save also writes an action-log entry; the OleDb Save does
    ''' not read this flag.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True
    Private mvarReportFileName As String

    ''' <summary>
    ''' Returns this instance's ordinal, not a number of records.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property
    Public Property IsSpyAction() As Boolean
        Get
            Return mvarIsSpyAction
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSpyAction = Value
        End Set
    End Property
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' These WithEvents fields stay Nothing until SetControlToObject points them at a form's
    ''' controls; each assignment attaches the Handles-clause handlers at the end of the class to
    ''' that control.
    ''' </summary>
    Private WithEvents cmdOK As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents cmdNone As System.Windows.Forms.Button
    Private WithEvents cmdPrint As System.Windows.Forms.Button
    Private WithEvents txtMa As System.Windows.Forms.TextBox
    Private WithEvents txtTen As System.Windows.Forms.TextBox
    Private WithEvents txtTenNN As System.Windows.Forms.TextBox

    Private WithEvents txtLaundryVND As System.Windows.Forms.TextBox
    Private WithEvents txtLaundryUSD As System.Windows.Forms.TextBox

    Private WithEvents txtDryCleaningVND As System.Windows.Forms.TextBox
    Private WithEvents txtDryCleaningUSD As System.Windows.Forms.TextBox

    Private WithEvents txtPressingOnlyVND As System.Windows.Forms.TextBox
    Private WithEvents txtPressingOnlyUSD As System.Windows.Forms.TextBox

    Private WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Private WithEvents txtFlagType As System.Windows.Forms.TextBox
    Private WithEvents txtStatus As System.Windows.Forms.TextBox

    ''' <summary>
    ''' An ID of 0 marks a record not yet in the database: Save inserts instead of updating, Delete
    ''' sends nothing and ShowObject disables printing.
    ''' </summary>
    Private mvarID As Integer
    ''' <summary>
    ''' Passed to the _Delete_ByParent procedure by DeleteByParent, which skips the call when it is
    ''' 0.
    ''' </summary>
    Private mvarParent As Integer
    Private mvarMa As String = ""
    Private mvarTen As String = ""
    Private mvarTenNN As String = ""
    Private mvarLaundryVND As Double
    Private mvarLaundryUSD As Double
    Private mvarDryCleaningVND As Double
    Private mvarDryCleaningUSD As Double
    Private mvarPressingOnlyVND As Double
    Private mvarPressingOnlyUSD As Double
    Private mvarGhiChu As String = ""
    Private mvarFlagType As Integer
    Private mvarStatus As Integer

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Public Property Parent() As Integer
        Get
            Return mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    Public Property Ma() As String
        Get
            Return mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property
    Public Property Ten() As String
        Get
            Return mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property
    Public Property TenNN() As String
        Get
            Return mvarTenNN
        End Get
        Set(ByVal Value As String)
            mvarTenNN = Value
        End Set
    End Property
    Public Property LaundryVND() As Double
        Get
            Return mvarLaundryVND
        End Get
        Set(ByVal Value As Double)
            mvarLaundryVND = Value
        End Set
    End Property
    Public Property LaundryUSD() As Double
        Get
            Return mvarLaundryUSD
        End Get
        Set(ByVal Value As Double)
            mvarLaundryUSD = Value
        End Set
    End Property
    Public Property DryCleaningVND() As Double
        Get
            Return mvarDryCleaningVND
        End Get
        Set(ByVal Value As Double)
            mvarDryCleaningVND = Value
        End Set
    End Property
    Public Property DryCleaningUSD() As Double
        Get
            Return mvarDryCleaningUSD
        End Get
        Set(ByVal Value As Double)
            mvarDryCleaningUSD = Value
        End Set
    End Property
    Public Property PressingOnlyVND() As Double
        Get
            Return mvarPressingOnlyVND
        End Get
        Set(ByVal Value As Double)
            mvarPressingOnlyVND = Value
        End Set
    End Property
    Public Property PressingOnlyUSD() As Double
        Get
            Return mvarPressingOnlyUSD
        End Get
        Set(ByVal Value As Double)
            mvarPressingOnlyUSD = Value
        End Set
    End Property
    Public Property GhiChu() As String
        Get
            Return mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property
    Public Property FlagType() As Integer
        Get
            Return mvarFlagType
        End Get
        Set(ByVal Value As Integer)
            mvarFlagType = Value
        End Set
    End Property
    Public Property Status() As Integer
        Get
            Return mvarStatus
        End Get
        Set(ByVal Value As Integer)
            mvarStatus = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds the edit dialog, binds its controls to this object, fills them and shows the dialog
    ''' modally. Returns True only when the dialog closes with DialogResult.OK, otherwise the
    ''' default False. A blank or whitespace caption keeps the form's own title, and the login
    ''' object is handed over only when one is given. Any exception shows a message box and returns
    ''' False.
    ''' </summary>
    Public Overridable Function Show(Optional ByRef frmCaption As String = "", Optional ByRef mObjLogin As BNH_SECURYTY05.BSNguoiDung = Nothing) As Boolean
        Dim mFrmKPQThietBi As New LaundryDry.frmDMUC_HSKPQuanAoGiatLa
        Try
            With mFrmKPQThietBi
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .mObject = Me
                If Not mObjLogin Is Nothing Then .UserLogin = mObjLogin
                ' Must come before ShowObject, which writes through the fields bound here; without
                ' binding those fields are Nothing and ShowObject fails.
                SetControlToObject(mFrmKPQThietBi)
                .PrepareControls()
                ShowObject()

                .SetStatusControls()
                ' Blocks until the dialog closes; its DialogResult is read next to decide the
                ' return value.
                .ShowDialog()

                If .DialogResult = System.Windows.Forms.DialogResult.OK Then
                    Show = True
                End If
                .Dispose()
            End With
            mFrmKPQThietBi = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' mForm is typed Object, so each member is looked up by name at run time, and a form that
    ''' lacks any of these names raises an exception, which is shown and gives False. Because the
    ''' targets are WithEvents fields, each assignment also hooks this class's TextChanged, KeyDown,
    ''' GotFocus, LostFocus and KeyPress handlers to the form's controls.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            txtMa = mForm.txtMa
            txtTen = mForm.txtTen
            txtTenNN = mForm.txtTenNN

            txtLaundryVND = mForm.txtLaundryVND
            txtLaundryUSD = mForm.txtLaundryUSD

            txtDryCleaningVND = mForm.txtDryCleaningVND
            txtDryCleaningUSD = mForm.txtDryCleaningUSD

            txtPressingOnlyVND = mForm.txtPressingOnlyVND
            txtPressingOnlyUSD = mForm.txtPressingOnlyUSD

            txtGhiChu = mForm.txtGhiChu
            txtFlagType = mForm.txtFlagType
            txtStatus = mForm.txtStatus

            cmdOK = mForm.cmdOK
            cmdCancel = mForm.cmdCancel
            cmdNone = mForm.cmdNone
            cmdPrint = mForm.cmdPrint
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Blanks the text fields and sets the numeric ones to "0" through the fields bound by
    ''' SetControlToObject rather than through mForm. The stored mvar values are left unchanged.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            txtMa.Text = ""
            txtTen.Text = ""
            txtTenNN.Text = ""
            txtLaundryVND.Text = "0"
            txtLaundryUSD.Text = "0"
            txtDryCleaningVND.Text = "0"
            txtDryCleaningUSD.Text = "0"
            txtPressingOnlyVND.Text = "0"
            txtPressingOnlyUSD.Text = "0"
            txtGhiChu.Text = ""
            txtFlagType.Text = "0"
            txtStatus.Text = "0"
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the stored values into the bound text boxes. Nonzero VND amounts, FlagType and Status
    ''' are formatted with FORMAT_NUMBER, nonzero USD amounts use the default Double-to-string
    ''' conversion, and any zero shows as 0.
    ''' </summary>
    Friend Function ShowObject() As Boolean
        Try
            txtMa.Text = mvarMa
            txtTen.Text = mvarTen
            txtTenNN.Text = mvarTenNN
            ' IIf evaluates both branches before choosing, so ToString runs even when the value is
            ' 0; the Object result is turned into text implicitly.
            txtLaundryVND.Text = IIf(mvarLaundryVND <> 0, mvarLaundryVND.ToString(FORMAT_NUMBER), 0)
            txtLaundryUSD.Text = IIf(mvarLaundryUSD <> 0, mvarLaundryUSD, 0)
            txtDryCleaningVND.Text = IIf(mvarDryCleaningVND <> 0, mvarDryCleaningVND.ToString(FORMAT_NUMBER), 0)
            txtDryCleaningUSD.Text = IIf(mvarDryCleaningUSD <> 0, mvarDryCleaningUSD, 0)
            txtPressingOnlyVND.Text = IIf(mvarPressingOnlyVND <> 0, mvarPressingOnlyVND.ToString(FORMAT_NUMBER), 0)
            txtPressingOnlyUSD.Text = IIf(mvarPressingOnlyUSD <> 0, mvarPressingOnlyUSD, 0)
            txtGhiChu.Text = mvarGhiChu
            txtFlagType.Text = IIf(mvarFlagType <> 0, mvarFlagType.ToString(FORMAT_NUMBER), 0)
            txtStatus.Text = IIf(mvarStatus <> 0, mvarStatus.ToString(FORMAT_NUMBER), 0)
            ' Printing is disabled for an unsaved record, but nothing here enables it again for a
            ' saved one.
            If ID = 0 Then cmdPrint.Enabled = False
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reverse of ShowObject: reads the trimmed text back into the fields. A blank numeric box
    ''' becomes 0, for example an empty Status box gives 0. Other text goes through CDbl or CInt
    ''' under the current culture, and text that does not convert raises an exception that shows a
    ''' message and returns the default False. Fields handled before the failing box are already
    ''' updated at that point.
    ''' </summary>
    Friend Function TakeObject() As Boolean
        Try
            mvarMa = txtMa.Text.Trim
            mvarTen = txtTen.Text.Trim
            mvarTenNN = txtTenNN.Text.Trim
            mvarLaundryVND = If(txtLaundryVND.Text.Trim <> "", CDbl(txtLaundryVND.Text.Trim), 0)
            mvarLaundryUSD = If(txtLaundryUSD.Text.Trim <> "", CDbl(txtLaundryUSD.Text.Trim), 0)

            mvarDryCleaningVND = If(txtDryCleaningVND.Text.Trim <> "", CDbl(txtDryCleaningVND.Text.Trim), 0)
            mvarDryCleaningUSD = If(txtDryCleaningUSD.Text.Trim <> "", CDbl(txtDryCleaningUSD.Text.Trim), 0)

            mvarPressingOnlyVND = If(txtPressingOnlyVND.Text.Trim <> "", CDbl(txtPressingOnlyVND.Text.Trim), 0)
            mvarPressingOnlyUSD = If(txtPressingOnlyUSD.Text.Trim <> "", CDbl(txtPressingOnlyUSD.Text.Trim), 0)

            mvarGhiChu = txtGhiChu.Text.Trim
            mvarFlagType = If(txtFlagType.Text.Trim <> "", CInt(txtFlagType.Text.Trim), 0)
            mvarStatus = If(txtStatus.Text.Trim <> "", CInt(txtStatus.Text.Trim), 0)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Reads at most one row and maps columns by position: 0 ID, 1 Parent, 2 Ma, 3 Ten, 4 TenNN, 5
    ''' to 10 the six prices, 11 GhiChu, 12 FlagType, 13 Status, so the procedure's select list must
    ''' keep this order. DBNull becomes 0 or an empty string. When there is no row the fields keep
    ''' their previous values and the result is still True. IsAccess only separates this overload
    ''' from the SqlClient one.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then
                ' IIf calls GetValue even for a null column, which returns DBNull without error;
                ' the chosen Object is then converted to the field's type implicitly.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarMa = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarTen = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarTenNN = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarLaundryVND = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarLaundryUSD = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))

                mvarDryCleaningVND = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarDryCleaningUSD = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))

                mvarPressingOnlyVND = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarPressingOnlyUSD = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))

                mvarGhiChu = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                mvarFlagType = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarStatus = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
            End If
            ' Closing here frees the connection for its next command; the Load and LoadByMa
            ' methods never close the reader themselves.
            myReader.Close()
            Return True
        Catch ex As Exception
            ' Closes the reader only when the failure came before the normal close.
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same positional column mapping, null defaults and closing as the OleDb overload, for
    ''' SqlClient readers.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarMa = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarTen = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarTenNN = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarLaundryVND = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarLaundryUSD = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))

                mvarDryCleaningVND = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarDryCleaningUSD = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))

                mvarPressingOnlyVND = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarPressingOnlyUSD = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))

                mvarGhiChu = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                mvarFlagType = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarStatus = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
            End If
            myReader.Close()
            Return True
        Catch ex As Exception
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Runs TableName_Load with mvarID on DBWork and fills the fields through GetObject, so ID must
    ''' be set first, and DBWork must already be open for ExecuteReader. Errors show a message and
    ''' give the default False.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim mycommand As New SqlCommand
        Dim SQLString As String
        Try
            SQLString = TableName & "_Load"
            mycommand.CommandText = SQLString
            mycommand.Connection = DBWork
            mycommand.Parameters.Add("@mvarID", mvarID)
            mycommand.CommandType = CommandType.StoredProcedure
            Dim mydata As SqlDataReader = mycommand.ExecuteReader
            If Not GetObject(mydata) Then Return False
            mydata = Nothing
            mycommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb counterpart on ACCWork; the Boolean argument only selects this overload.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim mycommand As New OleDbCommand
        Dim SQLString As String
        Try
            SQLString = TableName & "_Load"
            mycommand.CommandText = SQLString
            mycommand.Connection = ACCWork
            ' OLE DB binds parameters by position, not by name, so the order of the Add calls must
            ' follow the procedure's parameter list.
            mycommand.Parameters.Add("@mvarID", mvarID)
            mycommand.CommandType = CommandType.StoredProcedure
            Dim mydata As OleDbDataReader = mycommand.ExecuteReader
            If Not GetObject(mydata, True) Then Return False
            mydata = Nothing
            mycommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Finds the record by its code Ma instead of ID, so Ma must be set before the call. If no row
    ''' matches, GetObject leaves the fields as they were and True is still returned.
    ''' </summary>
    Public Function LoadByMa() As Boolean
        Dim mycommand As New SqlCommand
        Dim SQLString As String
        Try
            SQLString = TableName & "_Load_ByMa"
            mycommand.CommandText = SQLString
            mycommand.Connection = DBWork
            mycommand.Parameters.Add("@mvarMa", mvarMa)
            mycommand.CommandType = CommandType.StoredProcedure
            Dim mydata As SqlDataReader = mycommand.ExecuteReader
            If Not GetObject(mydata) Then Return False
            mycommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByMa(ByRef IsAccess As Boolean) As Boolean
        Dim mycommand As New OleDbCommand
        Dim SQLString As String
        Try
            SQLString = TableName & "_Load_ByMa"
            mycommand.CommandText = SQLString
            mycommand.Connection = ACCWork
            ' The name differs from the SqlClient overload, but with OLE DB only the position of
            ' this single parameter matters.
            mycommand.Parameters.Add("@mvar", mvarMa)
            mycommand.CommandType = CommandType.StoredProcedure
            Dim mydata As OleDbDataReader = mycommand.ExecuteReader
            If Not GetObject(mydata, True) Then Return False
            mycommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Inserts when ID is 0 and updates otherwise, passing every field as a named parameter. When
    ''' IsSpyAction is True it then writes a log entry through BSTheoDoiHanhDong with the object's
    ''' ID, action code 4 for an update or 1 for an insert, table code 87, and NgayThang passed to
    ''' GetServeDate with DBWork. The parameters are built outside the Try, so only execution and
    ''' logging errors are caught here.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim mycommand As New SqlCommand
        ' Records the branch taken, because an insert changes mvarID below and the log must still
        ' report the action as an insert.
        Dim IsEdit As Boolean
        If mvarID = 0 Then
            mycommand.CommandText = TableName & "_Insert"
            ' Added with the current value 0 and switched to Output so the insert procedure can
            ' hand back the generated ID.
            mycommand.Parameters.Add("@mvarID", mvarID)
            mycommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            IsEdit = True
            mycommand.Parameters.Add("@mvarID", mvarID)
            mycommand.CommandText = TableName & "_Update"
        End If
        mycommand.Connection = DBWork
        mycommand.CommandType = CommandType.StoredProcedure
        mycommand.Parameters.Add("@mvarParent", mvarParent)
        mycommand.Parameters.Add("@mvarMa", mvarMa)
        mycommand.Parameters.Add("@mvarTen", mvarTen)
        mycommand.Parameters.Add("@mvarTenNN", mvarTenNN)

        mycommand.Parameters.Add("@mvarLaundryVND", mvarLaundryVND)
        mycommand.Parameters.Add("@mvarLaundryUSD", mvarLaundryUSD)

        mycommand.Parameters.Add("@mvarDryCleaningVND", mvarDryCleaningVND)
        mycommand.Parameters.Add("@mvarDryCleaningUSD", mvarDryCleaningUSD)

        mycommand.Parameters.Add("@mvarPressingOnlyVND", mvarPressingOnlyVND)
        mycommand.Parameters.Add("@mvarPressingOnlyUSD", mvarPressingOnlyUSD)

        mycommand.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        mycommand.Parameters.Add("@mvarFlagType", mvarFlagType)
        mycommand.Parameters.Add("@mvarStatus", mvarStatus)
        Try
            mycommand.ExecuteNonQuery()
            ' mvarID is still 0 here only after an insert; an update keeps its ID.
            If mvarID = 0 Then
                mvarID = mycommand.Parameters("@mvarID").Value
            End If
            If mvarIsSpyAction Then
                Dim sNhatKy As New BSHotelSercurity.BSTheoDoiHanhDong
                With sNhatKy
                    .DBWork = DBWork
                    .DataIOMethod = DataIOMethod
                    .ObjectID = mvarID
                    If IsEdit Then
                        .ActionID = 4
                    Else
                        .ActionID = 1
                    End If
                    .TableID = 87
                    GetServeDate(.NgayThang, DBWork)
                    .Save()
                End With
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        mycommand = Nothing
    End Function
    ''' <summary>
    ''' OleDb counterpart on ACCWork. An insert sends no ID, so the list starts at Parent, while an
    ''' update puts ID first; since OLE DB binds by position, the _Insert and _Update procedures
    ''' must expect exactly these orders. No action log is written on this path.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim mycommand As New OleDbCommand
        If mvarID = 0 Then
            mycommand.CommandText = TableName & "_Insert"
        Else
            mycommand.Parameters.Add("@mvarID", mvarID)
            mycommand.CommandText = TableName & "_Update"
        End If
        mycommand.Connection = ACCWork
        mycommand.CommandType = CommandType.StoredProcedure
        mycommand.Parameters.Add("@mvarParent", mvarParent)
        mycommand.Parameters.Add("@mvarMa", mvarMa)
        mycommand.Parameters.Add("@mvarTen", mvarTen)
        mycommand.Parameters.Add("@mvarTenNN", mvarTenNN)
        mycommand.Parameters.Add("@mvarLaundryVND", mvarLaundryVND)
        mycommand.Parameters.Add("@mvarLaundryUSD", mvarLaundryUSD)

        mycommand.Parameters.Add("@mvarDryCleaningVND", mvarDryCleaningVND)
        mycommand.Parameters.Add("@mvarDryCleaningUSD", mvarDryCleaningUSD)

        mycommand.Parameters.Add("@mvarPressingOnlyVND", mvarPressingOnlyVND)
        mycommand.Parameters.Add("@mvarPressingOnlyUSD", mvarPressingOnlyUSD)

        mycommand.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        mycommand.Parameters.Add("@mvarFlagType", mvarFlagType)
        mycommand.Parameters.Add("@mvarStatus", mvarStatus)

        Try
            mycommand.ExecuteNonQuery()
            ' SELECT @@IDENTITY on the same connection returns the last identity value that
            ' connection generated, which becomes the new ID. If reading it fails the method
            ' returns False even though the row was already inserted.
            If mvarID = 0 Then
                Dim nCommand As New OleDbCommand

                nCommand.Connection = ACCWork
                nCommand.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = nCommand.ExecuteScalar()
                    nCommand = Nothing
                Catch ex As Exception
                    nCommand = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        mycommand = Nothing
    End Function

    ''' <summary>
    ''' Enables OK once any field's trimmed text is non-empty; clearing the fields does not disable
    ''' it again. sender.text is resolved at run time.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.TextChanged, txtMa.TextChanged, txtTenNN.TextChanged, txtLaundryVND.TextChanged, txtLaundryUSD.TextChanged, txtDryCleaningVND.TextChanged, txtDryCleaningUSD.TextChanged, txtPressingOnlyVND.TextChanged, txtPressingOnlyUSD.TextChanged, txtGhiChu.TextChanged, txtFlagType.TextChanged, txtStatus.TextChanged
        If sender.text.trim <> "" Then
            cmdOK.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter is turned into a Tab keystroke, so pressing Enter moves focus to the next control in
    ''' tab order.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTen.KeyDown, txtMa.KeyDown, txtTenNN.KeyDown, txtLaundryVND.KeyDown, txtLaundryUSD.KeyDown, txtDryCleaningVND.KeyDown, txtDryCleaningUSD.KeyDown, txtPressingOnlyVND.KeyDown, txtPressingOnlyUSD.KeyDown, txtGhiChu.KeyDown, txtFlagType.KeyDown, txtStatus.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Return Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' sender is Object, so ReadOnly and BackColor are resolved at run time; read-only boxes keep
    ''' their color.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.GotFocus, txtMa.GotFocus, txtTenNN.GotFocus, txtLaundryVND.GotFocus, txtLaundryUSD.GotFocus, txtDryCleaningVND.GotFocus, txtDryCleaningUSD.GotFocus, txtPressingOnlyVND.GotFocus, txtPressingOnlyUSD.GotFocus, txtGhiChu.GotFocus, txtFlagType.GotFocus, txtStatus.GotFocus
        If Not sender.ReadOnly Then sender.BackColor = System.Drawing.Color.Yellow
    End Sub
    ''' <summary>
    ''' Restores white when focus leaves, matching txt_Hilight and again sparing read-only boxes.
    ''' </summary>
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.LostFocus, txtMa.LostFocus, txtTenNN.LostFocus, txtLaundryVND.LostFocus, txtLaundryUSD.LostFocus, txtDryCleaningVND.LostFocus, txtDryCleaningUSD.LostFocus, txtPressingOnlyVND.LostFocus, txtPressingOnlyUSD.LostFocus, txtGhiChu.LostFocus, txtFlagType.LostFocus, txtStatus.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Each instance takes the next value of the shared counter, so the first object gets Count 1
    ''' and the second 2, and uses the default table.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        TableName = TABLE_HSKPQuanAoGiatLa
    End Sub
    ''' <summary>
    ''' Same numbering, but the given name replaces the default TableName, so every procedure name
    ''' becomes Table plus its suffix, for example Table_Load.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        TableName = TABLE_HSKPQuanAoGiatLa
        TableName = Table
    End Sub


    ''' <summary>
    ''' Hooked only to the numeric boxes. When mLib.IsNumber rejects the key, setting Handled keeps
    ''' the character out of the text box. Text that arrives without key presses, such as pasted
    ''' text, skips this check and is left to TakeObject's conversion.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtLaundryVND.KeyPress, txtLaundryUSD.KeyPress, txtDryCleaningVND.KeyPress, txtDryCleaningUSD.KeyPress, txtPressingOnlyVND.KeyPress, txtPressingOnlyUSD.KeyPress, txtStatus.KeyPress, txtFlagType.KeyPress
        If mLib.IsNumber(e) = False Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The column count of the list view decides which fields are written. 1 gives the name only, 2
    ''' adds the code, 3 and 4 add laundry prices, 6 adds dry-cleaning and 8 or more add pressing.
    ''' Any other count sets only Tag.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        ' Lv may be a ListView, and then a new item is appended, or a ListViewItem, which is
        ' filled in place and must already belong to a ListView so the column count can be read.
        Dim mvarListView As System.Windows.Forms.ListView
        Dim ListItem As System.Windows.Forms.ListViewItem
        Dim I As Integer
        Try
            If TypeOf Lv Is System.Windows.Forms.ListView Then
                mvarListView = CType(Lv, System.Windows.Forms.ListView)
                ListItem = mvarListView.Items.Add("")
                ' Adds one blank subitem per column on top of the item's own text at SubItems(0);
                ' a 4-column view gives indices 0 to 4, of which 1 to 3 are written below.
                For I = 1 To mvarListView.Columns.Count
                    ListItem.SubItems.Add("")
                Next
            Else
                ' A passed item gets no new subitems, so it must already have as many as the
                ' matching case writes, or the index error is caught and shown.
                ListItem = CType(Lv, System.Windows.Forms.ListViewItem)
            End If
            If mvarListView Is Nothing Then mvarListView = ListItem.ListView
            With ListItem
                ' Tag keeps a reference to this object so a selected row can be mapped back to it.
                .Tag = Me
                Select Case mvarListView.Columns.Count
                    Case 1 'Tên
                        .Text = mvarTen
                    Case 2 'Mã; Ten
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                    Case 3 'Mã, Ten, Giá
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        ' Numbers are assigned as text by implicit conversion, without the
                        ' FORMAT_NUMBER formatting that ShowObject applies.
                        .SubItems(2).Text = mvarLaundryUSD
                    Case 4 'Mã, Ten, Giá USD, Giá VND
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarLaundryUSD
                        .SubItems(3).Text = mvarLaundryVND
                    Case 6
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen

                        .SubItems(2).Text = mvarLaundryUSD
                        .SubItems(3).Text = mvarLaundryVND

                        .SubItems(4).Text = mvarDryCleaningUSD
                        .SubItems(5).Text = mvarDryCleaningVND

                    ' Fills the first eight columns; any further columns are not written.
                    Case Is >= 8
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen

                        .SubItems(2).Text = mvarLaundryUSD
                        .SubItems(3).Text = mvarLaundryVND

                        .SubItems(4).Text = mvarDryCleaningUSD
                        .SubItems(5).Text = mvarDryCleaningVND

                        .SubItems(6).Text = mvarPressingOnlyUSD
                        .SubItems(7).Text = mvarPressingOnlyVND

                End Select
            End With
            ListItem = Nothing
            mvarListView = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Rewrites an existing row in place: with a ListView the item at index nPos is reused and no
    ''' subitems are added, so it must already have enough of them. An out-of-range nPos raises an
    ''' error that is shown and leaves the default False. The column mapping matches the other
    ''' overload.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim mvarListView As System.Windows.Forms.ListView
        Dim ListItem As System.Windows.Forms.ListViewItem
        Try
            If TypeOf Lv Is System.Windows.Forms.ListView Then
                mvarListView = CType(Lv, System.Windows.Forms.ListView)
                ListItem = mvarListView.Items.Item(nPos)
            Else
                ListItem = CType(Lv, System.Windows.Forms.ListViewItem)
            End If
            If mvarListView Is Nothing Then mvarListView = ListItem.ListView
            With ListItem
                .Tag = Me
                Select Case mvarListView.Columns.Count
                    Case 1 'Tên
                        .Text = mvarTen
                    Case 2 'Mã; Ten
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                    Case 3 'Mã, Ten, Giá
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarLaundryUSD
                    Case 4 'Mã, Ten, Giá USD, Giá VND
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen
                        .SubItems(2).Text = mvarLaundryUSD
                        .SubItems(3).Text = mvarLaundryVND
                    Case 6
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen

                        .SubItems(2).Text = mvarLaundryUSD
                        .SubItems(3).Text = mvarLaundryVND

                        .SubItems(4).Text = mvarDryCleaningUSD
                        .SubItems(5).Text = mvarDryCleaningVND
                    Case Is >= 8
                        .Text = mvarMa
                        .SubItems(1).Text = mvarTen

                        .SubItems(2).Text = mvarLaundryUSD
                        .SubItems(3).Text = mvarLaundryVND

                        .SubItems(4).Text = mvarDryCleaningUSD
                        .SubItems(5).Text = mvarDryCleaningVND

                        .SubItems(6).Text = mvarPressingOnlyUSD
                        .SubItems(7).Text = mvarPressingOnlyVND

                End Select
            End With
            ListItem = Nothing
            mvarListView = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns a shallow MemberwiseClone with ID reset to 0, so a later Save inserts a new row
    ''' instead of updating this one. With IsSave it saves at once through SqlClient or, when
    ''' IsAccess, through OleDb, and the clone's ID then holds the new row's ID. Reference fields,
    ''' including the bound controls, are shared with the original.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BHSKPQuanAoGiatLa
        Try
            ' The New call runs the constructor and advances the shared counter, then its object
            ' is replaced by the clone, which takes that advanced value as its number; with three
            ' objects already built, the copy gets 4.
            Copy = New BHSKPQuanAoGiatLa
            Copy = CType(Me.MemberwiseClone(), BHSKPQuanAoGiatLa)
            Copy.mvarCountMe = mvarCount
            Copy.ID = 0
            If IsSave Then
                If Not IsAccess Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' An unsaved record (ID 0) counts as deleted without a call. Otherwise runs TableName_Delete
    ''' with the ID; on error it shows a message and returns the default False. The fields, ID
    ''' included, are kept after deletion.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim mycommand As New SqlCommand
        If mvarID = 0 Then Return True
        mycommand = New SqlCommand
        mycommand.CommandText = TableName & "_Delete"
        mycommand.Connection = DBWork
        mycommand.CommandType = CommandType.StoredProcedure
        mycommand.Parameters.Add("@mvarID", mvarID)
        Try
            mycommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        mycommand = Nothing
    End Function
    ''' <summary>
    ''' OleDb counterpart on ACCWork with the same ID-0 shortcut.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim mycommand As New OleDbCommand
        If mvarID = 0 Then Return True
        mycommand = New OleDbCommand
        mycommand.CommandText = TableName & "_Delete"
        mycommand.Connection = ACCWork
        mycommand.CommandType = CommandType.StoredProcedure
        mycommand.Parameters.Add("@mvarID", mvarID)
        Try
            mycommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        mycommand = Nothing
    End Function

    ''' <summary>
    ''' Runs TableName_Delete_ByParent keyed on Parent rather than ID; a Parent of 0 returns True
    ''' without touching the database.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim mycommand As New SqlCommand
        If mvarParent = 0 Then Return True
        mycommand = New SqlCommand
        mycommand.CommandText = TableName & "_Delete_ByParent"
        mycommand.Connection = DBWork
        mycommand.CommandType = CommandType.StoredProcedure
        mycommand.Parameters.Add("@mvarParent", mvarParent)
        Try
            mycommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        mycommand = Nothing
    End Function
    ''' <summary>
    ''' OleDb counterpart on ACCWork with the same Parent-0 shortcut.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim mycommand As New OleDbCommand
        If mvarParent = 0 Then Return True
        mycommand = New OleDbCommand
        mycommand.CommandText = TableName & "_Delete_ByParent"
        mycommand.Connection = ACCWork
        mycommand.CommandType = CommandType.StoredProcedure
        mycommand.Parameters.Add("@mvarParent", mvarParent)
        Try
            mycommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try
        mycommand = Nothing
    End Function


    ''' <summary>
    ''' List controls that show objects directly, such as ComboBox and ListBox, use ToString, so
    ''' they display the trimmed name Ten.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarTen.Trim
    End Function
End Class
