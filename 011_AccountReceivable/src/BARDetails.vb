' Holds one detail record with debit, credit, guest, date and user fields, and moves it between
' memory, a database and a ListView. Load runs the stored procedure named TableName & "_Load",
' hands the open reader to GetObject, which copies columns 0 to 30 by position and then loads the
' linked account-name and user objects. Save, Delete and DeleteByParent build procedure names from
' TableName the same way. Each operation has a SqlClient form that uses DBWork and an OleDb form,
' selected by an IsAccess argument, that uses ACCWork. Only the SqlClient Save and Delete write an
' action-log entry, and only while IsSpyAction is True.
Imports BLData60
Imports System.Data.SqlClient
Imports System.Windows.Forms
''' <summary>
''' Relies on the base class for TableName, DBWork, ACCWork, DataIOMethod and Title. Every database
''' method here builds its procedure name from TableName, and every error message box uses Title as
''' its caption.
''' </summary>
Public Class BARDetails
    Inherits BNHBaseDataClass
    ''' <summary>
    ''' Shared across all instances and raised by one in each constructor, so it counts how many
    ''' objects have been built through New.
    ''' </summary>
    Shared mvarCount As Integer
    ''' <summary>
    ''' Snapshot of the shared counter taken in the constructor, for example 3 for the third object
    ''' built. Copy uses MemberwiseClone, which runs no constructor, so a clone keeps its source's
    ''' number.
    ''' </summary>
    Private mvarCountMe As Integer
    ''' <summary>
    ''' Returns this instance's creation number, not the current total of instances.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property
    ''' <summary>
    ''' These letters are the strings ShowTypeCode returns for the TypeCode values.
    ''' </summary>
    Public Const ADJ_FROM_FO As String = "F"
    Public Const ADJ_PAYMENT As String = "T"
    Public Const ADJ_COMPRESS As String = "C"
    Public Const ADJ_TRANSFER As String = "T"
    Public Const ADJ_ADJUSTMENT As String = "A"

    ''' <summary>
    ''' Defaults to True, so SqlClient Save and Delete write a BSTheoDoiHanhDong entry unless a
    ''' caller turns this off first.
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

    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    Private mvarID As Integer
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Private mvarParent As Integer
    Public Property Parent() As Integer
        Get
            Return mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property

    Private mvarParentMe As Integer
    Public Property ParentMe() As Integer
        Get
            Return mvarParentMe
        End Get
        Set(ByVal Value As Integer)
            mvarParentMe = Value
        End Set
    End Property

    ''' <summary>
    ''' Created empty so GetObject can set its ID and call Load on it without a null check. Save
    ''' sends only its ID.
    ''' </summary>
    Private mvarAccountName As BARAcountName = New BARAcountName
    Public Property AccountName() As BARAcountName
        Get
            Return mvarAccountName
        End Get
        Set(ByVal Value As BARAcountName)
            mvarAccountName = Value
        End Set
    End Property

    Private mvarFolioID As Integer
    Public Property FolioID() As Integer
        Get
            Return mvarFolioID
        End Get
        Set(ByVal Value As Integer)
            mvarFolioID = Value
        End Set
    End Property

    Private mvarInHouse As Integer
    Public Property InHouse() As Integer
        Get
            Return mvarInHouse
        End Get
        Set(ByVal Value As Integer)
            mvarInHouse = Value
        End Set
    End Property

    Private mvarDebitor As Integer
    Public Property Debitor() As Integer
        Get
            Return mvarDebitor
        End Get
        Set(ByVal Value As Integer)
            mvarDebitor = Value
        End Set
    End Property

    Private mvarDebitorOrigin As Integer
    Public Property DebitorOrigin() As Integer
        Get
            Return mvarDebitorOrigin
        End Get
        Set(ByVal Value As Integer)
            mvarDebitorOrigin = Value
        End Set
    End Property

    Private mvarGuestName As String = ""
    Public Property GuestName() As String
        Get
            Return mvarGuestName
        End Get
        Set(ByVal Value As String)
            mvarGuestName = Value
        End Set
    End Property

    ''' <summary>
    ''' 12/30/1899 is the zero date of OLE Automation. GetObject uses the same value when column 9
    ''' is null, so it serves as the "no date" marker here.
    ''' </summary>
    Private mvarNgayThang As Date = #12/30/1899#
    Public Property NgayThang() As Date
        Get
            Return mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property

    Private mvarDescription As String = ""
    Public Property Description() As String
        Get
            Return mvarDescription
        End Get
        Set(ByVal Value As String)
            mvarDescription = Value
        End Set
    End Property

    Private mvarDebit As Double
    Public Property Debit() As Double
        Get
            Return mvarDebit
        End Get
        Set(ByVal Value As Double)
            mvarDebit = Value
        End Set
    End Property

    Private mvarCredit As Double
    Public Property Credit() As Double
        Get
            Return mvarCredit
        End Get
        Set(ByVal Value As Double)
            mvarCredit = Value
        End Set
    End Property

    Private mvarCompress As Integer
    Public Property Compress() As Integer
        Get
            Return mvarCompress
        End Get
        Set(ByVal Value As Integer)
            mvarCompress = Value
        End Set
    End Property

    ''' <summary>
    ''' Values run 0 to 4 in declaration order. GetObject reads column 14 straight into this enum,
    ''' and Save sends its integer value, for example Transfer as 3.
    ''' </summary>
    Enum TypeCodeDetails
        TransferFromFO
        Payment
        Compress
        Transfer
        Adjustment
    End Enum
    Private mvarTypeCode As TypeCodeDetails
    Public Property TypeCode() As TypeCodeDetails
        Get
            Return mvarTypeCode
        End Get
        Set(ByVal Value As TypeCodeDetails)
            mvarTypeCode = Value
        End Set
    End Property

    Private mvarNguoiDung As BNH_SECURYTY05.BSNguoiDung = New BNH_SECURYTY05.BSNguoiDung
    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property

    ''' <summary>
    ''' Gives debit as a positive amount and credit as a negative one. Debit 0 and Credit 150 gives
    ''' -150. When both are nonzero the credit test runs second and wins, so Debit 50 and Credit 20
    ''' gives -20. When both are 0 nothing is assigned and the result is 0.
    ''' </summary>
    Public ReadOnly Property ShowAmountActivity() As Double
        Get
            If mvarDebit <> 0 Then ShowAmountActivity = mvarDebit
            If mvarCredit <> 0 Then ShowAmountActivity = mvarCredit * (-1)
        End Get
    End Property

    ''' <summary>
    ''' Converts the stored enum to a one-letter code, for example Adjustment to "A" and Payment to
    ''' "P". A column-14 value outside 0 to 4 matches no Case and yields Nothing.
    ''' </summary>
    Public ReadOnly Property ShowTypeCode() As String
        Get
            Select Case mvarTypeCode
                Case TypeCodeDetails.Adjustment
                    Return ADJ_ADJUSTMENT
                Case TypeCodeDetails.Compress
                    Return ADJ_COMPRESS
                Case TypeCodeDetails.Payment
                    Return "P"
                Case TypeCodeDetails.Transfer
                    Return ADJ_TRANSFER
                Case TypeCodeDetails.TransferFromFO
                    Return ADJ_FROM_FO
            End Select
        End Get
    End Property

    Private mvarCapDo As Integer
    Public Property CapDo() As Integer
        Get
            Return mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property

    Private mvarTGTN As Date = #12/30/1899#
    Public Property TGTN() As Date
        Get
            Return mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property

    ''' <summary>
    ''' On update, Save sends this object's ID unchanged. On insert, Save ignores it and sends
    ''' mvarNguoiDung's ID in its place.
    ''' </summary>
    Private mvarNguoiDung2 As BNH_SECURYTY05.BSNguoiDung = New BNH_SECURYTY05.BSNguoiDung
    Public Property NguoiDung2() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarNguoiDung2
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Sent unchanged on update. On insert, Save passes it to GetServeDate before binding it.
    ''' </summary>
    Private mvarTGTN2 As Date = #12/30/1899#
    Public Property TGTN2() As Date
        Get
            Return mvarTGTN2
        End Get
        Set(ByVal Value As Date)
            mvarTGTN2 = Value
        End Set
    End Property

    Private mvarGhiChu As String = ""
    Public Property GhiChu() As String
        Get
            Return mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property

    Private mvarInvoice As String = ""
    Public Property Invoice() As String
        Get
            Return mvarInvoice
        End Get
        Set(ByVal Value As String)
            mvarInvoice = Value
        End Set
    End Property

    ''' <summary>
    ''' Active is 0 and Deactive is 1. Column 22 is read as these integers, and Save sends them back
    ''' the same way.
    ''' </summary>
    Public Enum TypeStatus
        Active
        Deactive
    End Enum
    Private mvarStatus As TypeStatus
    Public Property Status() As TypeStatus
        Get
            Return mvarStatus
        End Get
        Set(ByVal Value As TypeStatus)
            mvarStatus = Value
        End Set
    End Property

    Private mvarFlagType As Integer
    Public Property FlagType() As Integer
        Get
            Return mvarFlagType
        End Get
        Set(ByVal Value As Integer)
            mvarFlagType = Value
        End Set
    End Property

    Private mvarCode1 As String = ""
    Public Property Code1() As String
        Get
            Return mvarCode1
        End Get
        Set(ByVal Value As String)
            mvarCode1 = Value
        End Set
    End Property

    Private mvarCode2 As String = ""
    Public Property Code2() As String
        Get
            Return mvarCode2
        End Get
        Set(ByVal Value As String)
            mvarCode2 = Value
        End Set
    End Property

    Private mvarStore1 As Double
    Public Property Store1() As Double
        Get
            Return mvarStore1
        End Get
        Set(ByVal Value As Double)
            mvarStore1 = Value
        End Set
    End Property

    Private mvarStore2 As Integer
    Public Property Store2() As Integer
        Get
            Return mvarStore2
        End Get
        Set(ByVal Value As Integer)
            mvarStore2 = Value
        End Set
    End Property

    Private mvarAdjustment As String = ""
    Public Property Adjustment() As String
        Get
            Return mvarAdjustment
        End Get
        Set(ByVal Value As String)
            mvarAdjustment = Value
        End Set
    End Property

    Private mvarStatusAccount As Integer
    Public Property StatusAccount() As Integer
        Get
            Return mvarStatusAccount
        End Get
        Set(ByVal Value As Integer)
            mvarStatusAccount = Value
        End Set
    End Property

    Private mvarInvoiceID As Integer
    Public Property InvoiceID() As Integer
        Get
            Return mvarInvoiceID
        End Get
        Set(ByVal Value As Integer)
            mvarInvoiceID = Value
        End Set
    End Property

    ''' <summary>
    ''' OleDb twin of the SqlDataReader GetObject. IsAccess only chooses this overload; its value is
    ''' never read. Returns True after copying and loading. On any exception it closes the reader,
    ''' shows the message and returns False by default.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            ' Only the first row is read. If there is none, every field keeps its earlier value,
            ' yet the linked objects below are still loaded with whatever IDs they already had.
            If myReader.Read Then
                ' Columns are taken by ordinal, so the _Load procedure must return exactly this
                ' order, 0 to 30. IIf evaluates both arms, so GetValue runs even on null columns.
                ' The result is converted late-bound to each field's type, and a column of the
                ' wrong type raises an exception that ends in the Catch.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarParentMe = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarAccountName.ID = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarFolioID = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarInHouse = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarDebitor = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarDebitorOrigin = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarGuestName = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                ' A null date becomes the same 12/30/1899 default the field starts with, so loaded
                ' and new objects look the same.
                mvarNgayThang = IIf(myReader.IsDBNull(9), #12/30/1899#, myReader.GetValue(9))
                mvarDescription = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarDebit = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                mvarCredit = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarCompress = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
                ' Stores the raw integer in the enum, for example 4 becomes Adjustment. No range
                ' check is done.
                mvarTypeCode = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
                mvarCapDo = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
                mvarTGTN = IIf(myReader.IsDBNull(17), #12/30/1899#, myReader.GetValue(17))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(18), 0, myReader.GetValue(18))
                mvarTGTN2 = IIf(myReader.IsDBNull(19), #12/30/1899#, myReader.GetValue(19))
                mvarGhiChu = IIf(myReader.IsDBNull(20), "", myReader.GetValue(20))
                mvarInvoice = IIf(myReader.IsDBNull(21), "", myReader.GetValue(21))
                mvarStatus = IIf(myReader.IsDBNull(22), 0, myReader.GetValue(22))
                mvarFlagType = IIf(myReader.IsDBNull(23), 0, myReader.GetValue(23))
                mvarCode1 = IIf(myReader.IsDBNull(24), "", myReader.GetValue(24))
                mvarCode2 = IIf(myReader.IsDBNull(25), "", myReader.GetValue(25))
                mvarStore1 = IIf(myReader.IsDBNull(26), 0, myReader.GetValue(26))
                mvarStore2 = IIf(myReader.IsDBNull(27), 0, myReader.GetValue(27))
                mvarAdjustment = IIf(myReader.IsDBNull(28), "", myReader.GetValue(28))
                mvarStatusAccount = IIf(myReader.IsDBNull(29), 0, myReader.GetValue(29))
                mvarInvoiceID = IIf(myReader.IsDBNull(30), 0, myReader.GetValue(30))
                End If
                ' The reader must be closed before the loads below. Those loads issue their own
                ' commands on the same connection, and a connection normally allows only one open
                ' reader.
                myReader.Close()
            ' Each linked object first receives this object's connection and IO method, then loads
            ' itself by the ID just read. Load(True) keeps them on the OleDb path as well.
            mvarAccountName.ACCWork = Me.ACCWork
            mvarAccountName.DataIOMethod = Me.DataIOMethod
            mvarAccountName.Load(True)
            mvarNguoiDung.ACCWork = Me.ACCWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung.Load(True)
            mvarNguoiDung2.ACCWork = Me.ACCWork
            mvarNguoiDung2.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung2.Load(True)
            Return True
        Catch ex As Exception
            ' Reached also when a linked load throws after the reader was already closed; the
            ' IsClosed test avoids closing it twice.
            If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' SqlClient form of the row copy. It takes the same 31 columns in the same order, then loads
    ''' the linked objects through DBWork with their parameterless Load.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            ' As in the OleDb form, only the first row is read. With no row, the fields and linked
            ' IDs stay as they were.
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarParentMe = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                mvarAccountName.ID = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                mvarFolioID = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))
                mvarInHouse = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                mvarDebitor = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                mvarDebitorOrigin = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                mvarGuestName = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))
                mvarNgayThang = IIf(myReader.IsDBNull(9), #12/30/1899#, myReader.GetValue(9))
                mvarDescription = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarDebit = IIf(myReader.IsDBNull(11), 0, myReader.GetValue(11))
                mvarCredit = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarCompress = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
                mvarTypeCode = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarNguoiDung.ID = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
                mvarCapDo = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
                mvarTGTN = IIf(myReader.IsDBNull(17), #12/30/1899#, myReader.GetValue(17))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(18), 0, myReader.GetValue(18))
                mvarTGTN2 = IIf(myReader.IsDBNull(19), #12/30/1899#, myReader.GetValue(19))
                mvarGhiChu = IIf(myReader.IsDBNull(20), "", myReader.GetValue(20))
                mvarInvoice = IIf(myReader.IsDBNull(21), "", myReader.GetValue(21))
                mvarStatus = IIf(myReader.IsDBNull(22), 0, myReader.GetValue(22))
                mvarFlagType = IIf(myReader.IsDBNull(23), 0, myReader.GetValue(23))
                mvarCode1 = IIf(myReader.IsDBNull(24), "", myReader.GetValue(24))
                mvarCode2 = IIf(myReader.IsDBNull(25), "", myReader.GetValue(25))
                mvarStore1 = IIf(myReader.IsDBNull(26), 0, myReader.GetValue(26))
                mvarStore2 = IIf(myReader.IsDBNull(27), 0, myReader.GetValue(27))
                mvarAdjustment = IIf(myReader.IsDBNull(28), "", myReader.GetValue(28))
                mvarStatusAccount = IIf(myReader.IsDBNull(29), 0, myReader.GetValue(29))
                mvarInvoiceID = IIf(myReader.IsDBNull(30), 0, myReader.GetValue(30))
                End If
                ' Closed before the three linked Loads, which run their own commands on DBWork.
                myReader.Close()
            mvarAccountName.DBWork = Me.DBWork
            mvarAccountName.DataIOMethod = Me.DataIOMethod
            mvarAccountName.Load()
            mvarNguoiDung.DBWork = Me.DBWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung.Load()
            mvarNguoiDung2.DBWork = Me.DBWork
            mvarNguoiDung2.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung2.Load()
            Return True
        Catch ex As Exception
            If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Set ID before calling. Returns True once the command has run, even when no row matched, and
    ''' False when GetObject showed an error.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        ' Looks up the row whose ID is in mvarID through TableName & "_Load" on DBWork. An
        ' exception while building or running the command shows a message and returns False by
        ' default.
        Dim myCommand As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Try
            Dim cmd As String = Me.TableName & "_Load"
            myCommand.CommandText = cmd
            myCommand.Connection = Me.DBWork
            ' Parameters.Add(name, value) captures the current ID value. Setting ID after this
            ' line would not change the query.
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader
            ' GetObject owns the reader from here on and closes it on both success and failure, so
            ' Load never closes it itself.
            If Not Me.GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb form of Load on ACCWork. OleDb binds stored-procedure parameters by position, so only
    ''' the single ID parameter matters here, not its name.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand
        Dim myReader As OleDb.OleDbDataReader
        Try
            Dim cmd As String = Me.TableName & "_Load"
            myCommand.CommandText = cmd
            myCommand.Connection = Me.ACCWork
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader
            ' Passing True picks the OleDbDataReader overload of GetObject, which also loads the
            ' linked objects through ACCWork.
            If Not Me.GetObject(myReader, True) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Inserts when ID is 0 and updates otherwise, inside one DBWork transaction. A new ID comes
    ''' back through the output parameter. Returns True after commit and optional logging; any
    ''' exception shows a message and returns False.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        ' ID 0 means not stored yet. The insert procedure fills @mvarID as an output parameter and
        ' never reads the 0 sent in.
        If mvarID = 0 Then
            myCommand.CommandText = Me.TableName & "_Insert"
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.Parameters.Item("@mvarID").Direction = ParameterDirection.Output
        Else
            Save = True
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.CommandText = Me.TableName & "_Update"
        End If
        myCommand.Connection = Me.DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.Add("@mvarParent", mvarParent)
        myCommand.Parameters.Add("@mvarParentMe", mvarParentMe)
        myCommand.Parameters.Add("@mvarAccountName", mvarAccountName.ID)
        myCommand.Parameters.Add("@mvarFolioID", mvarFolioID)
        myCommand.Parameters.Add("@mvarInHouse", mvarInHouse)
        myCommand.Parameters.Add("@mvarDebitor", mvarDebitor)
        myCommand.Parameters.Add("@mvarDebitorOrigin", mvarDebitorOrigin)
        myCommand.Parameters.Add("@mvarGuestName", mvarGuestName)
        myCommand.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        myCommand.Parameters.Add("@mvarDescription", mvarDescription)
        myCommand.Parameters.Add("@mvarDebit", mvarDebit)
        myCommand.Parameters.Add("@mvarCredit", mvarCredit)
        myCommand.Parameters.Add("@mvarCompress", mvarCompress)
        ' Enums go to the server as their integer value, for example Payment as 1, matching how
        ' GetObject reads column 14 back.
        myCommand.Parameters.Add("@mvarTypeCode", mvarTypeCode)
        myCommand.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        myCommand.Parameters.Add("@mvarCapDo", mvarCapDo)
        ' Called before the parameter is added. Add copies the Date value at that moment, so
        ' anything GetServeDate puts into mvarTGTN must be in place first.
        BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, Me.DBWork)
        myCommand.Parameters.Add("@mvarTGTN", mvarTGTN)
        ' On insert, the creating user is recorded in both user columns, and TGTN2 also passes
        ' through GetServeDate. On update, the stored second user and TGTN2 are resent as loaded.
        If mvarID = 0 Then
            myCommand.Parameters.Add("@mvarNguoiDung2", mvarNguoiDung.ID)
            BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN2, Me.DBWork)
        Else
            myCommand.Parameters.Add("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If
        myCommand.Parameters.Add("@mvarTGTN2", mvarTGTN2)
        myCommand.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        myCommand.Parameters.Add("@mvarInvoice", mvarInvoice)
        myCommand.Parameters.Add("@mvarStatus", mvarStatus)
        myCommand.Parameters.Add("@mvarFlagType", mvarFlagType)
        myCommand.Parameters.Add("@mvarCode1", mvarCode1)
        myCommand.Parameters.Add("@mvarCode2", mvarCode2)
        myCommand.Parameters.Add("@mvarStore1", mvarStore1)
        myCommand.Parameters.Add("@mvarStore2", mvarStore2)
        myCommand.Parameters.Add("@mvarAdjustment", mvarAdjustment)
        myCommand.Parameters.Add("@mvarStatusAccount", mvarStatusAccount)
        myCommand.Parameters.Add("@mvarInvoiceID", mvarInvoiceID)

        ' Covers only the insert or update command. The action-log save below runs after Commit
        ' and outside this transaction.
        Dim myTransaction As SqlClient.SqlTransaction
        Try
            ' If BeginTransaction throws, myTransaction stays Nothing and the Catch skips the
            ' rollback.
            myTransaction = Me.DBWork.BeginTransaction
            myCommand.Transaction = myTransaction
            myCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                ' Read before Commit while the output value is at hand. The Object returned is
                ' converted late-bound to Integer.
                mvarID = myCommand.Parameters.Item("@mvarID").Value
            End If
            myTransaction.Commit()
            ' The log entry records mvarNguoiDung as parent, the row ID, an action number and
            ' table number 102. The server date is fetched into its NgayThang before saving.
            If mvarIsSpyAction Then
                Dim TDHD As New BSHotelSercurity.BSTheoDoiHanhDong
                TDHD.DBWork = Me.DBWork
                TDHD.DataIOMethod = Me.DataIOMethod
                TDHD.Parent = mvarNguoiDung
                TDHD.ObjectID = mvarID
                If Save Then
                    TDHD.ActionID = 127
                Else
                    TDHD.ActionID = 126
                End If
                TDHD.TableID = 102
                BSHotelSercurity.BSHSubFunctions.GetServeDate(TDHD.NgayThang, Me.DBWork)
                TDHD.Save()
            End If
            Return True
        Catch ex As Exception
            ' After Commit the transaction's Connection is Nothing, so a failure in the log step
            ' skips Rollback. In that case the row stays saved even though the method returns
            ' False.
            If myTransaction IsNot Nothing AndAlso myTransaction.Connection IsNot Nothing Then myTransaction.Rollback()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        myCommand = Nothing
    End Function
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand
        ' The insert sends no ID parameter at all. The new ID is fetched afterwards with
        ' @@IDENTITY.
        If mvarID = 0 Then
            myCommand.CommandText = Me.TableName & "_Insert"
        Else
            myCommand.Parameters.Add("@mvarID", mvarID)
            myCommand.CommandText = Me.TableName & "_Update"
        End If
        myCommand.Connection = Me.ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.Add("@mvarParent", mvarParent)
        myCommand.Parameters.Add("@mvarParentMe", mvarParentMe)
        myCommand.Parameters.Add("@mvarAccountName", mvarAccountName.ID)
        myCommand.Parameters.Add("@mvarFolioID", mvarFolioID)
        myCommand.Parameters.Add("@mvarInHouse", mvarInHouse)
        myCommand.Parameters.Add("@mvarDebitor", mvarDebitor)
        myCommand.Parameters.Add("@mvarDebitorOrigin", mvarDebitorOrigin)
        myCommand.Parameters.Add("@mvarGuestName", mvarGuestName)
        myCommand.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        myCommand.Parameters.Add("@mvarDescription", mvarDescription)
        myCommand.Parameters.Add("@mvarDebit", mvarDebit)
        myCommand.Parameters.Add("@mvarCredit", mvarCredit)
        myCommand.Parameters.Add("@mvarCompress", mvarCompress)
        myCommand.Parameters.Add("@mvarTypeCode", mvarTypeCode)
        myCommand.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        myCommand.Parameters.Add("@mvarCapDo", mvarCapDo)
        BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, Me.DBWork)
        myCommand.Parameters.Add("@mvarTGTN", mvarTGTN)
        ' Same insert-versus-update rule as the SqlClient Save: on insert the first user fills
        ' both user columns and TGTN2 gets a fresh server date.
        If mvarID = 0 Then
            myCommand.Parameters.Add("@mvarNguoiDung2", mvarNguoiDung.ID)
            BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN2, Me.DBWork)
        Else
            myCommand.Parameters.Add("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If
        myCommand.Parameters.Add("@mvarTGTN2", mvarTGTN2)
        myCommand.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        myCommand.Parameters.Add("@mvarInvoice", mvarInvoice)
        myCommand.Parameters.Add("@mvarStatus", mvarStatus)
        myCommand.Parameters.Add("@mvarFlagType", mvarFlagType)
        myCommand.Parameters.Add("@mvarCode1", mvarCode1)
        myCommand.Parameters.Add("@mvarCode2", mvarCode2)
        myCommand.Parameters.Add("@mvarStore1", mvarStore1)
        myCommand.Parameters.Add("@mvarStore2", mvarStore2)
        myCommand.Parameters.Add("@mvarAdjustment", mvarAdjustment)
        myCommand.Parameters.Add("@mvarStatusAccount", mvarStatusAccount)
        myCommand.Parameters.Add("@mvarInvoiceID", mvarInvoiceID)
        Try
            myCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim myCommand2 As New OleDb.OleDbCommand
                myCommand2.Connection = Me.ACCWork
                ' @@IDENTITY returns the last identity value made on this connection. It must run
                ' on the same ACCWork connection directly after the insert, with no other insert
                ' in between. If it fails, a message is shown, mvarID stays 0 and the method
                ' returns False.
                myCommand2.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = myCommand2.ExecuteScalar()
                    myCommand2 = Nothing
                Catch ex As Exception
                    myCommand2 = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If
            ' Reached after a successful update, or after an insert whose identity lookup
            ' succeeded.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        myCommand = Nothing
    End Function
    ''' <summary>
    ''' Each new object raises the shared counter and keeps its own number. The default table is
    ''' DATA_ARDetails, so procedures such as DATA_ARDetails_Load are called.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        Me.TableName = "DATA_ARDetails"
    End Sub
    ''' <summary>
    ''' Same as New(), except TableName ends up as Table. All later procedure names, such as Table
    ''' &amp; "_Insert", are built from it.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
        Me.TableName = "DATA_ARDetails"
        Me.TableName = Table
    End Sub
    ''' <summary>
    ''' Given a ListView, this adds a new row with one sub-item per column on top of the item text.
    ''' Given a ListViewItem, that item must already have enough sub-items for its view's column
    ''' count. The column count selects which fields are filled. With 0 columns, only Tag is set;
    ''' more than 8 fill the first 8.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Try
            Dim Item As ListViewItem
            Dim LView As ListView
            If TypeOf (Lv) Is ListView Then
                LView = CType(Lv, ListView)
                ' Adds a row at the end of the view. Its text counts as sub-item 0.
                Item = LView.Items.Add("")
                ' Adds one sub-item per column on top of the text. With 3 columns the item ends up
                ' with indices 0 to 3, and only indices up to 2 are filled below.
                For i As Integer = 1 To LView.Columns.Count
                    Item.SubItems.Add("")
                Next
            Else
                ' A ListViewItem that belongs to no ListView gives LView Nothing. Reading Columns
                ' then throws, and the Catch shows the error.
                Item = CType(Lv, ListViewItem)
                LView = Item.ListView
            End If
            With Item
                ' Tag keeps a reference to this object, so a selected row can lead back to its
                ' record.
                .Tag = Me
                ' Each case fills the item's text and sub-items 1 to count-1 in a fixed order:
                ' account name, account number, guest, date, time, debit, adjustment, invoice.
                ' Five columns fill the first five of these.
                Select Case LView.Columns.Count
                    Case 1
                        .Text = mvarAccountName.AccountName
                    Case 2
                        .Text = mvarAccountName.AccountName
                        .SubItems(1).Text = mvarAccountName.AccountNumber
                    Case 3
                        .Text = mvarAccountName.AccountName
                        .SubItems(1).Text = mvarAccountName.AccountNumber
                        .SubItems(2).Text = mvarGuestName
                    Case 4
                        .Text = mvarAccountName.AccountName
                        .SubItems(1).Text = mvarAccountName.AccountNumber
                        .SubItems(2).Text = mvarGuestName
                        ' The time part is dropped, and the string conversion shows the date in
                        ' the current culture's short date form.
                        .SubItems(3).Text = mvarNgayThang.Date
                    Case 5
                        .Text = mvarAccountName.AccountName
                        .SubItems(1).Text = mvarAccountName.AccountNumber
                        .SubItems(2).Text = mvarGuestName
                        .SubItems(3).Text = mvarNgayThang.Date
                        ' Hour and minute are not padded, so 14:05 shows as "14:5" and 09:30 as
                        ' "9:30".
                        .SubItems(4).Text = mvarNgayThang.Hour & ":" & mvarNgayThang.Minute
                    Case 6
                        .Text = mvarAccountName.AccountName
                        .SubItems(1).Text = mvarAccountName.AccountNumber
                        .SubItems(2).Text = mvarGuestName
                        .SubItems(3).Text = mvarNgayThang.Date
                        .SubItems(4).Text = mvarNgayThang.Hour & ":" & mvarNgayThang.Minute
                        ' The # placeholders drop a leading zero. 1234.5 shows "1,234.50", 0.5
                        ' shows ".50" and 0 shows ".00".
                        .SubItems(5).Text = mvarDebit.ToString("###,###,###,###.00")
                    Case 7
                        .Text = mvarAccountName.AccountName
                        .SubItems(1).Text = mvarAccountName.AccountNumber
                        .SubItems(2).Text = mvarGuestName
                        .SubItems(3).Text = mvarNgayThang.Date
                        .SubItems(4).Text = mvarNgayThang.Hour & ":" & mvarNgayThang.Minute
                        .SubItems(5).Text = mvarDebit.ToString("###,###,###,###.00")
                        .SubItems(6).Text = mvarAdjustment
                    ' Eight or more columns fill the same eight fields. Extra columns keep
                    ' whatever text they held before.
                    Case Is >= 8
                        .Text = mvarAccountName.AccountName
                        .SubItems(1).Text = mvarAccountName.AccountNumber
                        .SubItems(2).Text = mvarGuestName
                        .SubItems(3).Text = mvarNgayThang.Date
                        .SubItems(4).Text = mvarNgayThang.Hour & ":" & mvarNgayThang.Minute
                        .SubItems(5).Text = mvarDebit.ToString("###,###,###,###.00")
                        .SubItems(6).Text = mvarAdjustment
                        .SubItems(7).Text = mvarInvoice
                End Select
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Rewrites an existing row in place instead of adding one, so the row must already have a
    ''' sub-item for each column that gets filled.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            Dim Item As ListViewItem
            Dim LView As ListView
            If TypeOf (Lv) Is ListView Then
                LView = CType(Lv, ListView)
                ' An nPos outside the item range throws. The Catch shows the message and the
                ' result is False.
                Item = LView.Items(nPos)
            Else
                ' When a ListViewItem is passed, nPos is ignored and that item is refreshed.
                Item = CType(Lv, ListViewItem)
                LView = Item.ListView
            End If
            With Item
                .Tag = Me
                ' Same column-count mapping as the first ShowToListView, so the two overloads
                ' produce identical rows.
                Select Case LView.Columns.Count
                    Case 1
                        .Text = mvarAccountName.AccountName
                    Case 2
                        .Text = mvarAccountName.AccountName
                        .SubItems(1).Text = mvarAccountName.AccountNumber
                    Case 3
                        .Text = mvarAccountName.AccountName
                        .SubItems(1).Text = mvarAccountName.AccountNumber
                        .SubItems(2).Text = mvarGuestName
                    Case 4
                        .Text = mvarAccountName.AccountName
                        .SubItems(1).Text = mvarAccountName.AccountNumber
                        .SubItems(2).Text = mvarGuestName
                        .SubItems(3).Text = mvarNgayThang.Date
                    Case 5
                        .Text = mvarAccountName.AccountName
                        .SubItems(1).Text = mvarAccountName.AccountNumber
                        .SubItems(2).Text = mvarGuestName
                        .SubItems(3).Text = mvarNgayThang.Date
                        .SubItems(4).Text = mvarNgayThang.Hour & ":" & mvarNgayThang.Minute
                    Case 6
                        .Text = mvarAccountName.AccountName
                        .SubItems(1).Text = mvarAccountName.AccountNumber
                        .SubItems(2).Text = mvarGuestName
                        .SubItems(3).Text = mvarNgayThang.Date
                        .SubItems(4).Text = mvarNgayThang.Hour & ":" & mvarNgayThang.Minute
                        .SubItems(5).Text = mvarDebit.ToString("###,###,###,###.00")
                    Case 7
                        .Text = mvarAccountName.AccountName
                        .SubItems(1).Text = mvarAccountName.AccountNumber
                        .SubItems(2).Text = mvarGuestName
                        .SubItems(3).Text = mvarNgayThang.Date
                        .SubItems(4).Text = mvarNgayThang.Hour & ":" & mvarNgayThang.Minute
                        .SubItems(5).Text = mvarDebit.ToString("###,###,###,###.00")
                        .SubItems(6).Text = mvarAdjustment
                    Case Is >= 8
                        .Text = mvarAccountName.AccountName
                        .SubItems(1).Text = mvarAccountName.AccountNumber
                        .SubItems(2).Text = mvarGuestName
                        .SubItems(3).Text = mvarNgayThang.Date
                        .SubItems(4).Text = mvarNgayThang.Hour & ":" & mvarNgayThang.Minute
                        .SubItems(5).Text = mvarDebit.ToString("###,###,###,###.00")
                        .SubItems(6).Text = mvarAdjustment
                        .SubItems(7).Text = mvarInvoice
                End Select
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns a copy with ID 0. If IsSave is set, the copy is inserted through SqlClient, or
    ''' through OleDb when IsAccess is True. On an exception it shows a message and returns what
    ''' Copy held at that point.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BARDetails
        Try
            ' This instance is replaced on the next line. Its constructor still raises the shared
            ' counter by one.
            Copy = New BARDetails
            ' MemberwiseClone is shallow. The copy shares the same AccountName, NguoiDung and
            ' NguoiDung2 objects with the original, so changing one of those through the copy
            ' changes the original too.
            Copy = CType(Me.MemberwiseClone(), BARDetails)
            ' Clearing the ID makes Save take the insert branch, so the copy becomes a new row
            ' instead of overwriting the source.
            Copy.ID = 0
            ' The Else belongs to the inner If. With IsSave True, IsAccess False calls Save(), and
            ' IsAccess True calls Save(True). With IsSave False nothing is saved.
            If IsSave Then If Not IsAccess Then Copy.Save() Else Copy.Save(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' An ID of 0 means nothing is stored, so it returns True without touching the database.
    ''' Otherwise it runs TableName &amp; "_Delete" on DBWork. On failure it shows a message and
    ''' returns False by default.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        If mvarID = 0 Then
            Return True
        Else
            myCommand = New SqlClient.SqlCommand
            myCommand.CommandText = Me.TableName & "_Delete"
            myCommand.Connection = Me.DBWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.Add("@mvarID", mvarID)
            Try
                myCommand.ExecuteNonQuery()
                ' Logged only after the delete succeeded, with ActionID 128 and the same table
                ' number 102 that Save uses.
                If mvarIsSpyAction Then
                    Dim TDHD As New BSHotelSercurity.BSTheoDoiHanhDong
                    TDHD.DBWork = Me.DBWork
                    TDHD.DataIOMethod = Me.DataIOMethod
                    TDHD.Parent = mvarNguoiDung
                    TDHD.ObjectID = mvarID
                    TDHD.ActionID = 128
                    TDHD.TableID = 102
                    BSHotelSercurity.BSHSubFunctions.GetServeDate(TDHD.NgayThang, Me.DBWork)
                    TDHD.Save()
                End If
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            myCommand = Nothing
        End If
    End Function
    ''' <summary>
    ''' OleDb form of Delete on ACCWork. It uses the same ID-0 shortcut and writes no action log.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand
        If mvarID = 0 Then
            Return True
        Else
            myCommand = New OleDb.OleDbCommand
            myCommand.CommandText = Me.TableName & "_Delete"
            myCommand.Connection = Me.ACCWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.Add("@mvarID", mvarID)
            Try
                myCommand.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
            myCommand = Nothing
        End If
    End Function
    ''' <summary>
    ''' Runs TableName &amp; "_Delete_ByParent" with only mvarParent as its argument. It still
    ''' requires a nonzero ID first, and returns True without a call when ID is 0. On failure it
    ''' shows a message and returns False by default.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        If mvarID = 0 Then
            Return True
        Else
            myCommand = New SqlClient.SqlCommand
            myCommand.CommandText = Me.TableName & "_Delete_ByParent"
            myCommand.Connection = Me.DBWork
            myCommand.CommandType = CommandType.StoredProcedure
            ' The row's own ID is not sent; the procedure receives only the Parent value.
            myCommand.Parameters.Add("@mvarParent", mvarParent)
            Try
                myCommand.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            myCommand = Nothing
        End If
    End Function
    ''' <summary>
    ''' OleDb form of DeleteByParent on ACCWork. It keeps the same ID-0 shortcut and passes Parent
    ''' as its only positional parameter.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDb.OleDbCommand
        If mvarID = 0 Then
            Return True
        Else
            myCommand = New OleDb.OleDbCommand
            myCommand.CommandText = Me.TableName & "_Delete_ByParent"
            myCommand.Connection = Me.ACCWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.Add("@mvarParent", mvarParent)
            Try
                myCommand.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
            myCommand = Nothing
        End If
    End Function
End Class
