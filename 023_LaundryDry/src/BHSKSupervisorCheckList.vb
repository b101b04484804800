' Holds one supervisor checklist record (date, floor, AM and PM supervisor names, a row of text
' fields, status, user, level, timestamp and remark) together with a collection of detail rows,
' and moves it between its fields and a database through stored procedures whose names start with
' TableName. Load, Save, Delete and DeleteByParent each come in two forms: the parameterless one
' runs on the SqlClient connection DBWork, and the one taking IsAccess runs on the OleDb
' connection ACCWork. Loading runs TableName_Load, then a GetObject overload copies the first
' row's columns by ordinal into the fields and loads the linked user. Saving chooses
' TableName_Insert or TableName_Update by whether ID is 0; the SqlClient path then saves the
' detail rows under the resulting ID and can write an action log entry. Show opens an edit form
' bound to the object, and ShowToListView writes date, floor and AM supervisor into a list row
' whose Tag is the object.
Imports BLData60

''' <summary>
''' TableName, DBWork, ACCWork, DataIOMethod and Title are used throughout but are not declared in
''' this class. Both connections must already be open, because none of the methods here opens them
''' before executing commands.
''' </summary>
Public Class BHSKSupervisorCheckList
    Inherits BNHBaseDataClass

    ''' <summary>
    ''' Shared across all instances and incremented by each constructor call, so it counts objects
    ''' constructed in the process; mvarCountMe keeps the value current at construction, e.g. the
    ''' third object constructed reports Count = 3.
    ''' </summary>
    Private Shared mvarCount As Integer
    Private mvarCountMe As Integer
    ''' <summary>
    ''' Starts True, so the SqlClient Save writes an action log entry unless a caller turns this
    ''' off; the OleDb Save never reads it.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property

    ''' <summary>
    ''' Only stored and returned here; nothing in this class reads it.
    ''' </summary>
    Private mvarReportFileName As String
    Public Property IsSpyAction() As Boolean
        Get
            IsSpyAction = mvarIsSpyAction
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSpyAction = Value
        End Set
    End Property
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    'local variable(s) to hold property value(s)
    Private mvarID As Integer
    Private mvarParent As Integer
    ''' <summary>
    ''' Starts at ZENLETEC_MIN_DATE, the same value GetObject assigns when the date column is null,
    ''' so an unset date and a null date look alike.
    ''' </summary>
    Private mvarNgayThang As Date = ZENLETEC_MIN_DATE
    Private mvarFloor As Integer
    Private mvarAMSupervisor As String = ""
    Private mvarPMSupervisor As String = ""
    Private mvarRASectionA As String = ""
    Private mvarRASectionB As String = ""
    Private mvarRASectionC As String = ""
    ''' <summary>
    ''' VIP and LSGP have no initializer, so they hold Nothing until set or loaded; when their
    ''' column is null, GetObject assigns the number 0, which implicit conversion stores as the
    ''' string "0".
    ''' </summary>
    Private mvarVIP As String
    Private mvarLSGP As String
    Private mvarExtraBed As String = ""
    Private mvarBabyCot As String = ""
    Private mvarBLANKET As String = ""
    Private mvarPILLOW As String = ""
    Private mvarBATHROBE As String = ""
    Private mvarIRONRBOARD As String = ""
    Private mvarRAROR As String = ""
    Private mvarHAIRDRYER As String = ""
    Private mvarTRANSFOMER As String = ""
    Private mvarADAPTER As String = ""
    Private mvarOILHEATER As String = ""
    Private mvarVASE As String = ""
    Private mvarFLOWERPOT As String = ""
    Private mvarStatus As Integer
    ''' <summary>
    ''' A fresh user object per instance; only its ID travels to and from the row (column 24), the
    ''' rest is filled by its own Load inside GetObject. It must not be Nothing when GetObject or
    ''' Save runs, because both read or write its members directly.
    ''' </summary>
    Private mvarNguoiDung As New BNH_SECURYTY05.BSNguoiDung
    Private mvarCapDo As Integer
    Private mvarTGTN As Date = ZENLETEC_MIN_DATE
    ''' <summary>
    ''' lưu ghi chú của Auditor
    ''' </summary>
    ''' <remarks></remarks>
    Private mvarColChiTiet As New BHSKColDetailSupuvisorCheckList
    ''' <summary>
    ''' No initializer, so Nothing until set or loaded from column 28.
    ''' </summary>
    Private mvarRemark As String

    Public Property Remark() As String
        Get
            Remark = mvarRemark
        End Get
        Set(ByVal value As String)
            mvarRemark = value
        End Set
    End Property
    ''' <summary>
    ''' The SqlClient Save walks this collection and Copy rebuilds it, so a replacement assigned
    ''' here must not be Nothing before either runs.
    ''' </summary>
    Public Property ColChiTiet() As BHSKColDetailSupuvisorCheckList
        Get
            ColChiTiet = mvarColChiTiet
        End Get
        Set(ByVal value As BHSKColDetailSupuvisorCheckList)
            mvarColChiTiet = value
        End Set
    End Property


    ''' <summary>
    ''' 0 marks a record not yet in the database: Save then inserts and Delete returns True without
    ''' running a command. After a successful insert Save stores the new key here.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)

            mvarID = Value
        End Set
    End Property

    ''' <summary>
    ''' Used as the filter by DeleteByParent; when it is 0 that method returns True without running
    ''' a command.
    ''' </summary>
    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)

            mvarParent = Value
        End Set
    End Property

    Public Property NgayThang() As Date
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal Value As Date)

            mvarNgayThang = Value
        End Set
    End Property

    Public Property Floor() As Integer
        Get
            Floor = mvarFloor
        End Get
        Set(ByVal Value As Integer)

            mvarFloor = Value
        End Set
    End Property

    Public Property AMSupervisor() As String
        Get
            AMSupervisor = mvarAMSupervisor
        End Get
        Set(ByVal Value As String)

            mvarAMSupervisor = Value
        End Set
    End Property

    Public Property PMSupervisor() As String
        Get
            PMSupervisor = mvarPMSupervisor
        End Get
        Set(ByVal Value As String)

            mvarPMSupervisor = Value
        End Set
    End Property

    Public Property RASectionA() As String
        Get
            RASectionA = mvarRASectionA
        End Get
        Set(ByVal Value As String)

            mvarRASectionA = Value
        End Set
    End Property

    Public Property RASectionB() As String
        Get
            RASectionB = mvarRASectionB
        End Get
        Set(ByVal Value As String)

            mvarRASectionB = Value
        End Set
    End Property

    Public Property RASectionC() As String
        Get
            RASectionC = mvarRASectionC
        End Get
        Set(ByVal Value As String)

            mvarRASectionC = Value
        End Set
    End Property

    Public Property VIP() As String
        Get
            VIP = mvarVIP
        End Get
        Set(ByVal Value As String)

            mvarVIP = Value
        End Set
    End Property

    Public Property LSGP() As String
        Get
            LSGP = mvarLSGP
        End Get
        Set(ByVal Value As String)

            mvarLSGP = Value
        End Set
    End Property

    Public Property ExtraBed() As String
        Get
            ExtraBed = mvarExtraBed
        End Get
        Set(ByVal Value As String)

            mvarExtraBed = Value
        End Set
    End Property

    Public Property BabyCot() As String
        Get
            BabyCot = mvarBabyCot
        End Get
        Set(ByVal Value As String)

            mvarBabyCot = Value
        End Set
    End Property

    Public Property BLANKET() As String
        Get
            BLANKET = mvarBLANKET
        End Get
        Set(ByVal Value As String)

            mvarBLANKET = Value
        End Set
    End Property

    Public Property PILLOW() As String
        Get
            PILLOW = mvarPILLOW
        End Get
        Set(ByVal Value As String)

            mvarPILLOW = Value
        End Set
    End Property

    Public Property BATHROBE() As String
        Get
            BATHROBE = mvarBATHROBE
        End Get
        Set(ByVal Value As String)

            mvarBATHROBE = Value
        End Set
    End Property

    Public Property IRONRBOARD() As String
        Get
            IRONRBOARD = mvarIRONRBOARD
        End Get
        Set(ByVal Value As String)

            mvarIRONRBOARD = Value
        End Set
    End Property

    Public Property RAROR() As String
        Get
            RAROR = mvarRAROR
        End Get
        Set(ByVal Value As String)

            mvarRAROR = Value
        End Set
    End Property

    Public Property HAIRDRYER() As String
        Get
            HAIRDRYER = mvarHAIRDRYER
        End Get
        Set(ByVal Value As String)

            mvarHAIRDRYER = Value
        End Set
    End Property

    Public Property TRANSFOMER() As String
        Get
            TRANSFOMER = mvarTRANSFOMER
        End Get
        Set(ByVal Value As String)

            mvarTRANSFOMER = Value
        End Set
    End Property

    Public Property ADAPTER() As String
        Get
            ADAPTER = mvarADAPTER
        End Get
        Set(ByVal Value As String)

            mvarADAPTER = Value
        End Set
    End Property

    Public Property OILHEATER() As String
        Get
            OILHEATER = mvarOILHEATER
        End Get
        Set(ByVal Value As String)

            mvarOILHEATER = Value
        End Set
    End Property

    Public Property VASE() As String
        Get
            VASE = mvarVASE
        End Get
        Set(ByVal Value As String)

            mvarVASE = Value
        End Set
    End Property

    Public Property FLOWERPOT() As String
        Get
            FLOWERPOT = mvarFLOWERPOT
        End Get
        Set(ByVal Value As String)

            mvarFLOWERPOT = Value
        End Set
    End Property

    Public Property Status() As Integer
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As Integer)

            mvarStatus = Value
        End Set
    End Property

    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)

            mvarNguoiDung = Value
        End Set
    End Property

    Public Property CapDo() As Integer
        Get
            CapDo = mvarCapDo
        End Get
        Set(ByVal Value As Integer)

            mvarCapDo = Value
        End Set
    End Property

    Public Property TGTN() As Date
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal Value As Date)

            mvarTGTN = Value
        End Set
    End Property

    ''' <summary>
    ''' Binds a new frmSupervisorCheckList to this object and shows it modally. The form needs
    ''' mObject and an optional login before PrepareControls, ShowObject and SetStatusControls run
    ''' in that order, and all three must run before ShowDialog so the controls are filled when the
    ''' user sees them.
    ''' </summary>
    Public Overridable Function Show(Optional ByRef frmCaption As String = "", Optional ByRef mObjLogin As BNH_SECURYTY05.BSNguoiDung = Nothing) As Boolean
        Dim mf As New frmSupervisorCheckList
        Try
            With mf
                ' A blank or whitespace caption leaves the form's own title in place.
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .mObject = Me
                If Not mObjLogin Is Nothing Then .UserLogin = mObjLogin
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                ' Only an OK result sets True; any other dialog result leaves the function's
                ' default False.
                If .DialogResult = DialogResult.OK Then Show = True
                .Dispose()
            End With
            mf = Nothing

        Catch ex As Exception
            ' Any exception while preparing or showing the form shows its message and returns
            ' False.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the fields from at most one row of an OleDb reader; when the reader has no row the
    ''' fields keep their previous values and the function still returns True. Null columns become
    ''' 0, "" or ZENLETEC_MIN_DATE according to the field's type.
    ''' </summary>
    Private Function GetObject(ByRef myReader As System.Data.OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then
                '0-ID, 1-Parent, 2-NgayThang, 3-Floor, 4-AMSupervisor, 5-RASectionA, 6-RASectionB, 7-RASectionC, 8-VIP, 9-LSGP, 10-ExtraBed, 11-BabyCot, 12-BLANKET, 13-PILLOW, 14-BALTHROBE, 15-IRONRBOARD, 16-RAROR, 17-HAIRDRYER, 18-TRANSFOMER, 19-ADAPTER, 20-OILHEATER, 21-VASE, 22-FLOWERPOT, 23-Status, 24-NguoiDung, 25-CapDo, 26-TGTN ,27- PMSupervisor , 28- Remark
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                ' Each IIf evaluates GetValue even for a null column, which returns DBNull.Value
                ' without failing, and the null test then picks the default.
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarNgayThang = IIf(myReader.IsDBNull(2), ZENLETEC_MIN_DATE, myReader.GetValue(2))
                mvarFloor = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarAMSupervisor = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarRASectionA = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarRASectionB = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarRASectionC = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarVIP = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarLSGP = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarExtraBed = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarBabyCot = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                mvarBLANKET = IIf(myReader.IsDBNull(12), "", myReader.GetValue(12))
                mvarPILLOW = IIf(myReader.IsDBNull(13), "", myReader.GetValue(13))
                mvarBATHROBE = IIf(myReader.IsDBNull(14), "", myReader.GetValue(14))
                mvarIRONRBOARD = IIf(myReader.IsDBNull(15), "", myReader.GetValue(15))
                mvarRAROR = IIf(myReader.IsDBNull(16), "", myReader.GetValue(16))
                mvarHAIRDRYER = IIf(myReader.IsDBNull(17), "", myReader.GetValue(17))
                mvarTRANSFOMER = IIf(myReader.IsDBNull(18), "", myReader.GetValue(18))
                mvarADAPTER = IIf(myReader.IsDBNull(19), "", myReader.GetValue(19))
                mvarOILHEATER = IIf(myReader.IsDBNull(20), "", myReader.GetValue(20))
                mvarVASE = IIf(myReader.IsDBNull(21), "", myReader.GetValue(21))
                mvarFLOWERPOT = IIf(myReader.IsDBNull(22), "", myReader.GetValue(22))
                mvarStatus = IIf(myReader.IsDBNull(23), 0, myReader.GetValue(23))
                ' Only the user's ID comes from the row; the user's other data is loaded after the
                ' reader is closed.
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(24), 0, myReader.GetValue(24))
                mvarCapDo = IIf(myReader.IsDBNull(25), 0, myReader.GetValue(25))
                mvarTGTN = IIf(myReader.IsDBNull(26), ZENLETEC_MIN_DATE, myReader.GetValue(26))
                ' Bổ sung PMSupervisor

                mvarPMSupervisor = IIf(myReader.IsDBNull(27), "", myReader.GetValue(27))
                mvarRemark = IIf(myReader.IsDBNull(28), "", myReader.GetValue(28))
            End If
            ' The reader is closed before the user is loaded through the same connection, because
            ' a connection with an open reader cannot run another command.
            myReader.Close()
            ' The user object gets this object's OleDb connection and DataIOMethod before
            ' Load(True), so it reads from the same database as the checklist row.
            mvarNguoiDung.ACCWork = ACCWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load(True)

            GetObject = True
        Catch ex As Exception
            ' On failure the reader is closed only if still open, a message is shown, and the
            ' function returns its default False.
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Same column mapping and null defaults as the OleDb overload, but the linked user is given
    ''' DBWork and loaded through its parameterless Load.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlClient.SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                '0-ID, 1-Parent, 2-NgayThang, 3-Floor, 4-AMSupervisor, 5-RASectionA, 6-RASectionB, 7-RASectionC, 8-VIP, 9-LSGP, 10-ExtraBed, 11-BabyCot, 12-BLANKET, 13-PILLOW, 14-BALTHROBE, 15-IRONRBOARD, 16-RAROR, 17-HAIRDRYER, 18-TRANSFOMER, 19-ADAPTER, 20-OILHEATER, 21-VASE, 22-FLOWERPOT, 23-Status, 24-NguoiDung, 25-CapDo, 26-TGTN ,27- PMSupervisor ,28-Remark
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarNgayThang = IIf(myReader.IsDBNull(2), ZENLETEC_MIN_DATE, myReader.GetValue(2))
                mvarFloor = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarAMSupervisor = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarRASectionA = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                mvarRASectionB = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarRASectionC = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarVIP = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarLSGP = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarExtraBed = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarBabyCot = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                mvarBLANKET = IIf(myReader.IsDBNull(12), "", myReader.GetValue(12))
                mvarPILLOW = IIf(myReader.IsDBNull(13), "", myReader.GetValue(13))
                mvarBATHROBE = IIf(myReader.IsDBNull(14), "", myReader.GetValue(14))
                mvarIRONRBOARD = IIf(myReader.IsDBNull(15), "", myReader.GetValue(15))
                mvarRAROR = IIf(myReader.IsDBNull(16), "", myReader.GetValue(16))
                mvarHAIRDRYER = IIf(myReader.IsDBNull(17), "", myReader.GetValue(17))
                mvarTRANSFOMER = IIf(myReader.IsDBNull(18), "", myReader.GetValue(18))
                mvarADAPTER = IIf(myReader.IsDBNull(19), "", myReader.GetValue(19))
                mvarOILHEATER = IIf(myReader.IsDBNull(20), "", myReader.GetValue(20))
                mvarVASE = IIf(myReader.IsDBNull(21), "", myReader.GetValue(21))
                mvarFLOWERPOT = IIf(myReader.IsDBNull(22), "", myReader.GetValue(22))
                mvarStatus = IIf(myReader.IsDBNull(23), 0, myReader.GetValue(23))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(24), 0, myReader.GetValue(24))
                mvarCapDo = IIf(myReader.IsDBNull(25), 0, myReader.GetValue(25))
                mvarTGTN = IIf(myReader.IsDBNull(26), ZENLETEC_MIN_DATE, myReader.GetValue(26))
                ' Them PMSupervisor
                mvarPMSupervisor = IIf(myReader.IsDBNull(27), "", myReader.GetValue(27))
                mvarRemark = IIf(myReader.IsDBNull(28), "", myReader.GetValue(28))
            End If
            ' Closing here frees DBWork for the user's own command on the next lines.
            myReader.Close()
            mvarNguoiDung.DBWork = DBWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load()
            GetObject = True
        Catch ex As Exception
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' hàm Loas theo id
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Overrides Function Load() As Boolean
        ' Reads the record whose key is currently in ID, so ID must be set first. With the default
        ' table name and ID = 15 it runs DATA_HSKSupervisorCheckList_Load with @mvarID = 15.
        Dim myCommand As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Dim strSQL As String

        Try
            strSQL = TableName & "_Load"
            myCommand.CommandText = strSQL
            myCommand.Connection = DBWork
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader
            ' A GetObject failure has already shown its message, so this returns False without a
            ' second one. If the procedure returns no row, Load still returns True and the fields
            ' are left unchanged.
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try

    End Function
    ''' <summary>
    ''' laod theo ngày tháng và floor
    ''' , tìm check theo ngày tháng và tầng
    ''' </summary>
    ''' <param name="NgayDau">Ngày đầu</param>
    ''' <param name="NgayCuoi">Ngày Cuối</param>
    ''' <param name="nFloor">Tầng</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function LoadByNgayThangAndFloor(ByVal NgayDau As Date, ByVal NgayCuoi As Date, ByVal nFloor As Integer) As Boolean
        ' Passes the date range and floor to TableName_Load_ByNgayThangAndFloor; only the first
        ' row the procedure returns is copied, so which record is loaded depends on the
        ' procedure's ordering.
        Dim myCommand As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Dim strSQL As String

        Try
            strSQL = TableName & "_Load_ByNgayThangAndFloor"
            myCommand.CommandText = strSQL
            myCommand.Connection = DBWork
            myCommand.Parameters.Add("@mvarNgayDau", NgayDau)
            myCommand.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            myCommand.Parameters.Add("@mvarFloor", nFloor)
            myCommand.CommandType = CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            LoadByNgayThangAndFloor = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        ' OleDb counterpart of Load(): same procedure name and key parameter, but run on ACCWork
        ' and read through the OleDb GetObject.
        Dim myCommand As New System.Data.OleDb.OleDbCommand
        Dim myReader As System.Data.OleDb.OleDbDataReader
        Dim strSQL As String

        Try
            strSQL = TableName & "_Load"
            myCommand.CommandText = strSQL
            myCommand.Connection = ACCWork
            ' OleDb binds stored procedure parameters by position rather than by name, so the
            ' order of Add calls in this class must match each procedure's declared parameter
            ' order.
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader
            If Not GetObject(myReader, True) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try

    End Function
    ''' <summary>
    ''' lưu thông tin vào database
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Overrides Function Save() As Boolean
        ' Builds one command for insert or update, runs it inside a transaction, then saves the
        ' detail rows and optionally logs the action. Returns True only if every step completes;
        ' any exception shows a message and returns False.
        Dim myCommand As New SqlClient.SqlCommand
        Dim myTrans As SqlClient.SqlTransaction
        Dim IsUpdate As Boolean

        '0-ID, 1-Parent, 2-NgayThang, 3-Floor, 4-AMSupervisor, 5-RASectionA, 6-RASectionB, 7-RASectionC, 8-VIP, 9-LSGP, 10-ExtraBed, 11-BabyCot, 12-BLANKET, 13-PILLOW, 14-BALTHROBE, 15-IRONRBOARD, 16-RAROR, 17-HAIRDRYER, 18-TRANSFOMER, 19-ADAPTER, 20-OILHEATER, 21-VASE, 22-FLOWERPOT, 23-Status, 24-NguoiDung, 25-CapDo, 26-TGTN 
        If mvarID = 0 Then
            ' Insert path: @mvarID is an output parameter that the procedure fills and that is
            ' read back after execution.
            myCommand.CommandText = TableName & "_Insert"
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            ' IsUpdate is remembered here because mvarID is replaced by the new key after an
            ' insert, and the action log must still know which kind of save happened.
            IsUpdate = True
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        '******************************************************************************
        '       set connection and command type to Store procedure
        '******************************************************************************
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure

        '******************************************************************************
        '       add parametter to commamd 
        '******************************************************************************

        myCommand.Parameters.Add("@mvarParent", mvarParent)
        myCommand.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        myCommand.Parameters.Add("@mvarFloor", mvarFloor)
        myCommand.Parameters.Add("@mvarAMSupervisor", mvarAMSupervisor)
        myCommand.Parameters.Add("@mvarRASectionA", mvarRASectionA)
        myCommand.Parameters.Add("@mvarRASectionB", mvarRASectionB)
        myCommand.Parameters.Add("@mvarRASectionC", mvarRASectionC)
        myCommand.Parameters.Add("@mvarVIP", mvarVIP)
        myCommand.Parameters.Add("@mvarLSGP", mvarLSGP)
        myCommand.Parameters.Add("@mvarExtraBed", mvarExtraBed)
        myCommand.Parameters.Add("@mvarBabyCot", mvarBabyCot)
        myCommand.Parameters.Add("@mvarBLANKET", mvarBLANKET)
        myCommand.Parameters.Add("@mvarPILLOW", mvarPILLOW)
        myCommand.Parameters.Add("@mvarBATHROBE", mvarBATHROBE)
        myCommand.Parameters.Add("@mvarIRONRBOARD", mvarIRONRBOARD)
        myCommand.Parameters.Add("@mvarRAROR", mvarRAROR)
        myCommand.Parameters.Add("@mvarHAIRDRYER", mvarHAIRDRYER)
        myCommand.Parameters.Add("@mvarTRANSFOMER", mvarTRANSFOMER)
        myCommand.Parameters.Add("@mvarADAPTER", mvarADAPTER)
        myCommand.Parameters.Add("@mvarOILHEATER", mvarOILHEATER)
        myCommand.Parameters.Add("@mvarVASE", mvarVASE)
        myCommand.Parameters.Add("@mvarFLOWERPOT", mvarFLOWERPOT)
        myCommand.Parameters.Add("@mvarStatus", mvarStatus)
        myCommand.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        myCommand.Parameters.Add("@mvarCapDo", mvarCapDo)
        ' Called just before the parameter is added, so whatever GetServeDate leaves in mvarTGTN
        ' is what @mvarTGTN sends.
        BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
        myCommand.Parameters.Add("@mvarTGTN", mvarTGTN)

        '******************************************************************************
        '       Add 'PMSupervisor' field
        '******************************************************************************

        myCommand.Parameters.Add("@mvarPMSupervisor", mvarPMSupervisor)
        myCommand.Parameters.Add("@mvarRemark", mvarRemark)
        Try
            ' The transaction covers only the header insert or update; it is committed before the
            ' detail rows and the log entry are saved, so a failure in those later steps does not
            ' undo the header row.
            myTrans = DBWork.BeginTransaction
            myCommand.Transaction = myTrans
            myCommand.ExecuteNonQuery()

            ' Only an insert reads the key back, e.g. if the procedure returns 42 then ID becomes
            ' 42 and each detail row below is saved with Parent = 42.
            If mvarID = 0 Then mvarID = CInt(myCommand.Parameters("@mvarID").Value)
            myTrans.Commit()


            ' Each detail row is given the header's key and this object's connection before its
            ' own Save, so rows added to a new record are linked to the key obtained just above.
            For Each mChiTiet As BHSKDetailSupuvisorCheckList In mvarColChiTiet
                mChiTiet.Parent = mvarID
                mChiTiet.DBWork = DBWork
                mChiTiet.Save()
            Next
            'Theo doi hanh dong
            If mvarIsSpyAction Then
                ' Records who saved which record: Parent is the linked user, ObjectID the record
                ' key, and TableID is the fixed value 73 used by this class.
                Dim mHanhDong As New BSHotelSercurity.BSTheoDoiHanhDong
                mHanhDong.DBWork = DBWork
                mHanhDong.DataIOMethod = DataIOMethod
                mHanhDong.Parent = mvarNguoiDung
                mHanhDong.ObjectID = mvarID
                If IsUpdate Then
                    mHanhDong.ActionID = 4 ' Update
                Else
                    mHanhDong.ActionID = 1 ' Insert
                End If
                mHanhDong.TableID = 73
                ' The log entry's date comes from GetServeDate on the same connection rather than
                ' from the local clock.
                BSHotelSercurity.BSHSubFunctions.GetServeDate(mHanhDong.NgayThang, DBWork)
                mHanhDong.Save()
            End If
            Save = True
        Catch ex As Exception
            ' After Commit the transaction's Connection is Nothing, so a failure in the detail or
            ' log steps skips Rollback and the committed header stays; a failure before Commit
            ' rolls the header back.
            If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then myTrans.Rollback()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        '******************************************************************************
        '       clear all object to release memory pool
        '******************************************************************************
        myCommand = Nothing
    End Function

    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        ' OleDb save on ACCWork with no transaction, no detail rows, no action log and no
        ' GetServeDate call; the insert's new key is fetched afterwards with SELECT @@IDENTITY.
        Dim myCommand As New System.Data.OleDb.OleDbCommand


        '0-ID, 1-Parent, 2-NgayThang, 3-Floor, 4-AMSupervisor, 5-RASectionA, 6-RASectionB, 7-RASectionC, 8-VIP, 9-LSGP, 10-ExtraBed, 11-BabyCot, 12-BLANKET, 13-PILLOW, 14-BALTHROBE, 15-IRONRBOARD, 16-RAROR, 17-HAIRDRYER, 18-TRANSFOMER, 19-ADAPTER, 20-OILHEATER, 21-VASE, 22-FLOWERPOT, 23-Status, 24-NguoiDung, 25-CapDo, 26-TGTN 
        If mvarID = 0 Then
            ' No ID parameter on insert, so the procedure's first positional parameter receives
            ' Parent.
            myCommand.CommandText = TableName & "_Insert"
        Else
            ' On update the ID comes first, so the update procedure must declare its key before
            ' Parent because OleDb binds by position.
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If
        '******************************************************************************
        '       set connection and command type to Store procedure
        '******************************************************************************
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure

        '******************************************************************************
        '       add parametter to commamd 
        '******************************************************************************

        myCommand.Parameters.Add("@mvarParent", mvarParent)
        myCommand.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        myCommand.Parameters.Add("@mvarFloor", mvarFloor)
        myCommand.Parameters.Add("@mvarAMSupervisor", mvarAMSupervisor)
        myCommand.Parameters.Add("@mvarRASectionA", mvarRASectionA)
        myCommand.Parameters.Add("@mvarRASectionB", mvarRASectionB)
        myCommand.Parameters.Add("@mvarRASectionC", mvarRASectionC)
        myCommand.Parameters.Add("@mvarVIP", mvarVIP)
        myCommand.Parameters.Add("@mvarLSGP", mvarLSGP)
        myCommand.Parameters.Add("@mvarExtraBed", mvarExtraBed)
        myCommand.Parameters.Add("@mvarBabyCot", mvarBabyCot)
        myCommand.Parameters.Add("@mvarBLANKET", mvarBLANKET)
        myCommand.Parameters.Add("@mvarPILLOW", mvarPILLOW)
        myCommand.Parameters.Add("@mvarBATHROBE", mvarBATHROBE)
        myCommand.Parameters.Add("@mvarIRONRBOARD", mvarIRONRBOARD)
        myCommand.Parameters.Add("@mvarRAROR", mvarRAROR)
        myCommand.Parameters.Add("@mvarHAIRDRYER", mvarHAIRDRYER)
        myCommand.Parameters.Add("@mvarTRANSFOMER", mvarTRANSFOMER)
        myCommand.Parameters.Add("@mvarADAPTER", mvarADAPTER)
        myCommand.Parameters.Add("@mvarOILHEATER", mvarOILHEATER)
        myCommand.Parameters.Add("@mvarVASE", mvarVASE)
        myCommand.Parameters.Add("@mvarFLOWERPOT", mvarFLOWERPOT)
        myCommand.Parameters.Add("@mvarStatus", mvarStatus)
        myCommand.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        myCommand.Parameters.Add("@mvarCapDo", mvarCapDo)
        ' Sent as currently held, unlike the SqlClient path, which refreshes it first.
        myCommand.Parameters.Add("@mvarTGTN", mvarTGTN)
        myCommand.Parameters.Add("@mvarPMSupervisor", mvarPMSupervisor)
        myCommand.Parameters.Add("@mvarRemark", mvarRemark)
        Try
            myCommand.ExecuteNonQuery()

            ' @@IDENTITY returns the last identity value generated on this connection, so it must
            ' run on ACCWork straight after the insert, before anything else inserts through that
            ' connection.
            If mvarID = 0 Then
                Dim nCommand As New System.Data.OleDb.OleDbCommand
                nCommand.Connection = ACCWork
                nCommand.CommandText = "SELECT @@IDENTITY "
                Try
                    ' ExecuteScalar returns an Object that implicit conversion turns into the
                    ' Integer key.
                    mvarID = nCommand.ExecuteScalar
                    nCommand = Nothing
                Catch ex As Exception
                    nCommand = Nothing
                    ' A failure here shows a message. mvarID stays 0 and Save returns False.
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If


            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        '******************************************************************************
        '       clear all object to release memory pool
        '******************************************************************************
        myCommand = Nothing

    End Function
    ''' <summary>
    ''' contructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        ' Ngoài ra còn thêm mấy cái NULL
        '0-ID, 1-Parent, 2-NgayThang, 3-Floor, 4-AMSupervisor, 5-RASectionA, 6-RASectionB, 7-RASectionC, 8-VIP, 9-LSGP, 10-ExtraBed, 11-BabyCot, 12-BLANKET, 13-PILLOW, 14-BALTHROBE, 15-IRONRBOARD, 16-RAROR, 17-HAIRDRYER, 18-TRANSFOMER, 19-ADAPTER, 20-OILHEATER, 21-VASE, 22-FLOWERPOT, 23-Status, 24-NguoiDung, 25-CapDo, 26-TGTN 
        TableName = "DATA_HSKSupervisorCheckList"
    End Sub
    Public Sub New(ByVal Table As String)
        ' Sets the default name and then replaces it with Table, so New("X") makes Load run
        ' "X_Load" and Save run "X_Insert" or "X_Update".
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        ' Ngoài ra còn thêm mấy cái NULL
        '0-ID, 1-Parent, 2-NgayThang, 3-Floor, 4-AMSupervisor, 5-RASectionA, 6-RASectionB, 7-RASectionC, 8-VIP, 9-LSGP, 10-ExtraBed, 11-BabyCot, 12-BLANKET, 13-PILLOW, 14-BALTHROBE, 15-IRONRBOARD, 16-RAROR, 17-HAIRDRYER, 18-TRANSFOMER, 19-ADAPTER, 20-OILHEATER, 21-VASE, 22-FLOWERPOT, 23-Status, 24-NguoiDung, 25-CapDo, 26-TGTN 
        TableName = "DATA_HSKSupervisorCheckList"
        TableName = Table
    End Sub
    ''' <summary>
    ''' Lv may be a ListView, in which case a new row is appended, or a ListViewItem, which is
    ''' rewritten in place; anything else fails the CType, shows a message and returns False.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Dim i As Integer
        Dim lvItem As ListViewItem
        Dim myListView As ListView
        Try
            If TypeOf Lv Is ListView Then
                myListView = CType(Lv, ListView)
                lvItem = myListView.Items.Add("")
                ' Adding Columns.Count blank subitems on top of the item's own text makes
                ' SubItems(1) and SubItems(2) exist before they are written; with 3 columns the
                ' row ends up with 4 subitems.
                For i = 1 To myListView.Columns.Count
                    lvItem.SubItems.Add("")
                Next
            Else
                lvItem = CType(Lv, ListViewItem)
                myListView = lvItem.ListView
            End If

            With lvItem
                ' The object itself is stored in Tag so that a selected row can be mapped back to
                ' its record.
                .Tag = Me
                ' Views with one or more columns are filled. No columns set only
                ' Tag, and the item text stays as it was.
                Select Case myListView.Columns.Count

                    Case 1
                        ' Text assignments convert the date and the floor number to strings with
                        ' the current culture's format.
                        .Text = mvarNgayThang
                    Case 2
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarFloor
                    ' Views with more than 3 columns fill only the first three; the remaining
                    ' cells stay blank.
                    Case Is >= 3
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarFloor
                        .SubItems(2).Text = mvarAMSupervisor
                End Select
            End With
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the existing row at index nPos instead of adding one; no subitems are added, so
    ''' that row must already have as many subitems as the columns written, or the write throws and
    ''' the method shows a message and returns False.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean

        Dim lvItem As ListViewItem
        Dim myListView As ListView
        Try
            If TypeOf Lv Is ListView Then
                myListView = CType(Lv, ListView)
                lvItem = myListView.Items(nPos)
            Else
                lvItem = CType(Lv, ListViewItem)
                myListView = lvItem.ListView
            End If

            With lvItem
                .Tag = Me
                Select Case myListView.Columns.Count

                    Case 1
                        .Text = mvarNgayThang
                    Case 2
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarFloor
                    Case Is >= 3
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarFloor
                        .SubItems(2).Text = mvarAMSupervisor
                End Select
            End With
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Returns a copy of this record with ID reset to 0, optionally saved at once through the
    ''' SqlClient or OleDb path according to IsAccess. On any exception it shows a message and
    ''' returns Nothing.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BHSKSupervisorCheckList
        Dim myNew As BHSKSupervisorCheckList
        Try
            myNew = New BHSKSupervisorCheckList
            ' MemberwiseClone copies field values, so reference fields such as the linked user
            ' object are shared with the original until replaced.
            myNew = CType(Me.MemberwiseClone(), BHSKSupervisorCheckList)
            ' mvarCount already includes the instance constructed on the line above, so the clone
            ' takes that number rather than the original's.
            myNew.mvarCountMe = mvarCount
            ' A new collection filled with copies of each detail row keeps the clone's details
            ' separate from the original's, so saving the clone re-parents only its own rows.
            myNew.ColChiTiet = New BHSKColDetailSupuvisorCheckList
            For Each mChiTiet As BHSKDetailSupuvisorCheckList In mvarColChiTiet
                myNew.ColChiTiet.Add(mChiTiet.Copy())
            Next
            ' With ID 0 a later Save takes the insert path and creates a new record instead of
            ' overwriting the original.
            myNew.ID = 0
            '*******************************************************************************
            '       save all data into database if it is needed.
            '*******************************************************************************
            If IsSave Then
                If Not IsAccess Then
                    '*******************************************************************************
                    '       save into SQL server 
                    '*******************************************************************************
                    myNew.Save()
                Else
                    '*******************************************************************************
                    '       save into MS Access 
                    '*******************************************************************************
                    myNew.Save(True)
                End If
            End If

            Copy = myNew
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try

    End Function
    ''' <summary>
    ''' delete object in database
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Overrides Function Delete() As Boolean
        ' Deletes the row whose key is in ID through TableName_Delete; a record with ID 0 was
        ' never saved, so it returns True with no command. On failure it shows a message and
        ' returns its default False.
        Dim myCommand As New SqlClient.SqlCommand

        If mvarID = 0 Then Return True
        '******************************************************************************
        '       set connection and command type to Store procedure
        '******************************************************************************
        myCommand = New SqlClient.SqlCommand
        myCommand.CommandText = TableName & "_Delete"
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure

        '******************************************************************************
        '       add parametter to commamd 
        '******************************************************************************
        myCommand.Parameters.Add("@mvarID", mvarID)
        Try
            myCommand.ExecuteNonQuery()

            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
        '******************************************************************************
        '       clear all object to release memory pool
        '******************************************************************************
        myCommand = Nothing

    End Function

    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        ' OleDb counterpart of Delete on ACCWork, with the same ID 0 shortcut; its failure path
        ' sets False explicitly.
        Dim myCommand As New System.Data.OleDb.OleDbCommand

        If mvarID = 0 Then Return True
        '******************************************************************************
        '       set connection and command type to Store procedure
        '******************************************************************************
        myCommand = New System.Data.OleDb.OleDbCommand
        myCommand.CommandText = TableName & "_Delete"
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure

        '******************************************************************************
        '       add parametter to commamd 
        '******************************************************************************
        myCommand.Parameters.Add("@mvarID", mvarID)
        Try
            myCommand.ExecuteNonQuery()

            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
            Exit Function
        End Try
        '******************************************************************************
        '       clear all object to release memory pool
        '******************************************************************************
        myCommand = Nothing

    End Function 'xoá tất cả các đối tượng con khi thực hiện xoá đối tượng lớn
    ''' <summary>
    ''' xóa theo cha
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function DeleteByParent() As Boolean
        ' Deletes, through TableName_Delete_ByParent on DBWork, the rows whose Parent equals this
        ' object's Parent; failure shows a message and returns the default False.
        Dim myCommand As New SqlClient.SqlCommand

        ' The Parent check skips an object with no parent. The rows removed are those whose
        ' Parent equals mvarParent.
        If mvarParent = 0 Then Return True
        '******************************************************************************
        '       set connection and command type to Store procedure
        '******************************************************************************
        myCommand = New SqlClient.SqlCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = DBWork
        myCommand.CommandType = CommandType.StoredProcedure

        '******************************************************************************
        '       add parametter to commamd 
        '******************************************************************************
        myCommand.Parameters.Add("@mvarParent", mvarParent)
        Try
            myCommand.ExecuteNonQuery()

            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
        '******************************************************************************
        '       clear all object to release memory pool
        '******************************************************************************
        myCommand = Nothing

    End Function

    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        ' OleDb counterpart of DeleteByParent on ACCWork, with the same Parent 0 shortcut and a
        ' single positional @mvarParent parameter.
        Dim myCommand As New System.Data.OleDb.OleDbCommand

        ' The Parent check skips an object with no parent. The rows removed are those whose
        ' Parent equals mvarParent.
        If mvarParent = 0 Then Return True
        '******************************************************************************
        '       set connection and command type to Store procedure
        '******************************************************************************
        myCommand = New System.Data.OleDb.OleDbCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = ACCWork
        myCommand.CommandType = CommandType.StoredProcedure

        '******************************************************************************
        '       add parametter to commamd 
        '******************************************************************************
        myCommand.Parameters.Add("@mvarParent", mvarParent)
        Try
            myCommand.ExecuteNonQuery()

            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
            Exit Function
        End Try
        '******************************************************************************
        '       clear all object to release memory pool
        '******************************************************************************
        myCommand = Nothing

    End Function

    ''' <summary>
    ''' Shared helper that needs no instance: runs FO_NightAudotor_LastDay on the given connection
    ''' and writes its single result into dValue. Unlike the instance methods it shows no message;
    ''' any failure, including a result that does not convert to Date, returns False and leaves
    ''' dValue as it was.
    ''' </summary>
    Public Shared Function LastestNightAuditor(ByRef dValue As Date, ByRef DBW As SqlClient.SqlConnection) As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        Dim strSQL As String

        Try
            strSQL = "FO_NightAudotor_LastDay"
            myCommand.CommandText = strSQL
            myCommand.Connection = DBW
            myCommand.CommandType = CommandType.StoredProcedure
            dValue = myCommand.ExecuteScalar
            myCommand = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Same pattern as LastestNightAuditor but runs FO_NightAudotor_LastCharge; the caller gets the
    ''' date through ByRef dValue and must check the Boolean before using it.
    ''' </summary>
    Public Shared Function LastestNightCharge(ByRef dValue As Date, ByRef DBW As SqlClient.SqlConnection) As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        Dim strSQL As String

        Try
            strSQL = "FO_NightAudotor_LastCharge"
            myCommand.CommandText = strSQL
            myCommand.Connection = DBW
            myCommand.CommandType = CommandType.StoredProcedure
            dValue = myCommand.ExecuteScalar
            myCommand = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
End Class
