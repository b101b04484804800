' Represents one event record and moves it between its fields and a database table through stored
' procedures named after TableName. Each operation comes twice: SqlClient calls over DBWork, and
' OleDb calls over ACCWork, which the overloads taking IsAccess select. Load runs the _Load
' procedure and passes the reader to GetObject. GetObject copies columns into fields by position,
' closes the reader, then loads the linked user objects and, on the SQL Server side, the lookup
' objects. Save inserts when ID is 0 and updates otherwise; the SQL Server path commits the row in
' a transaction, then writes an action log entry and saves the deposit collection. Errors caught
' in the Try blocks are shown in a message box and reported as a False result.
Imports BLData60
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class BFOEvents
    Inherits BNHBaseDataClass
    ''' <summary>
    ''' Shared by all instances and raised by one in each constructor, so it counts every BFOEvents
    ''' built in the process, including the throwaway instance that Copy constructs before cloning.
    ''' </summary>
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' Snapshot of mvarCount taken in the constructor and exposed as Count, so the third instance
    ''' constructed reports 3. MemberwiseClone runs no constructor, so a clone keeps its source's
    ''' number.
    ''' </summary>
    Private mvarCountMe As Integer
    ''' <summary>
    ''' While True, the SQL Server Save writes an action log record after the event row is
    ''' committed. Set IsSpyAction to False to save without that record; the Access Save never reads
    ''' this flag.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property
    Public Property IsSpyAction() As Boolean
        Get
            IsSpyAction = mvarIsSpyAction
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSpyAction = Value
        End Set
    End Property

#Region " Property "

    ''' <summary>
    ''' Zero marks a record not yet stored. Save inserts when it is 0 and updates otherwise, Delete
    ''' and DeleteByParent return True at once, and LoadCollectionDeposite leaves the deposit list
    ''' empty.
    ''' </summary>
    Private mvarID As Integer
    Private mvarParent As Integer
    ''' <summary>
    ''' BNH_MIN_DATE stands for an unset date, both as the starting value and whenever a date column
    ''' is null on load.
    ''' </summary>
    Private mvarNgayThang As Date = BNH_MIN_DATE

    Private mvarDonVi As String = ""
    Private mvarNumberRef As String = ""
    Private mvarTitle1 As String = ""

    Private mvarSummaze As String = ""
    Private mvarDiaDiem As String = ""
    Private mvarRevenue As Double
    Private mvarPrice As Double
    Private mvarContent As String = ""
    Private mvarFrontOffice As String = ""
    Private mvarReceptions As String = ""
    Private mvarBellDoor As String = ""
    Private mvarSecuritie As String = ""
    Private mvarRestaurant As String = ""
    Private mvarHSKP As String = ""
    Private mvarAdministration As String = ""
    Private mvarIT As String = ""
    Private mvarEnginering As String = ""
    Private mvarKitchen As String = ""
    Private mvarStore As String = ""
    Private mvarGhiChu As String = ""
    ''' <summary>
    ''' Only the ID of these two user objects is stored. GetObject reads the IDs from columns 23 and
    ''' 26 and then calls each object's Load, and Save sends back the IDs alone. On insert both user
    ''' columns get mvarNguoiDung's ID.
    ''' </summary>
    Private mvarNguoiDung As New BNH_SECURYTY05.BSNguoiDung
    Private mvarCapDo As Integer
    ''' <summary>
    ''' Save hands mvarTGTN to GetServeDate on every save before sending it. It hands mvarTGTN2 to
    ''' GetServeDate only on insert, so an update sends TGTN2 as it was loaded.
    ''' </summary>
    Private mvarTGTN As Date = BNH_MIN_DATE
    Private mvarNguoiDung2 As New BNH_SECURYTY05.BSNguoiDung
    Private mvarTGTN2 As Date = BNH_MIN_DATE

    Private mvarAccount As String = ""
    Private mvarPerson As String = ""
    Private mvarContactPerson As String = ""
    Private mvarContactTel As String = ""
    Private mvarContactMobile As String = ""
    Private mvarContactFax As String = ""
    Private mvarTinhChat As String = ""
    Private mvarInHouse As Integer
    ''' <summary>
    ''' Held as the enum; a null column loads as 0 through the implicit conversion in GetObject.
    ''' </summary>
    Private mvarStatus As IxdaLio.BHMDefineTypeObject.TypeStatusEvent
    Private mvarFlagType As Integer
    Private mvarRoomNo As String = ""
    Private mvarPax As Integer
    Private mvarDeposit As Double
    Private mvarBookingCode As String = ""

    ''' <summary>
    ''' Pax, Deposit, BookingCode and the fields from here down to EventMarket are read only by the
    ''' SQL Server reader, at columns 39 to 47. The Access reader stops at RoomNo, column 38.
    ''' </summary>
    Private mvarFOC As Integer

    ''' <summary>
    ''' Guid.Empty until the first save, when Save generates a new Guid. Copy resets it to Empty, so
    ''' a saved copy gets a Guid of its own.
    ''' </summary>
    Private mvarGUID As Guid
    Private mvarDiaDiemMa As String

    ''' <summary>
    ''' Each lookup object is bound to its own table constant. GetObject sets its ID from columns
    ''' 45, 46 and 47, but loads it fully only when that ID is above 0. Save sends just the ID, so 0
    ''' is stored when none was chosen.
    ''' </summary>
    Private mvarSource As New BLMaTenParent(TABLE_ReservSource)

    Private mvarEventType As New BLMaTenParent(TABLE_EVENT_TYPE)
    Private mvarEventMarket As New BLMaTenParent(TABLE_EVENT_Market)

    Public Property EventMarket() As BLMaTenParent
        Get
            EventMarket = mvarEventMarket
        End Get
        Set(ByVal Value As BLMaTenParent)
            mvarEventMarket = Value
        End Set
    End Property
    Public Property EventType() As BLMaTenParent
        Get
            EventType = mvarEventType
        End Get
        Set(ByVal Value As BLMaTenParent)
            mvarEventType = Value
        End Set
    End Property
    Public Property Source() As BLMaTenParent
        Get
            Source = mvarSource
        End Get
        Set(ByVal Value As BLMaTenParent)
            mvarSource = Value
        End Set
    End Property
    Public Property DiaDiemMa() As String
        Get
            DiaDiemMa = mvarDiaDiemMa
        End Get
        Set(ByVal Value As String)
            mvarDiaDiemMa = Value
        End Set
    End Property
    Public Property GUID() As Guid
        Get
            GUID = mvarGUID
        End Get
        Set(ByVal Value As Guid)
            mvarGUID = Value
        End Set
    End Property

    Public Property SetMenuCol() As DATA_FOSetMenu_Coll
        Get
            SetMenuCol = mvarSetMenuCol
        End Get
        Set(ByVal Value As DATA_FOSetMenu_Coll)
            mvarSetMenuCol = Value
        End Set
    End Property

    ''' <summary>
    ''' LoadCollectionDeposite replaces this collection with a new one. Whatever collection is held
    ''' here is saved by the SQL Server Save after the event row commits.
    ''' </summary>
    Public Property DepositeCol() As DATA_FOEventDeposite_Coll
        Get
            DepositeCol = mvarDepositeCol
        End Get
        Set(ByVal Value As DATA_FOEventDeposite_Coll)
            mvarDepositeCol = Value
        End Set
    End Property

#Region " Sub Property "

    Public Property FOC() As Integer
        Get
            FOC = mvarFOC
        End Get
        Set(ByVal Value As Integer)
            mvarFOC = Value
        End Set
    End Property

    Public Property BookingCode() As String
        Get
            BookingCode = mvarBookingCode
        End Get
        Set(ByVal Value As String)
            mvarBookingCode = Value
        End Set
    End Property
    Public Property Deposit() As Double
        Get
            Deposit = mvarDeposit
        End Get
        Set(ByVal Value As Double)
            mvarDeposit = Value
        End Set
    End Property
    Public Property Pax() As Integer
        Get
            Pax = mvarPax
        End Get
        Set(ByVal Value As Integer)
            mvarPax = Value
        End Set
    End Property
    Public Property RoomNo() As String
        Get
            RoomNo = mvarRoomNo
        End Get
        Set(ByVal Value As String)
            mvarRoomNo = Value
        End Set
    End Property

    Public Property FlagType() As Integer
        Get
            FlagType = mvarFlagType
        End Get
        Set(ByVal Value As Integer)
            mvarFlagType = Value
        End Set
    End Property

    ''' <summary>
    ''' Maps Status to display text for JustCreate, Cancelled and Completed only. Any other value
    ''' leaves the result Nothing, the default for a String property.
    ''' </summary>
    Public ReadOnly Property StatusShow() As String
        Get
            Select Case mvarStatus
                Case IxdaLio.BHMDefineTypeObject.TypeStatusEvent.JustCreate
                    StatusShow = "Reservation"
                Case IxdaLio.BHMDefineTypeObject.TypeStatusEvent.Cancelled
                    StatusShow = "Cancelled"
                Case IxdaLio.BHMDefineTypeObject.TypeStatusEvent.Completed
                    StatusShow = "Completed"
            End Select
        End Get
    End Property

    Public Property Status() As IxdaLio.BHMDefineTypeObject.TypeStatusEvent
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As IxdaLio.BHMDefineTypeObject.TypeStatusEvent)
            mvarStatus = Value
        End Set
    End Property

    Public Property InHouse() As Integer
        Get
            InHouse = mvarInHouse
        End Get
        Set(ByVal Value As Integer)
            mvarInHouse = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting this to 0 makes the next Save insert a new row rather than update, and Copy relies
    ''' on that to produce a new record.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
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
    Public Property DonVi() As String
        Get
            DonVi = mvarDonVi
        End Get
        Set(ByVal Value As String)
            mvarDonVi = Value
        End Set
    End Property
    Public Property NumberRef() As String
        Get
            NumberRef = mvarNumberRef
        End Get
        Set(ByVal Value As String)
            mvarNumberRef = Value
        End Set
    End Property
    Public Property Title() As String
        Get
            Title = mvarTitle1
        End Get
        Set(ByVal Value As String)
            mvarTitle1 = Value
        End Set
    End Property
    Public Property Summaze() As String
        Get
            Summaze = mvarSummaze
        End Get
        Set(ByVal Value As String)
            mvarSummaze = Value
        End Set
    End Property
    Public Property DiaDiem() As String
        Get
            DiaDiem = mvarDiaDiem
        End Get
        Set(ByVal Value As String)
            mvarDiaDiem = Value
        End Set
    End Property
    Public Property Revenue() As Double
        Get
            Revenue = mvarRevenue
        End Get
        Set(ByVal Value As Double)
            mvarRevenue = Value
        End Set
    End Property
    Public Property Price() As Double
        Get
            Price = mvarPrice
        End Get
        Set(ByVal Value As Double)
            mvarPrice = Value
        End Set
    End Property
    Public Property Content() As String
        Get
            Content = mvarContent
        End Get
        Set(ByVal Value As String)
            mvarContent = Value
        End Set
    End Property
    Public Property FrontOffice() As String
        Get
            FrontOffice = mvarFrontOffice
        End Get
        Set(ByVal Value As String)
            mvarFrontOffice = Value
        End Set
    End Property
    Public Property Receptions() As String
        Get
            Receptions = mvarReceptions
        End Get
        Set(ByVal Value As String)
            mvarReceptions = Value
        End Set
    End Property
    Public Property BellDoor() As String
        Get
            BellDoor = mvarBellDoor
        End Get
        Set(ByVal Value As String)
            mvarBellDoor = Value
        End Set
    End Property
    Public Property Securitie() As String
        Get
            Securitie = mvarSecuritie
        End Get
        Set(ByVal Value As String)
            mvarSecuritie = Value
        End Set
    End Property
    Public Property Restaurant() As String
        Get
            Restaurant = mvarRestaurant
        End Get
        Set(ByVal Value As String)
            mvarRestaurant = Value
        End Set
    End Property
    Public Property HSKP() As String
        Get
            HSKP = mvarHSKP
        End Get
        Set(ByVal Value As String)
            mvarHSKP = Value
        End Set
    End Property
    Public Property Administration() As String
        Get
            Administration = mvarAdministration
        End Get
        Set(ByVal Value As String)
            mvarAdministration = Value
        End Set
    End Property
    Public Property IT() As String
        Get
            IT = mvarIT
        End Get
        Set(ByVal Value As String)
            mvarIT = Value
        End Set
    End Property
    Public Property Enginering() As String
        Get
            Enginering = mvarEnginering
        End Get
        Set(ByVal Value As String)
            mvarEnginering = Value
        End Set
    End Property
    Public Property Kitchen() As String
        Get
            Kitchen = mvarKitchen
        End Get
        Set(ByVal Value As String)
            mvarKitchen = Value
        End Set
    End Property
    Public Property Store() As String
        Get
            Store = mvarStore
        End Get
        Set(ByVal Value As String)
            mvarStore = Value
        End Set
    End Property
    Public Property GhiChu() As String
        Get
            GhiChu = mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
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
    Public Property NguoiDung2() As BNH_SECURYTY05.BSNguoiDung
        Get
            NguoiDung2 = mvarNguoiDung2
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung2 = Value
        End Set
    End Property
    Public Property TGTN2() As Date
        Get
            TGTN2 = mvarTGTN2
        End Get
        Set(ByVal Value As Date)
            mvarTGTN2 = Value
        End Set
    End Property

    ' Sub property
    Public Property Account() As String
        Get
            Account = mvarAccount
        End Get
        Set(ByVal Value As String)
            mvarAccount = Value
        End Set
    End Property

    Public Property Person() As String
        Get
            Person = mvarPerson
        End Get
        Set(ByVal Value As String)
            mvarPerson = Value
        End Set
    End Property



    Public Property ContactPerson() As String
        Get
            ContactPerson = mvarContactPerson
        End Get
        Set(ByVal Value As String)
            mvarContactPerson = Value
        End Set
    End Property

    Public Property ContactTel() As String
        Get
            ContactTel = mvarContactTel
        End Get
        Set(ByVal Value As String)
            mvarContactTel = Value
        End Set
    End Property

    Public Property ContactMobile() As String
        Get
            ContactMobile = mvarContactMobile
        End Get
        Set(ByVal Value As String)
            mvarContactMobile = Value
        End Set
    End Property

    Public Property ContactFax() As String
        Get
            ContactFax = mvarContactFax
        End Get
        Set(ByVal Value As String)
            mvarContactFax = Value
        End Set
    End Property

    Public Property TinhChat() As String
        Get
            TinhChat = mvarTinhChat
        End Get
        Set(ByVal Value As String)
            mvarTinhChat = Value
        End Set
    End Property

#End Region

#End Region

#Region " Read Object "

    ''' <summary>
    ''' Fills the fields from an Access reader by column position, so the Access _Load procedure
    ''' must return its columns in exactly the order of indexes 0 to 38. It reads at most one row;
    ''' if none comes back, the fields keep their previous values and the result is still True.
    ''' </summary>
    Private Function GetObject(ByRef myReader As OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            If myReader.Read Then
                ' IIf evaluates both branches, but GetValue on a null column returns DBNull rather
                ' than failing, and the chosen Object is converted on assignment; for example, a
                ' null column 8 yields Revenue 0.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarNgayThang = IIf(myReader.IsDBNull(2), BNH_MIN_DATE, myReader.GetValue(2))

                mvarDonVi = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarNumberRef = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarTitle1 = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))

                mvarSummaze = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarDiaDiem = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarRevenue = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarPrice = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarContent = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarFrontOffice = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                mvarReceptions = IIf(myReader.IsDBNull(12), "", myReader.GetValue(12))
                mvarBellDoor = IIf(myReader.IsDBNull(13), "", myReader.GetValue(13))
                mvarSecuritie = IIf(myReader.IsDBNull(14), "", myReader.GetValue(14))
                mvarRestaurant = IIf(myReader.IsDBNull(15), "", myReader.GetValue(15))
                mvarHSKP = IIf(myReader.IsDBNull(16), "", myReader.GetValue(16))
                mvarAdministration = IIf(myReader.IsDBNull(17), "", myReader.GetValue(17))
                mvarIT = IIf(myReader.IsDBNull(18), "", myReader.GetValue(18))
                mvarEnginering = IIf(myReader.IsDBNull(19), "", myReader.GetValue(19))
                mvarKitchen = IIf(myReader.IsDBNull(20), "", myReader.GetValue(20))
                mvarStore = IIf(myReader.IsDBNull(21), "", myReader.GetValue(21))
                mvarGhiChu = IIf(myReader.IsDBNull(22), "", myReader.GetValue(22))

                mvarNguoiDung.ID = IIf(myReader.IsDBNull(23), 0, myReader.GetValue(23))
                mvarCapDo = IIf(myReader.IsDBNull(24), 0, myReader.GetValue(24))
                mvarTGTN = IIf(myReader.IsDBNull(25), BNH_MIN_DATE, myReader.GetValue(25))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(26), 0, myReader.GetValue(26))
                mvarTGTN2 = IIf(myReader.IsDBNull(27), BNH_MIN_DATE, myReader.GetValue(27))

                mvarAccount = IIf(myReader.IsDBNull(28), "", myReader.GetValue(28))
                mvarPerson = IIf(myReader.IsDBNull(29), "", myReader.GetValue(29))
                mvarContactPerson = IIf(myReader.IsDBNull(30), "", myReader.GetValue(30))
                mvarContactTel = IIf(myReader.IsDBNull(31), "", myReader.GetValue(31))
                mvarContactMobile = IIf(myReader.IsDBNull(32), "", myReader.GetValue(32))
                mvarContactFax = IIf(myReader.IsDBNull(33), "", myReader.GetValue(33))
                mvarTinhChat = IIf(myReader.IsDBNull(34), "", myReader.GetValue(34))
                mvarInHouse = IIf(myReader.IsDBNull(35), 0, myReader.GetValue(35))
                mvarStatus = IIf(myReader.IsDBNull(36), 0, myReader.GetValue(36))
                mvarFlagType = IIf(myReader.IsDBNull(37), 0, myReader.GetValue(37))
                mvarRoomNo = IIf(myReader.IsDBNull(38), "", myReader.GetValue(38))

            End If
            ' Closed whether or not a row was found, so the reader is released before the user
            ' objects issue their own loads on the same connection.
            myReader.Close()

            ' Get Account Information
            mvarNguoiDung.ACCWork = Me.ACCWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod
            ' Both users are loaded even when their ID stayed 0. Each first receives this object's
            ' ACCWork and DataIOMethod so it works on the same Access connection.
            mvarNguoiDung.Load(True)

            mvarNguoiDung2.ACCWork = Me.ACCWork
            mvarNguoiDung2.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung2.Load(True)

            GetObject = True
        Catch Ex As Exception
            ' The reader may already be closed when the failure came from a user load after it,
            ' hence the IsClosed check before closing.
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(Ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' SQL Server counterpart of the Access reader. It maps the same columns 0 to 38, plus 39 to 47
    ''' for Pax, Deposit, BookingCode, FOC, GUID, DiaDiemMa and the three lookup IDs, so the SQL
    ''' _Load procedure must return all 48 columns in this order.
    ''' </summary>
    Private Function GetObject(ByRef myReader As SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarNgayThang = IIf(myReader.IsDBNull(2), BNH_MIN_DATE, myReader.GetValue(2))

                mvarDonVi = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarNumberRef = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarTitle1 = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))

                mvarSummaze = IIf(myReader.IsDBNull(6), "", myReader.GetValue(6))
                mvarDiaDiem = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                mvarRevenue = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarPrice = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarContent = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarFrontOffice = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                mvarReceptions = IIf(myReader.IsDBNull(12), "", myReader.GetValue(12))
                mvarBellDoor = IIf(myReader.IsDBNull(13), "", myReader.GetValue(13))
                mvarSecuritie = IIf(myReader.IsDBNull(14), "", myReader.GetValue(14))
                mvarRestaurant = IIf(myReader.IsDBNull(15), "", myReader.GetValue(15))
                mvarHSKP = IIf(myReader.IsDBNull(16), "", myReader.GetValue(16))
                mvarAdministration = IIf(myReader.IsDBNull(17), "", myReader.GetValue(17))
                mvarIT = IIf(myReader.IsDBNull(18), "", myReader.GetValue(18))
                mvarEnginering = IIf(myReader.IsDBNull(19), "", myReader.GetValue(19))
                mvarKitchen = IIf(myReader.IsDBNull(20), "", myReader.GetValue(20))
                mvarStore = IIf(myReader.IsDBNull(21), "", myReader.GetValue(21))
                mvarGhiChu = IIf(myReader.IsDBNull(22), "", myReader.GetValue(22))

                mvarNguoiDung.ID = IIf(myReader.IsDBNull(23), 0, myReader.GetValue(23))
                mvarCapDo = IIf(myReader.IsDBNull(24), 0, myReader.GetValue(24))
                mvarTGTN = IIf(myReader.IsDBNull(25), BNH_MIN_DATE, myReader.GetValue(25))
                mvarNguoiDung2.ID = IIf(myReader.IsDBNull(26), 0, myReader.GetValue(26))
                mvarTGTN2 = IIf(myReader.IsDBNull(27), BNH_MIN_DATE, myReader.GetValue(27))

                mvarAccount = IIf(myReader.IsDBNull(28), "", myReader.GetValue(28))
                mvarPerson = IIf(myReader.IsDBNull(29), "", myReader.GetValue(29))
                mvarContactPerson = IIf(myReader.IsDBNull(30), "", myReader.GetValue(30))
                mvarContactTel = IIf(myReader.IsDBNull(31), "", myReader.GetValue(31))
                mvarContactMobile = IIf(myReader.IsDBNull(32), "", myReader.GetValue(32))
                mvarContactFax = IIf(myReader.IsDBNull(33), "", myReader.GetValue(33))
                mvarTinhChat = IIf(myReader.IsDBNull(34), "", myReader.GetValue(34))
                mvarInHouse = IIf(myReader.IsDBNull(35), 0, myReader.GetValue(35))
                mvarStatus = IIf(myReader.IsDBNull(36), 0, myReader.GetValue(36))
                mvarFlagType = IIf(myReader.IsDBNull(37), 0, myReader.GetValue(37))
                mvarRoomNo = IIf(myReader.IsDBNull(38), "", myReader.GetValue(38))
                mvarPax = IIf(myReader.IsDBNull(39), 0, myReader.GetValue(39))
                mvarDeposit = IIf(myReader.IsDBNull(40), 0, myReader.GetValue(40))
                mvarBookingCode = IIf(myReader.IsDBNull(41), "", myReader.GetValue(41))

                mvarFOC = IIf(myReader.IsDBNull(42), 0, myReader.GetValue(42))

                ' A null GUID column gives Guid.Empty, which the next Save replaces with a freshly
                ' generated Guid.
                mvarGUID = IIf(myReader.IsDBNull(43), Guid.Empty, myReader.GetValue(43))
                mvarDiaDiemMa = IIf(myReader.IsDBNull(44), "", myReader.GetValue(44))

                mvarSource.ID = IIf(myReader.IsDBNull(45), 0, myReader.GetValue(45))
                mvarEventType.ID = IIf(myReader.IsDBNull(46), 0, myReader.GetValue(46))
                mvarEventMarket.ID = IIf(myReader.IsDBNull(47), 0, myReader.GetValue(47))

            End If
            ' A SqlConnection allows only one open reader at a time unless multiple active result
            ' sets are enabled. Every Load below reuses DBWork, so the reader has to be closed
            ' first.
            myReader.Close()

            ' Each lookup is loaded only when a positive ID was read; otherwise the object keeps
            ' ID 0 and is left unloaded.
            If mvarSource.ID > 0 Then
                mvarSource.DBWork = Me.DBWork
                mvarSource.DataIOMethod = Me.DataIOMethod
                mvarSource.Load()
            End If

            If mvarEventType.ID > 0 Then
                mvarEventType.DBWork = Me.DBWork
                mvarEventType.DataIOMethod = Me.DataIOMethod
                mvarEventType.Load()
            End If


            If mvarEventMarket.ID > 0 Then
                mvarEventMarket.DBWork = Me.DBWork
                mvarEventMarket.DataIOMethod = Me.DataIOMethod
                mvarEventMarket.Load()
            End If

            ' Get Account Information
            mvarNguoiDung.DBWork = Me.DBWork
            ' Unlike the lookups, both users are loaded without checking their IDs, using DBWork
            ' and the parameterless Load.
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung.Load()

            mvarNguoiDung2.DBWork = Me.DBWork
            mvarNguoiDung2.DataIOMethod = Me.DataIOMethod
            mvarNguoiDung2.Load()

            GetObject = True
        Catch Ex As Exception
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(Ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

#Region " Load collection "

    Private mvarDepositeCol As New DATA_FOEventDeposite_Coll

    Public mvarObjGiaoDichNhaHang As New GiaoDichNhaHang.BFOGiaoDichNhaHang

    Private mvarSetMenuCol As New DATA_FOSetMenu_Coll


    ''' <summary>
    ''' Starts from a fresh collection bound to DBWork, so any unsaved changes in the previous
    ''' collection are dropped. Deposits are read by this event's ID only once it has one, and a new
    ''' event keeps an empty list. It returns True on success; otherwise it shows the message and
    ''' returns False by default.
    ''' </summary>
    Public Function LoadCollectionDeposite() As Boolean
        Try
            mvarDepositeCol = New DATA_FOEventDeposite_Coll
            mvarDepositeCol.DBWork = Me.DBWork
            If mvarID > 0 Then
                mvarDepositeCol.LoadByParent(mvarID, Nothing)
            End If
            LoadCollectionDeposite = True
        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


#End Region

#Region " Object manipulation "

    ''' <summary>
    ''' Reads this event from SQL Server by mvarID through TableName &amp; "_Load", which is
    ''' DATA_FOEvents_Load for the default table, then passes the reader to GetObject. mvarID must
    ''' be set first, and DBWork must be an open connection, since ExecuteReader requires one.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim mySQL As String
        Dim myCommand As New SqlCommand
        Try
            mySQL = TableName & "_Load"
            myCommand.CommandText = mySQL
            myCommand.Connection = Me.DBWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)

            ' With CommandType StoredProcedure, CommandText is only the procedure name, and
            ' @mvarID is bound by name.
            myCommand.CommandType = CommandType.StoredProcedure

            Dim myReader As SqlDataReader

            myReader = myCommand.ExecuteReader

            If Not GetObject(myReader) Then Return False

            ' GetObject has already closed the reader, so these two lines only drop the
            ' references.
            myReader = Nothing

            myCommand = Nothing

            ' GetObject catches its own errors and returns False, and Load then returns False too.
            Load = True

        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Same flow on the Access connection ACCWork through GetObject's OleDb overload. Pax through
    ''' EventMarket are left untouched on this path.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim mySQL As String
        Dim myCommand As New OleDbCommand
        Try
            'Lenh SQL
            mySQL = TableName & "_Load"
            myCommand.CommandText = mySQL
            myCommand.Connection = Me.ACCWork
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)

            myCommand.CommandType = CommandType.StoredProcedure

            Dim myReader As OleDbDataReader

            myReader = myCommand.ExecuteReader

            If Not GetObject(myReader, True) Then Return False

            myReader = Nothing

            myCommand = Nothing

            Load = True

        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Inserts through TableName &amp; "_Insert" when mvarID is 0 and updates through TableName
    ''' &amp; "_Update" otherwise. SqlClient binds stored procedure parameters by name, so each @
    ''' name here must exist in both procedures.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim myCommand As New SqlCommand
        Dim myTrans As SqlTransaction
        Dim IsUpdateMode As Boolean
        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            ' On insert, the 0 sent here is only a placeholder; as an output parameter it returns
            ' the new key that the procedure assigns.
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            IsUpdateMode = True
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If

        myCommand.Connection = Me.DBWork

        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)

        myCommand.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)

        myCommand.Parameters.AddWithValue("@mvarDonVi", mvarDonVi)
        myCommand.Parameters.AddWithValue("@mvarNumberRef", mvarNumberRef)
        myCommand.Parameters.AddWithValue("@mvarTitle", mvarTitle1)

        myCommand.Parameters.AddWithValue("@mvarSummaze", mvarSummaze)
        myCommand.Parameters.AddWithValue("@mvarDiaDiem", mvarDiaDiem)
        myCommand.Parameters.AddWithValue("@mvarRevenue", mvarRevenue)
        myCommand.Parameters.AddWithValue("@mvarPrice", mvarPrice)
        myCommand.Parameters.AddWithValue("@mvarContent", mvarContent)
        myCommand.Parameters.AddWithValue("@mvarFrontOffice", mvarFrontOffice)
        myCommand.Parameters.AddWithValue("@mvarReceptions", mvarReceptions)
        myCommand.Parameters.AddWithValue("@mvarBellDoor", mvarBellDoor)
        myCommand.Parameters.AddWithValue("@mvarSecuritie", mvarSecuritie)
        myCommand.Parameters.AddWithValue("@mvarRestaurant", mvarRestaurant)
        myCommand.Parameters.AddWithValue("@mvarHSKP", mvarHSKP)
        myCommand.Parameters.AddWithValue("@mvarAdministration", mvarAdministration)
        myCommand.Parameters.AddWithValue("@mvarIT", mvarIT)
        myCommand.Parameters.AddWithValue("@mvarEnginering", mvarEnginering)
        myCommand.Parameters.AddWithValue("@mvarKitchen", mvarKitchen)
        myCommand.Parameters.AddWithValue("@mvarStore", mvarStore)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)

        myCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        myCommand.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        ' The value GetServeDate leaves in mvarTGTN is the one sent next, on inserts and updates
        ' alike.
        BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, Me.DBWork)
        myCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)

        ' On insert, the second user slot takes the first user's ID and TGTN2 also goes through
        ' GetServeDate. On update, both keep their loaded values.
        If mvarID = 0 Then
            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
            BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN2, Me.DBWork)
        Else
            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If

        myCommand.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        ' Sub Property

        myCommand.Parameters.AddWithValue("@mvarAccount", mvarAccount)
        myCommand.Parameters.AddWithValue("@mvarPerson", mvarPerson)
        myCommand.Parameters.AddWithValue("@mvarContactPerson", mvarContactPerson)
        myCommand.Parameters.AddWithValue("@mvarContactTel", mvarContactTel)
        myCommand.Parameters.AddWithValue("@mvarContactMobile", mvarContactMobile)
        myCommand.Parameters.AddWithValue("@mvarContactFax", mvarContactFax)
        myCommand.Parameters.AddWithValue("@mvarTinhChat", mvarTinhChat)

        myCommand.Parameters.AddWithValue("@mvarInHouse", mvarInHouse)
        myCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        myCommand.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)

        myCommand.Parameters.AddWithValue("@mvarRoomNo", mvarRoomNo)
        myCommand.Parameters.AddWithValue("@mvarPax", mvarPax)
        myCommand.Parameters.AddWithValue("@mvarDeposit", mvarDeposit)
        myCommand.Parameters.AddWithValue("@mvarBookingCode", mvarBookingCode)

        myCommand.Parameters.AddWithValue("@mvarFOC", mvarFOC)
        ' Generated here, not in the constructor, so an object that has never been saved, or a
        ' fresh copy, carries Guid.Empty until this point.
        If mvarGUID = Guid.Empty Then
            mvarGUID = Guid.NewGuid
        End If

        myCommand.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        myCommand.Parameters.AddWithValue("@mvarDiaDiemMa", mvarDiaDiemMa)

        myCommand.Parameters.AddWithValue("@mvarSource", mvarSource.ID)
        myCommand.Parameters.AddWithValue("@mvarEventType", mvarEventType.ID)
        myCommand.Parameters.AddWithValue("@mvarEventMarket", mvarEventMarket.ID)

        ' Only the event row's insert or update runs inside the transaction. It commits before the
        ' action log and deposit saves, so a failure in either of those cannot undo the event row.
        Try
            myTrans = Me.DBWork.BeginTransaction
            myCommand.Transaction = myTrans
            myCommand.ExecuteNonQuery()

            ' The output parameter carries the new key. For example, if the procedure inserts row
            ' 57, mvarID becomes 57, and the log record and any later Save use that key.
            If mvarID = 0 Then
                mvarID = myCommand.Parameters("@mvarID").Value
            End If
            myTrans.Commit()

            ' Logs who acted, on which record, and whether it was an add or an edit, using the
            ' same connection and DataIOMethod. mvarNguoiDung is passed as the acting user.
            If mvarIsSpyAction Then
                Dim objSpy As New BSHotelSercurity.BSTheoDoiHanhDong
                objSpy.DBWork = Me.DBWork
                objSpy.DataIOMethod = Me.DataIOMethod
                objSpy.Parent = mvarNguoiDung
                objSpy.ObjectID = mvarID
                ' IsUpdateMode was fixed before the insert changed mvarID. Testing mvarID here
                ' would report Edit for a fresh insert.
                If IsUpdateMode Then objSpy.ActionID = BSHotelSercurity.BSTheoDoiAction.Edit Else objSpy.ActionID = BSHotelSercurity.BSTheoDoiAction.Add

                ' The fixed table code 200 is used for every event record this class logs.
                objSpy.TableID = 200

                BSHotelSercurity.BSHSubFunctions.GetServeDate(objSpy.NgayThang, Me.DBWork)

                objSpy.Save()
            End If
            ' Runs on every successful save, whether or not LoadCollectionDeposite ran; if it
            ' never ran, this is the empty collection created with the instance.
            mvarDepositeCol.Save()

            Save = True
        Catch Ex As Exception
            ' After Commit, the transaction's Connection is Nothing, so Rollback is skipped when
            ' the log or deposit save fails. The check also covers BeginTransaction failing while
            ' myTrans is still Nothing.
            If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then myTrans.Rollback()
            MessageBox.Show(Ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try

        myCommand = Nothing

    End Function

    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        If mvarID = 0 Then
            myCommand.CommandText = TableName & "_Insert"
        Else
            myCommand.Parameters.AddWithValue("@mvarID", mvarID)
            myCommand.CommandText = TableName & "_Update"
        End If

        myCommand.Connection = Me.ACCWork

        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)

        myCommand.Parameters.AddWithValue("@mvarNgayThang", mvarNgayThang)

        myCommand.Parameters.AddWithValue("@mvarDonVi", mvarDonVi)
        myCommand.Parameters.AddWithValue("@mvarNumberRef", mvarNumberRef)
        myCommand.Parameters.AddWithValue("@mvarTitle", mvarTitle1)

        myCommand.Parameters.AddWithValue("@mvarSummaze", mvarSummaze)
        myCommand.Parameters.AddWithValue("@mvarDiaDiem", mvarDiaDiem)
        myCommand.Parameters.AddWithValue("@mvarRevenue", mvarRevenue)
        myCommand.Parameters.AddWithValue("@mvarPrice", mvarPrice)
        myCommand.Parameters.AddWithValue("@mvarContent", mvarContent)
        myCommand.Parameters.AddWithValue("@mvarFrontOffice", mvarFrontOffice)
        myCommand.Parameters.AddWithValue("@mvarReceptions", mvarReceptions)
        myCommand.Parameters.AddWithValue("@mvarBellDoor", mvarBellDoor)
        myCommand.Parameters.AddWithValue("@mvarSecuritie", mvarSecuritie)
        myCommand.Parameters.AddWithValue("@mvarRestaurant", mvarRestaurant)
        myCommand.Parameters.AddWithValue("@mvarHSKP", mvarHSKP)
        myCommand.Parameters.AddWithValue("@mvarAdministration", mvarAdministration)
        myCommand.Parameters.AddWithValue("@mvarIT", mvarIT)
        myCommand.Parameters.AddWithValue("@mvarEnginering", mvarEnginering)
        myCommand.Parameters.AddWithValue("@mvarKitchen", mvarKitchen)
        myCommand.Parameters.AddWithValue("@mvarStore", mvarStore)
        myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)

        myCommand.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        myCommand.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, Me.DBWork)
        myCommand.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)

        If mvarID = 0 Then
            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung.ID)
            BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN2, Me.DBWork)
        Else
            myCommand.Parameters.AddWithValue("@mvarNguoiDung2", mvarNguoiDung2.ID)
        End If

        myCommand.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
        ' Sub Property

        myCommand.Parameters.AddWithValue("@mvarAccount", mvarAccount)
        myCommand.Parameters.AddWithValue("@mvarPerson", mvarPerson)
        myCommand.Parameters.AddWithValue("@mvarContactPerson", mvarContactPerson)
        myCommand.Parameters.AddWithValue("@mvarContactTel", mvarContactTel)
        myCommand.Parameters.AddWithValue("@mvarContactMobile", mvarContactMobile)
        myCommand.Parameters.AddWithValue("@mvarContactFax", mvarContactFax)
        myCommand.Parameters.AddWithValue("@mvarTinhChat", mvarTinhChat)

        myCommand.Parameters.AddWithValue("@mvarInHouse", mvarInHouse)
        myCommand.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        myCommand.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)

        myCommand.Parameters.AddWithValue("@mvarRoomNo", mvarRoomNo)
        myCommand.Parameters.AddWithValue("@mvarPax", mvarPax)
        myCommand.Parameters.AddWithValue("@mvarDeposit", mvarDeposit)
        myCommand.Parameters.AddWithValue("@mvarBookingCode", mvarBookingCode)

        Try
            myCommand.ExecuteNonQuery()

            If mvarID = 0 Then

                Dim nCommand As New OleDbCommand

                nCommand.Connection = Me.ACCWork

                ' @@IDENTITY returns the last key generated on this connection. It must run on
                ' ACCWork right after the insert, with no other insert in between, to return this
                ' row's key.
                nCommand.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = nCommand.ExecuteScalar
                    nCommand = Nothing
                Catch Ex As Exception
                    nCommand = Nothing
                    ' If the key cannot be read, the message is shown, mvarID stays 0 and Save
                    ' returns False.
                    MessageBox.Show(Ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If

            ' Reached after a successful update, or after an insert whose new key was read into
            ' mvarID.
            Save = True
        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try

        myCommand = Nothing

    End Function
#End Region

#Region " Create and delete object "

    ''' <summary>
    ''' Both constructors raise the shared counter and set the default table. That table fixes the
    ''' procedure names DATA_FOEvents_Load, _Insert, _Update, _Delete and _Delete_ByParent.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        TableName = "DATA_FOEvents"
    End Sub

    ''' <summary>
    ''' The given name replaces the default table, so New("X") makes Save call X_Insert or X_Update
    ''' and Load call X_Load.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
        TableName = "DATA_FOEvents"
        TableName = Table
    End Sub

    ''' <summary>
    ''' A shallow copy made with MemberwiseClone. Numbers, dates and strings are duplicated, but the
    ''' user objects, lookup objects and collections are the same instances as in the source, so
    ''' changing one changes both. ID 0 and an empty GUID make the copy a new record. With IsSave it
    ''' is saved at once, through the SQL or the Access Save as IsAccess selects. The copy is
    ''' returned even if that save fails.
    ''' </summary>
    Public Overloads Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BFOEvents
        Try
            ' This instance is replaced on the next line, but constructing it still raises the
            ' shared counter.
            Copy = New BFOEvents

            Copy = CType(Me.MemberwiseClone(), BFOEvents)

            Copy.ID = 0
            Copy.GUID = Guid.Empty

            If IsSave Then
                If Not IsAccess Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If

        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Calls TableName &amp; "_Delete" with mvarID. An unsaved object with ID 0 counts as deleted
    ''' without any database call. On an exception, the message is shown and the function returns
    ''' False by default. The fields, including mvarID, keep their values after deletion.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim myCommand As New SqlCommand
        If mvarID = 0 Then Return True
        myCommand = New SqlCommand
        myCommand.CommandText = TableName & "_Delete"
        myCommand.Connection = Me.DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing
    End Function

    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        If mvarID = 0 Then Return True
        myCommand = New OleDbCommand
        myCommand.CommandText = TableName & "_Delete"
        myCommand.Connection = Me.ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        myCommand = Nothing
    End Function

    ''' <summary>
    ''' Runs TableName &amp; "_Delete_ByParent" with mvarParent as its only argument. mvarID serves
    ''' solely to return True early when it is 0. On an exception, the function shows the message
    ''' and returns False by default.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim myCommand As New SqlCommand
        If mvarID = 0 Then Return True
        myCommand = New SqlCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = Me.DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing
    End Function

    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim myCommand As New OleDbCommand
        If mvarID = 0 Then Return True
        myCommand = New OleDbCommand
        myCommand.CommandText = TableName & "_Delete_ByParent"
        myCommand.Connection = Me.ACCWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try
        myCommand = Nothing
    End Function

#End Region
    Public mObjectTag As BLMaTenParent
End Class
