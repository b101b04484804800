' Maps one row of the account table to an object and moves it to and from the database through
' stored procedures whose names are TableName plus a suffix: _Load, _Insert, _Update, _Delete and
' _Delete_ByParent. Each data operation has two overloads. The parameterless one works over the
' SqlClient connection DBWork. The one taking IsAccess works over the OleDb connection ACCWork,
' and the flag there only selects the overload and is not read. Load runs the procedure and hands
' the reader to the private GetObject, which copies columns by position into the fields, closes
' the reader, and then loads the four linked lookup and user objects on the same connection. Save
' inserts when ID is 0 and updates otherwise; the SqlClient Save and Delete also write an action
' record while IsSpyAction is True. Most errors are shown in a message box instead of being
' thrown.
Imports System.Windows.Forms
Imports BLData60
Imports BNH_SECURYTY05
Imports BSHotelSercurity
Public Class BARAcountName
    Inherits BNHBaseDataClass
    ''' <summary>
    ''' Shared by all instances and only ever incremented by the constructors, so it holds the
    ''' number of instances constructed so far in the process, including the one Copy constructs
    ''' before cloning.
    ''' </summary>
    Private Shared mvarCount As Integer
    Private mvarCountMe As Integer
    ''' <summary>
    ''' Returns this instance's sequence number, taken from the shared counter at construction, not
    ''' the current total: the third object built keeps reporting 3 after more are created. An
    ''' object made by Copy carries the source's number, because MemberwiseClone copies mvarCountMe.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property
    ''' <summary>
    ''' Defaults to True, so the SqlClient Save and Delete write an action record unless a caller
    ''' turns this off; the OleDb overloads of Save and Delete never write one.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True
    Public Property IsSpyAction() As Boolean
        Get
            Return mvarIsSpyAction
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSpyAction = Value
        End Set
    End Property
#Region " Properties "
    Private mvarID As Integer
    Private mvarParent As Integer
    Private mvarParentMe As Integer
    Private mvarAccountName As String = ""
    Private mvarAccountNumber As String = ""
    ''' <summary>
    ''' Lookup objects built with a lookup table name. Only their ID is read from and written to the
    ''' account row; GetObject calls their Load after setting the ID, and Cast reads their Ten.
    ''' </summary>
    Private mvarAccountType As New BLIndex("DMUC_CHPhanLoaiKhachHang")
    Private mvarCreditLimit As Double
    Private mvarAccountCurrentcy As New BLIndex("DMUC_CHDonViTienTe")
    Private mvarContact As String = ""
    Private mvarPhone As String = ""
    Private mvarFax As String = ""
    Private mvarARAdress1 As String = ""
    Private mvarARTax As String = ""
    Private mvarIncludeBactch As Boolean
    Private mvarPermanentAccount As Boolean

    ''' <summary>
    ''' 1 Jan 1900 is the default for every date field and is what GetObject writes when the column
    ''' is NULL, so code testing for an unset date must compare against this value, not against
    ''' Nothing.
    ''' </summary>
    Private mvarLastRemiderSent As Date = #1/1/1900#
    Private mvarLastReminderText As String = ""

    ''' <summary>
    ''' User objects whose ID is stored in the row; NguoiDung also becomes the Parent of the action
    ''' record written by the SqlClient Save and Delete.
    ''' </summary>
    Private mvarNguoiDung As New BSNguoiDung
    Private mvarCapDo As Integer
    Private mvarTGTN As Date = #1/1/1900#
    ''' <summary>
    ''' Loaded as a raw number; a NULL column becomes 0, which is TypeStatus.Normal.
    ''' </summary>
    Private mvarStatus As TypeStatus
    Private mvarFlagType As Integer
    Private mvarNguoiDung2 As New BSNguoiDung
    Private mvarTGTN2 As Date = #1/1/1900#
    Private mvarCode As String = ""
    Private mvarCode1 As String = ""
    Private mvarStore As Double
    Private mvarStore2 As Double
    Private mvarStore3 As Integer
    Private mvarVIPCode As String = ""
    Private mvarBalance As Double
    Private mvarEmail As String = ""
    Public Property Email() As String
        Get
            Return mvarEmail
        End Get
        Set(ByVal Value As String)
            mvarEmail = Value
        End Set
    End Property
    Public Property Balance() As Double
        Get
            Return mvarBalance
        End Get
        Set(ByVal Value As Double)
            mvarBalance = Value
        End Set
    End Property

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
    Public Property ParentMe() As Integer
        Get
            Return mvarParentMe
        End Get
        Set(ByVal Value As Integer)
            mvarParentMe = Value
        End Set
    End Property
    Public Property AccountName() As String
        Get
            Return mvarAccountName
        End Get
        Set(ByVal Value As String)
            mvarAccountName = Value
        End Set
    End Property
    Public Property AccountNumber() As String
        Get
            Return mvarAccountNumber
        End Get
        Set(ByVal Value As String)
            mvarAccountNumber = Value
        End Set
    End Property
    Public Property AccountType() As BLIndex
        Get
            Return mvarAccountType
        End Get
        Set(ByVal Value As BLIndex)
            mvarAccountType = Value
        End Set
    End Property
    Public Property CreditLimit() As Double
        Get
            Return mvarCreditLimit
        End Get
        Set(ByVal Value As Double)
            mvarCreditLimit = Value
        End Set
    End Property
    Public Property AccountCurrentcy() As BLIndex
        Get
            Return mvarAccountCurrentcy
        End Get
        Set(ByVal Value As BLIndex)
            mvarAccountCurrentcy = Value
        End Set
    End Property
    Public Property Contact() As String
        Get
            Return mvarContact
        End Get
        Set(ByVal Value As String)
            mvarContact = Value
        End Set
    End Property
    Public Property Phone() As String
        Get
            Return mvarPhone
        End Get
        Set(ByVal Value As String)
            mvarPhone = Value
        End Set
    End Property
    Public Property Fax() As String
        Get
            Return mvarFax
        End Get
        Set(ByVal Value As String)
            mvarFax = Value
        End Set
    End Property
    Public Property ARAdress1() As String
        Get
            Return mvarARAdress1
        End Get
        Set(ByVal Value As String)
            mvarARAdress1 = Value
        End Set
    End Property
    Public Property ARTax() As String
        Get
            Return mvarARTax
        End Get
        Set(ByVal Value As String)
            mvarARTax = Value
        End Set
    End Property
    Public Property IncludeBactch() As Boolean
        Get
            Return mvarIncludeBactch
        End Get
        Set(ByVal Value As Boolean)
            mvarIncludeBactch = Value
        End Set
    End Property
    Public Property PermanentAccount() As Boolean
        Get
            Return mvarPermanentAccount
        End Get
        Set(ByVal Value As Boolean)
            mvarPermanentAccount = Value
        End Set
    End Property
    Public Property LastRemiderSent() As System.DateTime
        Get
            Return mvarLastRemiderSent
        End Get
        Set(ByVal Value As System.DateTime)
            mvarLastRemiderSent = Value
        End Set
    End Property
    Public Property LastReminderText() As String
        Get
            Return mvarLastReminderText
        End Get
        Set(ByVal Value As String)
            mvarLastReminderText = Value
        End Set
    End Property
    Public Property NguoiDung() As BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property
    Public Property CapDo() As Integer
        Get
            Return mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property
    ''' <summary>
    ''' Whatever is assigned here is passed through GetServeDate on DBWork on every save, on both
    ''' overloads, before it is written.
    ''' </summary>
    Public Property TGTN() As Date
        Get
            Return mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property

    ''' <summary>
    ''' Declared without a type, so it returns Object. Normal gives an empty string. Any value
    ''' outside the three enum members, such as the -1 that CheckStatus can return, matches no case
    ''' and yields Nothing.
    ''' </summary>
    Public ReadOnly Property StatusShow()
        Get
            Select Case mvarStatus
                Case TypeStatus.BlackList
                    Return "Black List"
                Case TypeStatus.CashierList
                    Return "Cashier List"
                Case TypeStatus.Normal
                    Return ""
            End Select
        End Get
    End Property
    Public Property Status() As TypeStatus
        Get
            Return mvarStatus
        End Get
        Set(ByVal Value As TypeStatus)
            mvarStatus = Value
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
    ''' <summary>
    ''' On a SqlClient insert the command sends NguoiDung's ID in place of this one, though this
    ''' field itself is left unchanged. Updates and the OleDb Save send this object's own ID.
    ''' </summary>
    Public Property NguoiDung2() As BSNguoiDung
        Get
            Return mvarNguoiDung2
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarNguoiDung2 = Value
        End Set
    End Property
    Public Property TGTN2() As Date
        Get
            Return mvarTGTN2
        End Get
        Set(ByVal Value As Date)
            mvarTGTN2 = Value
        End Set
    End Property
    Public Property Code() As String
        Get
            Return mvarCode
        End Get
        Set(ByVal Value As String)
            mvarCode = Value
        End Set
    End Property
    Public Property Code1() As String
        Get
            Return mvarCode1
        End Get
        Set(ByVal Value As String)
            mvarCode1 = Value
        End Set
    End Property
    Public Property Store() As Double
        Get
            Return mvarStore
        End Get
        Set(ByVal Value As Double)
            mvarStore = Value
        End Set
    End Property
    Public Property Store2() As Double
        Get
            Return mvarStore2
        End Get
        Set(ByVal Value As Double)
            mvarStore2 = Value
        End Set
    End Property
    Public Property Store3() As Integer
        Get
            Return mvarStore3
        End Get
        Set(ByVal Value As Integer)
            mvarStore3 = Value
        End Set
    End Property
    Public Property VIPCode() As String
        Get
            Return mvarVIPCode
        End Get
        Set(ByVal Value As String)
            mvarVIPCode = Value
        End Set
    End Property

#End Region

#Region " Methods "
    ''' <summary>
    ''' Copies the first row of an OleDb reader into the fields by column position 0 to 29, so the
    ''' _Load procedure's column order must match these indexes. Email and Balance are not read on
    ''' this path and keep their previous values. If Read finds no row, the fields stay unchanged,
    ''' yet the reader is still closed, the linked objects are reloaded with their current IDs, and
    ''' True is returned.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then
                ' IIf evaluates both branches, so GetValue also runs on NULL columns; there it
                ' returns DBNull, which IIf then discards in favour of the default.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarParentMe = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarAccountName = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarAccountNumber = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarAccountType.ID = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarCreditLimit = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarAccountCurrentcy.ID = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarContact = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                mvarPhone = IIf(myReader.IsDBNull(9), "", myReader.GetValue(9))
                mvarFax = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarARAdress1 = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                mvarARTax = IIf(myReader.IsDBNull(12), "", myReader.GetValue(12))
                mvarIncludeBactch = IIf(myReader.IsDBNull(13), False, myReader.GetValue(13))
                mvarPermanentAccount = IIf(myReader.IsDBNull(14), False, myReader.GetValue(14))
                mvarLastRemiderSent = IIf(myReader.IsDBNull(15), #1/1/1900#, myReader.GetValue(15))
                mvarLastReminderText = IIf(myReader.IsDBNull(16), "", myReader.GetValue(16))

                mvarNguoiDung.ID = IIf(myReader.IsDBNull(17), 0, myReader.GetValue(17))
                mvarCapDo = IIf(myReader.IsDBNull(18), 0, myReader.GetValue(18))
                mvarTGTN = IIf(myReader.IsDBNull(19), #1/1/1900#, myReader.GetValue(19))
                mvarStatus = IIf(myReader.IsDBNull(20), 0, myReader.GetValue(20))
                mvarFlagType = IIf(myReader.IsDBNull(21), 0, myReader.GetValue(21))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(22), 0, myReader.GetValue(22))
                mvarTGTN2 = IIf(myReader.IsDBNull(23), #1/1/1900#, myReader.GetValue(23))
                mvarCode = IIf(myReader.IsDBNull(24), "", myReader.GetValue(24))
                mvarCode1 = IIf(myReader.IsDBNull(25), "", myReader.GetValue(25))
                mvarStore = IIf(myReader.IsDBNull(26), 0, myReader.GetValue(26))
                mvarStore2 = IIf(myReader.IsDBNull(27), 0, myReader.GetValue(27))
                mvarStore3 = IIf(myReader.IsDBNull(28), 0, myReader.GetValue(28))
                mvarVIPCode = IIf(myReader.IsDBNull(29), "", myReader.GetValue(29))

            End If
            ' The reader is closed before the linked objects load because they run their own
            ' commands on the same connection, which cannot serve them while this reader is open.
            myReader.Close()
            ' Each linked object gets the same connection and IO method, then Load(True), so it
            ' also reads through OleDb.
            mvarAccountType.ACCWork = ACCWork
            mvarAccountType.DataIOMethod = DataIOMethod
            mvarAccountType.Load(True)
            mvarAccountCurrentcy.ACCWork = ACCWork
            mvarAccountCurrentcy.DataIOMethod = DataIOMethod
            mvarAccountCurrentcy.Load(True)
            mvarNguoiDung.ACCWork = ACCWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load(True)
            mvarNguoiDung2.ACCWork = ACCWork
            mvarNguoiDung2.DataIOMethod = DataIOMethod
            mvarNguoiDung2.Load(True)
            Return True
        Catch ex As Exception
            ' On any error, the reader is closed if it is still open and the message is shown. The
            ' function then ends without a Return, so it yields the Boolean default False and Load
            ' returns False too.
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' SqlClient counterpart. It uses the same positions 0 to 29, plus Email at 30 and Balance at
    ''' 31, so the SqlClient _Load procedure must return at least 32 columns in this order.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlClient.SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarParentMe = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarAccountName = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarAccountNumber = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarAccountType.ID = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarCreditLimit = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarAccountCurrentcy.ID = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarContact = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                mvarPhone = IIf(myReader.IsDBNull(9), "", myReader.GetValue(9))
                mvarFax = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarARAdress1 = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                mvarARTax = IIf(myReader.IsDBNull(12), "", myReader.GetValue(12))
                mvarIncludeBactch = IIf(myReader.IsDBNull(13), False, myReader.GetValue(13))
                mvarPermanentAccount = IIf(myReader.IsDBNull(14), False, myReader.GetValue(14))
                mvarLastRemiderSent = IIf(myReader.IsDBNull(15), #1/1/1900#, myReader.GetValue(15))
                mvarLastReminderText = IIf(myReader.IsDBNull(16), "", myReader.GetValue(16))

                mvarNguoiDung.ID = IIf(myReader.IsDBNull(17), 0, myReader.GetValue(17))
                mvarCapDo = IIf(myReader.IsDBNull(18), 0, myReader.GetValue(18))
                mvarTGTN = IIf(myReader.IsDBNull(19), #1/1/1900#, myReader.GetValue(19))
                mvarStatus = IIf(myReader.IsDBNull(20), 0, myReader.GetValue(20))
                mvarFlagType = IIf(myReader.IsDBNull(21), 0, myReader.GetValue(21))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(22), 0, myReader.GetValue(22))
                mvarTGTN2 = IIf(myReader.IsDBNull(23), #1/1/1900#, myReader.GetValue(23))
                mvarCode = IIf(myReader.IsDBNull(24), "", myReader.GetValue(24))
                mvarCode1 = IIf(myReader.IsDBNull(25), "", myReader.GetValue(25))
                mvarStore = IIf(myReader.IsDBNull(26), 0, myReader.GetValue(26))
                mvarStore2 = IIf(myReader.IsDBNull(27), 0, myReader.GetValue(27))
                mvarStore3 = IIf(myReader.IsDBNull(28), 0, myReader.GetValue(28))
                mvarVIPCode = IIf(myReader.IsDBNull(29), "", myReader.GetValue(29))
                mvarEmail = IIf(myReader.IsDBNull(30), "", myReader.GetValue(30))
                mvarBalance = IIf(myReader.IsDBNull(31), 0, myReader.GetValue(31))


            End If
            ' Closing first is required here too: without MARS, SqlClient allows only one open
            ' reader per connection, and the four Load calls below execute on DBWork.
            myReader.Close()
            mvarAccountType.DBWork = DBWork
            mvarAccountType.DataIOMethod = DataIOMethod
            mvarAccountType.Load()
            mvarAccountCurrentcy.DBWork = DBWork
            mvarAccountCurrentcy.DataIOMethod = DataIOMethod
            mvarAccountCurrentcy.Load()
            mvarNguoiDung.DBWork = DBWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load()
            mvarNguoiDung2.DBWork = DBWork
            mvarNguoiDung2.DataIOMethod = DataIOMethod
            mvarNguoiDung2.Load()
            Return True
        Catch ex As Exception
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Loads the row whose key is the current ID, so set ID before calling. On error the
    ''' function returns False after showing the message. If GetObject fails, Load also returns
    ''' False; GetObject reports its own error.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim mySelectCMD As New SqlClient.SqlCommand
        Dim myBeginCMD As String
        Try
            Dim myRead As SqlClient.SqlDataReader
            ' With the default TableName this calls DATA_ARAcountName_Load. A table name passed to
            ' the constructor changes every instance procedure this class calls; the shared
            ' methods name their procedures directly.
            myBeginCMD = TableName & "_Load"
            mySelectCMD.CommandText = myBeginCMD
            mySelectCMD.Connection = DBWork
            'add parameters
            mySelectCMD.Parameters.Add("@mvarID", mvarID)
            mySelectCMD.CommandType = CommandType.StoredProcedure

            ' If the ID matches no row, GetObject still returns True, so success from Load does
            ' not prove that the row exists; the fields simply keep their earlier values.
            myRead = mySelectCMD.ExecuteReader

            ' GetObject shows its own message; a failure there makes Load return False.
            If Not GetObject(myRead) Then Return False
            myRead = Nothing
            mySelectCMD = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' IsAccess is not read; passing it only selects this OleDb path over ACCWork.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim SelectCMD As New OleDb.OleDbCommand
        Dim myBeginCMD As String
        Try
            myBeginCMD = TableName & "_Load"
            SelectCMD.CommandText = myBeginCMD
            SelectCMD.Connection = ACCWork
            'add parameters
            SelectCMD.Parameters.Add("@mvarID", mvarID)
            SelectCMD.CommandType = CommandType.StoredProcedure

            Dim myRead As OleDb.OleDbDataReader
            myRead = SelectCMD.ExecuteReader

            If Not GetObject(myRead, True) Then Return False
            myRead = Nothing
            SelectCMD = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Inserts when ID is 0 and updates otherwise. SqlClient binds stored-procedure parameters by
    ''' name, so the order of the Add calls does not matter, but each name must match the procedure.
    ''' Errors while building the command, including any from GetServeDate, occur before the Try and
    ''' are not caught here; only execution and logging errors show the message and return False.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim aCommand As New SqlClient.SqlCommand
        Dim bUpdate As Boolean
        If mvarID = 0 Then
            aCommand.CommandText = TableName & "_Insert"
            'Add ID, because it's a Identity value, so it will be change after inserted to database
            aCommand.Parameters.Add("@mvarID", mvarID)
            ' The Output direction makes the new identity value readable after ExecuteNonQuery;
            ' the 0 added here is only its initial value.
            aCommand.Parameters.Item("@mvarID").Direction = ParameterDirection.Output
        Else
            bUpdate = True
            aCommand.Parameters.Add("@mvarID", mvarID)
            aCommand.CommandText = TableName & "_Update"
        End If
        aCommand.Connection = DBWork
        aCommand.CommandType = CommandType.StoredProcedure
        aCommand.Parameters.Add("@mvarParent", mvarParent)
        aCommand.Parameters.Add("@mvarParentMe", mvarParentMe)
        aCommand.Parameters.Add("@mvarAccountName", mvarAccountName)
        aCommand.Parameters.Add("@mvarAccountNumber", mvarAccountNumber)
        aCommand.Parameters.Add("@mvarAccountType", mvarAccountType.ID)
        aCommand.Parameters.Add("@mvarCreditLimit", mvarCreditLimit)
        aCommand.Parameters.Add("@mvarAccountCurrentcy", mvarAccountCurrentcy.ID)
        aCommand.Parameters.Add("@mvarContact", mvarContact)
        aCommand.Parameters.Add("@mvarPhone", mvarPhone)
        aCommand.Parameters.Add("@mvarFax", mvarFax)
        aCommand.Parameters.Add("@mvarARAdress1", mvarARAdress1)
        aCommand.Parameters.Add("@mvarARTax", mvarARTax)
        aCommand.Parameters.Add("@mvarIncludeBactch", mvarIncludeBactch)
        aCommand.Parameters.Add("@mvarPermanentAccount", mvarPermanentAccount)
        aCommand.Parameters.Add("@mvarLastRemiderSent", mvarLastRemiderSent)
        aCommand.Parameters.Add("@mvarLastReminderText", mvarLastReminderText)

        aCommand.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        aCommand.Parameters.Add("@mvarCapDo", mvarCapDo)
        ' TGTN goes through GetServeDate on every save, insert or update, before it is added as a
        ' parameter.
        BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
        aCommand.Parameters.Add("@mvarTGTN", mvarTGTN)
        aCommand.Parameters.Add("@mvarStatus", mvarStatus)
        aCommand.Parameters.Add("@mvarFlagType", mvarFlagType)
        ' On insert, the creating user is also sent as NguoiDung2, so both user columns carry the
        ' same ID, and TGTN2 goes through GetServeDate. On update, NguoiDung2 and TGTN2 are sent
        ' as the object holds them.
        If mvarID = 0 Then
            aCommand.Parameters.Add("@mvarNguoiDung2", mvarNguoiDung.ID)
            BSHSubFunctions.GetServeDate(mvarTGTN2, DBWork)
        Else
            aCommand.Parameters.Add("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If
        aCommand.Parameters.Add("@mvarTGTN2", mvarTGTN2)
        aCommand.Parameters.Add("@mvarCode", mvarCode)
        aCommand.Parameters.Add("@mvarCode1", mvarCode1)
        aCommand.Parameters.Add("@mvarStore", mvarStore)
        aCommand.Parameters.Add("@mvarStore2", mvarStore2)
        aCommand.Parameters.Add("@mvarStore3", mvarStore3)
        aCommand.Parameters.Add("@mvarVIPCode", mvarVIPCode)
        aCommand.Parameters.Add("@mvarEmail", mvarEmail)

        aCommand.Parameters.Add("@mvarBalance", mvarBalance)
        Try
            aCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                ' mvarID is still 0 here only on insert, so this is where the object gets its new
                ' key; a second Save on the same object then takes the update branch.
                mvarID = aCommand.Parameters("@mvarID").Value
            End If
            ' Logging happens after the row is written, so on insert it uses the new ID. An update
            ' (bUpdate) writes action 118 and an insert writes 117, both with table 101; Delete
            ' writes 119. An exception from this step lands in the Catch and makes Save return
            ' False even though the row was already written.
            If Me.IsSpyAction Then
                Dim PAct As New BSHotelSercurity.BSTheoDoiHanhDong(DBWork, DataIOMethod)
                PAct.Parent = mvarNguoiDung
                PAct.ObjectID = mvarID
                If bUpdate Then
                    PAct.ActionID = 118
                Else
                    PAct.ActionID = 117
                End If
                PAct.TableID = 101
                BSHSubFunctions.GetServeDate(PAct.NgayThang, DBWork)

                PAct.Save()
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' OleDb binds stored-procedure parameters by position, not by name, so the order of the Add
    ''' calls must match the procedure's parameter list: the insert sends no ID, and the update
    ''' sends the ID first. No action record is written on this path, and NguoiDung2 always carries
    ''' the object's own NguoiDung2 ID.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim aCommand As New OleDb.OleDbCommand
        If mvarID = 0 Then
            aCommand.CommandText = TableName & "_Insert"
        Else
            aCommand.Parameters.Add("@mvarID", mvarID)
            aCommand.CommandText = TableName & "_Update"
        End If
        aCommand.Connection = ACCWork
        aCommand.CommandType = CommandType.StoredProcedure
        aCommand.Parameters.Add("@mvarParent", mvarParent)
        aCommand.Parameters.Add("@mvarParentMe", mvarParentMe)
        aCommand.Parameters.Add("@mvarAccountName", mvarAccountName)
        aCommand.Parameters.Add("@mvarAccountNumber", mvarAccountNumber)
        aCommand.Parameters.Add("@mvarAccountType", mvarAccountType.ID)
        aCommand.Parameters.Add("@mvarCreditLimit", mvarCreditLimit)
        aCommand.Parameters.Add("@mvarAccountCurrentcy", mvarAccountCurrentcy.ID)
        aCommand.Parameters.Add("@mvarContact", mvarContact)
        aCommand.Parameters.Add("@mvarPhone", mvarPhone)
        aCommand.Parameters.Add("@mvarFax", mvarFax)
        aCommand.Parameters.Add("@mvarARAdress1", mvarARAdress1)
        aCommand.Parameters.Add("@mvarARTax", mvarARTax)
        aCommand.Parameters.Add("@mvarIncludeBactch", mvarIncludeBactch)
        aCommand.Parameters.Add("@mvarPermanentAccount", mvarPermanentAccount)
        aCommand.Parameters.Add("@mvarLastRemiderSent", mvarLastRemiderSent)
        aCommand.Parameters.Add("@mvarLastReminderText", mvarLastReminderText)

        aCommand.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        aCommand.Parameters.Add("@mvarCapDo", mvarCapDo)
        ' The server date is fetched through DBWork, the SqlClient connection, even on this OleDb
        ' path.
        BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
        aCommand.Parameters.Add("@mvarTGTN", mvarTGTN)
        aCommand.Parameters.Add("@mvarStatus", mvarStatus)
        aCommand.Parameters.Add("@mvarFlagType", mvarFlagType)
        aCommand.Parameters.Add("@mvarNguoiDung2", mvarNguoiDung2.ID)
        If mvarID = 0 Then
            BSHSubFunctions.GetServeDate(mvarTGTN2, DBWork)
        End If
        aCommand.Parameters.Add("@mvarTGTN2", mvarTGTN2)
        aCommand.Parameters.Add("@mvarCode", mvarCode)
        aCommand.Parameters.Add("@mvarCode1", mvarCode1)
        aCommand.Parameters.Add("@mvarStore", mvarStore)
        aCommand.Parameters.Add("@mvarStore2", mvarStore2)
        aCommand.Parameters.Add("@mvarStore3", mvarStore3)
        aCommand.Parameters.Add("@mvarVIPCode", mvarVIPCode)
        aCommand.Parameters.Add("@mvarEmail", mvarEmail)

        aCommand.Parameters.Add("@mvarBalance", mvarBalance)

        Try
            aCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                ' @@IDENTITY on the same ACCWork connection returns the last identity generated on
                ' that connection, which is the row just inserted as long as no other insert ran
                ' on it in between.
                Dim cmdGetID As New OleDb.OleDbCommand
                cmdGetID.Connection = ACCWork
                cmdGetID.CommandText = "SELECT @@IDENTITY "
                Try
                    ' If this fails, the message is shown, ID stays 0 and Save returns False.
                    mvarID = cmdGetID.ExecuteScalar
                    cmdGetID = Nothing
                Catch ex As Exception
                    cmdGetID = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each constructor bumps the shared counter and records this instance's number before setting
    ''' TableName, from which every instance procedure name is built.
    ''' </summary>
    Public Sub New()
        mvarCount += 1
        mvarCountMe = mvarCount
        TableName = "DATA_ARAcountName"
    End Sub
    ''' <summary>
    ''' The default table name is assigned and then replaced by Table, so the procedures called
    ''' become Table &amp; "_Load", Table &amp; "_Insert" and so on.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mvarCount += 1
        mvarCountMe = mvarCount
        TableName = "DATA_ARAcountName"
        TableName = Table
    End Sub

    ''' <summary>
    ''' MemberwiseClone gives a shallow copy: the copy's BLIndex and BSNguoiDung fields point to the
    ''' same objects as the source's, so setting copy.AccountType.ID also changes the source. ID is
    ''' reset to 0 so that a later Save inserts a new row instead of updating the source. With
    ''' IsSave, the copy is saved on the path that IsAccess selects; the Save result is ignored and
    ''' the copy is returned either way. On an exception the message is shown and Nothing is
    ''' returned.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BARAcountName
        Try
            ' This new instance is replaced on the next line by the clone; its only lasting effect
            ' is one more step of the shared counter.
            Copy = New BARAcountName
            Copy = DirectCast(Me.MemberwiseClone(), BARAcountName)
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
        Finally
        End Try
    End Function

    ''' <summary>
    ''' ID 0 means the object was never saved, so the method returns True without touching the
    ''' database. After the delete, action 119 with table 101 is logged while IsSpyAction is set; an
    ''' exception from either step shows the message and returns False. mvarID is not cleared
    ''' afterwards, so a later Save on this object takes the update branch.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim DeleteCMD As New SqlClient.SqlCommand
        If mvarID = 0 Then
            Return True
        End If
        DeleteCMD = New SqlClient.SqlCommand
        DeleteCMD.CommandText = TableName & "_Delete"
        DeleteCMD.Connection = DBWork
        DeleteCMD.CommandType = CommandType.StoredProcedure
        DeleteCMD.Parameters.Add("@mvarID", mvarID)

        Try
            DeleteCMD.ExecuteNonQuery()
            If mvarIsSpyAction Then
                Dim PAct As New BSHotelSercurity.BSTheoDoiHanhDong(DBWork, DataIOMethod)
                PAct.Parent = mvarNguoiDung
                PAct.ObjectID = mvarID
                PAct.ActionID = 119
                PAct.TableID = 101
                BSHSubFunctions.GetServeDate(PAct.NgayThang, DBWork)

                PAct.Save()
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        DeleteCMD = Nothing
    End Function

    ''' <summary>
    ''' OleDb counterpart over ACCWork, with the same ID 0 short cut but no action record.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim DeleteCMD As New OleDb.OleDbCommand
        If mvarID = 0 Then
            Return True
        End If
        DeleteCMD = New OleDb.OleDbCommand
        DeleteCMD.CommandText = TableName & "_Delete"
        DeleteCMD.Connection = ACCWork
        DeleteCMD.CommandType = CommandType.StoredProcedure
        DeleteCMD.Parameters.Add("@mvarID", mvarID)

        Try
            DeleteCMD.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        DeleteCMD = Nothing
    End Function

    ' Delete by Parent
    Public Function DeleteByParent() As Boolean
        ' Removes every row whose Parent equals this object's Parent through _Delete_ByParent,
        ' which can include this object's own row. A Parent of 0 returns True without any call. On
        ' an exception the message is shown, and with no Return in the Catch the result is the
        ' default False.
        Dim DeleteCMD As New SqlClient.SqlCommand
        If mvarParent = 0 Then
            Return True
        End If
        DeleteCMD = New SqlClient.SqlCommand
        DeleteCMD.CommandText = TableName & "_Delete_ByParent"
        DeleteCMD.Connection = DBWork
        DeleteCMD.CommandType = CommandType.StoredProcedure
        DeleteCMD.Parameters.Add("@mvarParent", mvarParent)

        Try
            DeleteCMD.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        DeleteCMD = Nothing
    End Function

    ''' <summary>
    ''' OleDb version over ACCWork, with the same Parent 0 short cut and an explicit False on error.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim DeleteCMD As New OleDb.OleDbCommand
        If mvarParent = 0 Then
            Return True
        End If
        DeleteCMD = New OleDb.OleDbCommand
        DeleteCMD.CommandText = TableName & "_Delete_ByParent"
        DeleteCMD.Connection = ACCWork
        DeleteCMD.CommandType = CommandType.StoredProcedure
        DeleteCMD.Parameters.Add("@mvarParent", mvarParent)

        Try
            DeleteCMD.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        DeleteCMD = Nothing
    End Function

#Region " Cast "
    ''' <summary>
    ''' Builds a summary object from the account fields. Balance is set to 0 rather than copied from
    ''' the Balance property. Currency and Type take the Ten of the lookup objects, so they reflect
    ''' whatever those objects hold, normally filled by the Load calls in GetObject. Any exception
    ''' shows the message and returns Nothing.
    ''' </summary>
    Public Function Cast() As BARAccountSumary
        Try
            Dim rt As New BARAccountSumary
            rt.DBWork = DBWork
            rt.AccountName = mvarAccountName
            rt.AccountNumber = mvarAccountNumber
            rt.Address = mvarARAdress1
            rt.Balance = 0
            rt.ContactPerson = mvarContact
            rt.CreditLimit = mvarCreditLimit
            rt.Currency = mvarAccountCurrentcy.Ten
            rt.ID = Me.ID
            rt.Parent = Me.Parent
            rt.Status = mvarStatus
            rt.Type = mvarAccountType.Ten
            rt.VIPCode = mvarVIPCode
            Return rt
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
#End Region
#Region "Shared Methods"
    ''' <summary>
    ''' Runs DATA_ARAcountName_Check_ByParentMe on the given connection, regardless of any
    ''' instance's TableName, and returns the first column of the first row as an Integer. No row
    ''' gives Nothing, which converts to 0. A NULL result fails the conversion, and any exception
    ''' also ends in the empty Catch, so the result is the default 0.
    ''' </summary>
    Public Shared Function CheckExistsByParentMe(ByRef DBW As SqlClient.SqlConnection, ByVal nParentMe As Integer) As Integer
        Dim SelectCMD As New SqlClient.SqlCommand
        Dim myBeginCMD As String
        Try
            myBeginCMD = "DATA_ARAcountName_Check_ByParentMe"
            SelectCMD.CommandText = myBeginCMD
            SelectCMD.Connection = DBW
            'add parameters
            SelectCMD.Parameters.Add("@mvarParentMe", nParentMe)
            SelectCMD.CommandType = CommandType.StoredProcedure

            Return SelectCMD.ExecuteScalar
            SelectCMD = Nothing
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Reads a status for nParentMe through DATA_ARAcountName_CheckStaus_ByParentMe. A NULL result
    ''' gives Normal. No row gives Nothing, which IsDBNull does not flag and CType turns into 0,
    ''' also Normal. A stored 2 gives BlackList.
    ''' </summary>
    Public Shared Function CheckStatus(ByRef DBW As SqlClient.SqlConnection, ByVal nParentMe As Integer) As TypeStatus
        Dim SelectCMD As New SqlClient.SqlCommand
        Dim myBeginCMD As String
        Try
            myBeginCMD = "DATA_ARAcountName_CheckStaus_ByParentMe"
            SelectCMD.CommandText = myBeginCMD
            SelectCMD.Connection = DBW
            'add parameters
            SelectCMD.Parameters.Add("@mvarParentMe", nParentMe)
            SelectCMD.CommandType = CommandType.StoredProcedure
            Try
                Dim nValue As Object = SelectCMD.ExecuteScalar
                If Not IsDBNull(nValue) Then
                    Return CType(nValue, TypeStatus)
                Else
                    Return TypeStatus.Normal
                End If
            Catch ex As Exception
                ' -1 is not a TypeStatus member, so callers must test for it before using the
                ' value; StatusShow, for example, turns it into Nothing.
                Return -1
            End Try
            SelectCMD = Nothing
        Catch ex As Exception
            Return -1
        End Try

    End Function
    Public Shared Function GetBalance(ByRef DBW As SqlClient.SqlConnection, ByVal nIDComAgent As Integer) As Double
    End Function
#End Region
#Region "Enum TypeStatus"
    ''' <summary>
    ''' Stored as its integer value; 0 (Normal) is the default both for new objects and for NULL
    ''' status columns read by GetObject.
    ''' </summary>
    Enum TypeStatus
        Normal = 0
        CashierList = 1
        BlackList = 2
    End Enum
#End Region
End Class
