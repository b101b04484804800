' Records traced actions, each an action code with its display label, before and after values of
' several types, a user name and a timestamp, and moves them to and from the database through
' stored procedures whose names start with TableName. Load fills the fields from one row through
' GetObject. Save, SaveWithTrans and Save_ByConnectString insert when ID is 0 and take back the
' generated ID, and update otherwise. The SqlClient paths use DBWork, and the overloads with an
' IsAccess argument use OleDb on ACCWork; both connections come from the base class and must be
' open before any call. CreateNewTrace is the one-call route: it fills a new instance, derives
' ActionName through GetActionName and saves it as a new row.
Imports System.Windows.Forms

Public Class BSTraceInHouse
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Shared by all instances of the class. Each constructor adds one to it, and nothing in this
    ''' class lowers or resets it.
    ''' </summary>
    Private Shared mvarCount As Integer
    ''' <summary>
    ''' The value of mvarCount just after this instance's constructor ran, exposed through Count.
    ''' The first instance gets 1, the third gets 3.
    ''' </summary>
    Private mvarCountMe As Integer
    ''' <summary>
    ''' Save stores these numbers in the action-code column and the loaders cast them back, so
    ''' renumbering a member would change the meaning of rows already stored. Some numbers are
    ''' skipped (41, 45, 59, 66, 67, 97, 98), and a separate block starts at 1000.
    ''' </summary>
    Public Enum TypeActionCode
        CreateInHouse = 0
        ChangeRate = 1
        ChangeArrival = 2
        ChangeDeparture = 3
        ChangeRoom = 4
        ChangeRoomType = 5
        ChangeComment = 6
        ChangeGuestFirstName = 7
        ChangeGuestLastName = 8
        ChangeGuestTitle = 9
        ChangeCompany = 10
        ChangeAgent = 11
        ChangeRateCode = 12
        ChangePaymentMethod = 13
        UpgradeRoom = 14
        SetFixedRate = 15
        SetComplimentary = 16
        SetHouseUse = 17
        SetNoPost = 18
        ChangeDeposit = 19
        SetPrintRate = 20

        AddShareGuest = 21
        Routing = 22
        Combine = 23
        Breake = 24
        Specials = 25
        LimosineService = 26
        ChangeFlightArrival = 27
        ChangeFlightDeparture = 28
        ChangeAdult = 29
        ChangeChildren = 30
        Cancel = 31
        Active = 32
        PickUp = 33
        Confirm = 34
        UnConfirm = 35
        NoShow = 36
        Transfer = 37
        UnSetFixedRate = 38
        UnSetComplimentary = 39
        UnSetHouseUse = 40

        UnSetDeposit = 42
        UnSetPrintRate = 43
        ChangeResType = 44
        ChangeResSouce = 46
        ChangeResMarket = 47
        ChangePackages = 48
        AssignRoom = 49
        CheckIn = 50
        CheckOut = 51
        CancelCheckIn = 52
        CancelCheckOut = 53
        ChangeDiscount = 54
        ChangeGroupMaster = 55
        ChangeParentMe = 56
        ChangeGuestID = 57
        ChangeGuestPassport = 58
        ChangeSpecials = 60
        ChangeCheckInTime = 61
        ChangeCheckOutTime = 62
        UnAssignRoom = 63
        FolioRouting = 64
        FolioTransfer = 65
        FolioSplit = 68
        FolioCombine = 69
        FolioAlias = 70
        FolioUndoCombine = 71
        FolioRebate = 72
        FolioPayment = 73
        EnrlyCheckIn = 74
        EnrlyChekOut = 75
        ChangeGroupCode = 76
        SetGroupMaster = 77
        TransferInRoom = 78
        RoutingOtherRoom = 79
        SplitFolio = 80
        CombineFolio = 81
        UndoCombine = 82
        CondenseFolio = 83
        UndoCondense = 84
        ChangeGuestNationality = 85
        UpdateVoucher = 86
        UpdateDescription = 87
        ChangeResOrigin = 88
        ChangeResBookBy = 89
        ChangeResBookTel = 90
        ChangeResBookEmail = 91
        ChangeRateRef = 92

        SetIsNet = 93
        TransferDepositToFolio = 94

        ChangeRoomToClean = 95
        ChangeRoomToDirty = 96
        ''' <summary>
        ''' Only the value matters, not the order of declaration, so ChangeOther = 99 works even
        ''' though it sits among the 1000-range members.
        ''' </summary>
        ChangeRateAutoByExchage = 1000
        ChangeResNumber = 1001
        ChangeOther = 99
        ChangeToInspected = 1002
        ChangeConfirmed = 1003
        UpdateGuestScanPassport = 1005
        ChangeResChanel = 1006
        ChangeToInspected_Unset = 1007
        FixCharge_Modify = 1008
        ChangeCompanyOrAgent = 1009
        PickedUpFromAllotment = 1010
        ChangFixChargeFromSP = 1011
        SyncRateDetails = 1012

        ''' <summary>
        ''' The same codes under the names the in-house and scanner screens use.
        ''' </summary>
        None = CreateInHouse
        ''' <summary>
        ''' None and Error both equal 0, so once stored they cannot be told apart from
        ''' CreateInHouse, and GetActionName labels all three "Create".
        ''' </summary>
        [Error] = CreateInHouse
        ''' <summary>
        ''' Each alias has the same number as the member it names, so Select Case catches it in that
        ''' member's branch. For example, RateChange is 1 and gets "Change Rate", and FlyChange
        ''' equals ChangeFlightDeparture and gets "Change Flight Departure".
        ''' </summary>
        AgentChange = ChangeAgent
        ArrivalDateChange = ChangeArrival
        AudultsChange = ChangeAdult
        CheckInTimeChange = ChangeCheckInTime
        CheckOutTimeChange = ChangeCheckOutTime
        ChildrentChange = ChangeChildren
        CommentsChange = ChangeComment
        CompanyAgentChange = ChangeCompanyOrAgent
        CompanyChange = ChangeCompany
        ComplimentaryChange = SetComplimentary
        ConfirmChange = ChangeConfirmed
        DepartureDateChange = ChangeDeparture
        DepositChange = ChangeDeposit
        DiscountChange = ChangeDiscount
        FixRateChange = SetFixedRate
        FlyChange = ChangeFlightDeparture
        GroupCodeChange = ChangeGroupCode
        GroupMaster = ChangeGroupMaster
        GuestFirstNameChange = ChangeGuestFirstName
        GuestIDChange = ChangeGuestID
        GuestLastNameChange = ChangeGuestLastName
        GuestPassportChange = ChangeGuestPassport
        GuestTitleChange = ChangeGuestTitle
        HouseUse = SetHouseUse
        NoPost = SetNoPost
        PackageChange = ChangePackages
        ParentMe = ChangeParentMe
        PaymentMethodChange = ChangePaymentMethod
        PrintRateChange = SetPrintRate
        RateChange = ChangeRate
        RateChangeRef = ChangeRateRef
        RateCodeChange = ChangeRateCode
        ReservationByChange = ChangeResBookBy
        ReservationChanelChange = ChangeResChanel
        ReservationEmailChange = ChangeResBookEmail
        ReservationMarketChange = ChangeResMarket
        ReservationSourceChange = ChangeResSouce
        ReservationTelChange = ChangeResBookTel
        ReservationTypeChange = ChangeResType
        RoomChange = ChangeRoom
        RoomTypeChange = ChangeRoomType
        SpecialsChange = ChangeSpecials
        UPDATE_INHOUSE_GUEST = UpdateGuestScanPassport

    End Enum


    ''' <summary>
    ''' Matches the current mvarActionCode against the cases below and writes the fixed English
    ''' label into mvarActionName, so ActionName and the next save carry it. Set ActionCode first. A
    ''' code with no Case here leaves the earlier label in place: empty on a new instance, or the
    ''' loaded text after Load.
    ''' </summary>
    Public Function GetActionName() As String
        Select Case Me.mvarActionCode
            Case TypeActionCode.ChangFixChargeFromSP
                mvarActionName = "Change Fix ChargeSP"
            Case TypeActionCode.PickedUpFromAllotment
                Me.mvarActionName = "PickedUp From Allotment"
            Case TypeActionCode.ChangeCompanyOrAgent
                Me.mvarActionName = "Change Company/Agent"
            Case TypeActionCode.FixCharge_Modify
                Me.mvarActionName = "Modify Fix Charge"
            Case TypeActionCode.UpdateGuestScanPassport
                Me.mvarActionName = "Update Guest By Scan Passport"
            Case TypeActionCode.ChangeResChanel
                ' ChangeResChanel gets the same text as ChangeResSouce, so only the stored
                ' ActionCode tells these two apart.
                Me.mvarActionName = "Change Reservation Source"
            Case TypeActionCode.ChangeConfirmed
                Me.mvarActionName = "Change Confirmed"
            Case TypeActionCode.ChangeToInspected
                Me.mvarActionName = "Change To Inspected"
            Case TypeActionCode.ChangeToInspected_Unset
                Me.mvarActionName = "Change To Unset Inspected"
            Case TypeActionCode.ChangeResNumber
                Me.mvarActionName = "Change Res. Number"
            Case TypeActionCode.ChangeRateAutoByExchage
                Me.mvarActionName = "Auto Update Rate because change exchange rate."
            Case TypeActionCode.ChangeRoomToClean
                Me.mvarActionName = "Change Room To Clean"
            Case TypeActionCode.ChangeRoomToDirty
                Me.mvarActionName = "Change Room To Dirty"
            Case TypeActionCode.TransferDepositToFolio
                Me.mvarActionName = "Transfer Depposit To Folio"

            Case TypeActionCode.SetIsNet
                Me.mvarActionName = "Change Is Net"
            Case TypeActionCode.ChangeRateRef
                Me.mvarActionName = "Change Rate Reference"
            Case TypeActionCode.ChangeResOrigin
                Me.mvarActionName = "Change Reservation Origin"
            Case TypeActionCode.ChangeResBookBy
                Me.mvarActionName = "Change Reservation Booker By"
            Case TypeActionCode.ChangeResBookTel
                Me.mvarActionName = "Change Reservation Booker Phone"
            Case TypeActionCode.ChangeResBookEmail
                Me.mvarActionName = "Change Reservation Booker Email"

            Case TypeActionCode.ChangeGuestNationality
                Me.mvarActionName = "Change Guest Nationality"
            Case TypeActionCode.ChangeGroupCode
                Me.mvarActionName = "Change Group Code"

            Case TypeActionCode.UnAssignRoom
                Me.mvarActionName = "Un Assign Room"
            Case TypeActionCode.CreateInHouse
                ' A new instance's mvarActionCode starts at 0, so an instance whose code was never
                ' set also lands here, as do None and Error.
                Me.mvarActionName = "Create"
            Case TypeActionCode.ChangeRate
                Me.mvarActionName = "Change Rate"
            Case TypeActionCode.ChangeArrival
                Me.mvarActionName = "Change Arrival"
            Case TypeActionCode.ChangeDeparture
                Me.mvarActionName = "Change Departure"
            Case TypeActionCode.ChangeRoom
                Me.mvarActionName = "Change Room"
            Case TypeActionCode.ChangeRoomType
                Me.mvarActionName = "Change Room Type"
            Case TypeActionCode.ChangeComment
                Me.mvarActionName = "Change Comments"
            Case TypeActionCode.ChangeGuestFirstName
                Me.mvarActionName = "Change Guest Fisrt Name"
            Case TypeActionCode.ChangeGuestLastName
                Me.mvarActionName = "Change Guest Last Name"
            Case TypeActionCode.ChangeGuestTitle
                Me.mvarActionName = "Change Guest Title"
            Case TypeActionCode.ChangeCompany
                Me.mvarActionName = "Change Company"
            Case TypeActionCode.ChangeAgent
                Me.mvarActionName = "Change Agent"
            Case TypeActionCode.ChangeRateCode
                Me.mvarActionName = "Change Rate Code"
            Case TypeActionCode.ChangePaymentMethod
                Me.mvarActionName = "Change Payment Method"
            Case TypeActionCode.UpgradeRoom
                Me.mvarActionName = "Upgarde Room"
            Case TypeActionCode.SetFixedRate
                Me.mvarActionName = "Change Fixed Rate"
            Case TypeActionCode.SetComplimentary
                Me.mvarActionName = "Change Complimentary"
            Case TypeActionCode.SetHouseUse
                Me.mvarActionName = "Change House Use"
            Case TypeActionCode.SetNoPost
                Me.mvarActionName = "Change No Post"
            Case TypeActionCode.ChangeDeposit
                Me.mvarActionName = "Change Deposit"

            Case TypeActionCode.SetPrintRate
                Me.mvarActionName = "Change Print Rate"

            Case TypeActionCode.AddShareGuest
                ' These labels are stored exactly as written, including their trailing spaces.
                Me.mvarActionName = "Add Share Guest "
            Case TypeActionCode.Routing
                Me.mvarActionName = "Routing "
            Case TypeActionCode.Combine
                Me.mvarActionName = "Combine guest "
            Case TypeActionCode.Breake
                Me.mvarActionName = "Break Guest "
            Case TypeActionCode.Specials
                ' Specials and ChangeSpecials produce the same label.
                Me.mvarActionName = "Change Specials"
            Case TypeActionCode.LimosineService
                Me.mvarActionName = "Change Limo Service"
            Case TypeActionCode.ChangeFlightArrival
                Me.mvarActionName = "Change Flight Arrival"
            Case TypeActionCode.ChangeFlightDeparture
                Me.mvarActionName = "Change Flight Departure"
            Case TypeActionCode.ChangeAdult
                Me.mvarActionName = "Change Adult"
            Case TypeActionCode.ChangeChildren
                Me.mvarActionName = "Change Childrent"
            Case TypeActionCode.Cancel
                Me.mvarActionName = "Cancel"
            Case TypeActionCode.Active
                Me.mvarActionName = "Active"
            Case TypeActionCode.PickUp
                Me.mvarActionName = "Pick Up"
            Case TypeActionCode.Confirm
                Me.mvarActionName = "Confirmed "
            Case TypeActionCode.UnConfirm
                Me.mvarActionName = "Un Confirm "
            Case TypeActionCode.NoShow
                Me.mvarActionName = "Set No Show "
            Case TypeActionCode.ChangeResType
                Me.mvarActionName = "Change Reservations Type"
            Case TypeActionCode.ChangeResSouce
                Me.mvarActionName = "Change Reservation Source"
            Case TypeActionCode.ChangeResMarket
                Me.mvarActionName = "Change Reservation Market"
            Case TypeActionCode.ChangePackages
                Me.mvarActionName = "Change Packages"
            Case TypeActionCode.AssignRoom
                Me.mvarActionName = "Assign Room"
            Case TypeActionCode.CheckIn
                Me.mvarActionName = "Check In"
            Case TypeActionCode.CheckOut
                Me.mvarActionName = "Check Out"
            Case TypeActionCode.CancelCheckIn
                Me.mvarActionName = "Cancel CheckIn"
            Case TypeActionCode.CancelCheckOut
                Me.mvarActionName = "Cancel CheckOut"
            Case TypeActionCode.ChangeDiscount
                Me.mvarActionName = "Change Discount"
            Case TypeActionCode.ChangeGroupMaster
                Me.mvarActionName = "Change Group Master"
            Case TypeActionCode.ChangeParentMe
                Me.mvarActionName = "Change Parent Me"
            Case TypeActionCode.ChangeGuestID
                Me.mvarActionName = "Change Guest ID"
            Case TypeActionCode.ChangeGuestPassport
                Me.mvarActionName = "Change Guest Passport"
            Case TypeActionCode.ChangeSpecials
                Me.mvarActionName = "Change Specials"
            Case TypeActionCode.ChangeCheckInTime
                Me.mvarActionName = "Change CheckIn Time"
            Case TypeActionCode.ChangeCheckOutTime
                Me.mvarActionName = "Change CheckOut Time"
            Case TypeActionCode.FolioRouting
                Me.mvarActionName = "Folio: Routing"
            Case TypeActionCode.FolioTransfer
                Me.mvarActionName = "Folio: Transfer"
            Case TypeActionCode.FolioSplit
                Me.mvarActionName = "Folio: Split"
            Case TypeActionCode.FolioCombine
                Me.mvarActionName = "Folio: Combine"
            Case TypeActionCode.FolioAlias
                Me.mvarActionName = "Folio: Alias"
            Case TypeActionCode.FolioUndoCombine
                Me.mvarActionName = "Folio: Undo Combine"
            Case TypeActionCode.FolioRebate
                Me.mvarActionName = "Folio: Rebate"
            Case TypeActionCode.FolioPayment
                Me.mvarActionName = "Folio: Payment"
            Case TypeActionCode.EnrlyCheckIn
                Me.mvarActionName = "Enrly Check In"
            Case TypeActionCode.EnrlyChekOut
                Me.mvarActionName = "Enrly Check Out"
            Case TypeActionCode.SetGroupMaster
                Me.mvarActionName = "Set Group Master"
            Case TypeActionCode.ChangeOther
                Me.mvarActionName = "Change Others"
        End Select

    End Function

    ''' <summary>
    ''' Returns this instance's sequence number from the constructor or from Copy. It is not a row
    ''' count.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Count = Me.mvarCountMe
        End Get
    End Property

    ''' <summary>
    ''' Starts True for every new instance, and Copy carries the current value into the clone.
    ''' </summary>
    Private mvarIsSpyAction As Boolean = True
    Public Property IsSpyAction() As Boolean
        Get
            IsSpyAction = Me.mvarIsSpyAction
        End Get
        Set(ByVal Value As Boolean)
            Me.mvarIsSpyAction = Value
        End Set
    End Property

    Private mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            ReportFileName = Me.mvarReportFileName
        End Get
        Set(ByVal Value As String)
            Me.mvarReportFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Primary key of the row. 0 means not yet stored: every save path then inserts, and Delete and
    ''' DeleteByParent return True without calling the database.
    ''' </summary>
    Private mvarID As Long
    Public Property ID() As Long
        Get
            ID = Me.mvarID
        End Get
        Set(ByVal Value As Long)
            Me.mvarID = Value
        End Set
    End Property

    ''' <summary>
    ''' The only value DeleteByParent sends to its procedure.
    ''' </summary>
    Private mvarParent As Long
    Public Property Parent() As Long
        Get
            Parent = Me.mvarParent
        End Get
        Set(ByVal Value As Long)
            Me.mvarParent = Value
        End Set
    End Property


    Private mvarObjectID As Integer
    Public Property ObjectID() As Integer
        Get
            ObjectID = Me.mvarObjectID
        End Get
        Set(ByVal Value As Integer)
            Me.mvarObjectID = Value
        End Set
    End Property


    ''' <summary>
    ''' Holds the member as a number. A loaded number that matches no member is kept as it is, and
    ''' GetActionName then matches no Case.
    ''' </summary>
    Private mvarActionCode As TypeActionCode
    Public Property ActionCode() As TypeActionCode
        Get
            ActionCode = Me.mvarActionCode
        End Get
        Set(ByVal Value As TypeActionCode)
            Me.mvarActionCode = Value
        End Set
    End Property

    Private mvarActionName As String = ""
    Public Property ActionName() As String
        Get
            ActionName = Me.mvarActionName
        End Get
        Set(ByVal Value As String)
            Me.mvarActionName = Value
        End Set
    End Property


    ''' <summary>
    ''' The Old/New pairs are typed slots for a before and after value. A trace fills the pair that
    ''' fits the change, and the others stay at 0, "" or the minimum-date constant, which is also
    ''' what the loaders put in for NULL columns.
    ''' </summary>
    Private mvarOldInteger As Integer
    Public Property OldInteger() As Integer
        Get
            OldInteger = Me.mvarOldInteger
        End Get
        Set(ByVal Value As Integer)
            Me.mvarOldInteger = Value
        End Set
    End Property

    Private mvarNewInteger As Integer
    Public Property NewInteger() As Integer
        Get
            NewInteger = Me.mvarNewInteger
        End Get
        Set(ByVal Value As Integer)
            Me.mvarNewInteger = Value
        End Set
    End Property

    Private mvarOldDouble As Double
    Public Property OldDouble() As Double
        Get
            OldDouble = Me.mvarOldDouble
        End Get
        Set(ByVal Value As Double)
            Me.mvarOldDouble = Value
        End Set
    End Property

    Private mvarNewDouble As Double
    Public Property NewDouble() As Double
        Get
            NewDouble = Me.mvarNewDouble
        End Get
        Set(ByVal Value As Double)
            Me.mvarNewDouble = Value
        End Set
    End Property


    ''' <summary>
    ''' The minimum-date constant marks "no date". CreateNewTrace overwrites a date field only when
    ''' its argument differs from this constant.
    ''' </summary>
    Private mvarOldDate As DateTime = ZENLETEC_MIN_DATE
    Public Property OldDate() As DateTime
        Get
            OldDate = Me.mvarOldDate
        End Get
        Set(ByVal Value As DateTime)
            Me.mvarOldDate = Value
        End Set
    End Property


    Private mvarNewDate As DateTime = ZENLETEC_MIN_DATE
    Public Property NewDate() As DateTime
        Get
            NewDate = Me.mvarNewDate
        End Get
        Set(ByVal Value As DateTime)
            Me.mvarNewDate = Value
        End Set
    End Property


    Private mvarOldString As String = ""
    Public Property OldString() As String
        Get
            OldString = Me.mvarOldString
        End Get
        Set(ByVal Value As String)
            Me.mvarOldString = Value
        End Set
    End Property


    Private mvarNewString As String = ""
    Public Property NewString() As String
        Get
            NewString = Me.mvarNewString
        End Get
        Set(ByVal Value As String)
            Me.mvarNewString = Value
        End Set
    End Property

    Private mvarUserName As String = ""
    Public Property UserName() As String
        Get
            UserName = Me.mvarUserName
        End Get
        Set(ByVal Value As String)
            Me.mvarUserName = Value
        End Set
    End Property


    Private mvarTGTN As DateTime = ZENLETEC_MIN_DATE
    Public Property TGTN() As DateTime
        Get
            TGTN = Me.mvarTGTN
        End Get
        Set(ByVal Value As DateTime)
            Me.mvarTGTN = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads at most one row from an OleDb reader into the fields. IsAccess is never read and only
    ''' tells this overload apart from the SqlClient one.
    ''' </summary>
    Private Function GetObject(ByRef myReader As System.Data.OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean

        Try

            ' When no row comes back, every field keeps its earlier value and the method still
            ' returns True, so a caller of Load cannot tell a missing ID from a found one.
            If myReader.Read Then


                ' Ordinals 0 to 14 must match the column order of the _Load result set. IIf
                ' evaluates both branches, so GetValue also runs for NULL columns, where it yields
                ' DBNull.Value, which is discarded. The chosen Object is then converted implicitly
                ' to the field's type, and a column of a type that will not convert throws into
                ' the Catch.
                Me.mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                Me.mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                Me.mvarObjectID = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                Me.mvarActionCode = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                Me.mvarActionName = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                Me.mvarOldInteger = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                Me.mvarNewInteger = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                Me.mvarOldDouble = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                Me.mvarNewDouble = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                Me.mvarOldDate = IIf(myReader.IsDBNull(9), ZENLETEC_MIN_DATE, myReader.GetValue(9))
                Me.mvarNewDate = IIf(myReader.IsDBNull(10), ZENLETEC_MIN_DATE, myReader.GetValue(10))
                Me.mvarOldString = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                Me.mvarNewString = IIf(myReader.IsDBNull(12), "", myReader.GetValue(12))
                Me.mvarUserName = IIf(myReader.IsDBNull(13), "", myReader.GetValue(13))
                Me.mvarTGTN = IIf(myReader.IsDBNull(14), ZENLETEC_MIN_DATE, myReader.GetValue(14))
            End If

            ' Releases the reader so the connection can run its next command.
            myReader.Close()

            Return True
        Catch ex As Exception
            ' Reports the error in a message box titled with the base Title and returns False,
            ' leaving any fields already assigned in this call changed.
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Same column mapping and no-row behaviour as the OleDb overload, read from a SqlClient
    ''' reader.
    ''' </summary>
    Private Function GetObject(ByRef myReader As System.Data.SqlClient.SqlDataReader) As Boolean
        Try

            If myReader.Read Then


                Me.mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                Me.mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                Me.mvarObjectID = IIf(myReader.IsDBNull(2), 0, myReader.GetValue(2))
                Me.mvarActionCode = IIf(myReader.IsDBNull(3), 0, myReader.GetValue(3))
                Me.mvarActionName = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                Me.mvarOldInteger = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))
                Me.mvarNewInteger = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                Me.mvarOldDouble = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))
                Me.mvarNewDouble = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                Me.mvarOldDate = IIf(myReader.IsDBNull(9), ZENLETEC_MIN_DATE, myReader.GetValue(9))
                Me.mvarNewDate = IIf(myReader.IsDBNull(10), ZENLETEC_MIN_DATE, myReader.GetValue(10))
                Me.mvarOldString = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                Me.mvarNewString = IIf(myReader.IsDBNull(12), "", myReader.GetValue(12))
                Me.mvarUserName = IIf(myReader.IsDBNull(13), "", myReader.GetValue(13))
                Me.mvarTGTN = IIf(myReader.IsDBNull(14), ZENLETEC_MIN_DATE, myReader.GetValue(14))
            End If

            myReader.Close()

            Return True
        Catch ex As Exception
            ' Closes the reader on failure as well, so the connection is free again before the
            ' modal message box appears.
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function


    Public Overrides Function Load() As Boolean

        Dim myCommand As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Dim sSQL As String
        Try

            sSQL = Me.TableName & "_" & "Load"
            myCommand.CommandText = sSQL
            myCommand.Connection = Me.DBWork
            myCommand.Parameters.AddWithValue("@mvarID", Me.mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader
            ' GetObject has already closed the reader on both of its paths, so this method only
            ' drops its references afterwards.
            If Not Me.GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The same load through OleDb on ACCWork. The IsAccess value is ignored and only selects this
    ''' overload.
    ''' </summary>
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean

        Dim myCommand As New System.Data.OleDb.OleDbCommand
        Dim myReader As System.Data.OleDb.OleDbDataReader

        Dim sSQL As String
        Try

            sSQL = Me.TableName & "_" & "Load"
            myCommand.CommandText = sSQL
            myCommand.Connection = Me.ACCWork

            myCommand.Parameters.AddWithValue("@mvarID", Me.mvarID)
            myCommand.CommandType = CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader
            If Not Me.GetObject(myReader, True) Then Return False
            myReader = Nothing
            myCommand = Nothing
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The connection string used only by Save_ByConnectString. While it stays at the empty
    ''' default, opening that connection throws and the method returns False.
    ''' </summary>
    Public Property ConnectStringToPRIRELORServer As String = ""
    ''' <summary>
    ''' Inserts or updates this record on DBWork and can enlist in a transaction the caller already
    ''' began. Database errors become False with no message shown.
    ''' </summary>
    Public Function SaveWithTrans(ByVal externalTrans As SqlClient.SqlTransaction) As Boolean
        Dim myCommand As New SqlClient.SqlCommand

        ' Insert path: the 0 sent in @mvarID is only a placeholder, and the Output direction lets
        ' the _Insert procedure return the new key.
        If Me.mvarID = 0 Then
            myCommand.CommandText = Me.TableName & "_" & "Insert"

            myCommand.Parameters.AddWithValue("@mvarID", Me.mvarID)
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output

        Else
            ' Update path: the existing ID selects the row to overwrite.
            myCommand.Parameters.AddWithValue("@mvarID", Me.mvarID)
            myCommand.CommandText = Me.TableName & "_" & "Update"
        End If

        myCommand.Connection = Me.DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        ' SqlClient requires a command on a connection with a pending transaction to carry that
        ' same transaction, so pass the one begun on DBWork. Nothing runs the command without a
        ' transaction.
        If externalTrans IsNot Nothing Then
            myCommand.Transaction = externalTrans
        End If

        ' The parameter names must match the _Insert and _Update procedures. Both branches add
        ' @mvarID first, so the list is the same for both.
        myCommand.Parameters.AddWithValue("@mvarParent", Me.mvarParent)
        myCommand.Parameters.AddWithValue("@mvarObjectID", Me.mvarObjectID)
        myCommand.Parameters.AddWithValue("@mvarActionCode", Me.mvarActionCode)
        myCommand.Parameters.AddWithValue("@mvarActionName", Me.mvarActionName)
        myCommand.Parameters.AddWithValue("@mvarOldInteger", Me.mvarOldInteger)
        myCommand.Parameters.AddWithValue("@mvarNewInteger", Me.mvarNewInteger)
        myCommand.Parameters.AddWithValue("@mvarOldDouble", Me.mvarOldDouble)
        myCommand.Parameters.AddWithValue("@mvarNewDouble", Me.mvarNewDouble)
        myCommand.Parameters.AddWithValue("@mvarOldDate", Me.mvarOldDate)
        myCommand.Parameters.AddWithValue("@mvarNewDate", Me.mvarNewDate)
        myCommand.Parameters.AddWithValue("@mvarOldString", Me.mvarOldString)
        myCommand.Parameters.AddWithValue("@mvarNewString", Me.mvarNewString)
        myCommand.Parameters.AddWithValue("@mvarUserName", Me.mvarUserName)
        ' This call runs before the Try, so anything it throws reaches the caller instead of
        ' turning into False.
        BSHSubFunctions.GetServeDate(Me.mvarTGTN, Me.DBWork)
        myCommand.Parameters.AddWithValue("@mvarTGTN", Me.mvarTGTN)
        Try
            myCommand.ExecuteNonQuery()
            If Me.mvarID = 0 Then
                ' Reads the output only after ExecuteNonQuery, and only for an insert. The Object
                ' value is converted implicitly to Long.
                Me.mvarID = myCommand.Parameters("@mvarID").Value
            End If
            Return True
        Catch ex As Exception
            ' The exception is dropped. After a failed insert, ID is still 0, so saving again
            ' tries another insert.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves over its own connection built from ConnectStringToPRIRELORServer. The Using block closes it
    ''' on every path. The write is not part of any transaction open on DBWork.
    ''' </summary>
    Public Function Save_ByConnectString() As Boolean

        ' Opens a separate connection built from ConnectStringToPRIRELORServer, which the Using
        ' block disposes on every path.
        Using SqlConnect = New SqlClient.SqlConnection(ConnectStringToPRIRELORServer)
            Dim myCommand As New SqlClient.SqlCommand
            Try
                myCommand.Connection = SqlConnect
                myCommand.CommandType = CommandType.StoredProcedure
                If Me.mvarID = 0 Then
                    myCommand.CommandText = Me.TableName & "_" & "Insert"

                    ' Insert path: the placeholder 0 is the output slot for the key the procedure
                    ' generates.
                    myCommand.Parameters.AddWithValue("@mvarID", 0)
                    myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
                Else
                    myCommand.CommandText = Me.TableName & "_" & "Update"
                    myCommand.Parameters.AddWithValue("@mvarID", Me.mvarID)
                End If
                myCommand.Parameters.AddWithValue("@mvarParent", Me.mvarParent)
                myCommand.Parameters.AddWithValue("@mvarObjectID", Me.mvarObjectID)
                myCommand.Parameters.AddWithValue("@mvarActionCode", Me.mvarActionCode)
                myCommand.Parameters.AddWithValue("@mvarActionName", Me.mvarActionName)
                myCommand.Parameters.AddWithValue("@mvarOldInteger", Me.mvarOldInteger)
                myCommand.Parameters.AddWithValue("@mvarNewInteger", Me.mvarNewInteger)
                myCommand.Parameters.AddWithValue("@mvarOldDouble", Me.mvarOldDouble)
                myCommand.Parameters.AddWithValue("@mvarNewDouble", Me.mvarNewDouble)
                myCommand.Parameters.AddWithValue("@mvarOldDate", Me.mvarOldDate)
                myCommand.Parameters.AddWithValue("@mvarNewDate", Me.mvarNewDate)
                myCommand.Parameters.AddWithValue("@mvarOldString", Me.mvarOldString)
                myCommand.Parameters.AddWithValue("@mvarNewString", Me.mvarNewString)
                myCommand.Parameters.AddWithValue("@mvarUserName", Me.mvarUserName)
                ' GetServeDate still receives DBWork, not the connection opened here.
                BSHSubFunctions.GetServeDate(Me.mvarTGTN, Me.DBWork)
                ' If the field still holds the minimum-date constant after that call, the local
                ' clock is used, so a real time is always sent.
                If Me.mvarTGTN = ZENLETEC_MIN_DATE Then
                    Me.mvarTGTN = Date.Now
                End If
                myCommand.Parameters.AddWithValue("@mvarTGTN", Me.mvarTGTN)
                ' The connection is opened only after all parameters are built, so it stays open
                ' just for the one execute.
                SqlConnect.Open()
                myCommand.ExecuteNonQuery()
                If Me.mvarID = 0 Then
                    ' Convert.ToInt32 reads the returned key, and it is then widened into the Long
                    ' field.
                    Me.mvarID = Convert.ToInt32(myCommand.Parameters("@mvarID").Value)
                End If
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' The same insert-or-update as SaveWithTrans on DBWork, without a transaction. CreateNewTrace
    ''' and Copy save through this method. Database errors become False with no message, while
    ''' errors from GetServeDate before the Try reach the caller.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        If Me.mvarID = 0 Then
            myCommand.CommandText = Me.TableName & "_" & "Insert"
            myCommand.Parameters.AddWithValue("@mvarID", Me.mvarID)
            myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            myCommand.Parameters.AddWithValue("@mvarID", Me.mvarID)
            myCommand.CommandText = Me.TableName & "_" & "Update"
        End If
        myCommand.Connection = Me.DBWork
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarParent", Me.mvarParent)
        myCommand.Parameters.AddWithValue("@mvarObjectID", Me.mvarObjectID)
        myCommand.Parameters.AddWithValue("@mvarActionCode", Me.mvarActionCode)
        myCommand.Parameters.AddWithValue("@mvarActionName", Me.mvarActionName)
        myCommand.Parameters.AddWithValue("@mvarOldInteger", Me.mvarOldInteger)
        myCommand.Parameters.AddWithValue("@mvarNewInteger", Me.mvarNewInteger)
        myCommand.Parameters.AddWithValue("@mvarOldDouble", Me.mvarOldDouble)
        myCommand.Parameters.AddWithValue("@mvarNewDouble", Me.mvarNewDouble)
        myCommand.Parameters.AddWithValue("@mvarOldDate", Me.mvarOldDate)
        myCommand.Parameters.AddWithValue("@mvarNewDate", Me.mvarNewDate)
        myCommand.Parameters.AddWithValue("@mvarOldString", Me.mvarOldString)
        myCommand.Parameters.AddWithValue("@mvarNewString", Me.mvarNewString)
        myCommand.Parameters.AddWithValue("@mvarUserName", Me.mvarUserName)
        BSHSubFunctions.GetServeDate(Me.mvarTGTN, Me.DBWork)
        myCommand.Parameters.AddWithValue("@mvarTGTN", Me.mvarTGTN)
        Try
            myCommand.ExecuteNonQuery()
            If Me.mvarID = 0 Then
                Me.mvarID = myCommand.Parameters("@mvarID").Value
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each construction takes the next sequence number. The increment on the shared counter has no
    ''' locking.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount

        ' Every procedure name is built from this value plus a suffix, for example
        ' DATA_FOTraceInHouse_Insert or DATA_FOTraceInHouse_Delete_ByParent.
        Me.TableName = "DATA_FOTraceInHouse"
    End Sub

    Public Sub New(ByVal Table As String)
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount

        Me.TableName = "DATA_FOTraceInHouse"
        ' Replaces the default just set, so the argument alone decides the procedure names.
        ' New("X") makes Load call X_Load.
        Me.TableName = Table
    End Sub

    ''' <summary>
    ''' Returns a clone of this record with ID 0, and with IsSave it also stores the clone as a new
    ''' row. The original object and its row are not changed.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BSTraceInHouse
        Try
            ' This construction still advances the shared counter, even though the instance is
            ' replaced on the next line.
            Copy = New BSTraceInHouse
            ' MemberwiseClone copies every field without running a constructor. Reference fields,
            ' including the connections held by the base class, are shared with the original
            ' rather than duplicated.
            Copy = CType(Me.MemberwiseClone(), BSTraceInHouse)
            ' If mvarCount was 5 before Copy, the construction above made it 6, so the clone's
            ' Count is 6.
            Copy.mvarCountMe = mvarCount
            ' Zeroing the key makes the clone's save take the insert path, so it gets its own row.
            Copy.ID = 0

            ' Without IsSave, the unsaved clone is returned and nothing touches the database.
            If IsSave = True Then
                If IsAccess = False Then
                    Copy.Save()
                Else
                    ' With IsAccess, the clone is saved through Save(True) instead of the
                    ' SqlClient Save.
                    Copy.Save(True)

                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Removes this record's row through the TableName_Delete procedure on DBWork.
    ''' </summary>
    Public Overrides Function Delete() As Boolean

        Dim myCommand As New SqlClient.SqlCommand

        ' Nothing was ever stored for ID 0, so the method reports success without calling the
        ' database.
        If Me.mvarID = 0 Then Return True
        myCommand = New SqlClient.SqlCommand
        myCommand.CommandText = Me.TableName & "_" & "Delete"
        myCommand.Connection = Me.DBWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.AddWithValue("@mvarID", Me.mvarID)

        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ' After the message box, control falls out of the function, which then returns its
            ' default False.
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing
    End Function

    ''' <summary>
    ''' The OleDb variant of Delete on ACCWork. IsAccess only selects the overload. Failure shows a
    ''' message box and returns False.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean

        Dim myCommand As New System.Data.OleDb.OleDbCommand

        If Me.mvarID = 0 Then Return True
        myCommand = New System.Data.OleDb.OleDbCommand
        myCommand.CommandText = Me.TableName & "_" & "Delete"
        myCommand.Connection = Me.ACCWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.AddWithValue("@mvarID", Me.mvarID)

        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        myCommand = Nothing
    End Function

    ''' <summary>
    ''' Calls TableName_Delete_ByParent on DBWork, sending this record's Parent. Returns True on
    ''' success, or after the ID-0 guard below. On an error it shows a message box and returns the
    ''' default False.
    ''' </summary>
    Public Function DeleteByParent() As Boolean

        Dim myCommand As New SqlClient.SqlCommand

        If Me.mvarID = 0 Then Return True
        myCommand = New SqlClient.SqlCommand
        myCommand.CommandText = Me.TableName & "_" & "Delete_ByParent"
        myCommand.Connection = Me.DBWork
        myCommand.CommandType = CommandType.StoredProcedure

        ' Only @mvarParent is sent, so the rows the procedure removes are chosen by Parent, not by
        ' this record's ID.
        myCommand.Parameters.AddWithValue("@mvarParent", Me.mvarParent)

        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        myCommand = Nothing
    End Function

    ''' <summary>
    ''' The OleDb variant of DeleteByParent on ACCWork, with the same ID-0 guard and the same
    ''' Parent-only parameter.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean

        Dim myCommand As New System.Data.OleDb.OleDbCommand

        If Me.mvarID = 0 Then Return True
        myCommand = New System.Data.OleDb.OleDbCommand
        myCommand.CommandText = Me.TableName & "_" & "Delete_ByParent"
        myCommand.Connection = Me.ACCWork
        myCommand.CommandType = CommandType.StoredProcedure

        myCommand.Parameters.AddWithValue("@mvarParent", Me.mvarParent)

        Try
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try
        myCommand = Nothing
    End Function


    ''' <summary>
    ''' Builds, labels and inserts one trace on the caller's open connection in a single call.
    ''' Unused optional values keep their defaults. For example, passing 1234,
    ''' TypeActionCode.RateChange, a user name and OldDouble 100 with NewDouble 120 stores
    ''' ActionCode 1 with ActionName "Change Rate" and the two amounts.
    ''' </summary>
    Public Shared Function CreateNewTrace(ByRef SQLOpen As SqlClient.SqlConnection, ByVal ObjectID As Integer, ByVal ActionCode As TypeActionCode, ByVal UserName As String, Optional ByVal OldString As String = "", Optional ByVal NewString As String = "", Optional ByVal OldDouble As Double = 0, Optional ByVal NewDouble As Double = 0, Optional ByVal OldDate As DateTime = ZENLETEC_MIN_DATE, Optional ByVal NewDate As DateTime = ZENLETEC_MIN_DATE, Optional ByVal OldInteger As Integer = 0, Optional ByVal NewInteger As Integer = 0) As Boolean
        Try
            Dim mTraceInHouse As New BSTraceInHouse
            ' DBWork is set first because Save uses it, so SQLOpen must already be open.
            mTraceInHouse.DBWork = SQLOpen

            mTraceInHouse.ObjectID = ObjectID
            mTraceInHouse.ActionCode = ActionCode
            ' Called after ActionCode is set so the label matches the code.
            mTraceInHouse.GetActionName()
            mTraceInHouse.UserName = UserName
            BSHSubFunctions.GetServeDate(mTraceInHouse.TGTN, SQLOpen)
            mTraceInHouse.OldString = OldString
            mTraceInHouse.NewString = NewString
            ' When a date argument equals the minimum-date constant, the field keeps its default,
            ' which is that same constant.
            If OldDate <> ZENLETEC_MIN_DATE Then
                mTraceInHouse.OldDate = OldDate
            End If
            If NewDate <> ZENLETEC_MIN_DATE Then
                mTraceInHouse.NewDate = NewDate
            End If

            mTraceInHouse.OldDouble = OldDouble
            mTraceInHouse.NewDouble = NewDouble
            mTraceInHouse.NewInteger = NewInteger
            mTraceInHouse.OldInteger = OldInteger
            ' The new instance has ID 0, so Save inserts. A database error there comes back as
            ' False with no message. Other exceptions raised in this method land in the Catch
            ' below.
            Return mTraceInHouse.Save()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Create Tracer", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Runs sSQL exactly as given as one text command on DBW, which must be open. It returns True
    ''' whenever no exception is thrown, including when no rows were affected, and shows a message
    ''' box and returns False otherwise.
    ''' </summary>
    Public Shared Function DoSQL(ByRef DBW As SqlClient.SqlConnection, ByVal sSQL As String, ByRef mObjUseLogin As BNH_SECURYTY05.BSNguoiDung) As Boolean
        Try
            Dim myCommand As SqlClient.SqlCommand
            myCommand = New SqlClient.SqlCommand
            myCommand.CommandText = sSQL
            myCommand.Connection = DBW
            myCommand.CommandType = CommandType.Text
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Do SQL", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function
End Class
