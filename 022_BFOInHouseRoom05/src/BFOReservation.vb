Option Compare Text

Imports System.Windows.Forms
Imports BLData60
Imports BLData60.BNHEnumData
Imports SyviVex
Imports BSHotelSercurity
Imports IxdaLio.PRIRELORDefineBaseFunction
Imports NHFOMessage

''' <summary>
''' Business object for one reservation header, together with its guests, room lines and tracer
''' messages. The Save methods write the header first and then the children keyed by its ID and
''' GUID.
''' </summary>
Public Class BFOReservation
    Inherits BNHBaseDataClass

    ''' <summary>
    ''' Shared across all instances and only ever incremented in this class.
    ''' </summary>
    Private Shared mintCount As Integer
    ''' <summary>
    ''' When this list has entries, the Create methods build lines per room type and count instead
    ''' of using nNumber.
    ''' </summary>
    Private mvarColMultiRoomType As New BFOInHouseRoom05.BFOColReservMultiRoomType
    Private mvarReportFileName As String
    Private mvarColPhong As BLFOPhong05.BFOColPhong
    ''' <summary>
    ''' While True, Save, SaveGetID, SaveWithService, Save1 and Delete each write an audit row.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True
    ''' <summary>
    ''' Checked by Delete only. The Access Delete ignores it.
    ''' </summary>
    Private mvarIsDeleteGuest As Boolean = False
    ''' <summary>
    ''' No Load or Save method in this class reads or sends this value, so it is not part of the
    ''' stored header. The Clone overloads set it to 0 on the reservation they build.
    ''' </summary>
    Private mvarLTSGDay As Integer
    Private mvarColOption As BLColHotelOptions
    Private mvarResevationNo As Integer
    Private resMgr As System.Resources.ResourceManager
    Private mvarHelpFileName As String
    ''' <summary>
    ''' Stays Guid.Empty until a save assigns one or Load reads it.
    ''' </summary>
    Private mvarGUID As Guid = Guid.Empty
    Private mvarHotelID As Integer
    ''' <summary>
    ''' The SQL saves fill this from GetHotelGUID(DBWork) only while it is Guid.Empty. The lookup
    ''' therefore runs at most once per object, and a value set by the caller or read by Load is
    ''' kept and sent as it is.
    ''' </summary>
    Private mvarHotelGUID As Guid = Guid.Empty
    Public Property TicketCode As String = ""
    ''' <summary>
    ''' Save and SaveWithService copy this into each room line whose own PRIRELOR connection string
    ''' is Nothing or empty, just before saving that line. Save1 and the Access Save do not pass it
    ''' on, so lines saved through them keep whatever string they already had.
    ''' </summary>
    Public Property ConnectStringPRIRELORServer As String = ""
    Private mvarColRateDetails As New DATA_FOTransactRoomsRateDetails_Col
    Public Property ColRateDetails() As DATA_FOTransactRoomsRateDetails_Col
        Get
            ColRateDetails = mvarColRateDetails
        End Get
        Set(ByVal value As DATA_FOTransactRoomsRateDetails_Col)
            mvarColRateDetails = value
        End Set
    End Property
    Public Property HotelGUID() As Guid
        Get
            HotelGUID = mvarHotelGUID
        End Get
        Set(ByVal value As Guid)
            mvarHotelGUID = value
        End Set
    End Property
    Public Property HotelID() As Integer
        Get
            HotelID = mvarHotelID
        End Get
        Set(ByVal value As Integer)
            mvarHotelID = value
        End Set
    End Property
    ''' <summary>
    ''' If a caller sets a non-empty GUID before a SQL save, that value becomes both the header GUID
    ''' and the ParentGUID of every room line, because the saves only generate a GUID while it is
    ''' Guid.Empty. Copy clears it, so a copy gets a GUID of its own.
    ''' </summary>
    Public Property GUID() As Guid
        Get
            GUID = mvarGUID
        End Get
        Set(ByVal value As Guid)
            mvarGUID = value
        End Set
    End Property
    Public Property HelpFileName() As String
        Get
            HelpFileName = mvarHelpFileName
        End Get
        Set(ByVal value As String)
            mvarHelpFileName = value
        End Set
    End Property
    Public Property Resouce() As System.Resources.ResourceManager
        Get
            Resouce = resMgr
        End Get
        Set(ByVal value As System.Resources.ResourceManager)
            resMgr = value
        End Set
    End Property
    Public Property ResevationNo() As Integer
        Get
            ResevationNo = mvarResevationNo
        End Get
        Set(ByVal value As Integer)
            mvarResevationNo = value
        End Set
    End Property
    Public Property ColOption() As BLColHotelOptions
        Get
            ColOption = mvarColOption
        End Get
        Set(ByVal value As BLColHotelOptions)
            mvarColOption = value
        End Set
    End Property
    Public Property LTSGDay() As Integer
        Get
            LTSGDay = mvarLTSGDay
        End Get
        Set(ByVal value As Integer)
            mvarLTSGDay = value
        End Set
    End Property
    ''' <summary>
    ''' Note is the text copied into every new room line's Comments.
    ''' </summary>
    Public ReadOnly Property Note() As String
        Get
            ' Trimmed on every read, so spaces around the comment text never reach the room lines.
            ' The Comments property and the saved header column keep the untrimmed text.
            Note = mvarComments.Trim()
        End Get
    End Property
    ''' <summary>
    ''' Empty unless the flight is active.
    ''' </summary>
    Public ReadOnly Property NoteFlight() As String
        Get
            If Flight.Active Then
                ' The text is rebuilt on each read from the arrival flight number and arrival time
                ' of the current flight object. It therefore follows any change made to Flight
                ' after Load without needing a reload.
                NoteFlight = "FLY NO: " & mvarFlight.FlyArrival & "AT: " & mvarFlight.Arrival
            Else
                NoteFlight = ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Defaults to False, so the SQL Delete leaves guest rows in place unless a caller turns this
    ''' on before calling it.
    ''' </summary>
    Public Property IsDeleteGuest() As Boolean
        Get
            IsDeleteGuest = mvarIsDeleteGuest
        End Get
        Set(ByVal value As Boolean)
            mvarIsDeleteGuest = value
        End Set
    End Property

    ''' <summary>
    ''' Turning this off before a call suppresses the BSTheoDoiHanhDong row for that call only.
    ''' CancelGroup writes its own row without checking any such flag.
    ''' </summary>
    Public Property IsSpyAction() As Boolean
        Get
            IsSpyAction = mvarIsSpyAction
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSpyAction = Value
        End Set
    End Property
    ''' <summary>
    ''' Types with no case here, such as MICE, give Nothing.
    ''' </summary>
    Public ReadOnly Property FlagTypeShow() As String
        Get
            ' Select Case True takes the first case whose comparison holds. The stored values 1, 2
            ' and 3 of TypeReservation give F.I.T, G.I.T and WI in that order.
            Select Case True
                Case mvarFlagType = TypeReservation.ReservationIndividual
                    FlagTypeShow = "F.I.T"
                Case mvarFlagType = TypeReservation.ReservationGroup
                    FlagTypeShow = "G.I.T"
                Case mvarFlagType = TypeReservation.ReservationWalkIn
                    FlagTypeShow = "WI"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Statuses with no case here, such as WaitingList, give Nothing.
    ''' </summary>
    Public ReadOnly Property StatusShow() As String
        Get
            ' Each case compares mvarStatus with one TypeStatusRoom member of BFOInHouseRoom. The
            ' text reflects only the header status, never the status of any room line, which can
            ' differ after UpdateTrangThaiInHouse.
            Select Case True
                Case mvarStatus = BFOInHouseRoom.TypeStatusRoom.CheckIn
                    StatusShow = "Check In"
                Case mvarStatus = BFOInHouseRoom.TypeStatusRoom.CheckOut
                    StatusShow = "Check Out"
                Case mvarStatus = BFOInHouseRoom.TypeStatusRoom.Reservation
                    StatusShow = "Reservation"
                Case mvarStatus = BFOInHouseRoom.TypeStatusRoom.Cancel
                    StatusShow = "Cancellation"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Whether this list has entries decides the branch taken by CreateInHouseRooms and
    ''' CreateInHouseRoomsWalkIn. It is the only source of lines for CreateInHouseRoomsGroup and
    ''' CreateInHouseRoomsGroup_Waiting, so those two add nothing when it is empty.
    ''' </summary>
    Public Property ColMultiRoomType() As BFOColReservMultiRoomType
        Get
            ColMultiRoomType = mvarColMultiRoomType
        End Get
        Set(ByVal value As BFOColReservMultiRoomType)
            mvarColMultiRoomType = value
        End Set
    End Property
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property
    Private mvarGroupName As String = "" ' Full Name <=> Reservation Name


    Public CarPickupObject As DATA_FOTransactRooms_Pickup_Cls

    Private mvarConfirmNum As Integer
    Public Property GroupName() As String
        Get
            GroupName = mvarGroupName
        End Get
        Set(ByVal value As String)
            mvarGroupName = value
        End Set
    End Property
    Public Property ConfirmNum() As Integer
        Get
            ConfirmNum = mvarConfirmNum
        End Get
        Set(ByVal value As Integer)
            mvarConfirmNum = value
        End Set
    End Property
    ''' <summary>
    ''' The three booking-contact strings are read from columns 38 to 40 and sent by every SQL save.
    ''' The Access Save omits all three, so that path stores no booking contact.
    ''' </summary>
    Private mvarBookByEmail As String = ""
    Private mvarBookByFax As String = ""
    Private mvarBookByPhone As String = ""
    Public Property BookByEmail() As String
        Get
            BookByEmail = mvarBookByEmail
        End Get
        Set(ByVal value As String)
            mvarBookByEmail = value
        End Set
    End Property
    Public Property BookByFax() As String
        Get
            BookByFax = mvarBookByFax
        End Get
        Set(ByVal value As String)
            mvarBookByFax = value
        End Set
    End Property
    Public Property BookByPhone() As String
        Get
            BookByPhone = mvarBookByPhone
        End Get
        Set(ByVal value As String)
            mvarBookByPhone = value
        End Set
    End Property
    ''' <summary>
    ''' Not a header column in any load or save here. The Create methods copy it into the room lines
    ''' they build, and the first Clone overload takes it from the source room line.
    ''' </summary>
    Private mvarCutOfDate As Date = BNH_MIN_DATE
    Public Property CutOfDate() As Date
        Get
            CutOfDate = mvarCutOfDate
        End Get
        Set(ByVal value As Date)
            mvarCutOfDate = value
        End Set
    End Property

    ''' <summary>
    ''' Not saved with the header. CreateInHouseRooms copies it into the Specials of each line it
    ''' builds, in both branches. The walk-in, group and single-room creators do not copy it.
    ''' </summary>
    Private mvarCommentsSpecials As String
    Public Property CommentsSpecials() As String
        Get
            CommentsSpecials = mvarCommentsSpecials
        End Get
        Set(ByVal value As String)
            mvarCommentsSpecials = value
        End Set
    End Property

    ''' <summary>
    ''' Load fills this by reservation ID. Every SQL and Access save stamps each message with mvarID
    ''' before saving it, so messages added before the first save receive the new ID once the header
    ''' insert returns it.
    ''' </summary>
    Private mvarColTracerMessage As New BFOColTracerMessage
    Public Property ColTracerMessage() As BFOColTracerMessage
        Get
            ColTracerMessage = mvarColTracerMessage
        End Get
        Set(ByVal value As BFOColTracerMessage)
            mvarColTracerMessage = value
        End Set
    End Property

    ''' <summary>
    ''' Not sent with the header. The single-type create paths give every new line this rate rounded
    ''' to 2 places, and the Clone overloads fill it from their source, also rounded to 2 places.
    ''' </summary>
    Private mvarRate As Double
    Public Property Rate() As Double
        Get
            Rate = mvarRate
        End Get
        Set(ByVal value As Double)
            mvarRate = value
        End Set
    End Property

    Private mvarStatusRecord As Integer
    Public Property StatusRecord() As Integer
        Get
            StatusRecord = mvarStatusRecord
        End Get
        Set(ByVal value As Integer)
            mvarStatusRecord = value
        End Set
    End Property

    Private mvarDepartureTime As String = ""
    Public Property DepartureTime() As String
        Get
            DepartureTime = mvarDepartureTime
        End Get
        Set(ByVal value As String)
            mvarDepartureTime = value
        End Set
    End Property

    Private mvarArrivalTime As String = ""
    Public Property ArrivalTime() As String
        Get
            ArrivalTime = mvarArrivalTime
        End Get
        Set(ByVal value As String)
            mvarArrivalTime = value
        End Set
    End Property

    Private mvarFlight As New BFOFlyInformation
    Public Property Flight() As BFOFlyInformation
        Get
            Flight = mvarFlight
        End Get
        Set(ByVal value As BFOFlyInformation)
            mvarFlight = value
        End Set
    End Property

    ''' <summary>
    ''' UpdateConfirmation writes the Confirmed column straight to the database and does not touch
    ''' this field. An object loaded earlier keeps its old value until it is loaded again.
    ''' </summary>
    Private mvarConfirmed As Boolean
    Public Property Confirmed() As Boolean
        Get
            Confirmed = mvarConfirmed
        End Get
        Set(ByVal value As Boolean)
            mvarConfirmed = value
        End Set
    End Property
    ''' <summary>
    ''' Never returns Nothing. With no room lines it returns a new empty BFOInHouseRoom, which is
    ''' not added to the list.
    ''' </summary>
    Public ReadOnly Property FirtsRomInList() As BFOInHouseRoom05.BFOInHouseRoom
        Get
            ' The loop returns the first item the collection enumerates and leaves at once. The
            ' Else branch is reached when the list is empty or has been set to Nothing.
            Dim obj As BFOInHouseRoom
            If mvarListInHouseRooms IsNot Nothing AndAlso mvarListInHouseRooms.Count > 0 Then
                For Each obj In mvarListInHouseRooms
                    FirtsRomInList = obj
                    Exit Property
                Next
            Else
                obj = New BFOInHouseRoom
                FirtsRomInList = obj
            End If
        End Get
    End Property
    ''' <summary>
    ''' Save and SaveWithService write nothing while this list is empty. Load refills it by GUID or
    ''' by ID, the Create methods append to it, and Copy gives the copy a new list of copied lines.
    ''' </summary>
    Private mvarListInHouseRooms As New BFOColInHouseRooms
    Private mvarFirtsRomInList As BFOInHouseRoom
    Public Property ListInHouseRooms() As BFOColInHouseRooms
        Get
            ListInHouseRooms = mvarListInHouseRooms
        End Get
        Set(ByVal value As BFOColInHouseRooms)
            mvarListInHouseRooms = value
        End Set
    End Property
    ''' <summary>
    ''' The sum of the per-line Rate, not multiplied by nights. Two lines at 50.5 and 60 give 110.5,
    ''' and an empty list gives 0.
    ''' </summary>
    Public ReadOnly Property TotalAmountRate() As Double
        Get
            Dim obj As BFOInHouseRoom
            For Each obj In mvarListInHouseRooms
                TotalAmountRate += obj.Rate
            Next
        End Get
    End Property

    Public Enum TypeReservation
        ReservationIndividual = 1
        ReservationGroup = 2
        ReservationWalkIn = 3
        MICE = 10
    End Enum

#Region " DB Column Names = Member Variable Names "
    ''' <summary>
    ''' The key for every database path in this class. A value of 0 makes the saves insert and makes
    ''' the deletes return True without running a command. A nonzero value selects the row for Load,
    ''' _Update, _Delete and UpdateTrangThai, and it becomes the Parent of guests and room lines and
    ''' the Reservation of tracer messages.
    ''' </summary>
    Private mvarID As Integer             'Not Used
    Private mvarParent As Integer
    Private mvarReservationDate As Date = BNH_MIN_DATE   'Not used
    Private mvarGroupsMaster As Integer          '(GroupsMaster INT Default 0, --Noi lap cac tour, doan)
    Private mvarReservCode As String = ""        '(ReservCode nvarchar(50), --Ma so nhom)
    ''' <summary>
    ''' Only this guest's ID travels with the header. Load restores the ID but does not call the
    ''' guest's Load. Save1 and the Access Save save the guest first so that the ID they send is
    ''' current.
    ''' </summary>
    Private mvarGuest As New BFOGuest05.BFOGuest
    ''' <summary>
    ''' The arrival and departure dates are copied to every room line by the Create methods. Nothing
    ''' in this class checks that departure follows arrival or that the gap between them matches
    ''' mvarNighs.
    ''' </summary>
    Private mvarArrivalDate As Date = BNH_MIN_DATE
    Private mvarDepartureDate As Date = BNH_MIN_DATE
    ''' <summary>
    ''' A new reservation starts at one night and one adult.
    ''' </summary>
    Private mvarNighs As Integer = 1
    Private mvarAudults As Integer = 1
    Private mvarChilds As Integer
    ''' <summary>
    ''' Each lookup object is built with its own table name. Load sets only its ID from the header
    ''' row and then calls its Load to fill the rest, and the saves send back only the ID.
    ''' </summary>
    Private mvarMarket As New BLMaTenParent(TABLE_ReserMarket)
    Private mvarReservationType As New DMUC_FOReservationType_Cls(TABLE_ReservType)
    Private mvarResevationSource As New BLMaTenParent(TABLE_ReservSource)
    Private mvarBookedBy As String = ""
    Private mvarDiscounts As Double
    Private mvarDiscountReason As New BLIndex(TABLE_DiscountReason)
    Private mvarDiscountAuthorrity As New BLMaTenParent(TABLE_DiscountAuthority)
    Private mvarApproximateCode As String = ""
    Private mvarAmounts As Double
    Private mvarPaymentMethod As New BLIndex(TABLE_PaymentMethod)
    ''' <summary>
    ''' Both Clone overloads take the card number, expiry date and issuer from the source's guest,
    ''' not from the source reservation's own card fields.
    ''' </summary>
    Private mvarCCNo As String = ""
    Private mvarCCExpDate As Date = BNH_MIN_DATE
    Private mvarCCMadeBy As New BLIndex(TABLE_CCMadeBy)
    Private mvarPackages As New BLMaTenParent(TABLE_Packages)
    Private mvarSpecial As New BLMaTenParent(TABLE_Special)
    Private mvarConf As Integer
    Private mvarComments As String = ""
    ''' <summary>
    ''' UpdateTrangThai changes this field only after the database update succeeds. The Create
    ''' methods give each room line its own status, and that status is kept separate from this
    ''' header status.
    ''' </summary>
    Private mvarStatus As BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom
    Private mvarFlagType As TypeReservation = TypeReservation.ReservationIndividual
    ''' <summary>
    ''' Used as the Parent of each BSTheoDoiHanhDong row and as the NguoiDung of each new room line.
    ''' Load replaces only its ID, from column 30, and then calls its Load.
    ''' </summary>
    Private mvarNguoiDung As New BNH_SECURYTY05.BSNguoiDung
    Private mvarCapDo As Integer
    ''' <summary>
    ''' Each SQL save overwrites this with GetServeDate before sending it, so any value set by the
    ''' caller is replaced. The Access Save sends it unchanged.
    ''' </summary>
    Private mvarTGTN As Date
    ''' <summary>
    ''' Each save sets Parent = mvarID on every guest in this list before saving it. The SQL Delete
    ''' removes guests by parent only when IsDeleteGuest is True.
    ''' </summary>
    Private mvarGuests As New BFOGuest05.BFOColGuest
    Private mvarTableNameGuests As String
#End Region

    ''' <summary>
    ''' Set this before Load to choose which row is read. Setting it to 0 makes the next save insert
    ''' a new header instead of updating the existing one.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property
    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal value As Integer)
            mvarParent = value
        End Set
    End Property
    Public Property ReservationDate() As Date
        Get
            ReservationDate = mvarReservationDate
        End Get
        Set(ByVal value As Date)
            mvarReservationDate = value
        End Set
    End Property
    Public Property GroupsMaster() As Integer
        Get
            GroupsMaster = mvarGroupsMaster
        End Get
        Set(ByVal value As Integer)
            mvarGroupsMaster = value
        End Set
    End Property
    Public Property ReservCode() As String
        Get
            ReservCode = mvarReservCode
        End Get
        Set(ByVal value As String)
            mvarReservCode = value
        End Set
    End Property
    Public Property Guest() As BFOGuest05.BFOGuest
        Get
            Guest = mvarGuest
        End Get
        Set(ByVal value As BFOGuest05.BFOGuest)
            mvarGuest = value
        End Set
    End Property
    Public Property ArrivalDate() As Date
        Get
            ArrivalDate = mvarArrivalDate
        End Get
        Set(ByVal value As Date)
            mvarArrivalDate = value
        End Set
    End Property
    Public Property DepartureDate() As Date
        Get
            DepartureDate = mvarDepartureDate
        End Get
        Set(ByVal value As Date)
            mvarDepartureDate = value
        End Set
    End Property
    Public Property Nighs() As Integer
        Get
            Nighs = mvarNighs
        End Get
        Set(ByVal value As Integer)
            mvarNighs = value
        End Set
    End Property
    Public Property Audults() As Integer
        Get
            Audults = mvarAudults
        End Get
        Set(ByVal value As Integer)
            mvarAudults = value
        End Set
    End Property
    Public Property Childs() As Integer
        Get
            Childs = mvarChilds
        End Get
        Set(ByVal value As Integer)
            mvarChilds = value
        End Set
    End Property
    Public Property Market() As BLMaTenParent
        Get
            Market = mvarMarket
        End Get
        Set(ByVal value As BLMaTenParent)
            mvarMarket = value
        End Set
    End Property
    Public Property ReservationType() As DMUC_FOReservationType_Cls
        Get
            ReservationType = mvarReservationType
        End Get
        Set(ByVal value As DMUC_FOReservationType_Cls)
            mvarReservationType = value
        End Set
    End Property
    Public Property ResevationSource() As BLMaTenParent
        Get
            ResevationSource = mvarResevationSource
        End Get
        Set(ByVal value As BLMaTenParent)
            mvarResevationSource = value
        End Set
    End Property
    Public Property BookedBy() As String
        Get
            BookedBy = mvarBookedBy
        End Get
        Set(ByVal value As String)
            mvarBookedBy = value
        End Set
    End Property
    Public Property Discounts() As Double
        Get
            Discounts = mvarDiscounts
        End Get
        Set(ByVal value As Double)
            mvarDiscounts = value
        End Set
    End Property
    Public Property DiscountReason() As BLIndex
        Get
            DiscountReason = mvarDiscountReason
        End Get
        Set(ByVal value As BLIndex)
            mvarDiscountReason = value
        End Set
    End Property
    Public Property DiscountAuthorrity() As BLMaTenParent
        Get
            DiscountAuthorrity = mvarDiscountAuthorrity
        End Get
        Set(ByVal value As BLMaTenParent)
            mvarDiscountAuthorrity = value
        End Set
    End Property
    Public Property ApproximateCode() As String
        Get
            ApproximateCode = mvarApproximateCode
        End Get
        Set(ByVal value As String)
            mvarApproximateCode = value
        End Set
    End Property
    Public Property Amounts() As Double
        Get
            Amounts = mvarAmounts
        End Get
        Set(ByVal value As Double)
            mvarAmounts = value
        End Set
    End Property
    Public Property PaymentMethod() As BLIndex
        Get
            PaymentMethod = mvarPaymentMethod
        End Get
        Set(ByVal value As BLIndex)
            mvarPaymentMethod = value
        End Set
    End Property
    Public Property CCNo() As String
        Get
            CCNo = mvarCCNo
        End Get
        Set(ByVal value As String)
            mvarCCNo = value
        End Set
    End Property
    Public Property CCExpDate() As Date
        Get
            CCExpDate = mvarCCExpDate
        End Get
        Set(ByVal value As Date)
            mvarCCExpDate = value
        End Set
    End Property
    Public Property CCMadeBy() As BLIndex
        Get
            CCMadeBy = mvarCCMadeBy
        End Get
        Set(ByVal value As BLIndex)
            mvarCCMadeBy = value
        End Set
    End Property
    Public Property Packages() As BLMaTenParent
        Get
            Packages = mvarPackages
        End Get
        Set(ByVal value As BLMaTenParent)
            mvarPackages = value
        End Set
    End Property
    Public Property Special() As BLMaTenParent
        Get
            Special = mvarSpecial
        End Get
        Set(ByVal value As BLMaTenParent)
            mvarSpecial = value
        End Set
    End Property
    Public Property Conf() As Integer
        Get
            Conf = mvarConf
        End Get
        Set(ByVal value As Integer)
            mvarConf = value
        End Set
    End Property
    Public Property Comments() As String
        Get
            Comments = mvarComments
        End Get
        Set(ByVal value As String)
            mvarComments = value
        End Set
    End Property
    Public Property Status() As BFOInHouseRoom.TypeStatusRoom
        Get
            Status = mvarStatus
        End Get
        Set(ByVal value As BFOInHouseRoom.TypeStatusRoom)
            mvarStatus = value
        End Set
    End Property
    Public Property FlagType() As TypeReservation
        Get
            FlagType = mvarFlagType
        End Get
        Set(ByVal value As TypeReservation)
            mvarFlagType = value
        End Set
    End Property
    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = value
        End Set
    End Property
    Public Property CapDo() As Integer
        Get
            CapDo = mvarCapDo
        End Get
        Set(ByVal value As Integer)
            mvarCapDo = value
        End Set
    End Property
    Public Property TGTN() As Date
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal value As Date)
            mvarTGTN = value
        End Set
    End Property
    Public Property Guests() As BFOGuest05.BFOColGuest
        Get
            Guests = mvarGuests
        End Get
        Set(ByVal value As BFOGuest05.BFOColGuest)
            mvarGuests = value
        End Set
    End Property
    Public Property TableNameGuests() As String
        Get
            TableNameGuests = mvarTableNameGuests
        End Get
        Set(ByVal value As String)
            mvarTableNameGuests = value
        End Set
    End Property
    ''' <summary>
    ''' Drops the time part. An arrival on day 10 at 14:00 shows as day 10 at 00:00, while
    ''' ArrivalDate keeps the time.
    ''' </summary>
    Public ReadOnly Property ArrivalDateShowDate() As Date
        Get
            ArrivalDateShowDate = mvarArrivalDate.Date
        End Get
    End Property

#Region " Class Functions--Sub"
    ''' <summary>
    ''' This constructor leaves CarPickupObject as Nothing. Only the table-name constructor creates
    ''' it.
    ''' </summary>
    Public Sub New()
        ' Stored-procedure names are built as TableName plus a suffix such as _Load or _Insert, so
        ' this default table decides which procedures run.
        mintCount += 1
        TableName = TABLE_Reservation
    End Sub
    ''' <summary>
    ''' A different table name switches every procedure this object calls, because Load, LoadSmall,
    ''' the saves, the deletes and UpdateTrangThai all build their procedure names from TableName.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mintCount += 1
        CarPickupObject = New DATA_FOTransactRooms_Pickup_Cls
        TableName = Table
    End Sub
    ''' <summary>
    ''' A missing row is not treated as an error. The field assignments are skipped, the lookups
    ''' load again with the IDs they already hold, the child lists reload by the unchanged ID or
    ''' GUID, and the function still returns True. Callers cannot use the result alone to tell
    ''' whether the reservation exists.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim objCmd As New SqlClient.SqlCommand
        Dim mySQL As String
        Dim DBRead As SqlClient.SqlDataReader
        Try
            mySQL = TableName & "_Load"
            objCmd.CommandText = mySQL
            objCmd.Connection = DBWork
            ' mvarID is the only parameter, so ID must be set before calling.
            objCmd.Parameters.AddWithValue("@mvarID", mvarID)
            objCmd.CommandType = CommandType.StoredProcedure
            ' Fields are read by ordinal, so the column order returned by the _Load procedure must
            ' match these positions, 0 to 45.
            DBRead = objCmd.ExecuteReader
            ' Only the first row is read. Any further rows the procedure returns are ignored.
            If DBRead.Read Then
                ' IIf evaluates both of its arguments, so GetValue runs even on NULL columns.
                ' There it returns DBNull, and the IsDBNull test picks the fallback instead. Each
                ' result is converted to the field's type on assignment.
                mvarID = IIf(DBRead.IsDBNull(0), 0, DBRead.GetValue(0))
                mvarParent = IIf(DBRead.IsDBNull(1), 0, DBRead.GetValue(1))
                mvarReservationDate = IIf(DBRead.IsDBNull(2), 0, DBRead.GetValue(2))
                mvarGroupsMaster = IIf(DBRead.IsDBNull(3), 0, DBRead.GetValue(3))
                mvarReservCode = IIf(DBRead.IsDBNull(4), "", DBRead.GetValue(4))
                ' Only the main guest's ID is set here. The guest object is not loaded, so its
                ' name and other fields keep whatever they held before the call.
                mvarGuest.ID = IIf(DBRead.IsDBNull(5), 0, DBRead.GetValue(5))
                mvarArrivalDate = IIf(DBRead.IsDBNull(6), 0, DBRead.GetValue(6))
                mvarDepartureDate = IIf(DBRead.IsDBNull(7), 0, DBRead.GetValue(7))
                mvarNighs = IIf(DBRead.IsDBNull(8), 0, DBRead.GetValue(8))
                mvarAudults = IIf(DBRead.IsDBNull(9), 0, DBRead.GetValue(9))
                mvarChilds = IIf(DBRead.IsDBNull(10), 0, DBRead.GetValue(10))
                mvarMarket.ID = IIf(DBRead.IsDBNull(11), 0, DBRead.GetValue(11))
                mvarReservationType.ID = IIf(DBRead.IsDBNull(12), 0, DBRead.GetValue(12))
                mvarResevationSource.ID = IIf(DBRead.IsDBNull(13), 0, DBRead.GetValue(13))
                mvarBookedBy = IIf(DBRead.IsDBNull(14), "", DBRead.GetValue(14))
                mvarDiscounts = IIf(DBRead.IsDBNull(15), 0, DBRead.GetValue(15))
                mvarDiscountReason.ID = IIf(DBRead.IsDBNull(16), 0, DBRead.GetValue(16))
                mvarDiscountAuthorrity.ID = IIf(DBRead.IsDBNull(17), 0, DBRead.GetValue(17))
                mvarApproximateCode = IIf(DBRead.IsDBNull(18), "", DBRead.GetValue(18))
                mvarAmounts = IIf(DBRead.IsDBNull(19), 0, DBRead.GetValue(19))
                mvarPaymentMethod.ID = IIf(DBRead.IsDBNull(20), 0, DBRead.GetValue(20))
                mvarCCNo = IIf(DBRead.IsDBNull(21), "", DBRead.GetValue(21))
                mvarCCExpDate = IIf(DBRead.IsDBNull(22), 0, DBRead.GetValue(22))
                mvarCCMadeBy.ID = IIf(DBRead.IsDBNull(23), 0, DBRead.GetValue(23))
                mvarPackages.ID = IIf(DBRead.IsDBNull(24), 0, DBRead.GetValue(24))
                mvarSpecial.ID = IIf(DBRead.IsDBNull(25), 0, DBRead.GetValue(25))
                mvarConf = IIf(DBRead.IsDBNull(26), 0, DBRead.GetValue(26))
                mvarComments = IIf(DBRead.IsDBNull(27), "", DBRead.GetValue(27))
                mvarStatus = IIf(DBRead.IsDBNull(28), 0, DBRead.GetValue(28))
                ' The stored integer becomes a TypeReservation value as it is. A number outside
                ' the enum is kept without any check.
                mvarFlagType = IIf(DBRead.IsDBNull(29), 0, DBRead.GetValue(29))
                mvarNguoiDung.ID = IIf(DBRead.IsDBNull(30), 0, DBRead.GetValue(30))
                mvarCapDo = IIf(DBRead.IsDBNull(31), 0, DBRead.GetValue(31))
                mvarTGTN = IIf(DBRead.IsDBNull(32), 0, DBRead.GetValue(32))
                ' A NULL column gives 0, which converts to False.
                mvarConfirmed = IIf(DBRead.IsDBNull(33), 0, DBRead.GetValue(33))
                mvarFlight.ID = IIf(DBRead.IsDBNull(34), 0, DBRead.GetValue(34))
                mvarArrivalTime = IIf(DBRead.IsDBNull(35), "", DBRead.GetValue(35))
                mvarDepartureTime = IIf(DBRead.IsDBNull(36), "", DBRead.GetValue(36))
                mvarStatusRecord = IIf(DBRead.IsDBNull(37), 0, DBRead.GetValue(37))
                mvarBookByPhone = IIf(DBRead.IsDBNull(38), "", DBRead.GetValue(38))
                mvarBookByFax = IIf(DBRead.IsDBNull(39), "", DBRead.GetValue(39))
                mvarBookByEmail = IIf(DBRead.IsDBNull(40), "", DBRead.GetValue(40))
                ' Columns 41 to 45 sit in their own Try. If the result set has fewer columns, the
                ' earlier fields still load and GUID, hotel, confirm number and group name keep
                ' their previous values.
                Try
                    mvarGUID = IIf(DBRead.IsDBNull(41), Guid.Empty, DBRead.GetValue(41))
                    mvarHotelID = IIf(DBRead.IsDBNull(42), 0, DBRead.GetValue(42))
                    mvarHotelGUID = IIf(DBRead.IsDBNull(43), Guid.Empty, DBRead.GetValue(43))
                    mvarConfirmNum = IIf(DBRead.IsDBNull(44), 0, DBRead.GetValue(44))
                    mvarGroupName = IIf(DBRead.IsDBNull(45), "", DBRead.GetValue(45))
                Catch ex As Exception

                End Try

            End If
            ' The reader is closed before the lookup objects load, because they run their own
            ' commands on the same connection.
            DBRead.Close()
            ' Each lookup is given this object's connection and IO method before its Load, so
            ' every lookup reads from the same database as the header.
            With mvarMarket
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            With mvarReservationType
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            With mvarResevationSource
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            With mvarDiscountReason
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            With mvarDiscountAuthorrity
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            With mvarPaymentMethod
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            With mvarPackages
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            With mvarSpecial
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            With mvarNguoiDung
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            With mvarFlight
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            ' Guests come from TableNameGuests when it is set. Otherwise the guest collection
            ' keeps its own table name.
            If TableNameGuests IsNot Nothing Then mvarGuests.TableName = TableNameGuests
            ' Guests are loaded by the numeric reservation ID, never by GUID, whichever key the
            ' room lines use below.
            mvarGuests.DBWork = DBWork
            mvarGuests.LoadByParent(mvarID)
            With mvarListInHouseRooms
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                ' Room lines are found by the reservation GUID when one exists, and by the numeric
                ' ID otherwise.
                If mvarGUID <> Guid.Empty Then
                    .LoadByParentGUID(mvarGUID)
                Else
                    .LoadByParent(mvarID)
                End If
            End With
            With mvarColTracerMessage
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                ' Messages are loaded by the numeric ID in every case, even when the reservation
                ' has a GUID.
                .LoadByReservation(mvarID)
            End With
            objCmd = Nothing
            Load = True
        Catch ex As Exception
            ' Fields assigned before the failure keep their new values, so the object may be only
            ' partly loaded when False comes back.
            Load = False
            ' The reader is closed only if it exists and is still open. This leaves the connection
            ' free for the caller's next command.
            If DBRead IsNot Nothing AndAlso Not DBRead.IsClosed Then DBRead.Close()
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same header and lookup load as Load, but room lines and tracer messages are not loaded.
    ''' Errors are swallowed and show no message.
    ''' </summary>
    Public Function LoadSmall() As Boolean
        Dim objCmd As New SqlClient.SqlCommand
        Dim mySQL As String
        Dim DBRead As SqlClient.SqlDataReader
        Try
            mySQL = TableName & "_Load"
            objCmd.CommandText = mySQL
            objCmd.Connection = DBWork
            objCmd.Parameters.AddWithValue("@mvarID", mvarID)
            objCmd.CommandType = CommandType.StoredProcedure
            ' The ordinal layout here is the same as in Load, so any change to the column order
            ' returned by _Load must be made in both methods.
            DBRead = objCmd.ExecuteReader
            If DBRead.Read Then
                mvarID = IIf(DBRead.IsDBNull(0), 0, DBRead.GetValue(0))
                mvarParent = IIf(DBRead.IsDBNull(1), 0, DBRead.GetValue(1))
                mvarReservationDate = IIf(DBRead.IsDBNull(2), 0, DBRead.GetValue(2))
                mvarGroupsMaster = IIf(DBRead.IsDBNull(3), 0, DBRead.GetValue(3))
                mvarReservCode = IIf(DBRead.IsDBNull(4), "", DBRead.GetValue(4))
                mvarGuest.ID = IIf(DBRead.IsDBNull(5), 0, DBRead.GetValue(5))
                mvarArrivalDate = IIf(DBRead.IsDBNull(6), 0, DBRead.GetValue(6))
                mvarDepartureDate = IIf(DBRead.IsDBNull(7), 0, DBRead.GetValue(7))
                mvarNighs = IIf(DBRead.IsDBNull(8), 0, DBRead.GetValue(8))
                mvarAudults = IIf(DBRead.IsDBNull(9), 0, DBRead.GetValue(9))
                mvarChilds = IIf(DBRead.IsDBNull(10), 0, DBRead.GetValue(10))
                mvarMarket.ID = IIf(DBRead.IsDBNull(11), 0, DBRead.GetValue(11))
                mvarReservationType.ID = IIf(DBRead.IsDBNull(12), 0, DBRead.GetValue(12))
                mvarResevationSource.ID = IIf(DBRead.IsDBNull(13), 0, DBRead.GetValue(13))
                mvarBookedBy = IIf(DBRead.IsDBNull(14), "", DBRead.GetValue(14))
                mvarDiscounts = IIf(DBRead.IsDBNull(15), 0, DBRead.GetValue(15))
                mvarDiscountReason.ID = IIf(DBRead.IsDBNull(16), 0, DBRead.GetValue(16))
                mvarDiscountAuthorrity.ID = IIf(DBRead.IsDBNull(17), 0, DBRead.GetValue(17))
                mvarApproximateCode = IIf(DBRead.IsDBNull(18), "", DBRead.GetValue(18))
                mvarAmounts = IIf(DBRead.IsDBNull(19), 0, DBRead.GetValue(19))
                mvarPaymentMethod.ID = IIf(DBRead.IsDBNull(20), 0, DBRead.GetValue(20))
                mvarCCNo = IIf(DBRead.IsDBNull(21), "", DBRead.GetValue(21))
                mvarCCExpDate = IIf(DBRead.IsDBNull(22), 0, DBRead.GetValue(22))
                mvarCCMadeBy.ID = IIf(DBRead.IsDBNull(23), 0, DBRead.GetValue(23))
                mvarPackages.ID = IIf(DBRead.IsDBNull(24), 0, DBRead.GetValue(24))
                mvarSpecial.ID = IIf(DBRead.IsDBNull(25), 0, DBRead.GetValue(25))
                mvarConf = IIf(DBRead.IsDBNull(26), 0, DBRead.GetValue(26))
                mvarComments = IIf(DBRead.IsDBNull(27), "", DBRead.GetValue(27))
                mvarStatus = IIf(DBRead.IsDBNull(28), 0, DBRead.GetValue(28))
                mvarFlagType = IIf(DBRead.IsDBNull(29), 0, DBRead.GetValue(29))
                mvarNguoiDung.ID = IIf(DBRead.IsDBNull(30), 0, DBRead.GetValue(30))
                mvarCapDo = IIf(DBRead.IsDBNull(31), 0, DBRead.GetValue(31))
                mvarTGTN = IIf(DBRead.IsDBNull(32), 0, DBRead.GetValue(32))
                mvarConfirmed = IIf(DBRead.IsDBNull(33), 0, DBRead.GetValue(33))
                mvarFlight.ID = IIf(DBRead.IsDBNull(34), 0, DBRead.GetValue(34))
                mvarArrivalTime = IIf(DBRead.IsDBNull(35), "", DBRead.GetValue(35))
                mvarDepartureTime = IIf(DBRead.IsDBNull(36), "", DBRead.GetValue(36))
                mvarStatusRecord = IIf(DBRead.IsDBNull(37), 0, DBRead.GetValue(37))
                mvarBookByPhone = IIf(DBRead.IsDBNull(38), "", DBRead.GetValue(38))
                mvarBookByFax = IIf(DBRead.IsDBNull(39), "", DBRead.GetValue(39))
                mvarBookByEmail = IIf(DBRead.IsDBNull(40), "", DBRead.GetValue(40))
                Try
                    mvarGUID = IIf(DBRead.IsDBNull(41), Guid.Empty, DBRead.GetValue(41))
                    mvarHotelID = IIf(DBRead.IsDBNull(42), 0, DBRead.GetValue(42))
                    mvarHotelGUID = IIf(DBRead.IsDBNull(43), Guid.Empty, DBRead.GetValue(43))
                    mvarConfirmNum = IIf(DBRead.IsDBNull(44), 0, DBRead.GetValue(44))
                    mvarGroupName = IIf(DBRead.IsDBNull(45), "", DBRead.GetValue(45))
                Catch ex As Exception

                End Try
            End If
            DBRead.Close()
            With mvarMarket
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            With mvarReservationType
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            With mvarResevationSource
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            With mvarDiscountReason
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            With mvarDiscountAuthorrity
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            With mvarPaymentMethod
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            With mvarPackages
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            With mvarSpecial
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            With mvarNguoiDung
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            With mvarFlight
                .DBWork = DBWork
                .DataIOMethod = DataIOMethod
                .Load()
            End With
            ' Guests are still loaded here, so LoadSmall covers the header, the lookup objects and
            ' the guests.
            If TableNameGuests IsNot Nothing Then mvarGuests.TableName = TableNameGuests
            mvarGuests.DBWork = DBWork
            mvarGuests.LoadByParent(mvarID)
            objCmd = Nothing
            LoadSmall = True
        Catch ex As Exception
            ' Callers get only False. Fields read before the failure stay assigned.
            LoadSmall = False
            If DBRead IsNot Nothing AndAlso Not DBRead.IsClosed Then DBRead.Close()
        End Try
    End Function
    ''' <summary>
    ''' Sets only the fields given. Everything else on the object keeps its current value.
    ''' </summary>
    Public Function CreateDefault(Optional ByVal dArr As Date = BNH_MIN_DATE, Optional ByVal dDep As Date = BNH_MIN_DATE, Optional ByVal sGroupCode As String = "", Optional ByVal bConfirm As Boolean = True, Optional ByVal mFlag As TypeReservation = TypeReservation.ReservationIndividual, Optional ByVal nMarketID As Integer = 0, Optional ByVal nStatus As BFOInHouseRoom.TypeStatusRoom = BFOInHouseRoom.TypeStatusRoom.Reservation) As Boolean
        ' Calling this with no arguments resets arrival, departure and group code to their
        ' defaults. It also sets Confirmed to True, the type to Individual, the market ID to 0 and
        ' the status to Reservation.
        Try
            mvarArrivalDate = dArr
            mvarDepartureDate = dDep
            mvarReservCode = sGroupCode
            mvarConfirmed = bConfirm
            mvarFlagType = mFlag
            ' Only the market ID changes here. The market object's other fields keep their old
            ' values until it is loaded again.
            mvarMarket.ID = nMarketID
            mvarStatus = nStatus
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Shared, so it runs on the caller's connection without an instance. The connection must
    ''' already be open.
    ''' </summary>
    Public Shared Function GetGroupCodeByID(ByVal DBW As SqlClient.SqlConnection, ByVal nID As Integer) As String
        Try
            ' IDs of 0 or below return an empty string without querying. A found code is trimmed.
            If nID <= 0 Then
                GetGroupCodeByID = ""
                Exit Function
            End If
            Dim objCmd As New SqlClient.SqlCommand
            Dim mySQL As String = "SELECT ReservCode FROM DATA_FOReservation WHERE ID=" & nID
            objCmd.CommandText = mySQL
            objCmd.Connection = DBW
            objCmd.CommandType = CommandType.Text
            Dim nRes As Object
            nRes = objCmd.ExecuteScalar()
            ' ExecuteScalar gives Nothing when no row matches and DBNull when ReservCode is NULL.
            ' Both cases give an empty string.
            If Not IsDBNull(nRes) AndAlso nRes IsNot Nothing Then
                GetGroupCodeByID = CType(nRes, String)
            Else
                GetGroupCodeByID = ""
            End If
            GetGroupCodeByID = GetGroupCodeByID.Trim()
        Catch e As Exception
            ' When the query throws, the message is shown and the function returns Nothing rather
            ' than an empty string, because no assignment to the result is reached.
            MessageBox.Show(e.Message.ToString(), "Error: GetIDByGroupCode", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Passes both the code and the status to DATA_FOReservation_GetID_ByReservCode and returns the
    ''' scalar that the procedure gives back.
    ''' </summary>
    Public Shared Function GetIDByGroupCode(ByVal DBW As SqlClient.SqlConnection, ByVal sGroupCode As String, ByVal nStatus As BFOInHouseRoom.TypeStatusRoom) As Integer
        Try
            Dim objCmd As New SqlClient.SqlCommand
            Dim mySQL As String
            mySQL = "DATA_FOReservation_GetID_ByReservCode"
            objCmd.CommandText = mySQL
            objCmd.Connection = DBW
            objCmd.Parameters.AddWithValue("@mvarReservCode", sGroupCode)
            objCmd.Parameters.AddWithValue("@mvarStatus", nStatus)
            objCmd.CommandType = CommandType.StoredProcedure
            Dim nRes As Object
            nRes = objCmd.ExecuteScalar
            ' A code with no match returns 0. On error the message is shown and the Integer result
            ' stays 0 as well.
            If Not IsDBNull(nRes) AndAlso nRes IsNot Nothing Then
                ' The scalar converts to Integer on assignment. A value that cannot convert
                ' throws, and the exception is handled by the catch below.
                GetIDByGroupCode = nRes
            Else
                GetIDByGroupCode = 0
            End If
            GetIDByGroupCode = GetIDByGroupCode
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), "Error: GetIDByGroupCode", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Clears only the reservation, guest and flight IDs and the guest GUID, so the next Save
    ''' inserts. Guests, room lines and the reservation GUID are left as they are.
    ''' </summary>
    Public Function ResetToNewObject() As Boolean
        mvarID = 0
        mvarGuest.ID = 0
        mvarGuest.GUID = Guid.Empty
        ' With guest ID 0, the next header write sends @mvarGuest as 0 unless the guest is saved
        ' again first, as Save1 and the Access Save do.
        mvarFlight.ID = 0
    End Function
    ''' <summary>
    ''' Always calls the _Insert procedure and writes only the header. It skips the room-count check
    ''' and does not save guests, rooms or messages. IsUpdate stays False, so its audit row always
    ''' has ActionID 6.
    ''' </summary>
    Public Function SaveGetID() As Boolean
        ' The scope is created before any command runs, so work done on connections enlisted in it
        ' commits only when Complete is reached.
        Dim objScope As New Transactions.TransactionScope(Transactions.TransactionScopeAsyncFlowOption.Enabled)
        Using (objScope)
            Try
                Dim objCmd As New SqlClient.SqlCommand
                Dim IsUpdate As Boolean = False
                ' No ID check is made here. _Insert runs even when mvarID is nonzero, and mvarID
                ' is passed as the output parameter's starting value.
                objCmd.CommandText = TableName & "_Insert"
                objCmd.Parameters.AddWithValue("@mvarID", mvarID)
                objCmd.Parameters("@mvarID").Direction = ParameterDirection.Output
                objCmd.Connection = DBWork
                objCmd.CommandType = CommandType.StoredProcedure
                objCmd.Parameters.AddWithValue("@mvarParent", mvarParent)
                objCmd.Parameters.AddWithValue("@mvarReservationDate", mvarReservationDate)
                objCmd.Parameters.AddWithValue("@mvarGroupsMaster", mvarGroupsMaster)
                objCmd.Parameters.AddWithValue("@mvarReservCode", mvarReservCode)
                objCmd.Parameters.AddWithValue("@mvarGuest", mvarGuest.ID)
                objCmd.Parameters.AddWithValue("@mvarArrivalDate", mvarArrivalDate)
                objCmd.Parameters.AddWithValue("@mvarDepartureDate", mvarDepartureDate)
                objCmd.Parameters.AddWithValue("@mvarNighs", mvarNighs)
                objCmd.Parameters.AddWithValue("@mvarAudults", mvarAudults)
                objCmd.Parameters.AddWithValue("@mvarChilds", mvarChilds)
                objCmd.Parameters.AddWithValue("@mvarMarket", mvarMarket.ID)
                objCmd.Parameters.AddWithValue("@mvarReservationType", mvarReservationType.ID)
                objCmd.Parameters.AddWithValue("@mvarResevationSource", mvarResevationSource.ID)
                objCmd.Parameters.AddWithValue("@mvarBookedBy", mvarBookedBy)
                objCmd.Parameters.AddWithValue("@mvarDiscounts", mvarDiscounts)
                objCmd.Parameters.AddWithValue("@mvarDiscountReason", mvarDiscountReason.ID)
                objCmd.Parameters.AddWithValue("@mvarDiscountAuthorrity", mvarDiscountAuthorrity.ID)
                objCmd.Parameters.AddWithValue("@mvarApproximateCode", mvarApproximateCode)
                objCmd.Parameters.AddWithValue("@mvarAmounts", mvarAmounts)
                objCmd.Parameters.AddWithValue("@mvarPaymentMethod", mvarPaymentMethod.ID)
                objCmd.Parameters.AddWithValue("@mvarCCNo", mvarCCNo)
                objCmd.Parameters.AddWithValue("@mvarCCExpDate", mvarCCExpDate)
                objCmd.Parameters.AddWithValue("@mvarCCMadeBy", mvarCCMadeBy.ID)
                objCmd.Parameters.AddWithValue("@mvarPackages", mvarPackages.ID)
                objCmd.Parameters.AddWithValue("@mvarSpecial", mvarSpecial.ID)
                objCmd.Parameters.AddWithValue("@mvarConf", mvarConf)
                objCmd.Parameters.AddWithValue("@mvarComments", mvarComments)
                objCmd.Parameters.AddWithValue("@mvarStatus", mvarStatus)
                objCmd.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
                objCmd.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
                objCmd.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
                BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
                objCmd.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
                objCmd.Parameters.AddWithValue("@mvarConfirmed", mvarConfirmed)
                objCmd.Parameters.AddWithValue("@mvarFlight", mvarFlight.ID)
                objCmd.Parameters.AddWithValue("@mvarArrivalTime", mvarArrivalTime)
                objCmd.Parameters.AddWithValue("@mvarDepartureTime", mvarDepartureTime)
                objCmd.Parameters.AddWithValue("@mvarStatusRecord", mvarStatusRecord)
                objCmd.Parameters.AddWithValue("@mvarBookByPhone", mvarBookByPhone)
                objCmd.Parameters.AddWithValue("@mvarBookByFax", mvarBookByFax)
                objCmd.Parameters.AddWithValue("@mvarBookByEmail", mvarBookByEmail)

                If mvarGUID = Guid.Empty Then mvarGUID = Guid.NewGuid
                If mvarHotelGUID = Guid.Empty Then mvarHotelGUID = GetHotelGUID(DBWork)
                objCmd.Parameters.AddWithValue("@mvarGUID", mvarGUID)
                objCmd.Parameters.AddWithValue("@mvarHotelID", mvarHotelID)
                objCmd.Parameters.AddWithValue("@mvarHotelGUID", mvarHotelGUID)
                objCmd.Parameters.AddWithValue("@mvarConfirmNum", mvarConfirmNum)
                objCmd.Parameters.AddWithValue("@mvarGroupName", mvarGroupName)

                objCmd.ExecuteNonQuery()
                ' mvarID takes the output value only when it was 0 before the call.
                If mvarID = 0 Then mvarID = objCmd.Parameters("@mvarID").Value

                ' The row is written on DBWork before Complete, inside the same scope as the
                ' header insert.
                If mvarIsSpyAction Then
                    Dim objTrc As New BSTheoDoiHanhDong With {.DBWork = DBWork, .DataIOMethod = DataIOMethod}
                    objTrc.Parent = mvarNguoiDung
                    objTrc.ObjectID = mvarID
                    If IsUpdate Then
                        objTrc.ActionID = 8
                    Else
                        objTrc.ActionID = 6
                    End If
                    objTrc.TableID = 39
                    BSHotelSercurity.BSHSubFunctions.GetServeDate(objTrc.NgayThang, DBWork)
                    objTrc.Save()
                End If

                ' Reached only when the insert and, if enabled, the action row have both run
                ' without an exception.
                objScope.Complete()


                SaveGetID = True
            Catch e As Exception
                MessageBox.Show(e.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                SaveGetID = False
            End Try

        End Using
    End Function
    ''' <summary>
    ''' Unlike SaveGetID, this chooses between _Insert and _Update by mvarID, and it also writes the
    ''' guests, room lines and tracer messages after the header.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim objScope As New Transactions.TransactionScope(Transactions.TransactionScopeAsyncFlowOption.Enabled)
        Using (objScope)
            Try
                Dim objCmd As New SqlClient.SqlCommand
                Dim IsUpdate As Boolean = False

                ' A reservation with no room lines is never written. The method returns False
                ' before any command runs.
                If mvarListInHouseRooms.Count <= 0 Then
                    Save = False
                    Exit Function
                End If
                ' An ID of 0 means insert. The new ID comes back through the output parameter and
                ' is read after the command runs.
                If mvarID = 0 Then
                    objCmd.CommandText = TableName & "_Insert"
                    ' The output parameter starts from mvarID, which is 0 here, and the procedure
                    ' fills in the new key.
                    objCmd.Parameters.AddWithValue("@mvarID", mvarID)
                    objCmd.Parameters("@mvarID").Direction = ParameterDirection.Output
                Else
                    IsUpdate = True
                    ' For an update the same parameter is a plain input that names the row to
                    ' change.
                    objCmd.Parameters.AddWithValue("@mvarID", mvarID)
                    objCmd.CommandText = TableName & "_Update"
                End If
                objCmd.Connection = DBWork
                objCmd.CommandType = CommandType.StoredProcedure
                objCmd.Parameters.AddWithValue("@mvarParent", mvarParent)
                objCmd.Parameters.AddWithValue("@mvarReservationDate", mvarReservationDate)
                objCmd.Parameters.AddWithValue("@mvarGroupsMaster", mvarGroupsMaster)
                objCmd.Parameters.AddWithValue("@mvarReservCode", mvarReservCode)
                objCmd.Parameters.AddWithValue("@mvarGuest", mvarGuest.ID)
                objCmd.Parameters.AddWithValue("@mvarArrivalDate", mvarArrivalDate)
                objCmd.Parameters.AddWithValue("@mvarDepartureDate", mvarDepartureDate)
                objCmd.Parameters.AddWithValue("@mvarNighs", mvarNighs)
                objCmd.Parameters.AddWithValue("@mvarAudults", mvarAudults)
                objCmd.Parameters.AddWithValue("@mvarChilds", mvarChilds)
                objCmd.Parameters.AddWithValue("@mvarMarket", mvarMarket.ID)
                objCmd.Parameters.AddWithValue("@mvarReservationType", mvarReservationType.ID)
                objCmd.Parameters.AddWithValue("@mvarResevationSource", mvarResevationSource.ID)
                objCmd.Parameters.AddWithValue("@mvarBookedBy", mvarBookedBy)
                objCmd.Parameters.AddWithValue("@mvarDiscounts", mvarDiscounts)
                objCmd.Parameters.AddWithValue("@mvarDiscountReason", mvarDiscountReason.ID)
                objCmd.Parameters.AddWithValue("@mvarDiscountAuthorrity", mvarDiscountAuthorrity.ID)
                objCmd.Parameters.AddWithValue("@mvarApproximateCode", mvarApproximateCode)
                objCmd.Parameters.AddWithValue("@mvarAmounts", mvarAmounts)
                objCmd.Parameters.AddWithValue("@mvarPaymentMethod", mvarPaymentMethod.ID)
                objCmd.Parameters.AddWithValue("@mvarCCNo", mvarCCNo)
                objCmd.Parameters.AddWithValue("@mvarCCExpDate", mvarCCExpDate)
                objCmd.Parameters.AddWithValue("@mvarCCMadeBy", mvarCCMadeBy.ID)
                objCmd.Parameters.AddWithValue("@mvarPackages", mvarPackages.ID)
                objCmd.Parameters.AddWithValue("@mvarSpecial", mvarSpecial.ID)
                objCmd.Parameters.AddWithValue("@mvarConf", mvarConf)
                objCmd.Parameters.AddWithValue("@mvarComments", mvarComments)
                objCmd.Parameters.AddWithValue("@mvarStatus", mvarStatus)
                objCmd.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
                objCmd.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
                objCmd.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
                ' TGTN is added only after GetServeDate has been given it, so the stored value is
                ' whatever that call leaves in mvarTGTN, not any value set earlier.
                BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
                objCmd.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
                objCmd.Parameters.AddWithValue("@mvarConfirmed", mvarConfirmed)
                objCmd.Parameters.AddWithValue("@mvarFlight", mvarFlight.ID)
                objCmd.Parameters.AddWithValue("@mvarArrivalTime", mvarArrivalTime)
                objCmd.Parameters.AddWithValue("@mvarDepartureTime", mvarDepartureTime)
                objCmd.Parameters.AddWithValue("@mvarStatusRecord", mvarStatusRecord)

                objCmd.Parameters.AddWithValue("@mvarBookByPhone", mvarBookByPhone)
                objCmd.Parameters.AddWithValue("@mvarBookByFax", mvarBookByFax)
                objCmd.Parameters.AddWithValue("@mvarBookByEmail", mvarBookByEmail)

                ' The GUID is fixed before the insert so that the room lines saved below get the
                ' same value as ParentGUID. Load relies on this: when a GUID is present, it finds
                ' the rooms by GUID.
                If mvarGUID = Guid.Empty Then mvarGUID = Guid.NewGuid
                If mvarHotelGUID = Guid.Empty Then mvarHotelGUID = GetHotelGUID(DBWork)
                objCmd.Parameters.AddWithValue("@mvarGUID", mvarGUID)
                objCmd.Parameters.AddWithValue("@mvarHotelID", mvarHotelID)
                objCmd.Parameters.AddWithValue("@mvarHotelGUID", mvarHotelGUID)
                objCmd.Parameters.AddWithValue("@mvarConfirmNum", mvarConfirmNum)
                objCmd.Parameters.AddWithValue("@mvarGroupName", mvarGroupName)
                objCmd.ExecuteNonQuery()
                ' The header is written first because guests, room lines and messages all need
                ' mvarID as their Parent or Reservation.
                If mvarID = 0 Then mvarID = objCmd.Parameters("@mvarID").Value
                If mvarIsSpyAction Then
                    Dim objTrc As New BSTheoDoiHanhDong With {.DBWork = DBWork, .DataIOMethod = DataIOMethod}
                    objTrc.Parent = mvarNguoiDung
                    objTrc.ObjectID = mvarID
                    ' The audit row uses ActionID 8 for an update and 6 for an insert, with
                    ' TableID 39. Delete uses 9 and CancelGroup uses 10 with the same table.
                    If IsUpdate Then
                        objTrc.ActionID = 8
                    Else
                        objTrc.ActionID = 6
                    End If
                    objTrc.TableID = 39
                    BSHotelSercurity.BSHSubFunctions.GetServeDate(objTrc.NgayThang, DBWork)
                    objTrc.Save()
                End If
                Dim iNum As Integer = 0
                ' Guests are saved after the action row and before the room lines, each on the
                ' reservation's connection.
                For Each objGuest As BFOGuest05.BFOGuest In mvarGuests
                    iNum += 1
                    ' Each guest's Parent is overwritten with this reservation's ID. A guest taken
                    ' from another reservation is therefore moved under this one when it is saved.
                    objGuest.Parent = mvarID
                    objGuest.DBWork = DBWork
                    objGuest.Save()
                Next

                '____________Save Package In House--------------------------------------------|
                iNum = 0
                For Each objInHouse As BFOInHouseRoom In mvarListInHouseRooms
                    ' A room line that has no PRIRELOR connection string of its own takes the
                    ' reservation's one. A line that already has one keeps it.
                    If (objInHouse.ConnectStringToPRIRELORServer Is Nothing OrElse objInHouse.ConnectStringToPRIRELORServer = "") Then
                        objInHouse.ConnectStringToPRIRELORServer = Me.ConnectStringPRIRELORServer
                    End If
                    objInHouse.Parent = mvarID
                    ' Saving ParentGUID on each line is what lets Load find the rooms by GUID.
                    objInHouse.ParentGUID = mvarGUID
                    objInHouse.DBWork = Me.DBWork
                    ' Lines are saved in list order. An exception from one line stops the loop, so
                    ' later lines are not saved in this call.
                    objInHouse.Save()
                Next
                '_____________________________________________________________________________|

                For Each objTracer As NHFOMessage.BFOTracerMessage In mvarColTracerMessage
                    ' Reservation is reset on every message, including messages that were loaded
                    ' from this same reservation.
                    objTracer.Reservation = mvarID
                    objTracer.DBWork = DBWork
                    objTracer.Save()
                Next

                ' Complete is reached only after the header, audit row, guests, rooms and messages
                ' have all saved. Any exception skips it, so work enlisted in the scope is not
                ' committed.
                objScope.Complete()
                ' This runs only when every write succeeded, after disposing the scope commits. A
                ' failed save leaves the cached summary as it was.
                objScope.Dispose()
                GroupSummaryCacheManager.Invalidate(mvarID)
                Save = True
            Catch e As Exception
                MessageBox.Show(e.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Save = False
            End Try

        End Using
    End Function
    ''' <summary>
    ''' Writes the same data as Save, but shows no message on failure and does not invalidate the
    ''' group summary cache. Callers get only the returned False.
    ''' </summary>
    Public Function SaveWithService() As Boolean
        Dim objScope As New Transactions.TransactionScope(Transactions.TransactionScopeAsyncFlowOption.Enabled)
        Using (objScope)
            Try
                Dim objCmd As New SqlClient.SqlCommand
                Dim IsUpdate As Boolean = False

                ' The same empty-room rule as in Save applies. This early exit shows no message
                ' either.
                If mvarListInHouseRooms.Count <= 0 Then
                    SaveWithService = False
                    Exit Function
                End If
                If mvarID = 0 Then
                    objCmd.CommandText = TableName & "_Insert"
                    objCmd.Parameters.AddWithValue("@mvarID", mvarID)
                    objCmd.Parameters("@mvarID").Direction = ParameterDirection.Output
                Else
                    IsUpdate = True
                    objCmd.Parameters.AddWithValue("@mvarID", mvarID)
                    objCmd.CommandText = TableName & "_Update"
                End If
                objCmd.Connection = DBWork
                objCmd.CommandType = CommandType.StoredProcedure
                objCmd.Parameters.AddWithValue("@mvarParent", mvarParent)
                objCmd.Parameters.AddWithValue("@mvarReservationDate", mvarReservationDate)
                objCmd.Parameters.AddWithValue("@mvarGroupsMaster", mvarGroupsMaster)
                objCmd.Parameters.AddWithValue("@mvarReservCode", mvarReservCode)
                objCmd.Parameters.AddWithValue("@mvarGuest", mvarGuest.ID)
                objCmd.Parameters.AddWithValue("@mvarArrivalDate", mvarArrivalDate)
                objCmd.Parameters.AddWithValue("@mvarDepartureDate", mvarDepartureDate)
                objCmd.Parameters.AddWithValue("@mvarNighs", mvarNighs)
                objCmd.Parameters.AddWithValue("@mvarAudults", mvarAudults)
                objCmd.Parameters.AddWithValue("@mvarChilds", mvarChilds)
                objCmd.Parameters.AddWithValue("@mvarMarket", mvarMarket.ID)
                objCmd.Parameters.AddWithValue("@mvarReservationType", mvarReservationType.ID)
                objCmd.Parameters.AddWithValue("@mvarResevationSource", mvarResevationSource.ID)
                objCmd.Parameters.AddWithValue("@mvarBookedBy", mvarBookedBy)
                objCmd.Parameters.AddWithValue("@mvarDiscounts", mvarDiscounts)
                objCmd.Parameters.AddWithValue("@mvarDiscountReason", mvarDiscountReason.ID)
                objCmd.Parameters.AddWithValue("@mvarDiscountAuthorrity", mvarDiscountAuthorrity.ID)
                objCmd.Parameters.AddWithValue("@mvarApproximateCode", mvarApproximateCode)
                objCmd.Parameters.AddWithValue("@mvarAmounts", mvarAmounts)
                objCmd.Parameters.AddWithValue("@mvarPaymentMethod", mvarPaymentMethod.ID)
                objCmd.Parameters.AddWithValue("@mvarCCNo", mvarCCNo)
                objCmd.Parameters.AddWithValue("@mvarCCExpDate", mvarCCExpDate)
                objCmd.Parameters.AddWithValue("@mvarCCMadeBy", mvarCCMadeBy.ID)
                objCmd.Parameters.AddWithValue("@mvarPackages", mvarPackages.ID)
                objCmd.Parameters.AddWithValue("@mvarSpecial", mvarSpecial.ID)
                objCmd.Parameters.AddWithValue("@mvarConf", mvarConf)
                objCmd.Parameters.AddWithValue("@mvarComments", mvarComments)
                objCmd.Parameters.AddWithValue("@mvarStatus", mvarStatus)
                objCmd.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
                objCmd.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
                objCmd.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
                BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
                objCmd.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
                objCmd.Parameters.AddWithValue("@mvarConfirmed", mvarConfirmed)
                objCmd.Parameters.AddWithValue("@mvarFlight", mvarFlight.ID)
                objCmd.Parameters.AddWithValue("@mvarArrivalTime", mvarArrivalTime)
                objCmd.Parameters.AddWithValue("@mvarDepartureTime", mvarDepartureTime)
                objCmd.Parameters.AddWithValue("@mvarStatusRecord", mvarStatusRecord)

                objCmd.Parameters.AddWithValue("@mvarBookByPhone", mvarBookByPhone)
                objCmd.Parameters.AddWithValue("@mvarBookByFax", mvarBookByFax)
                objCmd.Parameters.AddWithValue("@mvarBookByEmail", mvarBookByEmail)

                If mvarGUID = Guid.Empty Then mvarGUID = Guid.NewGuid
                If mvarHotelGUID = Guid.Empty Then mvarHotelGUID = GetHotelGUID(DBWork)
                objCmd.Parameters.AddWithValue("@mvarGUID", mvarGUID)
                objCmd.Parameters.AddWithValue("@mvarHotelID", mvarHotelID)
                objCmd.Parameters.AddWithValue("@mvarHotelGUID", mvarHotelGUID)
                objCmd.Parameters.AddWithValue("@mvarConfirmNum", mvarConfirmNum)
                objCmd.Parameters.AddWithValue("@mvarGroupName", mvarGroupName)
                objCmd.ExecuteNonQuery()
                If mvarID = 0 Then mvarID = objCmd.Parameters("@mvarID").Value
                If mvarIsSpyAction Then
                    Dim objTrc As New BSTheoDoiHanhDong With {.DBWork = DBWork, .DataIOMethod = DataIOMethod}
                    objTrc.Parent = mvarNguoiDung
                    objTrc.ObjectID = mvarID
                    If IsUpdate Then
                        objTrc.ActionID = 8
                    Else
                        objTrc.ActionID = 6
                    End If
                    objTrc.TableID = 39
                    BSHotelSercurity.BSHSubFunctions.GetServeDate(objTrc.NgayThang, DBWork)
                    objTrc.Save()
                End If
                Dim iNum As Integer = 0
                For Each objGuest As BFOGuest05.BFOGuest In mvarGuests
                    iNum += 1
                    objGuest.Parent = mvarID
                    objGuest.DBWork = DBWork
                    objGuest.Save()
                Next


                '____________Save Package In House--------------------------------------------|
                iNum = 0
                For Each objInHouse As BFOInHouseRoom In mvarListInHouseRooms
                    ' As in Save, a line without its own PRIRELOR connection string takes the
                    ' reservation's string, and a line that already has one keeps it.
                    If (objInHouse.ConnectStringToPRIRELORServer Is Nothing OrElse objInHouse.ConnectStringToPRIRELORServer = "") Then
                        objInHouse.ConnectStringToPRIRELORServer = Me.ConnectStringPRIRELORServer
                    End If
                    objInHouse.Parent = mvarID
                    objInHouse.ParentGUID = mvarGUID
                    objInHouse.DBWork = Me.DBWork
                    objInHouse.Save()
                Next
                '_____________________________________________________________________________|

                For Each objTracer As NHFOMessage.BFOTracerMessage In mvarColTracerMessage
                    objTracer.Reservation = mvarID
                    objTracer.DBWork = DBWork
                    objTracer.Save()
                Next


                objScope.Complete()
                SaveWithService = True
            Catch e As Exception
                ' The exception is swallowed, and its text is not kept anywhere the caller can
                ' read.
                SaveWithService = False
            End Try

        End Using
    End Function
    ''' <summary>
    ''' Uses an explicit SqlTransaction that covers only the header command. There is no empty-room
    ''' check, and the guest and flight saves run before the transaction begins, so they are outside
    ''' it.
    ''' </summary>
    Public Function Save1() As Boolean
        Dim objCmd As New SqlClient.SqlCommand
        Dim objTrans As SqlClient.SqlTransaction
        Dim IsUpdate As Boolean
        If mvarID = 0 Then
            objCmd.CommandText = TableName & "_Insert"
            objCmd.Parameters.AddWithValue("@mvarID", mvarID)
            objCmd.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            IsUpdate = True
            objCmd.Parameters.AddWithValue("@mvarID", mvarID)
            objCmd.CommandText = TableName & "_Update"
        End If
        ' The guest and flight are saved first so that their IDs are current when they are sent as
        ' @mvarGuest and @mvarFlight.
        With mvarGuest
            .DBWork = DBWork
            .Save()
        End With
        With mvarFlight
            .DBWork = DBWork
            .Save()
        End With
        objCmd.Connection = DBWork
        objCmd.CommandType = CommandType.StoredProcedure
        objCmd.Parameters.AddWithValue("@mvarParent", mvarParent)
        objCmd.Parameters.AddWithValue("@mvarReservationDate", mvarReservationDate)
        objCmd.Parameters.AddWithValue("@mvarGroupsMaster", mvarGroupsMaster)
        objCmd.Parameters.AddWithValue("@mvarReservCode", mvarReservCode)
        objCmd.Parameters.AddWithValue("@mvarGuest", mvarGuest.ID)
        objCmd.Parameters.AddWithValue("@mvarArrivalDate", mvarArrivalDate)
        objCmd.Parameters.AddWithValue("@mvarDepartureDate", mvarDepartureDate)
        objCmd.Parameters.AddWithValue("@mvarNighs", mvarNighs)
        objCmd.Parameters.AddWithValue("@mvarAudults", mvarAudults)
        objCmd.Parameters.AddWithValue("@mvarChilds", mvarChilds)
        objCmd.Parameters.AddWithValue("@mvarMarket", mvarMarket.ID)
        objCmd.Parameters.AddWithValue("@mvarReservationType", mvarReservationType.ID)
        objCmd.Parameters.AddWithValue("@mvarResevationSource", mvarResevationSource.ID)
        objCmd.Parameters.AddWithValue("@mvarBookedBy", mvarBookedBy)
        objCmd.Parameters.AddWithValue("@mvarDiscounts", mvarDiscounts)
        objCmd.Parameters.AddWithValue("@mvarDiscountReason", mvarDiscountReason.ID)
        objCmd.Parameters.AddWithValue("@mvarDiscountAuthorrity", mvarDiscountAuthorrity.ID)
        objCmd.Parameters.AddWithValue("@mvarApproximateCode", mvarApproximateCode)
        objCmd.Parameters.AddWithValue("@mvarAmounts", mvarAmounts)
        objCmd.Parameters.AddWithValue("@mvarPaymentMethod", mvarPaymentMethod.ID)
        objCmd.Parameters.AddWithValue("@mvarCCNo", mvarCCNo)
        objCmd.Parameters.AddWithValue("@mvarCCExpDate", mvarCCExpDate)
        objCmd.Parameters.AddWithValue("@mvarCCMadeBy", mvarCCMadeBy.ID)
        objCmd.Parameters.AddWithValue("@mvarPackages", mvarPackages.ID)
        objCmd.Parameters.AddWithValue("@mvarSpecial", mvarSpecial.ID)
        objCmd.Parameters.AddWithValue("@mvarConf", mvarConf)
        objCmd.Parameters.AddWithValue("@mvarComments", mvarComments)
        objCmd.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        objCmd.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        objCmd.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        objCmd.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
        objCmd.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        objCmd.Parameters.AddWithValue("@mvarConfirmed", mvarConfirmed)
        objCmd.Parameters.AddWithValue("@mvarFlight", mvarFlight.ID)
        objCmd.Parameters.AddWithValue("@mvarArrivalTime", mvarArrivalTime)
        objCmd.Parameters.AddWithValue("@mvarDepartureTime", mvarDepartureTime)
        objCmd.Parameters.AddWithValue("@mvarStatusRecord", mvarStatusRecord)

        objCmd.Parameters.AddWithValue("@mvarBookByPhone", mvarBookByPhone)
        objCmd.Parameters.AddWithValue("@mvarBookByFax", mvarBookByFax)
        objCmd.Parameters.AddWithValue("@mvarBookByEmail", mvarBookByEmail)

        If mvarGUID = Guid.Empty Then mvarGUID = Guid.NewGuid
        If mvarHotelGUID = Guid.Empty Then mvarHotelGUID = GetHotelGUID(DBWork)
        objCmd.Parameters.AddWithValue("@mvarGUID", mvarGUID)
        objCmd.Parameters.AddWithValue("@mvarHotelID", mvarHotelID)
        objCmd.Parameters.AddWithValue("@mvarHotelGUID", mvarHotelGUID)
        objCmd.Parameters.AddWithValue("@mvarConfirmNum", mvarConfirmNum)
        objCmd.Parameters.AddWithValue("@mvarGroupName", mvarGroupName)
        Try
            ' BeginTransaction needs DBWork to be open. The header command joins the transaction
            ' through its Transaction property.
            objTrans = DBWork.BeginTransaction()
            objCmd.Transaction = objTrans
            objCmd.ExecuteNonQuery()
            If mvarID = 0 Then mvarID = objCmd.Parameters("@mvarID").Value
            ' The commit comes right after the header, so the action row, guests, room lines and
            ' messages written after this point are outside the transaction.
            objTrans.Commit()
            If mvarIsSpyAction Then
                Dim actions As New BSTheoDoiHanhDong
                With actions
                    .DBWork = DBWork
                    .DataIOMethod = DataIOMethod
                    .Parent = mvarNguoiDung
                    .ObjectID = mvarID
                    If IsUpdate Then
                        .ActionID = 8
                    Else
                        .ActionID = 6
                    End If
                    .TableID = 39
                    BSHotelSercurity.BSHSubFunctions.GetServeDate(.NgayThang, DBWork)
                    .Save()
                End With
            End If
            For Each objGuest As BFOGuest05.BFOGuest In mvarGuests
                objGuest.Parent = mvarID
                objGuest.DBWork = DBWork
                objGuest.Save()
            Next
            '____________Save Package In House--------------------------------------------|
            For Each objInHouse As BFOInHouseRoom In mvarListInHouseRooms
                objInHouse.Parent = mvarID
                objInHouse.ParentGUID = mvarGUID
                objInHouse.DBWork = Me.DBWork
                objInHouse.Save()
            Next
            '_____________________________________________________________________________|

            For Each objTracer As NHFOMessage.BFOTracerMessage In mvarColTracerMessage
                objTracer.Reservation = mvarID
                objTracer.DBWork = DBWork
                objTracer.Save()
            Next

            Save1 = True
        Catch e As Exception
            ' After Commit, the transaction's Connection is Nothing, so errors in the child saves
            ' skip the rollback. A failure before the commit rolls back the header.
            If objTrans IsNot Nothing AndAlso objTrans.Connection IsNot Nothing Then objTrans.Rollback()
            MessageBox.Show(e.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save1 = False
        End Try
    End Function
    ''' <summary>
    ''' IsAccess only selects this overload. Its value is never read.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        ' OleDb binds stored-procedure parameters by position, not by name, so the order in which
        ' they are added must match the Access procedure. On an update, @mvarID comes first.
        Dim objCmd As New OleDb.OleDbCommand
        If mvarID = 0 Then
            ' No ID parameter is added for an insert. The new ID is read back after the command
            ' runs.
            objCmd.CommandText = TableName & "_Insert"
        Else
            objCmd.Parameters.AddWithValue("@mvarID", mvarID)
            objCmd.CommandText = TableName & "_Update"
        End If
        ' The guest and flight are saved before the header so that their IDs are current for its
        ' parameters. This path does not send the GUID, hotel or booking-contact fields.
        mvarGuest.Save(True)
        mvarFlight.Save(True)
        objCmd.Connection = ACCWork
        objCmd.CommandType = CommandType.StoredProcedure
        objCmd.Parameters.AddWithValue("@mvarParent", mvarParent)
        objCmd.Parameters.AddWithValue("@mvarReservationDate", mvarReservationDate)
        objCmd.Parameters.AddWithValue("@mvarGroupsMaster", mvarGroupsMaster)
        objCmd.Parameters.AddWithValue("@mvarReservCode", mvarReservCode)
        objCmd.Parameters.AddWithValue("@mvarGuest", mvarGuest.ID)
        objCmd.Parameters.AddWithValue("@mvarArrivalDate", mvarArrivalDate)
        objCmd.Parameters.AddWithValue("@mvarDepartureDate", mvarDepartureDate)
        objCmd.Parameters.AddWithValue("@mvarNighs", mvarNighs)
        objCmd.Parameters.AddWithValue("@mvarAudults", mvarAudults)
        objCmd.Parameters.AddWithValue("@mvarChilds", mvarChilds)
        objCmd.Parameters.AddWithValue("@mvarMarket", mvarMarket.ID)
        objCmd.Parameters.AddWithValue("@mvarReservationType", mvarReservationType.ID)
        objCmd.Parameters.AddWithValue("@mvarResevationSource", mvarResevationSource.ID)
        objCmd.Parameters.AddWithValue("@mvarBookedBy", mvarBookedBy)
        objCmd.Parameters.AddWithValue("@mvarDiscounts", mvarDiscounts)
        objCmd.Parameters.AddWithValue("@mvarDiscountReason", mvarDiscountReason.ID)
        objCmd.Parameters.AddWithValue("@mvarDiscountAuthorrity", mvarDiscountAuthorrity.ID)
        objCmd.Parameters.AddWithValue("@mvarApproximateCode", mvarApproximateCode)
        objCmd.Parameters.AddWithValue("@mvarAmounts", mvarAmounts)
        objCmd.Parameters.AddWithValue("@mvarPaymentMethod", mvarPaymentMethod.ID)
        objCmd.Parameters.AddWithValue("@mvarCCNo", mvarCCNo)
        objCmd.Parameters.AddWithValue("@mvarCCExpDate", mvarCCExpDate)
        objCmd.Parameters.AddWithValue("@mvarCCMadeBy", mvarCCMadeBy.ID)
        objCmd.Parameters.AddWithValue("@mvarPackages", mvarPackages.ID)
        objCmd.Parameters.AddWithValue("@mvarSpecial", mvarSpecial.ID)
        objCmd.Parameters.AddWithValue("@mvarConf", mvarConf)
        objCmd.Parameters.AddWithValue("@mvarComments", mvarComments)
        objCmd.Parameters.AddWithValue("@mvarStatus", mvarStatus)
        objCmd.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
        objCmd.Parameters.AddWithValue("@mvarNguoiDung", mvarNguoiDung.ID)
        objCmd.Parameters.AddWithValue("@mvarCapDo", mvarCapDo)
        ' Sent as it is held. This path does not refresh it from the server date.
        objCmd.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
        objCmd.Parameters.AddWithValue("@mvarConfirmed", mvarConfirmed)
        objCmd.Parameters.AddWithValue("@mvarFlight", mvarFlight.ID)
        objCmd.Parameters.AddWithValue("@mvarArrivalTime", mvarArrivalTime)
        objCmd.Parameters.AddWithValue("@mvarDepartureTime", mvarDepartureTime)
        objCmd.Parameters.AddWithValue("@mvarStatusRecord", mvarStatusRecord)
        Try
            objCmd.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim actions As New OleDb.OleDbCommand
                actions.Connection = ACCWork
                ' The OleDb path has no output parameter, so the new ID is read back with
                ' @@IDENTITY on the same connection right after the insert.
                actions.CommandText = "SELECT @@IDENTITY "
                Try
                    ' The identity value converts to Integer on assignment.
                    mvarID = actions.ExecuteScalar
                    actions = Nothing
                Catch ee As Exception
                    actions = Nothing
                    MessageBox.Show((ee.Message.ToString() & "Can't get object's ID after inserted to database"), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' By this point the header row has already been inserted, but guests and
                    ' messages are not saved on this return.
                    Return False
                End Try
            End If
            ' This path saves guests and messages but not room lines.
            For Each objGuest As BFOGuest05.BFOGuest In mvarGuests
                objGuest.Parent = mvarID
                objGuest.Save(True)
            Next
            For Each objTracer As NHFOMessage.BFOTracerMessage In mvarColTracerMessage
                objTracer.Reservation = mvarID
                objTracer.Save(True)
            Next
            Save = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        objCmd = Nothing
    End Function
    ''' <summary>
    ''' Builds a new unsaved reservation from a room line. Guest, market, package, type, source and
    ''' special are shared references to the same objects, not copies. No room lines are created,
    ''' and the result is Nothing if an exception occurs.
    ''' </summary>
    Public Function Clone(ByRef mObjInHouseFull As BFOInHouseRoom, ByRef mObjUser As BNH_SECURYTY05.BSNguoiDung, ByVal d1 As Date, ByVal d2 As Date, ByVal sNewGroupCode As String) As BFOReservation
        Try
            ' The parameterless constructor is used, so the new object has TABLE_Reservation as
            ' its table and CarPickupObject left as Nothing, whatever this instance uses. Its ID
            ' is 0, its GUID is empty and its lists are empty, so its first save inserts.
            Dim objNew As New BFOReservation
            objNew.DBWork = DBWork
            objNew.ArrivalDate = d1
            ' Adults, children and nights come from the room line. d1 and d2 set only the dates,
            ' and nothing here makes Nighs agree with them.
            objNew.Audults = mObjInHouseFull.Audults
            objNew.BookedBy = mObjInHouseFull.ResBookBy
            objNew.CCExpDate = mObjInHouseFull.Guest.CCExpDate
            objNew.CCMadeBy = mObjInHouseFull.Guest.CCMadeBy
            objNew.CCNo = mObjInHouseFull.Guest.CCNo
            objNew.Childs = mObjInHouseFull.Childs
            objNew.Comments = mObjInHouseFull.Comments
            ' Only this overload carries the room's specials into CommentsSpecials.
            objNew.CommentsSpecials = mObjInHouseFull.Specials
            objNew.Confirmed = mObjInHouseFull.Confirmed
            objNew.CutOfDate = mObjInHouseFull.CutOfDate
            objNew.DepartureDate = d2
            objNew.FlagType = mObjInHouseFull.FlagType
            objNew.Guest = mObjInHouseFull.Guest
            ' LTSGDay is reset to 0 rather than taken from the source.
            objNew.LTSGDay = 0
            objNew.Market = mObjInHouseFull.ResMarket
            objNew.NguoiDung = mObjUser
            objNew.Nighs = mObjInHouseFull.Nights
            objNew.Packages = mObjInHouseFull.Package
            ' A source rate of 80.456 is stored as 80.46.
            objNew.Rate = Math.Round(mObjInHouseFull.Rate, 2)
            ' ReservationDate comes from the server date, and TGTN reuses it, so both hold the
            ' same time.
            BSHotelSercurity.BSHSubFunctions.GetServeDate(objNew.ReservationDate, DBWork)
            objNew.ReservationType = mObjInHouseFull.ResType
            objNew.ReservCode = sNewGroupCode
            objNew.ResevationSource = mObjInHouseFull.ResSource
            objNew.Special = mObjInHouseFull.ResSpecial
            objNew.Status = BFOInHouseRoom.TypeStatusRoom.Reservation
            objNew.TGTN = objNew.ReservationDate
            objNew.Status = BFOInHouseRoom.TypeStatusRoom.Reservation
            Clone = objNew
        Catch e As Exception
            ' On error the function returns Nothing, so callers must check the result before using
            ' it.
            MessageBox.Show(e.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same as the room-line overload, but the source is another reservation. Its lookup objects
    ''' and guest are shared by reference, and CommentsSpecials is not set.
    ''' </summary>
    Public Function Clone(ByRef mObj As BFOReservation, ByRef mObjUser As BNH_SECURYTY05.BSNguoiDung, ByVal d1 As Date, ByVal d2 As Date, ByVal sNewGroupCode As String) As BFOReservation
        ' The source reservation's ID, GUID, guests, room lines and messages are not carried over.
        ' The new object starts with ID 0, an empty GUID and empty lists, so it needs room lines
        ' before Save will write it.
        Try
            Dim objNew As New BFOReservation
            objNew.DBWork = DBWork
            objNew.ArrivalDate = d1
            objNew.Audults = mObj.Audults
            objNew.BookedBy = mObj.BookedBy
            objNew.CCExpDate = mObj.Guest.CCExpDate
            objNew.CCMadeBy = mObj.Guest.CCMadeBy
            objNew.CCNo = mObj.Guest.CCNo
            objNew.Childs = mObj.Childs
            objNew.Comments = mObj.Comments
            objNew.Confirmed = mObj.Confirmed
            objNew.CutOfDate = mObj.CutOfDate
            objNew.DepartureDate = d2
            objNew.FlagType = mObj.FlagType
            objNew.Guest = mObj.Guest
            objNew.LTSGDay = 0
            objNew.Market = mObj.Market
            objNew.NguoiDung = mObjUser
            objNew.Nighs = mObj.Nighs
            objNew.Packages = mObj.Packages
            objNew.Rate = Math.Round(mObj.Rate, 2)
            BSHotelSercurity.BSHSubFunctions.GetServeDate(objNew.ReservationDate, DBWork)
            objNew.ReservationType = mObj.ReservationType
            objNew.ReservCode = sNewGroupCode
            objNew.ResevationSource = mObj.ResevationSource
            objNew.Special = mObj.Special
            objNew.Status = BFOInHouseRoom.TypeStatusRoom.Reservation
            objNew.TGTN = objNew.ReservationDate
            objNew.Status = BFOInHouseRoom.TypeStatusRoom.Reservation
            Clone = objNew
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' MemberwiseClone makes a shallow copy. The lookup objects, flight, user, multi-room list and
    ''' rate details stay shared with the original, and only the guest, guest list, room lines and
    ''' messages get new objects.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BFOReservation
        Dim objGuest As BFOGuest05.BFOGuest
        Try
            Copy = New BFOReservation
            Copy = CType(Me.MemberwiseClone(), BFOReservation)
            Copy.ID = 0
            ' An empty GUID makes the copy's next SQL save generate a new one, which its copied
            ' room lines then take as their ParentGUID.
            Copy.GUID = Guid.Empty
            ' The copy takes copies of the guest, guests and rooms (ID 0), so the original keeps its rows.
            Copy.Guest = mvarGuest.Copy()
            Copy.Guests = New BFOGuest05.BFOColGuest
            For Each objGuest In mvarGuests
                Dim objGuestCopy As BFOGuest05.BFOGuest = objGuest.Copy()
                ' Parent stays 0 until the copy's save sets it to the copy's new ID.
                objGuestCopy.Parent = 0
                Copy.Guests.Add(objGuestCopy)
            Next
            Copy.ListInHouseRooms = New BFOColInHouseRooms
            For Each objInHouse As BFOInHouseRoom In mvarListInHouseRooms
                Dim objInHouseCopy As BFOInHouseRoom = objInHouse.Copy()
                objInHouseCopy.Parent = 0
                Copy.ListInHouseRooms.Add(objInHouseCopy)
            Next
            ' The copy starts with no tracer messages, so saving it does not move the original's.
            Copy.ColTracerMessage = New BFOColTracerMessage
            ' With IsAccess False, the copy goes through Save, which writes nothing if the room
            ' list is empty. With IsAccess True, it goes through the Access Save, which writes no
            ' room lines.
            If IsSave Then
                If Not IsAccess Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch e As Exception
            ' Once MemberwiseClone has run, an error returns the copy built so far rather than
            ' Nothing.
            MessageBox.Show(e.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Removing the guests and deleting the reservation are separate commands with no shared
    ''' transaction.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim objCmd As New SqlClient.SqlCommand
        ' An unsaved reservation, with ID 0, counts as deleted and sends no command.
        If mvarID = 0 Then
            Delete = True
            Exit Function
        End If

        ' DeleteByParent is called on the first guest only. That one call removes every guest of
        ' the reservation by parent, and an empty guest list skips it. Guests go before the
        ' reservation row.
        If mvarIsDeleteGuest Then
            For Each obj As BFOGuest05.BFOGuest In mvarGuests
                obj.DeleteByParent()
                Exit For
            Next

        End If

        objCmd = New SqlClient.SqlCommand
        objCmd.CommandText = TableName & "_Delete"
        objCmd.Connection = DBWork
        objCmd.CommandType = CommandType.StoredProcedure
        objCmd.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            objCmd.ExecuteNonQuery()
            If mvarIsSpyAction Then
                Dim objTrc As New BSTheoDoiHanhDong With {.DBWork = DBWork, .DataIOMethod = DataIOMethod}
                objTrc.Parent = mvarNguoiDung
                objTrc.ObjectID = mvarID
                objTrc.ActionID = 9
                objTrc.TableID = 39
                BSHotelSercurity.BSHSubFunctions.GetServeDate(objTrc.NgayThang, DBWork)
                objTrc.Save()
            End If

            Delete = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On error the function returns False, its default, and no action row is written.
            GoTo Lbl_Exit
        End Try
Lbl_Exit:
        objCmd = Nothing
    End Function
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim objCmd As New OleDb.OleDbCommand
        If mvarID = 0 Then
            Delete = True
            Exit Function
        End If
        ' The Access path removes guests whatever IsDeleteGuest is set to.
        For Each obj As BFOGuest05.BFOGuest In mvarGuests
            ' DeleteByParent(True) runs on the first guest only and removes every guest with that
            ' parent over the Access connection. An empty guest list skips it.
            obj.DeleteByParent(True)
            Exit For
        Next
        objCmd = New OleDb.OleDbCommand
        objCmd.CommandText = TableName & "_Delete"
        objCmd.Connection = ACCWork
        objCmd.CommandType = CommandType.StoredProcedure
        objCmd.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            objCmd.ExecuteNonQuery()
            ' This path writes no action row, whatever IsSpyAction holds.
            Delete = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
            GoTo Lbl_Exit
        End Try
Lbl_Exit:
        objCmd = Nothing
    End Function
    ''' <summary>
    ''' Runs TableName_Delete_ByParent and does not touch guests or room lines.
    ''' </summary>
    Public Function DeleteByParent() As Boolean
        Dim objCmd As New SqlClient.SqlCommand
        If mvarID = 0 Then
            DeleteByParent = True
            Exit Function
        End If
        objCmd = New SqlClient.SqlCommand
        objCmd.CommandText = TableName & "_Delete_ByParent"
        objCmd.Connection = DBWork
        objCmd.CommandType = CommandType.StoredProcedure
        ' Deletes every reservation row whose Parent equals mvarParent, not just this one. The
        ' mvarID check only skips unsaved objects.
        objCmd.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            objCmd.ExecuteNonQuery()
            DeleteByParent = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On error the function returns False, its default.
            GoTo Lbl_Exit
        End Try
Lbl_Exit:
        objCmd = Nothing
    End Function
    ''' <summary>
    ''' Works the same way as the SQL form but over ACCWork, and it sets False explicitly on error.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean

        Dim objCmd As New OleDb.OleDbCommand
        If mvarID = 0 Then
            DeleteByParent = True
            Exit Function
        End If
        objCmd = New OleDb.OleDbCommand
        objCmd.CommandText = TableName & "_Delete_ByParent"
        objCmd.Connection = ACCWork
        objCmd.CommandType = CommandType.StoredProcedure
        objCmd.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            objCmd.ExecuteNonQuery()
            DeleteByParent = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
            GoTo Lbl_Exit
        End Try
Lbl_Exit:
        objCmd = Nothing
    End Function
    ''' <summary>
    ''' Writes only the status through TableName_UpdateTrangThai. It writes no action row and does
    ''' not touch the room lines.
    ''' </summary>
    Public Function UpdateTrangThai(ByVal nTrangThai As BFOInHouseRoom.TypeStatusRoom) As Boolean
        Dim objCmd As New SqlClient.SqlCommand
        objCmd.Parameters.AddWithValue("@mvarID", mvarID)
        objCmd.Parameters.AddWithValue("@mvarTrangThai", nTrangThai)

        objCmd.CommandText = TableName & "_UpdateTrangThai"
        objCmd.Connection = DBWork
        objCmd.CommandType = CommandType.StoredProcedure
        Try
            objCmd.ExecuteNonQuery()
            ' The field follows the database only after success, so a failed call leaves it
            ' unchanged.
            mvarStatus = nTrangThai
            UpdateTrangThai = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Lbl_Exit
        End Try
Lbl_Exit:
        objCmd = Nothing
    End Function
    ''' <summary>
    ''' Writes to DATA_FOTransactRooms directly rather than to TableName, and filters on nParent
    ''' instead of mvarID, so it can be called for any reservation.
    ''' </summary>
    Public Function UpdateTrangThaiInHouse(ByVal nTrangThai As BFOInHouseRoom.TypeStatusRoom, ByVal nParent As Integer) As Boolean
        Dim objCmd As New SqlClient.SqlCommand
        objCmd.Connection = DBWork
        ' Only room lines of nParent whose Status is 0 change.
        Dim mySql As String = "UPDATE DATA_FOTransactRooms Set Status=" & nTrangThai & " Where Parent = " & nParent & " AND Status=0"
        objCmd.CommandText = mySql
        objCmd.CommandType = CommandType.Text
        Try
            objCmd.ExecuteNonQuery()
            ' True means the statement ran, even if no line matched.
            UpdateTrangThaiInHouse = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), "Update Status InHouse", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Lbl_Exit
        End Try
Lbl_Exit:
        objCmd = Nothing
    End Function
    Public Function UpdateTrangThaiInHouse(ByVal nTrangThai As BFOInHouseRoom.TypeStatusRoom, ByVal nParent As Integer, ByVal nWhenStatus As BFOInHouseRoom.TypeStatusRoom) As Boolean
        Dim objCmd As New SqlClient.SqlCommand
        objCmd.Connection = DBWork
        Dim mySql As String
        If nTrangThai = BFOInHouseRoom.TypeStatusRoom.Cancel Then
            ' Cancelling also sets StatusAssign to 0 on the affected lines. Only lines whose
            ' current status equals nWhenStatus are touched.
            mySql = "UPDATE DATA_FOTransactRooms Set StatusAssign=0 , Status=" & nTrangThai & " Where Parent = " & nParent & " AND Status=" & nWhenStatus
        Else
            ' With any other target status, only Status changes. For example, moving the lines of
            ' parent 57 from Reservation to CheckIn leaves their StatusAssign as it was.
            mySql = "UPDATE DATA_FOTransactRooms Set Status=" & nTrangThai & " Where Parent = " & nParent & " AND Status=" & nWhenStatus
        End If
        objCmd.CommandText = mySql
        objCmd.CommandType = CommandType.Text
        Try
            objCmd.ExecuteNonQuery()
            UpdateTrangThaiInHouse = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), "Update Status InHouse", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Lbl_Exit
        End Try
Lbl_Exit:
        objCmd = Nothing
    End Function
    ''' <summary>
    ''' Returns the scalar that DATA_FOReservation_Check_ByReservCode gives for the code.
    ''' </summary>
    Public Shared Function CheckExistGroupCode(ByRef DBW As SqlClient.SqlConnection, ByRef sCode As String) As Integer
        Try
            ' This 0 is what comes back when the scalar is NULL or missing, because the If below
            ' assigns only a real value.
            CheckExistGroupCode = 0
            Dim objCmd As New SqlClient.SqlCommand
            Dim mySQL As String
            mySQL = "DATA_FOReservation_Check_ByReservCode"
            objCmd.CommandText = mySQL
            objCmd.Connection = DBW
            objCmd.Parameters.AddWithValue("@mvarReservCode", sCode)
            objCmd.CommandType = CommandType.StoredProcedure
            Dim nRes As Object
            nRes = objCmd.ExecuteScalar
            ' Returns the procedure's scalar, 0 when it gives nothing, and -1 on error, so callers
            ' must check for -1 separately from 0.
            If Not IsDBNull(nRes) AndAlso nRes IsNot Nothing Then
                CheckExistGroupCode = nRes
            End If
            CheckExistGroupCode = CheckExistGroupCode
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), "Check Group Code", MessageBoxButtons.OK, MessageBoxIcon.Error)
            CheckExistGroupCode = -1
        End Try
    End Function
    ''' <summary>
    ''' Gives the same kinds of result as CheckExistGroupCode, with its own message title on error.
    ''' </summary>
    Public Shared Function CheckExistGroupCode_OTA(ByRef DBW As SqlClient.SqlConnection, ByRef sCode As String, ByVal dArr As Date, ByVal dDep As Date, Optional ByVal exExtBookingRef As String = "") As Integer
        Try
            CheckExistGroupCode_OTA = 0
            Dim objCmd As New SqlClient.SqlCommand
            Dim mySQL As String
            mySQL = "DATA_FOReservation_Check_ByReservCode"
            objCmd.CommandText = mySQL
            objCmd.Connection = DBW
            objCmd.Parameters.AddWithValue("@mvarReservCode", sCode)
            objCmd.CommandType = CommandType.StoredProcedure
            Dim nRes As Object
            nRes = objCmd.ExecuteScalar
            If Not IsDBNull(nRes) AndAlso nRes IsNot Nothing Then
                CheckExistGroupCode_OTA = nRes
            End If
            CheckExistGroupCode_OTA = CheckExistGroupCode_OTA
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), "Check Group Code OTA", MessageBoxButtons.OK, MessageBoxIcon.Error)
            CheckExistGroupCode_OTA = -1
        End Try
    End Function
    Public Shared Function CheckExistResNumber(ByRef DBW As SqlClient.SqlConnection, ByRef nID As Integer) As Integer
        Try
            ' The 0 default is what a missing row returns. Passing 42 returns 42 when that
            ' reservation exists.
            CheckExistResNumber = 0
            Dim objCmd As New SqlClient.SqlCommand
            Dim mySQL As String
            mySQL = "Select ID From DATA_FOReservation WHERE ID=" & nID
            objCmd.CommandText = mySQL
            objCmd.Connection = DBW
            objCmd.CommandType = CommandType.Text
            Dim nRes As Object
            nRes = objCmd.ExecuteScalar
            If Not IsDBNull(nRes) AndAlso nRes IsNot Nothing Then
                ' Returns the ID itself when the reservation exists, 0 when it does not, and -1 on
                ' error.
                CheckExistResNumber = nRes
            End If
            CheckExistResNumber = CheckExistResNumber
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), "Check Res Number", MessageBoxButtons.OK, MessageBoxIcon.Error)
            CheckExistResNumber = -1
        End Try
    End Function
    ''' <summary>
    ''' Shared, so it updates one reservation by ID without loading an object. Any instance already
    ''' in memory keeps its old Confirmed value.
    ''' </summary>
    Public Shared Function UpdateConfirmation(ByRef DBW As SqlClient.SqlConnection, ByVal bConfirm As Boolean, ByVal nIDReservation As Integer) As Boolean
        Dim objCmd As New SqlClient.SqlCommand
        objCmd.Connection = DBW
        Dim mySql As String
        Dim bConf As Integer
        ' The Boolean is written as 1 or 0 into the Confirmed column.
        If bConfirm Then bConf = 1 Else bConf = 0
        ' With bConfirm True and ID 15, the statement sets Confirmed to 1 on the row whose ID is
        ' 15.
        mySql = "UPDATE DATA_FOReservation Set [Confirmed]=" & bConf & " Where ID = " & nIDReservation
        objCmd.CommandText = mySql
        objCmd.CommandType = CommandType.Text
        Try
            objCmd.ExecuteNonQuery()
            UpdateConfirmation = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), "Update Confimation Reservation", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Lbl_Exit
        End Try
Lbl_Exit:
        objCmd = Nothing
    End Function
    ''' <summary>
    ''' mObjRoom is ByRef and is replaced for each line built, so after the call the caller's
    ''' variable holds the room of the last line. nOCC and bOverFull affect only the single-type
    ''' branch.
    ''' </summary>
    Public Function CreateInHouseRooms(ByRef bOverFull As Boolean, ByRef mCol As BLFOPhong05.BFOColPhongMini, ByRef mObjRateCode As BFORateCode, ByVal bWalkIn As Boolean, ByRef mObjRoom As BLFOPhong05.BFOPhong, ByRef mColPhong As BLFOPhong05.BFOColPhong, ByRef FlagType As BFOInHouseRoom.TypeFlag, Optional ByRef nNumber As Integer = 1, Optional ByRef mObjRoomUgr As BLFOPhong05.BFORoomType = Nothing, Optional ByVal nOCC As Integer = 0) As Boolean
        Try
            ' When ColMultiRoomType has entries, NumberOfRoom lines are built for each type and
            ' nNumber is not consulted. These lines are appended even if the list already holds
            ' lines.
            If mvarColMultiRoomType.Count > 0 Then
                'Book Nhieu Loai Phong
                Dim objIn As BFOInHouseRoom
                Dim objRTypes As BFOReservMultiRoomType
                For Each objRTypes In mvarColMultiRoomType
                    ' j restarts at 1 for every type, so each type draws rooms from the start of
                    ' mCol. Two types of 2 rooms each both take mCol items 0 and 1.
                    For j As Integer = 1 To objRTypes.NumberOfRoom
                        objIn = New BFOInHouseRoom
                        objIn.ObjectParent = Me
                        objIn.DBWork = DBWork
                        objIn.DataIOMethod = DataIOMethod
                        objIn.Title = Title
                        objIn.Guest = New BFOGuest05.BFOGuest
                        objIn.Guest.DBWork = DBWork
                        objIn.Guest.DataIOMethod = DataIOMethod
                        objIn.Guest.GuestName = mvarGuest.GuestName
                        objIn.Guest.FistName = mvarGuest.FistName
                        objIn.Guest.Titles = mvarGuest.Titles
                        objIn.Guest.Agent = mvarGuest.Agent
                        objIn.Guest.Company = mvarGuest.Company
                        objIn.Guest.Country = mvarGuest.Country
                        objIn.Guest.GuestType = mvarGuest.GuestType
                        objIn.Guest.City = mvarGuest.City

                        objIn.ArrivalDate = mvarArrivalDate
                        objIn.DepartureDate = mvarDepartureDate
                        ' Discount is copied unrounded here, while the single-type branch rounds
                        ' it to 2 places.
                        objIn.Discount = mvarDiscounts

                        objIn.RoomType = objRTypes.RoomType
                        objIn.CutOfDate = mvarCutOfDate
                        ' The upgrade room type is set only when one is passed. Otherwise the line
                        ' keeps its default.
                        If mObjRoomUgr IsNot Nothing Then objIn.RoomTypeUgr = mObjRoomUgr
                        objIn.RateCode = mObjRateCode
                        objIn.Rate = Math.Round(objRTypes.Rate, 2)
                        objIn.Nights = mvarNighs
                        ' A type rate of 120 over 3 nights gives an amount of 360.
                        objIn.Amount = Math.Round(objIn.Rate * objIn.Nights, 2)

                        ' Each line gets a fresh room object, so no two lines share a room
                        ' instance, even when both point at the same room ID.
                        mObjRoom = New BLFOPhong05.BFOPhong
                        mObjRoom.DBWork = DBWork
                        ' j starts at 1 and runs up to mCol.Count, so every room in mCol is used
                        ' as Reservation. With 3 rooms in mCol and 4 requested, j = 1 to 3 get
                        ' the three rooms as Reservation, and j = 4 gets the third room as
                        ' WaitingList.
                        If j <= mCol.Count Then
                            'chon dc phong
                            mObjRoom.ID = mCol.Item(j - 1).ID
                            objIn.Status = BFOInHouseRoom.TypeStatusRoom.Reservation
                        Else
                            'Waiting List
                            mObjRoom.ID = mCol.Item(mCol.Count - 1).ID
                            objIn.Status = BFOInHouseRoom.TypeStatusRoom.WaitingList
                        End If
                        mObjRoom.Load()
                        objIn.Room = mObjRoom
                        objIn.CurrencyUnit = objIn.Room.DonViTienTe
                        objIn.Comments = Note
                        objIn.Specials = mvarCommentsSpecials
                        'Update to WalkIn
                        If bWalkIn Then
                            ' The room status is written at once through UpdateTrangThaiPhong.
                            ' This happens before the reservation is saved and outside any
                            ' transaction scope that Save opens later.
                            objIn.Room.TrangThai = BLFOPhong05.BFOPhong.TypeTrangThaiCoKhongKhach.Ban
                            objIn.Room.UpdateTrangThaiPhong(objIn.Room.TrangThai)
                        End If
                        objIn.PaymentMethod = mvarPaymentMethod
                        objIn.FlagType = FlagType
                        BSHotelSercurity.BSHSubFunctions.GetServeDate(objIn.TGTN, DBWork)
                        objIn.NguoiDung = mvarNguoiDung
                        mvarListInHouseRooms.Add(objIn)
                    Next
                Next
            Else
                Dim objIn As BFOInHouseRoom
                ' The loop starts at the current number of lines, so a repeat call only tops the
                ' list up to nNumber. With 2 lines already present and nNumber 5, it adds i = 2, 3
                ' and 4.
                For i As Integer = mvarListInHouseRooms.Count To nNumber - 1
                    objIn = New BFOInHouseRoom
                    objIn.ObjectParent = Me
                    objIn.DBWork = DBWork
                    objIn.DataIOMethod = DataIOMethod
                    objIn.Title = Title
                    objIn.ArrivalDate = mvarArrivalDate
                    objIn.DepartureDate = mvarDepartureDate
                    ' Discount is rounded to 2 places here, so 7.456 becomes 7.46.
                    objIn.Discount = Math.Round(mvarDiscounts, 2)
                    objIn.CutOfDate = mvarCutOfDate
                    ' CapDo counts on from nOCC and is 1-based. With nOCC 0 and i = 2, 3 and 4,
                    ' the lines get 3, 4 and 5.
                    objIn.CapDo = nOCC + i + 1
                    mObjRoom = New BLFOPhong05.BFOPhong
                    mObjRoom.DBWork = DBWork
                    ' Index i uses the i-th room in mCol while one exists. Past the end, the last
                    ' room in mCol is reused: as Reservation when bOverFull is set, and as
                    ' WaitingList otherwise. An empty mCol makes Item(-1) fail, so the outer catch
                    ' shows the error. Lines already added stay in the list.
                    If i <= mCol.Count - 1 Then
                        mObjRoom.ID = mCol.Item(i).ID
                        objIn.Status = BFOInHouseRoom.TypeStatusRoom.Reservation
                    Else
                        mObjRoom.ID = mCol.Item(mCol.Count - 1).ID
                        If bOverFull Then
                            objIn.Status = BFOInHouseRoom.TypeStatusRoom.Reservation
                        Else
                            objIn.Status = BFOInHouseRoom.TypeStatusRoom.WaitingList
                        End If
                    End If
                    mObjRoom.Load()
                    objIn.Room = mObjRoom
                    ' RoomType comes from the loaded room's Loai, so it follows the room picked
                    ' rather than any requested type.
                    objIn.RoomType = mObjRoom.Loai
                    If mObjRoomUgr IsNot Nothing Then objIn.RoomTypeUgr = mObjRoomUgr
                    ' The first line holds the same guest object as the reservation, so edits made
                    ' through either one show in both. Later lines get new guests that copy only
                    ' the name, title, agent, company, country, type and city.
                    If i = 0 Then
                        objIn.Guest = mvarGuest
                    Else
                        objIn.Guest = New BFOGuest05.BFOGuest
                        objIn.Guest.DBWork = DBWork
                        objIn.Guest.DataIOMethod = DataIOMethod
                        objIn.Guest.GuestName = mvarGuest.GuestName
                        objIn.Guest.FistName = mvarGuest.FistName
                        objIn.Guest.Titles = mvarGuest.Titles
                        objIn.Guest.Agent = mvarGuest.Agent
                        objIn.Guest.Company = mvarGuest.Company
                        objIn.Guest.Country = mvarGuest.Country
                        objIn.Guest.GuestType = mvarGuest.GuestType
                        objIn.Guest.City = mvarGuest.City
                    End If
                    ' The guest's TGTN is stamped on the first line too. That guest is the
                    ' reservation's own guest, so the header guest's TGTN changes as well.
                    BSHotelSercurity.BSHSubFunctions.GetServeDate(objIn.Guest.TGTN, DBWork)
                    objIn.RateCode = mObjRateCode
                    ' In the single-type branch every line gets the same reservation Rate. In the
                    ' multi-type branch each line takes its own type's Rate. The amount is rate
                    ' times nights, rounded to 2 places: a rate of 33.333 rounds to 33.33, and 3
                    ' nights give 99.99.
                    objIn.Rate = Math.Round(mvarRate, 2)
                    objIn.Nights = mvarNighs
                    objIn.Amount = Math.Round(objIn.Rate * objIn.Nights, 2)
                    ' CurrencyUnit is read from the room after it has loaded.
                    objIn.CurrencyUnit = objIn.Room.DonViTienTe
                    objIn.Comments = Note
                    objIn.Specials = mvarCommentsSpecials
                    If bWalkIn Then
                        objIn.Room.TrangThai = BLFOPhong05.BFOPhong.TypeTrangThaiCoKhongKhach.Ban
                        objIn.Room.UpdateTrangThaiPhong(objIn.Room.TrangThai)
                    End If
                    ' Adults, children and deposit are copied only for a single-room booking. With
                    ' several rooms, each line keeps the BFOInHouseRoom defaults for these.
                    If nNumber = 1 Then
                        objIn.Audults = mvarAudults
                        objIn.Childs = mvarChilds
                        objIn.Deposit = mvarGuest.Deposit
                    End If
                    objIn.FlagType = FlagType
                    objIn.PaymentMethod = mvarPaymentMethod
                    BSHotelSercurity.BSHSubFunctions.GetServeDate(objIn.TGTN, DBWork)
                    objIn.NguoiDung = mvarNguoiDung
                    mvarListInHouseRooms.Add(objIn)
                Next
            End If

            ' These are set even when no line was added, for example when the list already held
            ' nNumber lines.
            mvarListInHouseRooms.DBWork = DBWork
            mvarListInHouseRooms.DataIOMethod = DataIOMethod

            ' True is set only at the end. On an exception the function returns False after the
            ' message.
            CreateInHouseRooms = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Unlike CreateInHouseRooms, this method has no waiting-list or over-full fallback. An index
    ''' past the end of mCol throws, shows the message and ends the call, and the status passed in
    ''' Staus is given to every line.
    ''' </summary>
    Public Function CreateInHouseRoomsWalkIn(ByRef mCol As BLFOPhong05.BFOColPhongMini, ByVal bWalkIn As Boolean, ByRef mObjRoom As BLFOPhong05.BFOPhong, ByRef mColPhong As BLFOPhong05.BFOColPhong, ByRef Staus As BFOInHouseRoom.TypeStatusRoom, ByRef FlagType As BFOInHouseRoom.TypeFlag, Optional ByRef nNumber As Integer = 1, Optional ByRef mObjRoomUgr As BLFOPhong05.BFORoomType = Nothing) As Boolean
        Try
            If mvarColMultiRoomType.Count > 0 Then
                'Book Nhieu Loai Phong
                Dim objIn As BFOInHouseRoom
                Dim objRTypes As BFOReservMultiRoomType
                For Each objRTypes In mvarColMultiRoomType
                    ' j - 1 indexes mCol directly, so the largest NumberOfRoom decides how many
                    ' entries mCol needs.
                    For j As Integer = 1 To objRTypes.NumberOfRoom
                        objIn = New BFOInHouseRoom
                        objIn.ObjectParent = Me
                        objIn.DBWork = DBWork
                        objIn.DataIOMethod = DataIOMethod
                        objIn.Title = Title
                        objIn.Guest = New BFOGuest05.BFOGuest
                        objIn.Guest.DBWork = DBWork
                        objIn.Guest.DataIOMethod = DataIOMethod
                        objIn.Guest.GuestName = mvarGuest.GuestName
                        objIn.Guest.FistName = mvarGuest.FistName
                        objIn.Guest.Titles = mvarGuest.Titles
                        objIn.Guest.Agent = mvarGuest.Agent
                        objIn.Guest.Company = mvarGuest.Company
                        objIn.Guest.Country = mvarGuest.Country
                        objIn.Guest.GuestType = mvarGuest.GuestType
                        objIn.Guest.City = mvarGuest.City
                        objIn.ArrivalDate = mvarArrivalDate
                        objIn.DepartureDate = mvarDepartureDate
                        objIn.Discount = mvarDiscounts
                        objIn.Rate = Math.Round(objRTypes.Rate, 2)
                        objIn.Nights = mvarNighs
                        objIn.Amount = Math.Round(objIn.Rate * objIn.Nights, 2)

                        mObjRoom = New BLFOPhong05.BFOPhong
                        mObjRoom.DBWork = DBWork
                        ' Within each room type, the index into mCol restarts at 0, and every j
                        ' needs an entry in mCol.
                        mObjRoom.ID = mCol.Item(j - 1).ID
                        mObjRoom.Load()
                        objIn.Room = mObjRoom
                        ' RoomType comes from the multi-type entry, not from the loaded room.
                        objIn.RoomType = objRTypes.RoomType
                        If mObjRoomUgr IsNot Nothing Then objIn.RoomTypeUgr = mObjRoomUgr
                        objIn.CurrencyUnit = objIn.Room.DonViTienTe
                        ' The walk-in paths do not copy Specials.
                        objIn.Comments = Note
                        'Update to WalkIn
                        If bWalkIn Then
                            objIn.Room.TrangThai = BLFOPhong05.BFOPhong.TypeTrangThaiCoKhongKhach.Ban
                            objIn.Room.UpdateTrangThaiPhong(objIn.Room.TrangThai)
                        End If
                        objIn.PaymentMethod = mvarPaymentMethod
                        objIn.Status = Staus
                        objIn.FlagType = FlagType
                        ' Lines in this branch are also marked Assigned, but Confirmed is left at
                        ' its default.
                        objIn.StatusAssign = BFOInHouseRoom.TypeStatusAssign.Assigned
                        BSHotelSercurity.BSHSubFunctions.GetServeDate(objIn.TGTN, DBWork)
                        objIn.NguoiDung = mvarNguoiDung
                        ' This branch copies adults to every line, while the single-type branch
                        ' copies them only when nNumber is 1.
                        objIn.Audults = mvarAudults
                        mvarListInHouseRooms.Add(objIn)
                    Next
                Next
            Else
                Dim objIn As BFOInHouseRoom
                ' The loop starts at the current line count, so only the lines still missing up to
                ' nNumber are built, as in CreateInHouseRooms.
                For i As Integer = mvarListInHouseRooms.Count To nNumber - 1
                    objIn = New BFOInHouseRoom
                    objIn.ObjectParent = Me
                    objIn.DBWork = DBWork
                    objIn.DataIOMethod = DataIOMethod
                    objIn.Title = Title
                    objIn.ArrivalDate = mvarArrivalDate
                    objIn.DepartureDate = mvarDepartureDate
                    objIn.Discount = Math.Round(mvarDiscounts, 2)
                    ' The first line uses the room and guest objects passed in. Later lines use
                    ' mCol.Item(i), so mCol.Item(0) is never read here, and mCol needs an entry
                    ' for every later index.
                    If i = 0 Then
                        objIn.Room = mObjRoom
                        objIn.Guest = mvarGuest
                    Else
                        ' A new room object replaces mObjRoom for each later line, so after the
                        ' call the caller's variable holds the last room loaded.
                        mObjRoom = New BLFOPhong05.BFOPhong
                        mObjRoom.DBWork = DBWork
                        mObjRoom.ID = mCol.Item(i).ID
                        mObjRoom.Load()
                        objIn.Room = mObjRoom
                        objIn.Guest = New BFOGuest05.BFOGuest
                        objIn.Guest.DBWork = DBWork
                        objIn.Guest.DataIOMethod = DataIOMethod
                        objIn.Guest.GuestName = mvarGuest.GuestName
                        objIn.Guest.FistName = mvarGuest.FistName
                        objIn.Guest.Titles = mvarGuest.Titles
                        objIn.Guest.Agent = mvarGuest.Agent
                        objIn.Guest.Company = mvarGuest.Company
                        objIn.Guest.Country = mvarGuest.Country
                        objIn.Guest.GuestType = mvarGuest.GuestType
                        objIn.Guest.City = mvarGuest.City
                        BSHotelSercurity.BSHSubFunctions.GetServeDate(objIn.Guest.TGTN, DBWork)
                    End If
                    ' For the first line the type comes from the caller's room, and for later
                    ' lines from the room just loaded.
                    objIn.RoomType = mObjRoom.Loai
                    If mObjRoomUgr IsNot Nothing Then objIn.RoomTypeUgr = mObjRoomUgr
                    objIn.Rate = Math.Round(mvarRate, 2)
                    objIn.Nights = mvarNighs
                    objIn.Amount = Math.Round(objIn.Rate * objIn.Nights, 2)
                    objIn.CurrencyUnit = objIn.Room.DonViTienTe
                    objIn.Comments = Note
                    'Update to WalkIn
                    If bWalkIn Then
                        objIn.Room.TrangThai = BLFOPhong05.BFOPhong.TypeTrangThaiCoKhongKhach.Ban
                        objIn.Room.UpdateTrangThaiPhong(objIn.Room.TrangThai)
                    End If
                    objIn.Status = Staus
                    ' Walk-in lines are created already assigned and confirmed, with the status
                    ' supplied by the caller.
                    objIn.StatusAssign = BFOInHouseRoom.TypeStatusAssign.Assigned
                    If nNumber = 1 Then
                        objIn.Audults = mvarAudults
                        objIn.Childs = mvarChilds
                        objIn.Deposit = mvarGuest.Deposit
                    End If
                    objIn.PaymentMethod = mvarPaymentMethod
                    objIn.FlagType = FlagType
                    ' Only this single-type walk-in branch copies the package onto the line.
                    objIn.Package = mvarPackages
                    BSHotelSercurity.BSHSubFunctions.GetServeDate(objIn.TGTN, DBWork)
                    objIn.NguoiDung = mvarNguoiDung
                    objIn.Confirmed = True
                    mvarListInHouseRooms.Add(objIn)
                Next
            End If
            mvarListInHouseRooms.DBWork = DBWork
            mvarListInHouseRooms.DataIOMethod = DataIOMethod

            CreateInHouseRoomsWalkIn = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Rooms come from a vacancy search that runs here for each type, not from a list passed in.
    ''' mColPhong is consulted only for the over-full fallback.
    ''' </summary>
    Public Function CreateInHouseRoomsGroup(ByRef bOverFull As Boolean, ByVal nStartCode As Integer, ByRef mColPhong As BLFOPhong05.BFOColPhong, ByRef Staus As BFOInHouseRoom.TypeStatusRoom, ByRef FlagType As BFOInHouseRoom.TypeFlag, Optional ByRef nNumber As Integer = 1, Optional ByRef mObjRoomUgr As BLFOPhong05.BFORoomType = Nothing, Optional ByRef mColLoaiPhong As BLFOPhong05.BFOColRoomType = Nothing) As Boolean
        Try
            ' Group lines are built only from ColMultiRoomType. When that list is empty, nothing
            ' is added and the call still returns True.
            If mvarColMultiRoomType.Count > 0 Then
                'Book Nhieu Loai Phong
                Dim objIn As BFOInHouseRoom
                Dim objRTypes As BFOReservMultiRoomType
                Dim iNum As Integer
                For Each objRTypes In mvarColMultiRoomType
                    Dim mCol As New BLFOPhong05.BFOColPhongMini
                    mCol.DBWork = DBWork
                    ' The range ends one second before departure, so a stay that begins at the
                    ' departure moment does not block the room. Each room type gets its own
                    ' vacancy list.
                    mCol.LoadAllVacant(mvarArrivalDate, mvarDepartureDate.AddSeconds(-1), objRTypes.RoomType.ID)
                    For j As Integer = 1 To objRTypes.NumberOfRoom
                        ' iNum is declared outside the type loop and never reset, so it numbers
                        ' lines across all types.
                        iNum += 1
                        objIn = New BFOInHouseRoom
                        objIn.ObjectParent = Me
                        objIn.DBWork = DBWork
                        objIn.DataIOMethod = DataIOMethod
                        objIn.Title = Title
                        objIn.Guest = New BFOGuest05.BFOGuest
                        objIn.Guest.DBWork = DBWork
                        objIn.Guest.DataIOMethod = DataIOMethod
                        objIn.Guest.GuestName = mvarGuest.GuestName
                        objIn.Guest.FistName = mvarGuest.FistName
                        objIn.Guest.Titles = mvarGuest.Titles
                        objIn.Guest.Agent = mvarGuest.Agent
                        objIn.Guest.Company = mvarGuest.Company
                        objIn.Guest.Country = mvarGuest.Country
                        objIn.Guest.GuestType = mvarGuest.GuestType
                        objIn.Guest.City = mvarGuest.City
                        objIn.ArrivalDate = mvarArrivalDate
                        objIn.DepartureDate = mvarDepartureDate
                        ' Of the two group methods, only this one copies the cut-off date onto its
                        ' lines. The _Waiting form leaves it at the line default.
                        objIn.CutOfDate = mvarCutOfDate
                        objIn.Discount = mvarDiscounts
                        objIn.RoomType = objRTypes.RoomType
                        If mObjRoomUgr IsNot Nothing Then objIn.RoomTypeUgr = mObjRoomUgr
                        objIn.Rate = Math.Round(objRTypes.Rate, 2)
                        objIn.Nights = mvarNighs
                        objIn.Amount = Math.Round(objIn.Rate * objIn.Nights, 2)
                        Dim nIDPhong As Integer
                        Try
                            ' The j-th vacant room of this type is used while the list still has
                            ' one. If the lookup fails because the list is short, the catch takes
                            ' the type's default room from the full room list when bOverFull is
                            ' set, or otherwise reuses the last vacant room. An empty vacancy list
                            ' with bOverFull off fails again and ends the whole call.
                            nIDPhong = mCol(j - 1).ID
                        Catch ee As Exception
                            If bOverFull Then
                                nIDPhong = mColPhong.GetDefaultByLoai(objRTypes.RoomType.ID, False).ID
                            Else
                                nIDPhong = mCol.Item(mCol.Count - 1).ID
                            End If
                        End Try
                        ' The line's own Room object gets the chosen ID and is loaded in place. No
                        ' separate room object is created here.
                        objIn.Room.ID = nIDPhong
                        objIn.Room.DBWork = DBWork
                        objIn.Room.Load()
                        ' CapDo keeps counting across all room types, starting after nStartCode.
                        ' With nStartCode 100 and types of 2 and 3 rooms, the lines get 101 to
                        ' 105.
                        objIn.CapDo = nStartCode + iNum
                        objIn.CurrencyUnit = objIn.Room.DonViTienTe
                        objIn.Comments = Note
                        objIn.Status = Staus
                        ' Every group line starts with one adult and no children, whatever the
                        ' reservation header says.
                        objIn.Audults = 1
                        objIn.Childs = BFOInHouseRoom.typeChilds.None
                        objIn.PaymentMethod = mvarPaymentMethod
                        objIn.FlagType = FlagType
                        BSHotelSercurity.BSHSubFunctions.GetServeDate(objIn.TGTN, DBWork)
                        objIn.NguoiDung = mvarNguoiDung
                        mvarListInHouseRooms.Add(objIn)
                    Next
                Next
            End If

            ' The collection gets the connection and IO method after the lines are added, so its
            ' own later loads or saves use the same database.
            mvarListInHouseRooms.DBWork = DBWork
            mvarListInHouseRooms.DataIOMethod = DataIOMethod

            CreateInHouseRoomsGroup = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Unlike CreateInHouseRoomsGroup, this method runs no vacancy search. Rooms come from the
    ''' mColMini passed in, and every line ends on the waiting list.
    ''' </summary>
    Public Function CreateInHouseRoomsGroup_Waiting(ByRef bOverFull As Boolean, ByVal nStartCode As Integer, ByRef mColPhong As BLFOPhong05.BFOColPhong, ByRef Staus As BFOInHouseRoom.TypeStatusRoom, ByRef FlagType As BFOInHouseRoom.TypeFlag, Optional ByRef nNumber As Integer = 1, Optional ByRef mColLoaiPhong As BLFOPhong05.BFOColRoomType = Nothing, Optional ByRef mColMini As BLFOPhong05.BFOColPhongMini = Nothing) As Boolean
        'Neu OverFull thi chon phong trong hang cho
        Try
            If mvarColMultiRoomType.Count > 0 Then
                'Book Nhieu Loai Phong
                Dim objIn As BFOInHouseRoom
                Dim objRTypes As BFOReservMultiRoomType
                Dim iNum As Integer
                For Each objRTypes In mvarColMultiRoomType
                    For j As Integer = 1 To objRTypes.NumberOfRoom
                        iNum += 1
                        objIn = New BFOInHouseRoom
                        objIn.ObjectParent = Me
                        objIn.DBWork = DBWork
                        objIn.DataIOMethod = DataIOMethod
                        objIn.Title = Title
                        objIn.Guest = New BFOGuest05.BFOGuest
                        objIn.Guest.DBWork = DBWork
                        objIn.Guest.DataIOMethod = DataIOMethod
                        objIn.Guest.GuestName = mvarGuest.GuestName
                        objIn.Guest.FistName = mvarGuest.FistName
                        objIn.Guest.Titles = mvarGuest.Titles
                        objIn.Guest.Agent = mvarGuest.Agent
                        objIn.Guest.Company = mvarGuest.Company
                        objIn.Guest.Country = mvarGuest.Country
                        objIn.Guest.GuestType = mvarGuest.GuestType
                        objIn.Guest.City = mvarGuest.City
                        objIn.ArrivalDate = mvarArrivalDate
                        objIn.DepartureDate = mvarDepartureDate
                        objIn.Discount = mvarDiscounts
                        objIn.RoomType = objRTypes.RoomType
                        objIn.Rate = Math.Round(objRTypes.Rate, 2)
                        objIn.Nights = mvarNighs
                        objIn.Amount = Math.Round(objIn.Rate * objIn.Nights, 2)
                        Dim nIDPhong As Integer

                        Try
                            ' The room is the default room of this type taken from mColMini. If
                            ' mColMini is Nothing or has none, the catch falls back to the full
                            ' room list when bOverFull is set, or to the last room of mColMini
                            ' otherwise.
                            nIDPhong = mColMini.GetDefaultByLoai(objRTypes.RoomType.ID, False).ID
                        Catch ex As Exception
                            If bOverFull Then
                                nIDPhong = mColPhong.GetDefaultByLoai(objRTypes.RoomType.ID, False).ID
                            Else
                                nIDPhong = mColMini.Item(mColMini.Count - 1).ID
                            End If
                        End Try

                        objIn.Room.ID = nIDPhong
                        objIn.Room.DBWork = DBWork
                        objIn.Room.Load()
                        ' Numbering works as in CreateInHouseRoomsGroup. With nStartCode 0 and one
                        ' type of 3 rooms, the lines get 1, 2 and 3.
                        objIn.CapDo = nStartCode + iNum
                        objIn.CurrencyUnit = objIn.Room.DonViTienTe
                        objIn.Comments = Note
                        objIn.Status = Staus
                        ' Adults come from the header here, while CreateInHouseRoomsGroup sets
                        ' every line to 1.
                        objIn.Audults = mvarAudults
                        objIn.PaymentMethod = mvarPaymentMethod
                        objIn.FlagType = FlagType
                        BSHotelSercurity.BSHSubFunctions.GetServeDate(objIn.TGTN, DBWork)
                        objIn.NguoiDung = mvarNguoiDung

                        ' Whatever status the caller passes in Staus, every line built here ends
                        ' as WaitingList and UnAssign, because these assignments come last.
                        objIn.Status = BFOInHouseRoom.TypeStatusRoom.WaitingList
                        objIn.StatusAssign = BFOInHouseRoom.TypeStatusAssign.UnAssign
                        mvarListInHouseRooms.Add(objIn)
                    Next
                Next
            End If

            mvarListInHouseRooms.DBWork = DBWork
            mvarListInHouseRooms.DataIOMethod = DataIOMethod

            CreateInHouseRoomsGroup_Waiting = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Ignores ColMultiRoomType and the current line count, so every call appends nNumber more
    ''' lines, all pointing at mObjRoom.
    ''' </summary>
    Public Function CreateInHouseRooms1(ByRef mObjRoom As BLFOPhong05.BFOPhong, ByRef mColPhong As BLFOPhong05.BFOColPhong, ByRef Staus As BFOInHouseRoom.TypeStatusRoom, ByRef FlagType As BFOInHouseRoom.TypeFlag, Optional ByRef nNumber As Integer = 1) As Boolean
        Try
            Dim objIn As BFOInHouseRoom
            ' With nNumber 0 or less, the loop does not run and the call returns True with nothing
            ' added.
            For i As Integer = 0 To nNumber - 1
                objIn = New BFOInHouseRoom
                objIn.ObjectParent = Me
                objIn.DBWork = DBWork
                objIn.DataIOMethod = DataIOMethod
                objIn.Title = Title
                objIn.ArrivalDate = mvarArrivalDate
                objIn.DepartureDate = mvarDepartureDate
                objIn.Discount = Math.Round(mvarDiscounts, 2)
                objIn.RoomType = mObjRoom.Loai
                ' All nNumber lines share the one mObjRoom object. Each line gets its own copied
                ' guest.
                objIn.Room = mObjRoom
                objIn.Guest = New BFOGuest05.BFOGuest
                objIn.Guest.DBWork = DBWork
                objIn.Guest.DataIOMethod = DataIOMethod
                objIn.Guest.GuestName = mvarGuest.GuestName
                objIn.Guest.FistName = mvarGuest.FistName
                objIn.Guest.Titles = mvarGuest.Titles
                objIn.Guest.Agent = mvarGuest.Agent
                objIn.Guest.Company = mvarGuest.Company
                objIn.Guest.Country = mvarGuest.Country
                objIn.Guest.GuestType = mvarGuest.GuestType
                objIn.Guest.City = mvarGuest.City
                BSHotelSercurity.BSHSubFunctions.GetServeDate(objIn.Guest.TGTN, DBWork)
                ' Every line gets the reservation rate rounded to 2 places and an amount equal to
                ' rate times nights.
                objIn.Rate = Math.Round(mvarRate, 2)
                objIn.Nights = mvarNighs
                objIn.Amount = Math.Round(objIn.Rate * objIn.Nights, 2)
                objIn.CurrencyUnit = objIn.Room.DonViTienTe
                objIn.Comments = Note
                objIn.Status = Staus
                objIn.FlagType = FlagType
                BSHotelSercurity.BSHSubFunctions.GetServeDate(objIn.TGTN, DBWork)
                objIn.PaymentMethod = mvarPaymentMethod
                objIn.NguoiDung = mvarNguoiDung
                mvarListInHouseRooms.Add(objIn)
            Next
            mvarListInHouseRooms.DBWork = DBWork
            mvarListInHouseRooms.DataIOMethod = DataIOMethod

            CreateInHouseRooms1 = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' An empty list passes the check. A line whose Room is Nothing throws, shows the message and
    ''' returns False.
    ''' </summary>
    Friend Function CheckValidInHouse(ByRef mObj As BFOInHouseRoom) As Boolean
        Try
            For Each objI As BFOInHouseRoom In mvarListInHouseRooms
                ' The first line with a room ID of 0 fails the check.
                If objI.Room.ID = 0 Then
                    CheckValidInHouse = False
                    Exit Function
                End If
            Next
            CheckValidInHouse = True
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Shared Function GetMaxID(ByRef DBW As SqlClient.SqlConnection) As Integer
        Try
            Dim objCmd As New SqlClient.SqlCommand
            Dim mySQL As String
            mySQL = "DATA_FOReservation_GetMaxID"
            objCmd.CommandText = mySQL
            objCmd.Connection = DBW
            objCmd.CommandType = CommandType.StoredProcedure
            Dim nRes As Object
            ' The scalar converts to Integer on assignment.
            nRes = objCmd.ExecuteScalar
            If Not IsDBNull(nRes) AndAlso nRes IsNot Nothing Then
                ' Returns 0 when the procedure gives NULL, and -1 on error.
                GetMaxID = nRes
            End If
            GetMaxID = GetMaxID
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), "Get Max ID", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GetMaxID = -1
        End Try
    End Function
    Public Shared Function CheckVacantRoom(ByRef DBW As SqlClient.SqlConnection, ByRef dArr As Date, ByRef dDep As Date, Optional ByVal nIDRoomType As Integer = 0) As Integer
        Try
            Dim mCol As New BLFOPhong05.BFOColPhongMini
            mCol.DBWork = DBW
            ' dDep is copied before it is adjusted, so the caller's ByRef date is unchanged. dArr
            ' is passed with its time removed.
            Dim dDe As Date = dDep
            ' The search window ends at 23:59:59 on the day before departure, so a room that frees
            ' up on the departure day counts as vacant. For example, arrival on day 10 at 14:00
            ' and departure on day 12 search from day 10 00:00 to day 11 23:59:59.
            dDe = dDe.AddDays(-1).Date
            dDe = dDe.Add(New TimeSpan(23, 59, 59))
            ' A room type of 0 is passed through unchanged to LoadAllVacant. The result is the
            ' number of vacant rooms, or -1 when loading fails, so callers must not treat -1 as a
            ' count.
            mCol.LoadAllVacant(dArr.Date, dDe, nIDRoomType)
            ' An empty result gives 0, so 0 means no room of the type is free over the window.
            CheckVacantRoom = mCol.Count
        Catch e As Exception
            MessageBox.Show(e.Message.ToString(), "Get Vacant Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
            CheckVacantRoom = -1
        End Try
    End Function
    ''' <summary>
    ''' The steps run as separate commands with no shared transaction. An error part way through
    ''' leaves the earlier changes in place and returns False.
    ''' </summary>
    Public Shared Function CancelGroup(ByVal DBW As SqlClient.SqlConnection, ByVal nIDGroup As Integer, ByVal mObjUserLogIn As BNH_SECURYTY05.BSNguoiDung, Optional ByVal sError As String = "", Optional ByVal sActionName As String = "") As Boolean
        Try
            ' The reservation is not loaded. Only its ID, status, user and connection are set,
            ' because the cancel touches the database through ID-based updates alone.
            Dim mObj As New BFOInHouseRoom05.BFOReservation
            mObj.DBWork = DBW
            mObj.DataIOMethod = BNHDatabeseIOMethod.LoadFromDatabase
            mObj.ID = nIDGroup
            mObj.Status = BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Cancel
            mObj.NguoiDung = mObjUserLogIn
            mObj.DBWork = DBW
            Dim arrListIDs As New ArrayList
            ' The room-line IDs are collected before any status change. UpdateTrangThaiInHouse
            ' below moves those lines out of Reservation, so a lookup made afterwards by that
            ' status would find none and no per-room trace would be written.
            BFOInHouseRoom05.BFOInHouseMini.GetIDByParent(DBW, nIDGroup, arrListIDs, BFOInHouseRoom.TypeStatusRoom.Reservation)

            mObj.UpdateTrangThai(BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Cancel)
            ' Only room lines still in Reservation status are cancelled. Lines already checked in,
            ' checked out or on the waiting list keep their status even though the group header
            ' becomes Cancel.
            mObj.UpdateTrangThaiInHouse(BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Cancel, mObj.ID, BFOInHouseRoom.TypeStatusRoom.Reservation)
            ' This action row is written directly, without checking any IsSpyAction flag.
            Dim objTrc As New BSTheoDoiHanhDong
            objTrc.DBWork = mObj.DBWork
            objTrc.DataIOMethod = mObj.DataIOMethod
            objTrc.Parent = mObj.NguoiDung
            objTrc.ObjectID = mObj.ID
            objTrc.ActionID = 10
            objTrc.TableID = 39
            BSHotelSercurity.BSHSubFunctions.GetServeDate(objTrc.NgayThang, mObj.DBWork)
            objTrc.Save()
            ' One BSTraceInHouse row is written for each room-line ID collected before the status
            ' updates.
            Dim nIDInHome As Integer = 0
            For ix As Integer = 0 To arrListIDs.Count - 1
                nIDInHome = CInt(arrListIDs.Item(ix))
                Dim objTraceAction As New BSTraceInHouse
                objTraceAction.DBWork = DBW
                objTraceAction.ObjectID = nIDInHome
                objTraceAction.ActionCode = BSTraceInHouse.TypeActionCode.Cancel
                ' A non-blank sActionName is trimmed and used as the trace text. When it is blank,
                ' the trace object supplies its own name through GetActionName.
                If sActionName.Trim() <> "" Then
                    objTraceAction.ActionName = sActionName.Trim()
                Else
                    objTraceAction.GetActionName()
                End If
                ' UserName is read from mObjUserLogIn, which must not be Nothing whenever at least
                ' one room line was collected.
                objTraceAction.UserName = mObjUserLogIn.UserName
                ' Every per-room trace reuses the time stamp of the group audit row, so the group
                ' record and its room records carry the same time.
                objTraceAction.TGTN = objTrc.NgayThang
                ' Traces are saved one at a time. An error stops the loop, and the traces already
                ' saved stay written.
                objTraceAction.Save()
            Next
            CancelGroup = True

        Catch e As Exception
            sError = e.Message
            ' No message is shown here, so callers see only False.
            CancelGroup = False
        End Try
    End Function
#End Region

End Class
