' Builds, duplicates and deletes one room-stay record of the front-office transaction table. The
' two constructors give the fields starting values (empty strings, Guid.Empty, BNH_MIN_DATE, fresh
' lookup objects) and set the table name that the delete procedures are named from. CloneShared,
' CloneSharedAdult and CloneSharedChild derive a sharing stay from this one and save it at once,
' then reload this stay's guest. CloneMove and Clone build unsaved copies, and Copy makes a
' shallow duplicate that it can save. The Delete and DeleteByParent pairs call stored procedures
' named from TableName, over SqlClient on DBWork or over OleDb on ACCWork.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports BLData60
Imports BNH_SECURYTY05
Imports BSHotelSercurity
Imports BSHotelSercurity.BSHSubFunctions
Imports BLFOPhong05
Imports BFOGuest05
Imports BL05KhachHang1
Imports NHFOMessage

Partial Public Class BFOInHouseRoom
    Inherits BNHBaseDataClass

#Region "Contructors"
    ''' <summary>
    ''' Gives the fields neutral starting values so they do not begin as Nothing: strings are empty,
    ''' GUIDs are Guid.Empty, dates are BNH_MIN_DATE, and lookup fields get new objects tied to
    ''' their lookup tables.
    ''' </summary>
    Public Sub New()
        tmpCountAdults = 0
        tmpCountChilds = 0
        mvarIsSpyAction = True
        IsChangeRateDetails = False
        mvarIsOTA = False
        mvarOTA_Id = ""
        TicketCode = ""
        ConnectStringToPRIRELORServer = ""
        ' This sets a class-level license key of the grid library, so it is assigned again each
        ' time an object is constructed.
        Xceed.Grid.Licenser.LicenseKey = "XXXXX-XXXXX-XXXXX-XXXX"
        mvarCompanyAgentObj = New BLKhachHang1()
        mvarExtBookingRef = ""
        mvarArrival = BNH_MIN_DATE
        mvarDeparture = BNH_MIN_DATE
        mvarSeriCall = Guid.Empty
        mvarAllotmentGuid = Guid.Empty
        mvarCarPickup = Guid.Empty
        mvarCarPickupTime = BNH_MIN_DATE
        mvarCompanyAgentGUID = Guid.Empty
        mvarOTARoomTypeID = ""
        mvarOTA_Id = ""
        mvarIsNoBKF = False
        mvarPackageCodes = ""
        mvarSpecialsCodes = ""
        mvarColRateDetails = New DATA_FOTransactRoomsRateDetails_Col()
        mvarColExtraCharge = New DATA_FOExtraCharge_Coll()
        mvarGUID = Guid.Empty
        mvarParentGUID = Guid.Empty
        mvarParentMeGUID = Guid.Empty
        mvarResBookBy = ""
        mvarResBookTel = ""
        mvarResBookEmail = ""
        mvarHotelGUID = Guid.Empty
        mvarDockGuid = Guid.Empty
        mvarResContactPhone = ""
        mvarResContactEmail = ""
        mvarResContactFax = ""
        mvarResMarket = New BLMaTenParent(TABLE_ReserMarket)
        mvarResType = New DMUC_FOReservationType_Cls(TABLE_ReservType)
        mvarResSource = New BLMaTenParent(TABLE_ReservSource)
        mvarResChanel = New BLMaTenParent(TABLE_ReservChanel)
        mvarResGroupCode = ""
        mvarResSpecial = New BLMaTenParent(TABLE_Special)
        mvarOldValues = New BFOInHouseOldValue()
        ' The running count goes up and its new value becomes this object's number. For example,
        ' if mintCount is 4 before construction, it becomes 5 and mvarCountMe is 5.
        mintCount += 1
        mvarCountMe = mintCount
        mvarRoom = New BFOPhong()
        mvarGuest = New BFOGuest()
        mvarRateCode = New BFORateCode(TABLE_RateCode)
        mvarCurrencyUnit = New BLIndex(TABLE_DonViTienTe)
        mvarRoomType = New BFORoomType(TABLE_LoaiPhong)
        mvarRoomTypeUgr = New BFORoomType(TABLE_LoaiPhong)
        mvarPaymentMethod = New BLIndex(TABLE_PaymentMethod)
        mvarComments = ""
        mvarFlightNo = ""
        mvarSpecials = ""
        mvarPrintRate = True
        mvarNguoiDung = New BSNguoiDung()
        mvarNguoiDung2 = New BSNguoiDung()
        mvarArrivalDate = BNH_MIN_DATE
        mvarDepartureDate = BNH_MIN_DATE
        mvarCutOfDate = BNH_MIN_DATE
        mvarPackage = New BLMaTenParent(TABLE_Packages)
        mvarColMessage = New BFOColMessage()
        mvarColTracerMessage = New BFOColTracerMessage()
        mvarColGuestsShared = New BFOColInHouseRooms()
        ' The delete methods build procedure names from this value, so objects made here call
        ' DATA_FOTransactRooms_Delete and DATA_FOTransactRooms_Delete_ByParent.
        MyBase.TableName = "DATA_FOTransactRooms"
    End Sub
    ''' <summary>
    ''' As the parameterless constructor, but it uses the given table name for the delete
    ''' procedures.
    ''' </summary>
    Public Sub New(Table As String)
        tmpCountAdults = 0
        tmpCountChilds = 0
        mvarIsSpyAction = True
        IsChangeRateDetails = False
        mvarIsOTA = False
        mvarOTA_Id = ""
        TicketCode = ""
        ConnectStringToPRIRELORServer = ""
        Xceed.Grid.Licenser.LicenseKey = "XXXXX-XXXXX-XXXXX-XXXX"
        mintCount += 1
        mvarCountMe = mintCount
        mvarCompanyAgentObj = New BLKhachHang1()
        mvarExtBookingRef = ""
        mvarIsNoBKF = False
        mvarArrival = BNH_MIN_DATE
        mvarDeparture = BNH_MIN_DATE
        mvarSeriCall = Guid.Empty
        mvarAllotmentGuid = Guid.Empty
        mvarOTA_Id = ""
        mvarCarPickup = Guid.Empty
        mvarCarPickupTime = BNH_MIN_DATE
        mvarCompanyAgentGUID = Guid.Empty
        mvarOTARoomTypeID = ""
        mvarPackageCodes = ""
        mvarSpecialsCodes = ""
        mvarColRateDetails = New DATA_FOTransactRoomsRateDetails_Col()
        mvarColExtraCharge = New DATA_FOExtraCharge_Coll()
        mvarGUID = Guid.Empty
        mvarParentGUID = Guid.Empty
        mvarResBookBy = ""
        mvarResBookTel = ""
        mvarResBookEmail = ""
        mvarHotelGUID = Guid.Empty
        mvarDockGuid = Guid.Empty
        mvarResContactPhone = ""
        mvarResContactEmail = ""
        mvarResContactFax = ""
        mvarResMarket = New BLMaTenParent(TABLE_ReserMarket)
        mvarResType = New DMUC_FOReservationType_Cls(TABLE_ReservType)
        mvarResSource = New BLMaTenParent(TABLE_ReservSource)
        mvarResChanel = New BLMaTenParent(TABLE_ReservChanel)
        mvarResGroupCode = ""
        mvarResSpecial = New BLMaTenParent(TABLE_Special)
        mvarOldValues = New BFOInHouseOldValue()
        mvarRoom = New BFOPhong()
        mvarGuest = New BFOGuest()
        mvarRateCode = New BFORateCode(TABLE_RateCode)
        mvarCurrencyUnit = New BLIndex(TABLE_DonViTienTe)
        mvarRoomType = New BFORoomType(TABLE_LoaiPhong)
        mvarRoomTypeUgr = New BFORoomType(TABLE_LoaiPhong)
        mvarPaymentMethod = New BLIndex(TABLE_PaymentMethod)
        mvarComments = ""
        mvarPrintRate = True
        mvarFlightNo = ""
        mvarSpecials = ""
        mvarNguoiDung = New BSNguoiDung()
        mvarNguoiDung2 = New BSNguoiDung()
        mvarArrivalDate = BNH_MIN_DATE
        mvarDepartureDate = BNH_MIN_DATE
        mvarCutOfDate = BNH_MIN_DATE
        mvarColMessage = New BFOColMessage()
        mvarColTracerMessage = New BFOColTracerMessage()
        mvarColGuestsShared = New BFOColInHouseRooms()
        mvarPackage = New BLMaTenParent(TABLE_Packages)
        ' With Table set to "X", Delete calls X_Delete and DeleteByParent calls X_Delete_ByParent.
        MyBase.TableName = Table
    End Sub
#End Region

#Region "Clone destroy object"

    ''' <summary>
    ''' Creates and saves a sharing stay derived from this one. Reservation, rate, room and agent
    ''' data are carried over, while Rate and ID start at 0. The copy is tied back through ParentMe,
    ''' set to the given nIDParent, and ParentMeGUID, set to this stay's own GUID. The copy is
    ''' returned after a failed Save or a shown exception as well.
    ''' </summary>
    Public Function CloneShared(nIDParent As Integer) As BFOInHouseRoom
        Dim objNewDeposit As New BFOInHouseRoom
        Try
            objNewDeposit.ConnectStringToPRIRELORServer = ConnectStringToPRIRELORServer
            objNewDeposit.IsOTA = mvarIsOTA
            objNewDeposit.OTA_Id = mvarOTA_Id
            objNewDeposit.OTARoomTypeID = mvarOTARoomTypeID
            ' Agent, rate code, room, user and reservation lookups are assigned from this stay's
            ' fields and are not rebuilt. Whether the copy then holds the same instances depends
            ' on the property setters.
            objNewDeposit.CompanyAgentObj = mvarCompanyAgentObj
            objNewDeposit.ExtBookingRef = mvarExtBookingRef
            objNewDeposit.SalesAgent = mvarSalesAgent
            objNewDeposit.SalesAgentGUID = mvarSalesAgentGUID
            objNewDeposit.AllotmentId = mvarAllotmentId
            objNewDeposit.AllotmentGuid = mvarAllotmentGuid
            objNewDeposit.CarPickup = mvarCarPickup
            objNewDeposit.ArrivalPickUp = mvarArrivalPickUp
            objNewDeposit.LIN = mvarLIN
            objNewDeposit.Amount = mvarAmount
            objNewDeposit.ArrivalDate = mvarArrivalDate
            objNewDeposit.Audults = mvarAudults
            objNewDeposit.Balance = mvarBalance
            objNewDeposit.CapDo = mvarCapDo
            ' CType turns the stored children value into the typeChilds enumeration that the
            ' property takes.
            objNewDeposit.Childs = CType(mvarChilds, typeChilds)
            objNewDeposit.Comments = mvarComments
            objNewDeposit.Comp = mvarComp
            ' Only the ID goes into the currency object that the copy's constructor created. Clone
            ' copies the name as well.
            objNewDeposit.CurrencyUnit.ID = mvarCurrencyUnit.ID
            objNewDeposit.CutOfDate = mvarCutOfDate
            ' DBWork is assigned before Save, so the copy is saved over this stay's connection.
            objNewDeposit.DBWork = DBWork
            objNewDeposit.DepartureDate = mvarDepartureDate
            objNewDeposit.Deposit = mvarDeposit
            objNewDeposit.Discount = mvarDiscount
            objNewDeposit.FBRevenue = mvarFBRevenue
            objNewDeposit.FixedRate = mvarFixedRate
            objNewDeposit.FlagType = mvarFlagType
            objNewDeposit.FlightNo = mvarFlightNo
            objNewDeposit.GroupMaster = mvarGroupMaster
            ' The source guest's ID is kept so this stay can take its own guest back once the
            ' copy, which shares mvarGuest, has tried its Save.
            Dim mshiddGuestID As Integer
            mshiddGuestID = mvarGuest.ID
            objNewDeposit.Guest = mvarGuest
            objNewDeposit.Guest.ID = 0
            objNewDeposit.HouseUse = mvarHouseUse
            objNewDeposit.IsBlock = mvarIsBlock
            objNewDeposit.IsCheckingIn = mvarIsCheckingIn
            objNewDeposit.IsReadOnly = MyBase.IsReadOnly
            objNewDeposit.IsSpyAction = IsSpyAction
            objNewDeposit.LIN = mvarLIN
            objNewDeposit.NguoiDung = mvarNguoiDung
            objNewDeposit.NguoiDung2 = mvarNguoiDung2
            objNewDeposit.Nights = mvarNights
            objNewDeposit.NoPost = mvarNoPost
            objNewDeposit.OtherRevenue = mvarOtherRevenue
            objNewDeposit.Package = mvarPackage
            objNewDeposit.Parent = mvarParent
            objNewDeposit.PaymentMethod = mvarPaymentMethod
            objNewDeposit.PrintRate = mvarPrintRate
            ' The sharing stay starts with a rate of 0 instead of this stay's rate. CloneMove, by
            ' contrast, keeps mvarRate.
            objNewDeposit.Rate = 0
            objNewDeposit.RateCode = mvarRateCode
            objNewDeposit.Room = mvarRoom
            objNewDeposit.RoomRevenue = mvarRoomRevenue
            objNewDeposit.RoomType = mvarRoomType
            objNewDeposit.RoomTypeUgr = mvarRoomTypeUgr
            objNewDeposit.Specials = mvarSpecials
            objNewDeposit.Status = mvarStatus
            objNewDeposit.StatusAssign = mvarStatusAssign
            objNewDeposit.TGTN = mvarTGTN
            objNewDeposit.TGTN2 = mvarTGTN2
            objNewDeposit.Confirmed = mvarConfirmed
            objNewDeposit.CapDo = mvarCapDo
            ' An ID of 0 is also the value Delete treats as having nothing to remove. The Guest.ID
            ' reset on the next line repeats the earlier one.
            objNewDeposit.ID = 0

            objNewDeposit.Guest.ID = 0
            objNewDeposit.IsNoBKF = mvarIsNoBKF
            objNewDeposit.IsOTA = mvarIsOTA
            objNewDeposit.IsNet = mvarIsNet

            objNewDeposit.ResChanel = mvarResChanel
            objNewDeposit.ResSource = mvarResSource
            objNewDeposit.ResMarket = mvarResMarket
            objNewDeposit.ResType = mvarResType
            Dim mshiddGuestGUID As Guid
            ' One new GUID goes both to the guest object and to the copy's GuestGUID, so the stay
            ' and its guest carry the same key when Save runs.
            mshiddGuestGUID = Guid.NewGuid()
            objNewDeposit.Guest.GUID = mshiddGuestGUID
            objNewDeposit.GuestGUID = mshiddGuestGUID
            ' ParentMe comes from the caller and ParentMeGUID from this stay's GUID.
            ' CloneSharedAdult and CloneSharedChild take the parent GUID from the caller instead.
            objNewDeposit.ParentMe = nIDParent
            objNewDeposit.ParentMeGUID = mvarGUID
            ' Save's result is held in a variable so the guest reload below runs whether Save
            ' returned True or False.
            Dim bSaved As Boolean = objNewDeposit.Save
            mvarGuest = New BFOGuest With {.DBWork = DBWork, .ID = mshiddGuestID}
            mvarGuest.Load()
            ' Both branches return objNewDeposit, so the check only affects which Return is
            ' reached. A failed Save still hands back the copy.
            If bSaved Then
                Return objNewDeposit
            End If
        Catch ex As Exception
            ' The error is shown with this object's Title as the caption and is not rethrown. The
            ' function then falls through to return the copy.
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return objNewDeposit
    End Function

    ''' <summary>
    ''' Builds an unsaved copy of this stay for a move to another room. The new room, room type,
    ''' user (as both NguoiDung and NguoiDung2) and company agent come from the arguments,
    ''' StatusAssign is set to UnAssign, and Rate keeps this stay's value. The ByRef arguments are
    ''' only read. A Nothing argument or any other failure shows the error and returns the copy as
    ''' far as it was filled, or Nothing if construction itself failed.
    ''' </summary>
    Public Function CloneMove(ByRef mObjNewRmsType As BFORoomType, ByRef mObjNewRms As BFOPhong,
                              ByRef mObjNewUser As BSNguoiDung, ByRef mObjNewComAgent As BLKhachHang1) As BFOInHouseRoom
        Dim objNewDeposit As BFOInHouseRoom = Nothing
        Try
            objNewDeposit = New BFOInHouseRoom
            objNewDeposit.ConnectStringToPRIRELORServer = ConnectStringToPRIRELORServer
            objNewDeposit.Amount = mvarAmount
            objNewDeposit.ArrivalDate = mvarArrivalDate
            objNewDeposit.Audults = mvarAudults
            objNewDeposit.Balance = mvarBalance
            objNewDeposit.CapDo = mvarCapDo
            objNewDeposit.Childs = CType(mvarChilds, typeChilds)
            objNewDeposit.Comments = mvarComments
            objNewDeposit.Comp = mvarComp
            objNewDeposit.CurrencyUnit.ID = mvarCurrencyUnit.ID
            objNewDeposit.CutOfDate = mvarCutOfDate
            objNewDeposit.DBWork = DBWork
            objNewDeposit.DepartureDate = mvarDepartureDate
            objNewDeposit.Deposit = mvarDeposit
            objNewDeposit.Discount = mvarDiscount
            objNewDeposit.FBRevenue = mvarFBRevenue
            objNewDeposit.FixedRate = mvarFixedRate
            objNewDeposit.FlagType = mvarFlagType
            objNewDeposit.FlightNo = mvarFlightNo
            objNewDeposit.GroupMaster = mvarGroupMaster
            objNewDeposit.Guest = mvarGuest
            ' The moved stay takes this guest object; this stay keeps its own guest, loaded anew.
            mvarGuest = New BFOGuest With {.DBWork = DBWork, .ID = objNewDeposit.Guest.ID}
            mvarGuest.Load()
            objNewDeposit.Guest.ID = 0
            objNewDeposit.HouseUse = mvarHouseUse
            objNewDeposit.IsBlock = mvarIsBlock
            objNewDeposit.IsCheckingIn = mvarIsCheckingIn
            objNewDeposit.IsReadOnly = MyBase.IsReadOnly
            objNewDeposit.IsSpyAction = IsSpyAction
            objNewDeposit.LIN = mvarLIN
            objNewDeposit.NguoiDung = mObjNewUser
            objNewDeposit.NguoiDung2 = mObjNewUser
            objNewDeposit.Nights = mvarNights
            objNewDeposit.NoPost = mvarNoPost
            objNewDeposit.OtherRevenue = mvarOtherRevenue
            ' Only the agent's ID and GUID are set here. CompanyAgentObj is not assigned, unlike
            ' in the shared clones.
            objNewDeposit.CompanyAgent = mObjNewComAgent.ID
            objNewDeposit.CompanyAgentGUID = mObjNewComAgent.GUID
            objNewDeposit.PrintRate = mvarPrintRate
            objNewDeposit.Rate = mvarRate
            objNewDeposit.Room = mObjNewRms
            objNewDeposit.RoomRevenue = mvarRoomRevenue
            objNewDeposit.RoomType = mObjNewRmsType
            objNewDeposit.RoomTypeUgr = mvarRoomTypeUgr
            objNewDeposit.Specials = mvarSpecials
            objNewDeposit.Status = mvarStatus
            ' The moved copy starts as UnAssign, whatever this stay's assignment status was.
            objNewDeposit.StatusAssign = TypeStatusAssign.UnAssign
            objNewDeposit.Confirmed = mvarConfirmed
            objNewDeposit.CapDo = mvarCapDo
            objNewDeposit.ID = 0

            objNewDeposit.Guest.ID = 0
            objNewDeposit.IsNoBKF = mvarIsNoBKF
            objNewDeposit.IsOTA = mvarIsOTA
            objNewDeposit.IsNet = mvarIsNet

            ' Nothing is saved here. Storing the moved copy is left to the caller.
            Return objNewDeposit

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return objNewDeposit
    End Function
    ''' <summary>
    ''' Creates and saves a stay for one extra adult sharing this room. It has Audults 1, Childs
    ''' None and Rate 0, and uses mObjRateCodeShared as the rate code when given, otherwise this
    ''' stay's. The parent links come from nIDParent and sParentGUID. As with CloneShared, this
    ''' stay's guest is reloaded after Save, and the copy is returned whether or not Save succeeds.
    ''' </summary>
    Public Function CloneSharedAdult(nIDParent As Integer, sParentGUID As Guid, Optional ByRef mObjRateCodeShared As BFORateCode = Nothing) As BFOInHouseRoom
        Dim objNewDeposit As New BFOInHouseRoom
        Try
            objNewDeposit.ConnectStringToPRIRELORServer = ConnectStringToPRIRELORServer
            objNewDeposit.IsOTA = mvarIsOTA
            objNewDeposit.OTA_Id = mvarOTA_Id
            objNewDeposit.OTARoomTypeID = mvarOTARoomTypeID
            objNewDeposit.ExtBookingRef = mvarExtBookingRef
            objNewDeposit.SalesAgent = mvarSalesAgent
            objNewDeposit.SalesAgentGUID = mvarSalesAgentGUID
            objNewDeposit.AllotmentId = mvarAllotmentId
            objNewDeposit.AllotmentGuid = mvarAllotmentGuid
            ' This early value is replaced by sParentGUID before Save, so only the caller's GUID
            ' is in place when the copy is saved.
            objNewDeposit.ParentMeGUID = mvarGUID
            objNewDeposit.CompanyAgentObj = mvarCompanyAgentObj
            objNewDeposit.CarPickup = mvarCarPickup
            objNewDeposit.ArrivalPickUp = mvarArrivalPickUp

            objNewDeposit.LIN = mvarLIN
            objNewDeposit.ArrivalDate = mvarArrivalDate
            ' A sharing adult counts as exactly one adult with no children, whatever counts this
            ' stay holds.
            objNewDeposit.Audults = 1
            objNewDeposit.Balance = mvarBalance
            objNewDeposit.CapDo = mvarCapDo
            objNewDeposit.Childs = typeChilds.None
            objNewDeposit.Comments = mvarComments
            objNewDeposit.Comp = mvarComp
            objNewDeposit.CurrencyUnit.ID = mvarCurrencyUnit.ID
            objNewDeposit.CutOfDate = mvarCutOfDate
            objNewDeposit.DBWork = DBWork
            objNewDeposit.DepartureDate = mvarDepartureDate
            objNewDeposit.Deposit = mvarDeposit
            objNewDeposit.Discount = mvarDiscount
            objNewDeposit.FBRevenue = mvarFBRevenue
            ' Of the three shared clones, only this one copies CarPickupObject. All three copy
            ' CarPickup.
            objNewDeposit.CarPickupObject = CarPickupObject

            objNewDeposit.FixedRate = mvarFixedRate
            objNewDeposit.FlagType = mvarFlagType
            objNewDeposit.FlightNo = mvarFlightNo
            objNewDeposit.GroupMaster = mvarGroupMaster
            Dim mshiddGuestID As Integer
            mshiddGuestID = mvarGuest.ID
            objNewDeposit.Guest = mvarGuest
            objNewDeposit.Guest.ID = 0
            objNewDeposit.HouseUse = mvarHouseUse
            objNewDeposit.IsBlock = mvarIsBlock
            objNewDeposit.IsCheckingIn = mvarIsCheckingIn
            objNewDeposit.IsReadOnly = MyBase.IsReadOnly
            objNewDeposit.IsSpyAction = IsSpyAction
            objNewDeposit.LIN = mvarLIN
            objNewDeposit.NguoiDung = mvarNguoiDung
            objNewDeposit.NguoiDung2 = mvarNguoiDung2
            objNewDeposit.Nights = mvarNights
            objNewDeposit.NoPost = mvarNoPost
            objNewDeposit.OtherRevenue = mvarOtherRevenue
            objNewDeposit.Package = mvarPackage
            objNewDeposit.Parent = mvarParent
            objNewDeposit.PaymentMethod = mvarPaymentMethod
            objNewDeposit.PrintRate = mvarPrintRate
            objNewDeposit.Rate = 0
            objNewDeposit.Confirmed = mvarConfirmed
            objNewDeposit.IsNoBKF = mvarIsNoBKF

            ' With the default Nothing, the copy falls back to this stay's own rate code.
            If mObjRateCodeShared IsNot Nothing Then
                objNewDeposit.RateCode = mObjRateCodeShared
            Else

                objNewDeposit.RateCode = mvarRateCode
            End If
            objNewDeposit.IsNet = mvarIsNet
            objNewDeposit.IsOTA = mvarIsOTA
            objNewDeposit.Room = mvarRoom
            objNewDeposit.RoomRevenue = mvarRoomRevenue
            objNewDeposit.RoomType = mvarRoomType
            objNewDeposit.RoomTypeUgr = mvarRoomTypeUgr
            objNewDeposit.Specials = mvarSpecials
            objNewDeposit.Status = mvarStatus
            objNewDeposit.StatusAssign = mvarStatusAssign
            objNewDeposit.TGTN = mvarTGTN
            objNewDeposit.TGTN2 = mvarTGTN2
            objNewDeposit.ResChanel = mvarResChanel
            objNewDeposit.ResSource = mvarResSource
            objNewDeposit.ResType = mvarResType
            objNewDeposit.ResMarket = mvarResMarket
            objNewDeposit.ParentGUID = mvarParentGUID
            objNewDeposit.ID = 0
            objNewDeposit.Guest.ID = 0
            Dim mshiddGuestGUID As Guid
            mshiddGuestGUID = Guid.NewGuid()
            objNewDeposit.Guest.GUID = mshiddGuestGUID
            objNewDeposit.GuestGUID = mshiddGuestGUID
            objNewDeposit.ParentMe = nIDParent
            objNewDeposit.ParentMeGUID = sParentGUID
            ' Of the three shared clones, only this one carries HotelID and HotelGUID over.
            objNewDeposit.HotelID = mvarHotelID
            objNewDeposit.HotelGUID = mvarHotelGUID
            ' The copy keeps the guest object it saved; this stay takes its own guest back whether or not Save succeeds.
            Dim bSaved As Boolean = objNewDeposit.Save
            mvarGuest = New BFOGuest With {.DBWork = DBWork, .ID = mshiddGuestID}
            mvarGuest.Load()
            If bSaved Then
                Return objNewDeposit
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return objNewDeposit
    End Function

    ''' <summary>
    ''' Creates and saves a stay for children sharing this room. Audults is 0 and Childs is the
    ''' child argument, HasChilds by default. The rest follows CloneSharedAdult: parent links come
    ''' from nIDParent and sParentGUID, Rate is 0, a new guest GUID is shared by guest and stay, and
    ''' the copy is returned even after a failed Save.
    ''' </summary>
    Public Function CloneSharedChild(nIDParent As Integer, sParentGUID As Guid, Optional child As typeChilds = typeChilds.HasChilds) As BFOInHouseRoom
        Dim objNewDeposit As New BFOInHouseRoom
        Try
            objNewDeposit.ConnectStringToPRIRELORServer = ConnectStringToPRIRELORServer
            objNewDeposit.IsOTA = mvarIsOTA
            objNewDeposit.OTA_Id = mvarOTA_Id
            objNewDeposit.OTARoomTypeID = mvarOTARoomTypeID
            objNewDeposit.LIN = mvarLIN
            objNewDeposit.ExtBookingRef = mvarExtBookingRef
            objNewDeposit.SalesAgent = mvarSalesAgent
            objNewDeposit.SalesAgentGUID = mvarSalesAgentGUID
            objNewDeposit.AllotmentId = mvarAllotmentId
            objNewDeposit.AllotmentGuid = mvarAllotmentGuid
            objNewDeposit.CompanyAgentObj = mvarCompanyAgentObj
            objNewDeposit.CarPickup = mvarCarPickup
            objNewDeposit.Amount = mvarAmount
            objNewDeposit.ArrivalDate = mvarArrivalDate
            ' The child stay holds no adults; its children setting comes only from the argument.
            objNewDeposit.Audults = 0
            objNewDeposit.Balance = mvarBalance
            objNewDeposit.CapDo = mvarCapDo
            objNewDeposit.Childs = child
            objNewDeposit.Comments = mvarComments
            objNewDeposit.Comp = mvarComp
            objNewDeposit.CurrencyUnit.ID = mvarCurrencyUnit.ID
            objNewDeposit.CutOfDate = mvarCutOfDate
            objNewDeposit.DBWork = DBWork
            objNewDeposit.DepartureDate = mvarDepartureDate
            objNewDeposit.Deposit = mvarDeposit
            objNewDeposit.Discount = mvarDiscount
            objNewDeposit.FBRevenue = mvarFBRevenue
            objNewDeposit.FixedRate = mvarFixedRate
            objNewDeposit.FlagType = mvarFlagType
            objNewDeposit.FlightNo = mvarFlightNo
            objNewDeposit.GroupMaster = mvarGroupMaster
            Dim mshiddGuestID As Integer
            ' Kept so this stay can load its own guest back after the copy's Save, successful or
            ' not, as in CloneSharedAdult.
            mshiddGuestID = mvarGuest.ID
            objNewDeposit.Guest = mvarGuest
            objNewDeposit.Guest.ID = 0
            objNewDeposit.HouseUse = mvarHouseUse
            objNewDeposit.IsBlock = mvarIsBlock
            objNewDeposit.IsCheckingIn = mvarIsCheckingIn
            objNewDeposit.IsReadOnly = MyBase.IsReadOnly
            objNewDeposit.IsSpyAction = IsSpyAction
            objNewDeposit.LIN = mvarLIN
            objNewDeposit.NguoiDung = mvarNguoiDung
            objNewDeposit.NguoiDung2 = mvarNguoiDung2
            objNewDeposit.Nights = mvarNights
            objNewDeposit.NoPost = mvarNoPost
            objNewDeposit.OtherRevenue = mvarOtherRevenue
            objNewDeposit.Package = mvarPackage
            objNewDeposit.Parent = mvarParent
            objNewDeposit.PaymentMethod = mvarPaymentMethod
            objNewDeposit.PrintRate = mvarPrintRate
            objNewDeposit.Rate = 0
            objNewDeposit.RateCode = mvarRateCode
            objNewDeposit.Room = mvarRoom
            objNewDeposit.RoomRevenue = mvarRoomRevenue
            objNewDeposit.RoomType = mvarRoomType
            objNewDeposit.RoomTypeUgr = mvarRoomTypeUgr
            objNewDeposit.Specials = mvarSpecials
            objNewDeposit.Status = mvarStatus
            objNewDeposit.StatusAssign = mvarStatusAssign
            objNewDeposit.TGTN = mvarTGTN
            objNewDeposit.TGTN2 = mvarTGTN2
            objNewDeposit.Confirmed = mvarConfirmed
            objNewDeposit.ResSource = mvarResSource
            objNewDeposit.ResType = mvarResType
            objNewDeposit.ResMarket = mvarResMarket
            objNewDeposit.ParentGUID = mvarParentGUID
            objNewDeposit.ID = 0
            objNewDeposit.Guest.ID = 0
            objNewDeposit.ParentMe = nIDParent
            objNewDeposit.IsNoBKF = mvarIsNoBKF
            objNewDeposit.ParentMeGUID = sParentGUID
            Dim mshiddGuestGUID As Guid
            mshiddGuestGUID = Guid.NewGuid()
            objNewDeposit.Guest.GUID = mshiddGuestGUID
            ' The same new GUID goes to the guest and to GuestGUID, so both agree when the copy is
            ' saved.
            objNewDeposit.GuestGUID = mshiddGuestGUID
            Dim bSaved As Boolean = objNewDeposit.Save
            mvarGuest = New BFOGuest With {.DBWork = DBWork, .ID = mshiddGuestID}
            mvarGuest.Load()
            If bSaved Then
                Return objNewDeposit
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return objNewDeposit
    End Function
    ''' <summary>
    ''' Makes a light, unsaved copy that holds only amounts, dates, counts, currency, flags and a
    ''' few other plain values. Guest, room, rate and reservation fields keep the defaults set by
    ''' the parameterless constructor. On error it shows a fixed caption and returns what was built,
    ''' or Nothing if construction failed.
    ''' </summary>
    Public Function Clone() As BFOInHouseRoom
        Dim objNewDeposit As BFOInHouseRoom = Nothing

        Try
            objNewDeposit = New BFOInHouseRoom
            objNewDeposit.Amount = mvarAmount
            objNewDeposit.ArrivalDate = mvarArrivalDate
            objNewDeposit.Audults = mvarAudults
            objNewDeposit.Balance = mvarBalance
            objNewDeposit.CapDo = mvarCapDo
            objNewDeposit.Childs = CType(mvarChilds, typeChilds)
            objNewDeposit.Comments = mvarComments
            objNewDeposit.Comp = mvarComp
            objNewDeposit.CurrencyUnit.ID = mvarCurrencyUnit.ID
            ' Unlike the other clones, this one copies the currency name along with its ID.
            objNewDeposit.CurrencyUnit.Ten = mvarCurrencyUnit.Ten
            objNewDeposit.CutOfDate = mvarCutOfDate
            objNewDeposit.DBWork = DBWork
            objNewDeposit.DepartureDate = mvarDepartureDate
            objNewDeposit.Deposit = mvarDeposit
            objNewDeposit.Discount = mvarDiscount
            objNewDeposit.FBRevenue = mvarFBRevenue
            objNewDeposit.FixedRate = mvarFixedRate
            objNewDeposit.FlagType = mvarFlagType
            objNewDeposit.FlightNo = mvarFlightNo
            objNewDeposit.GroupMaster = mvarGroupMaster
            objNewDeposit.HouseUse = mvarHouseUse
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Clone InHouse", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return objNewDeposit
    End Function

    ''' <summary>
    ''' Makes a field-for-field duplicate with MemberwiseClone, so reference fields such as guest,
    ''' room and rate details refer to the same objects as the original's. ID and GUID are reset.
    ''' When IsSave is True the copy is saved at once, through Save(True) if IsAccess is True and
    ''' through Save() otherwise. With IsSave False, IsAccess has no effect.
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BFOInHouseRoom
        ' The object made here is replaced by the MemberwiseClone result, but its construction has
        ' already raised mintCount.
        Dim objCopy As New BFOInHouseRoom
        Try
            objCopy = CType(Me.MemberwiseClone(), BFOInHouseRoom)
            ' The copy takes the counter value that the construction above just produced. For
            ' example, with mintCount at 7 beforehand, the replaced object and the copy both end
            ' up numbered 8.
            objCopy.mvarCountMe = mintCount
            ' A zero ID and an empty GUID keep the copy from carrying the original's row keys into
            ' Save or Delete.
            objCopy.ID = 0
            objCopy.GUID = Guid.Empty
            ' The copy takes copies of the extra charges, so saving it leaves the original's rows.
            objCopy.ColExtraCharge = New DATA_FOExtraCharge_Coll()
            For Each iCharge As DATA_FOExtraCharge_Cls In mvarColExtraCharge
                objCopy.ColExtraCharge.Add(iCharge.Clone())
            Next
            If IsSave Then
                If IsAccess = False Then
                    objCopy.Save()
                Else
                    objCopy.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return objCopy

    End Function

    ''' <summary>
    ''' Deletes this stay's row by calling the stored procedure TableName_Delete on DBWork, passing
    ''' mvarID. An ID of 0 returns True with no database call. After a successful delete with
    ''' IsSpyAction on, an action-log entry is saved first, and then True is returned. On an
    ''' exception the message is shown and the function ends without a Return, which yields False,
    ''' the Boolean default.
    ''' </summary>
    Public Overloads Overrides Function Delete() As Boolean
        Dim comm As New SqlCommand
        If mvarID = 0 Then
            Return True
        End If
        comm = New SqlCommand
        comm.CommandText = TableName & "_Delete"
        comm.Connection = DBWork
        comm.CommandType = CommandType.StoredProcedure
        comm.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            comm.ExecuteNonQuery()
            If mvarIsSpyAction Then
                ' The log entry records the current user, the deleted row's ID and fixed action
                ' and table codes, over the same connection and data method.
                Dim objSpy As New BSTheoDoiHanhDong
                objSpy.DBWork = DBWork
                objSpy.DataIOMethod = DataIOMethod
                objSpy.Parent = mvarNguoiDung
                objSpy.ObjectID = mvarID
                objSpy.ActionID = 14
                objSpy.TableID = 21
                ' GetServeDate is given the log's date field and the DBWork connection before the
                ' entry is saved.
                GetServeDate(objSpy.NgayThang, DBWork)
                objSpy.Save()

            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' This is reached only after an exception, because the success path has already returned.
        comm = Nothing
    End Function
    'Xoa khong kiem tra Optimistic
    Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim comm As New OleDb.OleDbCommand
        If mvarID = 0 Then
            Return True
        End If
        comm = New OleDb.OleDbCommand
        comm.CommandText = TableName & "_Delete"
        comm.Connection = ACCWork
        comm.CommandType = CommandType.StoredProcedure
        comm.Parameters.AddWithValue("@mvarID", mvarID)
        Try
            comm.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
        End Try
        comm = Nothing
    End Function
    ''' <summary>
    ''' Deletes the rows matched by mvarParent through TableName_Delete_ByParent on DBWork. The
    ''' guard tests this stay's own ID rather than mvarParent, so a stay with ID 0 returns True
    ''' without deleting anything. No action-log entry is written, and an exception shows the
    ''' message and yields the default False.
    ''' </summary>
    Public Overloads Function DeleteByParent() As Boolean
        Dim comm As New SqlCommand
        If mvarID = 0 Then
            Return True
        End If
        comm = New SqlCommand
        comm.CommandText = TableName & "_Delete_ByParent"
        comm.Connection = DBWork
        comm.CommandType = CommandType.StoredProcedure
        comm.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            comm.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        comm = Nothing
    End Function
    'Xoa khong kiem tra Optimistic
    Public Overloads Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim comm As New OleDb.OleDbCommand
        If mvarID = 0 Then
            Return True
        End If
        comm = New OleDb.OleDbCommand
        comm.CommandText = TableName & "_Delete_ByParent"
        comm.Connection = ACCWork
        comm.CommandType = CommandType.StoredProcedure
        comm.Parameters.AddWithValue("@mvarParent", mvarParent)
        Try
            comm.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
        End Try
        comm = Nothing
    End Function

#End Region

End Class
