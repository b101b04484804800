' Holds a set of earlier booking values as read-write properties, each backed by a private field.
' Getters return the field and setters overwrite it, with no checks or conversions. The
' constructor gives most fields a known start: empty strings, 0, False, and BNH_MIN_DATE for both
' dates. Fields it does not list keep .NET defaults, so _OldCompanyAgentName starts as Nothing
' rather than an empty string. Nothing here touches the database, so the values mean only what the
' code that sets them puts in.
Imports BFOInHouseRoom05.BFOInHouseRoom
Imports System.Data.SqlClient
Imports System.Transactions

''' <summary>
''' Adds no overrides to BLData60.BNHBaseDataClass; its members are fields, properties and the
''' constructor.
''' </summary>
Public Class BFOInHouseOldValue
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' The mvar prefix names the field behind the property with the same name minus the prefix, for
    ''' example mvarOldSo behind OldSo.
    ''' </summary>
    Private mvarOldSo As String
    Private mvarOldGuestTitle As String
    Private mvarOldArrival, mvarOldDeparrture As Date
    Private mvarOldRate As Double
    Private mvarOldComments As String
    Private mvarOldGuestFisrtName As String
    Private mvarOldGuestLastName As String
    Private mvarOldCompany As String
    Private mvarOldAgent As String
    Private mvarOldRateCode As String
    Private mvarOldAudult As Integer
    Private mvarOldChildrent As Integer
    Private mvarOldCheckOutTime As String
    Private mvarOldCheckInTime As String
    Private mvarOldRoomType As String
    Private mvarOldRoomTypeUgr As String
    Private mvarOldPaymentMethod As String
    Private mvarOldFixRate As Boolean
    Private mvarOldDis As Double
    Private mvarOldFlyArrival As String
    Private mvarOldFlyDeparture As String
    Private mvarOldDeposit As Double
    Private mvarOldPrintRate As Boolean
    Private mvarOldHouseUse As Boolean
    Private mvarOldNoPost As Boolean
    Private mvarOldComplimentary As Boolean
    Private mvarOldPakacges As String
    ''' <summary>
    ''' mvarResType, mvarResSource and mvarResMarket are separate from the mvarOldRes fields below.
    ''' So ResType and OldResType read and write different fields, and setting one leaves the other
    ''' unchanged.
    ''' </summary>
    Private mvarResType As String
    Private mvarResSource As String
    Private mvarResMarket As String

    Private mvarOldParentMe As Integer
    Private mvarOldGroupMaster As Integer
    Private mvarOldSpecials As String
    Private mvarOldSpecial As String
    Private mvarOldGuestPassport As String
    Private mvarOldGuestID As Integer
    Private mvarOldGuestCompanyID As Integer
    Private mvarOldGuestAgentID As Integer
    Private mvarOldGroupCode As String
    Private mvarOldPackageCodes As String
    Private mvarOldSpecialCode As String

    Private mvarOldResType As String
    Private mvarOldResSource As String
    Private mvarOldResMarket As String
    Private mvarOldResOrigin As String
    Private mvarOldResBookBy As String
    Private mvarOldResBookTel As String
    Private mvarOldBookEmail As String
    Private mvarOldRateRef As Double
    ''' <summary>
    ''' Backs the public OldDeposite and is separate from mvarOldDeposit, which backs the private
    ''' OldDeposit. The two values never mirror each other. New does not set it, so it starts at the
    ''' Double default of 0.
    ''' </summary>
    Private mvarOldDeposite As Double
    Private mvarOldResChanel As String

    ''' <summary>
    ''' mvarOldIsNet, mvarOldDoNotMove and mvarOldConfirmed are not set in New, so they start False.
    ''' </summary>
    Private mvarOldIsNet As Boolean
    Private mvarOldDoNotMove As Boolean
    Private mvarOldConfirmed As Boolean

    Public Property OldConfirmed() As Boolean
        Get
            Return mvarOldConfirmed
        End Get
        Set(ByVal value As Boolean)
            mvarOldConfirmed = value
        End Set
    End Property


    ''' <summary>
    ''' New sets neither field, so the agent id starts at 0 and the name at Nothing. VB's = treats
    ''' Nothing and "" as equal, but calling a String method on the name before a set throws
    ''' NullReferenceException.
    ''' </summary>
    Private _OldCompanyAgent As Integer
    Private _OldCompanyAgentName As String

    Public Property OldCompanyAgent() As Integer
        Get
            Return _OldCompanyAgent
        End Get
        Set(ByVal value As Integer)
            _OldCompanyAgent = value
        End Set
    End Property

    Public Property OldCompanyAgentName() As String
        Get
            Return _OldCompanyAgentName
        End Get
        Set(ByVal value As String)
            _OldCompanyAgentName = value
        End Set
    End Property


    Public Property OldIsNet() As Boolean
        Get
            Return mvarOldIsNet
        End Get
        Set(ByVal value As Boolean)
            mvarOldIsNet = value
        End Set
    End Property

    Public Property OldDeposite() As Double
        Get
            ' Assigning to the property name instead of writing Return gives the same result; the
            ' getters below use the same form.
            OldDeposite = mvarOldDeposite
        End Get
        Set(ByVal Value As Double)
            mvarOldDeposite = Value
        End Set
    End Property
    Public Property OldRateRef() As Double
        Get
            OldRateRef = mvarOldRateRef
        End Get
        Set(ByVal Value As Double)
            mvarOldRateRef = Value
        End Set
    End Property
    ''' <summary>
    ''' The public name is OldResBookEmail but the field is mvarOldBookEmail, the only mvar field
    ''' whose name does not match its property.
    ''' </summary>
    Public Property OldResBookEmail() As String
        Get
            OldResBookEmail = mvarOldBookEmail
        End Get
        Set(ByVal Value As String)
            mvarOldBookEmail = Value
        End Set
    End Property
    Public Property OldResBookTel() As String
        Get
            OldResBookTel = mvarOldResBookTel
        End Get
        Set(ByVal Value As String)
            mvarOldResBookTel = Value
        End Set
    End Property
    Public Property OldResOrigin() As String
        Get
            OldResOrigin = mvarOldResOrigin
        End Get
        Set(ByVal Value As String)
            mvarOldResOrigin = Value
        End Set
    End Property
    Public Property OldResChanel() As String
        Get
            OldResChanel = mvarOldResChanel
        End Get
        Set(ByVal Value As String)
            mvarOldResChanel = Value
        End Set
    End Property
    Public Property OldResMarket() As String
        Get
            OldResMarket = mvarOldResMarket
        End Get
        Set(ByVal Value As String)
            mvarOldResMarket = Value
        End Set
    End Property
    Public Property OldResSource() As String
        Get
            OldResSource = mvarOldResSource
        End Get
        Set(ByVal Value As String)
            mvarOldResSource = Value
        End Set
    End Property
    Public Property OldResType() As String
        Get
            OldResType = mvarOldResType
        End Get
        Set(ByVal Value As String)
            mvarOldResType = Value
        End Set
    End Property

    Public Property OldSpecialCode() As String
        Get
            OldSpecialCode = mvarOldSpecialCode
        End Get
        Set(ByVal Value As String)
            mvarOldSpecialCode = Value
        End Set
    End Property
    Public Property OldPackageCodes() As String
        Get
            OldPackageCodes = mvarOldPackageCodes
        End Get
        Set(ByVal Value As String)
            mvarOldPackageCodes = Value
        End Set
    End Property
    Public Property OldGroupCode() As String
        Get
            OldGroupCode = mvarOldGroupCode
        End Get
        Set(ByVal Value As String)
            mvarOldGroupCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Backed by mvarResMarket, not mvarOldResMarket, and likewise ResSource and ResType below.
    ''' </summary>
    Public Property ResMarket() As String
        Get
            ResMarket = mvarResMarket
        End Get
        Set(ByVal Value As String)
            mvarResMarket = Value
        End Set
    End Property
    Public Property ResSource() As String
        Get
            ResSource = mvarResSource
        End Get
        Set(ByVal Value As String)
            mvarResSource = Value
        End Set
    End Property

    Public Property OldGuestAgentID() As Integer
        Get
            OldGuestAgentID = mvarOldGuestAgentID
        End Get
        Set(ByVal Value As Integer)
            mvarOldGuestAgentID = Value
        End Set
    End Property
    Public Property OldGuestCompanyID() As Integer
        Get
            OldGuestCompanyID = mvarOldGuestCompanyID
        End Get
        Set(ByVal Value As Integer)
            mvarOldGuestCompanyID = Value
        End Set
    End Property
    Public Property OldGuestID() As Integer
        Get
            OldGuestID = mvarOldGuestID
        End Get
        Set(ByVal Value As Integer)
            mvarOldGuestID = Value
        End Set
    End Property
    Public Property OldGuestPassport() As String
        Get
            OldGuestPassport = mvarOldGuestPassport
        End Get
        Set(ByVal Value As String)
            mvarOldGuestPassport = Value
        End Set
    End Property
    Public Property OldResBookBy() As String
        Get
            OldResBookBy = mvarOldResBookBy
        End Get
        Set(ByVal Value As String)
            mvarOldResBookBy = Value
        End Set
    End Property
    Public Property OldSpecial() As String
        Get
            OldSpecial = mvarOldSpecial
        End Get
        Set(ByVal Value As String)
            mvarOldSpecial = Value
        End Set
    End Property
    Public Property OldSpecials() As String
        Get
            OldSpecials = mvarOldSpecials
        End Get
        Set(ByVal Value As String)
            mvarOldSpecials = Value
        End Set
    End Property
    Public Property OldGroupMaster() As Integer
        Get
            OldGroupMaster = mvarOldGroupMaster
        End Get
        Set(ByVal Value As Integer)
            mvarOldGroupMaster = Value
        End Set
    End Property
    Public Property OldParentMe() As Integer
        Get
            OldParentMe = mvarOldParentMe
        End Get
        Set(ByVal Value As Integer)
            mvarOldParentMe = Value
        End Set
    End Property

    Public Property ResType() As String
        Get
            ResType = mvarResType
        End Get
        Set(ByVal Value As String)
            mvarResType = Value
        End Set
    End Property

    Public Property OldPakacges() As String
        Get
            OldPakacges = mvarOldPakacges
        End Get
        Set(ByVal Value As String)
            mvarOldPakacges = Value
        End Set
    End Property

    Public Property OldComplimentary() As Boolean
        Get
            OldComplimentary = mvarOldComplimentary
        End Get
        Set(ByVal Value As Boolean)
            mvarOldComplimentary = Value
        End Set
    End Property

    Public Property OldNoPost() As Boolean
        Get
            OldNoPost = mvarOldNoPost
        End Get
        Set(ByVal Value As Boolean)
            mvarOldNoPost = Value
        End Set
    End Property

    Public Property OldHouseUse() As Boolean
        Get
            OldHouseUse = mvarOldHouseUse
        End Get
        Set(ByVal Value As Boolean)
            mvarOldHouseUse = Value
        End Set
    End Property

    Public Property OldPrintRate() As Boolean
        Get
            OldPrintRate = mvarOldPrintRate
        End Get
        Set(ByVal Value As Boolean)
            mvarOldPrintRate = Value
        End Set
    End Property

    ''' <summary>
    ''' Private, so only this class can read or set it; the public deposit value is OldDeposite,
    ''' which has its own field.
    ''' </summary>
    Private Property OldDeposit() As Double
        Get
            OldDeposit = mvarOldDeposit
        End Get
        Set(ByVal Value As Double)
            mvarOldDeposit = Value
        End Set
    End Property

    Public Property OldFlyDeparture() As String
        Get
            OldFlyDeparture = mvarOldFlyDeparture
        End Get
        Set(ByVal Value As String)
            mvarOldFlyDeparture = Value
        End Set
    End Property

    ''' <summary>
    ''' Private, unlike the public OldFlyDeparture, so outside code can reach the departure flight
    ''' value but not the arrival one.
    ''' </summary>
    Private Property OldFlyArrival() As String
        Get
            OldFlyArrival = mvarOldFlyArrival
        End Get
        Set(ByVal Value As String)
            mvarOldFlyArrival = Value
        End Set
    End Property

    Public Property OldDis() As Double
        Get
            OldDis = mvarOldDis
        End Get
        Set(ByVal Value As Double)
            mvarOldDis = Value
        End Set
    End Property

    Public Property OldFixRate() As Boolean
        Get
            OldFixRate = mvarOldFixRate
        End Get
        Set(ByVal Value As Boolean)
            mvarOldFixRate = Value
        End Set
    End Property

    Public Property OldPaymentMethod() As String
        Get
            OldPaymentMethod = mvarOldPaymentMethod
        End Get
        Set(ByVal Value As String)
            mvarOldPaymentMethod = Value
        End Set
    End Property

    Public Property OldRoomTypeUgr() As String
        Get
            OldRoomTypeUgr = mvarOldRoomTypeUgr
        End Get
        Set(ByVal Value As String)
            mvarOldRoomTypeUgr = Value
        End Set
    End Property

    Public Property OldRoomType() As String
        Get
            OldRoomType = mvarOldRoomType
        End Get
        Set(ByVal Value As String)
            mvarOldRoomType = Value
        End Set
    End Property

    ''' <summary>
    ''' Check-in and check-out times are kept as strings, unlike the Date fields, so nothing parses
    ''' or checks their format.
    ''' </summary>
    Public Property OldCheckInTime() As String
        Get
            OldCheckInTime = mvarOldCheckInTime
        End Get
        Set(ByVal Value As String)
            mvarOldCheckInTime = Value
        End Set
    End Property

    Public Property OldCheckOutTime() As String
        Get
            OldCheckOutTime = mvarOldCheckOutTime
        End Get
        Set(ByVal Value As String)
            mvarOldCheckOutTime = Value
        End Set
    End Property

    Public Property OldChildrent() As Integer
        Get
            OldChildrent = mvarOldChildrent
        End Get
        Set(ByVal Value As Integer)
            mvarOldChildrent = Value
        End Set
    End Property

    Public Property OldAudult() As Integer
        Get
            OldAudult = mvarOldAudult
        End Get
        Set(ByVal Value As Integer)
            mvarOldAudult = Value
        End Set
    End Property

    Public Property OldAgent() As String
        Get
            OldAgent = mvarOldAgent
        End Get
        Set(ByVal Value As String)
            mvarOldAgent = Value
        End Set
    End Property
    Public Property OldCompany() As String
        Get
            OldCompany = mvarOldCompany
        End Get
        Set(ByVal Value As String)
            mvarOldCompany = Value
        End Set
    End Property
    Public Property OldGuestLastName() As String
        Get
            OldGuestLastName = mvarOldGuestLastName
        End Get
        Set(ByVal Value As String)
            mvarOldGuestLastName = Value
        End Set
    End Property
    Public Property OldGuestFisrtName() As String
        Get
            OldGuestFisrtName = mvarOldGuestFisrtName
        End Get
        Set(ByVal Value As String)
            mvarOldGuestFisrtName = Value
        End Set
    End Property
    Public Property OldRateCode() As String
        Get
            OldRateCode = mvarOldRateCode
        End Get
        Set(ByVal Value As String)
            mvarOldRateCode = Value
        End Set
    End Property
    Public Property OldComments() As String
        Get
            OldComments = mvarOldComments
        End Get
        Set(ByVal Value As String)
            mvarOldComments = Value
        End Set
    End Property
    Public Property OldRate() As Double
        Get
            OldRate = mvarOldRate
        End Get
        Set(ByVal Value As Double)
            mvarOldRate = Value
        End Set
    End Property
    ''' <summary>
    ''' New sets this to BNH_MIN_DATE, so an instance never given a departure carries that value.
    ''' </summary>
    Public Property OldDeparrture() As Date
        Get
            OldDeparrture = mvarOldDeparrture
        End Get
        Set(ByVal Value As Date)
            mvarOldDeparrture = Value
        End Set
    End Property
    Public Property OldArrival() As Date
        Get
            OldArrival = mvarOldArrival
        End Get
        Set(ByVal Value As Date)
            mvarOldArrival = Value
        End Set
    End Property
    Public Property OldGuestTitle() As String
        Get
            OldGuestTitle = mvarOldGuestTitle
        End Get
        Set(ByVal Value As String)
            mvarOldGuestTitle = Value
        End Set
    End Property
    Public Property OldSo() As String
        Get
            OldSo = mvarOldSo
        End Get
        Set(ByVal Value As String)
            mvarOldSo = Value
        End Set
    End Property


    ''' <summary>
    ''' Takes no arguments and loads nothing, so every value other than these defaults comes from
    ''' setters called after construction.
    ''' </summary>
    Public Sub New()
        mvarOldResType = ""
        mvarOldResSource = ""
        mvarOldResChanel = ""
        mvarOldResMarket = ""
        mvarOldResOrigin = ""
        mvarOldResBookBy = ""
        mvarOldResBookTel = ""
        mvarOldBookEmail = ""
        mvarOldPackageCodes = ""
        mvarOldSpecialCode = ""
        mvarOldGroupCode = ""
        mvarOldSo = ""
        mvarOldGuestTitle = ""
        ' Both dates start at BNH_MIN_DATE, so an unset arrival or departure equals that constant.
        mvarOldArrival = BNH_MIN_DATE
        mvarOldDeparrture = BNH_MIN_DATE
        mvarOldRate = 0
        mvarOldComments = ""
        mvarOldGuestFisrtName = ""
        mvarOldGuestLastName = ""
        mvarOldCompany = ""
        mvarOldAgent = ""
        mvarOldRateCode = ""
        mvarOldAudult = 0
        mvarOldChildrent = 0
        mvarOldCheckOutTime = ""
        mvarOldCheckInTime = ""
        mvarOldRoomType = ""
        mvarOldRoomTypeUgr = ""
        mvarOldPaymentMethod = ""
        mvarOldFixRate = False
        mvarOldDis = 0
        mvarOldFlyArrival = ""
        mvarOldFlyDeparture = ""
        ' This resets the private mvarOldDeposit only; mvarOldDeposite, behind the public
        ' OldDeposite, keeps its Double default of 0.
        mvarOldDeposit = 0
        mvarOldPrintRate = False
        mvarOldHouseUse = False
        mvarOldNoPost = False
        mvarOldComplimentary = False
        mvarOldPakacges = ""
        ' These feed ResType, ResSource and ResMarket and are cleared apart from the OldRes fields
        ' set at the top of New.
        mvarResType = ""
        mvarResSource = ""
        mvarResMarket = ""

        ' The integer links and ids read 0 until a setter runs.
        mvarOldParentMe = 0
        mvarOldGroupMaster = 0
        mvarOldSpecials = ""
        mvarOldSpecial = ""
        mvarOldResBookBy = ""
        mvarOldGuestPassport = ""
        mvarOldGuestID = 0
        mvarOldGuestCompanyID = 0
        mvarOldGuestAgentID = 0

    End Sub

End Class
