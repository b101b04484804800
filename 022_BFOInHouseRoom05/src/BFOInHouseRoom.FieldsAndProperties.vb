Option Compare Text
Imports IxdaLio
Imports BLData60
Imports NHFOMessage
Imports SyviVex
Imports BNH_SECURYTY05
Imports BSHotelSercurity
Imports System.Data.SqlClient
Imports BLFOPhong05
Imports Newtonsoft.Json.Linq
Imports System.Net.Http
Imports System.Runtime.InteropServices
Imports BL05KhachHang1
Imports Newtonsoft.Json
Imports BFOGuest05
Imports System.Text.RegularExpressions
Partial Public Class BFOInHouseRoom
    Inherits BNHBaseDataClass
    Public tmpCountAdults As Integer
    Public tmpCountChilds As Integer
    'Room transaction master của nhóm
    Public Const BNH_INHOUSE_GROUP_MASTER As Integer = 1
    ''' <summary>
    ''' Declared Shared, so one value is held for every instance of the class at once. The Count
    ''' property does not return it; Count reads the per-instance mvarCountMe.
    ''' </summary>
    Private Shared mintCount As Integer
    ''' <summary>
    ''' Exposed only through the read-only Count property, so only members of this class can change
    ''' it.
    ''' </summary>
    Private mvarCountMe As Integer
    ''' <summary>
    ''' Holds the value of ReportFileNameDraft. It is stored apart from mvarReportFileNameFolio, so
    ''' each of the two report names has to be set on its own.
    ''' </summary>
    Private mvarReportFileNameDraft As String
    Private mvarReportFileNameFolio As String
    Private mvarIsSpyAction As Boolean
    ''' <summary>
    ''' Stored as entered through Balance. Nothing in this file works it out from the revenue fields
    ''' or from Deposit.
    ''' </summary>
    Private mvarBalance As Double
    Private mvarIsCheckingIn As Boolean
    Private mvarLIN As Boolean
    ''' <summary>
    ''' RoomRevenue, FBRevenue and OtherRevenue are three independent stored figures. No total is
    ''' calculated from them here, and they are separate from the His* history fields below.
    ''' </summary>
    Private mvarRoomRevenue As Double
    Private mvarFBRevenue As Double
    Private mvarOtherRevenue As Double
    Private mvarColOption As BLColHotelOptions
    Private mvarSpecials As String
    ''' <summary>
    ''' Exposed through the property spelled Resouce, whose name does not match this field's name.
    ''' </summary>
    Private resMgr As System.Resources.ResourceManager
    Private mvarHelpFileName As String
    Private mvarNguoiDung2 As BSNguoiDung
    Private mvarTGTN2 As Date
    ''' <summary>
    ''' Despite the Is prefix, this holds a TypeStatusBlock enum value, not a Boolean. Tests against
    ''' it have to compare with the enum members rather than with True or False.
    ''' </summary>
    Private mvarIsBlock As TypeStatusBlock
    ''' <summary>
    ''' Read by CutDate together with mvarArrivalDate. Only its date part matters there, because
    ''' CutDate takes .Date before subtracting.
    ''' </summary>
    Private mvarCutOfDate As Date
    ''' <summary>
    ''' The history figures are stored values. HisTotalRevenue is not computed from the room,
    ''' F&amp;B and other parts, so it can differ from their sum.
    ''' </summary>
    Private mvarHisTotalTimeVisited As Integer
    Private mvarHisTotalRevenue As Double
    Private mvarHisLastRoom As String
    Private mvarHisLastRate As Double
    Private mvarHisRoomRevenue As Double
    Private mvarHisFBRevenue As Double
    Private mvarHisOtherRevenue As Double
    Private mvarPackage As BLMaTenParent
    Private mvarObjOldRoom As BLFOPhong05.BFOPhong
    ''' <summary>
    ''' IsChangeRate reads OldRate from this object and compares it with the current mvarRate, so
    ''' the object must hold the rate from before editing.
    ''' </summary>
    Private mvarOldValues As BFOInHouseOldValue
    Private mvarResContactPhone As String
    Private mvarResContactEmail As String
    Private mvarResContactFax As String
    Private mvarResMarket As BLMaTenParent
    Private mvarResType As DMUC_FOReservationType_Cls
    Private mvarResSource As BLMaTenParent
    Private mvarResGroupCode As String
    Private mvarResSpecial As BLMaTenParent
    Private mvarResConfirmed As Boolean
    Private mvarArrivalPickUp As Boolean
    Private mvarDeparturePickUp As Boolean
    Private mvarConfirmed As Boolean
    Private mvarIsChangedProperty As Boolean
    Private mvarIsChangedDeparture As Boolean
    ''' <summary>
    ''' The spelling of the names differs between flags: this one backs IsChangesArrival, while its
    ''' neighbour backs IsChangedDeparture. Use the names exactly as they stand when referring to
    ''' them.
    ''' </summary>
    Private mvarIsChangesArrival As Boolean
    ''' <summary>
    ''' A stored count, separate from ColGuestsShared and from the Auduls/Childs counts. Changing
    ''' one does not update the others.
    ''' </summary>
    Private mvarSharedGuests As Integer
    Private mvarIsChangeRoomType As Boolean
    Private mvarIsChangeGroupCode As Boolean
    Private mvarIsChangeNoPost As Boolean
    ''' <summary>
    ''' PackageCodes and SpecialsCodes are strings kept apart from the Package object and the
    ''' Specials string. Nothing here keeps them in step.
    ''' </summary>
    Private mvarPackageCodes As String
    Private mvarSpecialsCodes As String
    Private mvarIsNet As Boolean
    Private mvarIsChangeMOP As Boolean
    ''' <summary>
    ''' Auto-implemented, so it starts at Guid.Empty. Unlike most properties in this class, it has
    ''' no explicit mvar field declared here.
    ''' </summary>
    Public Property RoomTypeGUID() As Guid
    Public Property GuestGUID() As Guid
    ''' <summary>
    ''' An auto-implemented String, so it is Nothing until assigned, not an empty string.
    ''' </summary>
    Public Property TicketCode() As String
    ''' <summary>
    ''' SalesAgentGUID and SalesAgent are stored separately. Setting one never updates the other,
    ''' and the same holds for the other ID/GUID pairs in this class (CompanyAgent, Allotment,
    ''' Hotel, ParentMe).
    ''' </summary>
    Public Property SalesAgentGUID() As Guid
        Get
            Return mvarSalesAgentGUID
        End Get
        Set(ByVal Value As Guid)
            mvarSalesAgentGUID = Value
        End Set
    End Property
    Public Property SalesAgent() As Integer
        Get
            Return mvarSalesAgent
        End Get
        Set(ByVal Value As Integer)
            mvarSalesAgent = Value
        End Set
    End Property
    Public Property ExtBookingRef() As String
        Get
            Return mvarExtBookingRef
        End Get
        Set(ByVal Value As String)
            mvarExtBookingRef = Value
        End Set
    End Property

    ''' <summary>
    ''' The full customer object is kept apart from CompanyAgent and CompanyAgentGUID. Assigning it
    ''' does not fill those keys, and setting the keys does not load it.
    ''' </summary>
    Private mvarCompanyAgentObj As BL05KhachHang1.BLKhachHang1
    Public Property CompanyAgentObj() As BL05KhachHang1.BLKhachHang1
        Get
            Return mvarCompanyAgentObj
        End Get
        Set(ByVal Value As BL05KhachHang1.BLKhachHang1)
            mvarCompanyAgentObj = Value
        End Set
    End Property

    Public Property OTA_Id() As String
        Get
            Return mvarOTA_Id
        End Get
        Set(ByVal Value As String)
            mvarOTA_Id = Value
        End Set
    End Property
    ''' <summary>
    ''' OriginParent is a separate integer from Origin. Neither is derived from the other.
    ''' </summary>
    Public Property OriginParent() As Integer
        Get
            Return mvarOriginParent
        End Get
        Set(ByVal Value As Integer)
            mvarOriginParent = Value
        End Set
    End Property

    Public Property AllotmentGuid() As Guid
        Get
            Return mvarAllotmentGuid
        End Get
        Set(ByVal Value As Guid)
            mvarAllotmentGuid = Value
        End Set
    End Property
    Public Property AllotmentId() As Integer
        Get
            Return mvarAllotmentId
        End Get
        Set(ByVal Value As Integer)
            mvarAllotmentId = Value
        End Set
    End Property

    ''' <summary>
    ''' A plain string, unrelated to RoomType and RoomTypeGUID. No lookup links them here.
    ''' </summary>
    Public Property OTARoomTypeID() As String
        Get
            Return mvarOTARoomTypeID
        End Get
        Set(ByVal Value As String)
            mvarOTARoomTypeID = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored independently. It is not worked out from OTA_Id or OTARoomTypeID being filled.
    ''' </summary>
    Public Property IsOTA() As Boolean
        Get
            Return mvarIsOTA
        End Get
        Set(ByVal Value As Boolean)
            mvarIsOTA = Value
        End Set
    End Property
    Public ReadOnly Property IsChangeRate() As Boolean
        Get
            ' Only the current rate is rounded to two places before comparing. For example, a rate
            ' of 100.004 against an OldRate of 100.00 counts as unchanged. OldValues must be
            ' assigned before this is read, because it is dereferenced without a check.
            If OldValues.OldRate <> Math.Round(mvarRate, 2) Then
                ' OldRate itself is not rounded. For example, an OldRate of 100.001 against a
                ' current rate of 100.00 still counts as changed.
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public Property CompanyAgentGUID() As Guid
        Get
            Return mvarCompanyAgentGUID
        End Get
        Set(ByVal Value As Guid)
            mvarCompanyAgentGUID = Value
        End Set
    End Property
    Public Property CompanyAgent() As Integer
        Get
            Return mvarCompanyAgent
        End Get
        Set(ByVal Value As Integer)
            mvarCompanyAgent = Value
        End Set
    End Property
    ''' <summary>
    ''' The pickup time is stored apart from CarPickup, which is a Guid, and from the
    ''' CarPickupObject field.
    ''' </summary>
    Public Property CarPickupTime() As DateTime
        Get
            Return mvarCarPickupTime
        End Get
        Set(ByVal Value As DateTime)
            mvarCarPickupTime = Value
        End Set
    End Property
    Public Property CarPickup() As Guid
        Get
            Return mvarCarPickup
        End Get
        Set(ByVal Value As Guid)
            mvarCarPickup = Value
        End Set
    End Property
    Public Property FolioNum() As Integer
        Get
            Return mvarFolioNum
        End Get
        Set(ByVal Value As Integer)
            mvarFolioNum = Value
        End Set
    End Property
    Public Property IsChangeNoPost() As Boolean
        Get
            Return mvarIsChangeNoPost
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangeNoPost = Value
        End Set
    End Property
    ''' <summary>
    ''' ResChanel keeps the spelling of its field, and is a BLMaTenParent object like ResMarket and
    ''' ResSource.
    ''' </summary>
    Public Property ResChanel() As BLMaTenParent
        Get
            Return mvarResChanel
        End Get
        Set(ByVal Value As BLMaTenParent)
            mvarResChanel = Value
        End Set
    End Property
    ''' <summary>
    ''' Backed by mvarDeparture, which is separate from mvarDepartureDate and mvarDepDate. Writing
    ''' this property changes neither of those.
    ''' </summary>
    Public Property Departure() As Date
        Get
            Return mvarDeparture
        End Get
        Set(ByVal value As Date)
            mvarDeparture = value
        End Set
    End Property
    ''' <summary>
    ''' mvarArrival is a separate field from mvarArrivalDate, which CutDate uses. Changing one does
    ''' not update the other.
    ''' </summary>
    Public Property Arrival() As Date
        Get
            Return mvarArrival
        End Get
        Set(ByVal value As Date)
            mvarArrival = value
        End Set
    End Property
    Public Property SeriCall() As Guid
        Get
            Return mvarSeriCall
        End Get
        Set(ByVal value As Guid)
            mvarSeriCall = value
        End Set
    End Property
    ''' <summary>
    ''' Stored apart from the integer ParentMe and from ParentGUID. ObjectParent uses none of the
    ''' three; it loads by mvarParent.
    ''' </summary>
    Public Property ParentMeGUID() As Guid
        Get
            Return mvarParentMeGUID
        End Get
        Set(ByVal value As Guid)
            mvarParentMeGUID = value
        End Set
    End Property
    ''' <summary>
    ''' The property name carries "ed" but its field is mvarIsChangeConfirm. It is also separate
    ''' from the Confirmed and ResConfirmed values themselves.
    ''' </summary>
    Public Property IsChangeConfirmed() As Boolean
        Get
            Return mvarIsChangeConfirm
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangeConfirm = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as set, not counted from ColGuestsShared, so it can disagree with that collection.
    ''' </summary>
    Public Property CountSharedGuests_Childs() As Integer
        Get
            Return Me.mvarCountSharedGuests_Childs
        End Get
        Set(ByVal Value As Integer)
            Me.mvarCountSharedGuests_Childs = Value
        End Set
    End Property
    ''' <summary>
    ''' The name is spelled Auduls here and on its field. Keep that spelling when referring to it.
    ''' </summary>
    Public Property CountSharedGuests_Auduls() As Integer
        Get
            Return Me.mvarCountSharedGuests_Auduls
        End Get
        Set(ByVal Value As Integer)
            Me.mvarCountSharedGuests_Auduls = Value
        End Set
    End Property
    ''' <summary>
    ''' Nothing until a collection is assigned. Code that loops over it must check it first.
    ''' </summary>
    Public Property ColRateDetails() As DATA_FOTransactRoomsRateDetails_Col
        Get
            Return Me.mvarColRateDetails
        End Get
        Set(ByVal Value As DATA_FOTransactRoomsRateDetails_Col)
            Me.mvarColRateDetails = Value
        End Set
    End Property
    Public Property IsNoBKF() As Boolean
        Get
            Return mvarIsNoBKF
        End Get
        Set(ByVal Value As Boolean)
            mvarIsNoBKF = Value
        End Set
    End Property
    Public Property DockGuid() As Guid
        Get
            Return mvarDockGuid
        End Get
        Set(ByVal Value As Guid)
            mvarDockGuid = Value
        End Set
    End Property
    ''' <summary>
    ''' A temporary holder set by callers. No code in this file fills or clears it.
    ''' </summary>
    Public Property Tmp_NewRoutingRoomsName() As String
        Get
            Return mvarTmp_NewRoutingRoomsName
        End Get
        Set(ByVal Value As String)
            mvarTmp_NewRoutingRoomsName = Value
        End Set
    End Property
    Public Property IsChangeComment() As Boolean
        Get
            Return mvarIsChangeComment
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangeComment = Value
        End Set
    End Property
    Public Property IsChangeRouting() As Boolean
        Get
            Return mvarIsChangeRouting
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangeRouting = Value
        End Set
    End Property
    Public Property IsChangeSpecial() As Boolean
        Get
            Return mvarIsChangeSpecial
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangeSpecial = Value
        End Set
    End Property
    Public Property IsChangeResType() As Boolean
        Get
            Return mvarIsChangeResType
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangeResType = Value
        End Set
    End Property
    Public Property IsChangeResSource() As Boolean
        Get
            Return mvarIsChangeResSource
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangeResSource = Value
        End Set
    End Property
    Public Property IsChangeResMarket() As Boolean
        Get
            Return mvarIsChangeResMarket
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangeResMarket = Value
        End Set
    End Property
    Public Property IsChangeResBookBy() As Boolean
        Get
            Return mvarIsChangeResBookBy
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangeResBookBy = Value
        End Set
    End Property
    Public Property IsChangeResBookTel() As Boolean
        Get
            Return mvarIsChangeResBookTel
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangeResBookTel = Value
        End Set
    End Property
    Public Property IsChangeResBookEmail() As Boolean
        Get
            Return mvarIsChangeResBookEmail
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangeResBookEmail = Value
        End Set
    End Property
    Public Property IsChangeOrigin() As Boolean
        Get
            Return mvarIsChangeOrigin
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangeOrigin = Value
        End Set
    End Property
    ''' <summary>
    ''' CurrRef, RateRef and ExchangeRateRef are plain stored values. Nothing in this file converts
    ''' Rate with them or checks that they agree.
    ''' </summary>
    Public Property CurrRef() As Integer
        Get
            Return mvarCurrRef
        End Get
        Set(ByVal Value As Integer)
            mvarCurrRef = Value
        End Set
    End Property
    Public Property ResBookEmail() As String
        Get
            Return mvarResBookEmail
        End Get
        Set(ByVal Value As String)
            mvarResBookEmail = Value
        End Set
    End Property
    Public Property ResBookTel() As String
        Get
            Return mvarResBookTel
        End Get
        Set(ByVal Value As String)
            mvarResBookTel = Value
        End Set
    End Property
    Public Property ResBookBy() As String
        Get
            Return mvarResBookBy
        End Get
        Set(ByVal Value As String)
            mvarResBookBy = Value
        End Set
    End Property
    Public Property ExchangeRateRef() As Double
        Get
            Return mvarExchangeRateRef
        End Get
        Set(ByVal Value As Double)
            mvarExchangeRateRef = Value
        End Set
    End Property
    Public Property RateRef() As Double
        Get
            Return mvarRateRef
        End Get
        Set(ByVal Value As Double)
            mvarRateRef = Value
        End Set
    End Property
    ''' <summary>
    ''' This GUID is not what ObjectParent loads by. That getter uses the integer mvarParent, so
    ''' setting only ParentGUID leaves the parent reservation unloaded.
    ''' </summary>
    Public Property ParentGUID() As Guid
        Get
            Return mvarParentGUID
        End Get
        Set(ByVal Value As Guid)
            mvarParentGUID = Value
        End Set
    End Property

    ''' <summary>
    ''' Origin is an integer code stored as given, separate from OriginParent.
    ''' </summary>
    Public Property Origin() As Integer
        Get
            Return mvarOrigin
        End Get
        Set(ByVal Value As Integer)
            mvarOrigin = Value
        End Set
    End Property

    Public Property GUID() As Guid
        Get
            Return mvarGUID
        End Get
        Set(ByVal Value As Guid)
            mvarGUID = Value
        End Set
    End Property

    ''' <summary>
    ''' In VB the position of a field among the members does not matter. This field is usable from
    ''' every property above it.
    ''' </summary>
    Private mvarHotelID As Integer

    Public Property HotelID() As Integer
        Get
            Return mvarHotelID
        End Get
        Set(ByVal Value As Integer)
            mvarHotelID = Value
        End Set
    End Property

    Private mvarHotelGUID As Guid

    Public Property HotelGUID() As Guid
        Get

            Return mvarHotelGUID
        End Get
        Set(ByVal Value As Guid)
            mvarHotelGUID = Value
        End Set
    End Property
    ''' <summary>
    ''' Đồng bộ chi tiết Extra Charge với cấu hình ngày hiện tại
    ''' </summary>
    Public Shared Function SyncExtraChargeDetails(ByVal strConnect As String, _
                                                    ByVal nExtraID As Integer, _
                                                    ByVal gExtraGUID As Guid, _
                                                    ByVal nTSRoomID As Integer, _
                                                    ByVal gTSRoomGUID As Guid, _
                                                    ByVal nKieuNgay As DATA_FOExtraCharge_Cls.TypeKieuNgay, _
                                                    ByVal strManualPostDays As String, _
                                                    ByVal nUserID As Integer, _
                                                    ByRef strErrorMsg As String) As Boolean

        ' Validate
        If nExtraID <= 0 AndAlso gExtraGUID = Guid.Empty Then
            ' Validation fails only when both identifiers are missing. An ID of 0 with a real
            ' GUID, or ID 5 with Guid.Empty, both pass.
            strErrorMsg = "Thiếu thông tin định danh Extra Charge (ID hoặc GUID)."
            ' Returns before any connection is created, so no database work happens for this case.
            Return False
        End If

        ' The connection is built before the Try, so an exception from the SqlConnection
        ' constructor reaches the caller instead of being returned through strErrorMsg.
        Using cnn As New SqlConnection(strConnect)
            ' Failures in Open or in the procedure call are returned as False with strErrorMsg
            ' set, not thrown. On success strErrorMsg is not written, so callers should clear it
            ' first if they read it afterwards.
            Try
                cnn.Open()
                ' Being nested, the command is disposed before the connection when the block ends,
                ' whether it ends normally or through an exception.
                Using cmd As New SqlCommand("SP_ExtraCharge_SyncDetails_v3", cnn)
                    cmd.CommandType = CommandType.StoredProcedure
                    ' The ID is always sent, even when it is 0 or negative. In that case the
                    ' procedure has to rely on the GUID.
                    cmd.Parameters.AddWithValue("@ExtraID", nExtraID)
                    ' An empty GUID is sent as DBNull, so the procedure receives NULL rather than
                    ' an all-zero value.
                    If gExtraGUID <> Guid.Empty Then
                        cmd.Parameters.AddWithValue("@ExtraGUID", gExtraGUID)
                    Else
                        cmd.Parameters.AddWithValue("@ExtraGUID", DBNull.Value)
                    End If
                    ' The room identifiers are not validated. A 0 ID and an empty GUID are passed
                    ' straight through, with the GUID sent as NULL.
                    cmd.Parameters.AddWithValue("@TSRoomID", nTSRoomID)
                    If gTSRoomGUID <> Guid.Empty Then
                        cmd.Parameters.AddWithValue("@TSRoomGUID", gTSRoomGUID)
                    Else
                        cmd.Parameters.AddWithValue("@TSRoomGUID", DBNull.Value)
                    End If
                    ' The enum is passed as its numeric value, and AddWithValue infers the SQL
                    ' type from the enum's underlying type.
                    cmd.Parameters.AddWithValue("@KieuNgay", nKieuNgay)
                    ' A null or empty list of manual post days is always sent as an empty string,
                    ' never as DBNull.
                    cmd.Parameters.AddWithValue("@ManualPostDays", If(String.IsNullOrEmpty(strManualPostDays), "", strManualPostDays))
                    ' The user ID is not checked, so 0 or a negative value is sent to the
                    ' procedure as given.
                    cmd.Parameters.AddWithValue("@UserID", nUserID)
                    ' This always runs without a forced reset, and no caller can request one.
                    cmd.Parameters.AddWithValue("@IsForceReset", 0)

                    ' The rows-affected count is ignored. True means only that the procedure ran
                    ' without raising an error.
                    cmd.ExecuteNonQuery()
                    ' Returning from inside the Using blocks still disposes the command and the
                    ' connection before control leaves the function.
                    Return True
                End Using
            Catch ex As SqlException
                ' This block must stay before the general Exception catch, because SqlException
                ' derives from Exception and would otherwise never be reached. The "Lỗi SQL"
                ' prefix separates database errors from other failures.
                strErrorMsg = "Lỗi SQL: " & ex.Message
                Return False
            Catch ex As Exception
                ' Non-SQL failures, such as an InvalidOperationException from Open, land here with
                ' a different prefix. Callers can tell the two cases apart only by the message
                ' text.
                strErrorMsg = "Lỗi hệ thống: " & ex.Message
                Return False
            End Try
        End Using
    End Function

    Public Property ColExtraCharge() As DATA_FOExtraCharge_Coll
        Get
            Return mvarColExtraCharge
        End Get
        Set(ByVal Value As DATA_FOExtraCharge_Coll)
            mvarColExtraCharge = Value
        End Set
    End Property
    ''' <summary>
    ''' Dim at class level declares a Private field, the same as the Private fields around it.
    ''' </summary>
    Dim mvarColExtraCharge As DATA_FOExtraCharge_Coll
    Public Property IsNet() As Boolean
        Get
            Return mvarIsNet
        End Get
        Set(ByVal Value As Boolean)
            mvarIsNet = Value
        End Set
    End Property
    Public Property SpecialsCodes() As String
        Get
            Return mvarSpecialsCodes
        End Get
        Set(ByVal Value As String)
            mvarSpecialsCodes = Value
        End Set
    End Property
    Public Property PackageCodes() As String
        Get
            Return mvarPackageCodes
        End Get
        Set(ByVal Value As String)
            mvarPackageCodes = Value
        End Set
    End Property
    Public Property IsChangeMOP() As Boolean
        Get
            Return mvarIsChangeMOP
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangeMOP = Value
        End Set
    End Property
    Public Property IsChangeGroupCode() As Boolean
        Get
            Return mvarIsChangeGroupCode
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangeGroupCode = Value
        End Set
    End Property
    Public Property IsChangeRoomType() As Boolean
        Get
            Return mvarIsChangeRoomType
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangeRoomType = Value
        End Set
    End Property
    Public Property SharedGuests() As Integer
        Get
            Return mvarSharedGuests
        End Get
        Set(ByVal Value As Integer)
            mvarSharedGuests = Value
        End Set
    End Property
    ''' <summary>
    ''' Built again on every read from the shared guests' own Guest objects, so it always reflects
    ''' the collection's current contents.
    ''' </summary>
    Public ReadOnly Property ShareGuests_FullName() As String
        Get
            Dim strResult As String = ""
            ' Names are joined with a backslash and the trailing separator is then cut off. Two
            ' shared guests give "Ann\Binh", and an empty collection gives "". ColGuestsShared and
            ' each item's Guest must not be Nothing, because neither is checked.
            For Each objRoom As BFOInHouseRoom In ColGuestsShared
                ' A name that itself contains "\" is not escaped, so the joined text cannot be
                ' reliably split back into names.
                strResult = strResult & objRoom.Guest.FullName & "\"
            Next
            ' Whenever the loop added anything, the text ends in "\" and cannot trim to empty.
            ' This test therefore only skips the cut when the collection is empty.
            If strResult.Trim() <> "" Then
                ' Removes exactly one character, the final separator. Spaces inside or at the end
                ' of the last name are kept.
                strResult = strResult.Substring(0, strResult.Length - 1)
            End If
            Return strResult
        End Get
    End Property
    Public Property IsChangesArrival() As Boolean
        Get
            Return mvarIsChangesArrival
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangesArrival = Value
        End Set
    End Property
    Public Property IsChangedDeparture() As Boolean
        Get
            Return mvarIsChangedDeparture
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangedDeparture = Value
        End Set
    End Property
    Public Property IsChangedProperty() As Boolean
        Get
            Return mvarIsChangedProperty
        End Get
        Set(ByVal Value As Boolean)
            mvarIsChangedProperty = Value
        End Set
    End Property
    ''' <summary>
    ''' Confirmed and ResConfirmed are two independent flags. Setting one leaves the other as it
    ''' was.
    ''' </summary>
    Public Property Confirmed() As Boolean
        Get
            Return mvarConfirmed
        End Get
        Set(ByVal Value As Boolean)
            mvarConfirmed = Value
        End Set
    End Property
    ''' <summary>
    ''' The departure and arrival pickup flags are Booleans kept apart from CarPickup and
    ''' CarPickupTime, which are not cleared when these turn False.
    ''' </summary>
    Public Property DeparturePickUp() As Boolean
        Get
            Return mvarDeparturePickUp
        End Get
        Set(ByVal Value As Boolean)
            mvarDeparturePickUp = Value
        End Set
    End Property
    Public Property ArrivalPickUp() As Boolean
        Get
            Return mvarArrivalPickUp
        End Get
        Set(ByVal Value As Boolean)
            mvarArrivalPickUp = Value
        End Set
    End Property
    Public Property ResConfirmed() As Boolean
        Get
            Return mvarResConfirmed
        End Get
        Set(ByVal Value As Boolean)
            mvarResConfirmed = Value
        End Set
    End Property
    ''' <summary>
    ''' The special request is held here as a BLMaTenParent object, apart from the Specials and
    ''' SpecialsCodes strings.
    ''' </summary>
    Public Property ResSpecial() As BLMaTenParent
        Get
            Return mvarResSpecial
        End Get
        Set(ByVal Value As BLMaTenParent)
            mvarResSpecial = Value
        End Set
    End Property
    Public Property ResGroupCode() As String
        Get
            Return mvarResGroupCode
        End Get
        Set(ByVal Value As String)
            mvarResGroupCode = Value
        End Set
    End Property
    Public Property ResSource() As BLMaTenParent
        Get
            Return mvarResSource
        End Get
        Set(ByVal Value As BLMaTenParent)
            mvarResSource = Value
        End Set
    End Property
    Public Property ResType() As DMUC_FOReservationType_Cls
        Get
            Return mvarResType
        End Get
        Set(ByVal Value As DMUC_FOReservationType_Cls)
            mvarResType = Value
        End Set
    End Property
    Public Property ResMarket() As BLMaTenParent
        Get
            Return mvarResMarket
        End Get
        Set(ByVal Value As BLMaTenParent)
            mvarResMarket = Value
        End Set
    End Property
    Public Property ResContactFax() As String
        Get
            Return mvarResContactFax
        End Get
        Set(ByVal Value As String)
            mvarResContactFax = Value
        End Set
    End Property
    Public Property ResContactEmail() As String
        Get
            Return mvarResContactEmail
        End Get
        Set(ByVal Value As String)
            mvarResContactEmail = Value
        End Set
    End Property
    Public Property ResContactPhone() As String
        Get
            Return mvarResContactPhone
        End Get
        Set(ByVal Value As String)
            mvarResContactPhone = Value
        End Set
    End Property
    ''' <summary>
    ''' Nothing until assigned, and IsChangeRate cannot be read until it is set.
    ''' </summary>
    Public Property OldValues() As BFOInHouseOldValue
        Get
            Return mvarOldValues
        End Get
        Set(ByVal Value As BFOInHouseOldValue)
            mvarOldValues = Value
        End Set
    End Property
    ''' <summary>
    ''' Package is an object, kept separately from the PackageCodes string.
    ''' </summary>
    Public Property Package() As BLMaTenParent
        Get
            Return mvarPackage
        End Get
        Set(ByVal Value As BLMaTenParent)
            mvarPackage = Value
        End Set
    End Property
    ''' <summary>
    ''' The history figures have no setter, so only members of this class can fill them.
    ''' </summary>
    Public ReadOnly Property HisOtherRevenue() As Double
        Get
            Return mvarHisOtherRevenue
        End Get
    End Property
    Public ReadOnly Property HisFBRevenue() As Double
        Get
            Return mvarHisFBRevenue
        End Get
    End Property
    Public ReadOnly Property HisRoomRevenue() As Double
        Get
            Return mvarHisRoomRevenue
        End Get
    End Property
    Public ReadOnly Property HisLastRate() As Double
        Get
            Return mvarHisLastRate
        End Get
    End Property
    Public ReadOnly Property HisLastRoom() As String
        Get
            Return mvarHisLastRoom
        End Get
    End Property
    ''' <summary>
    ''' Returned as stored. It is not recalculated from HisRoomRevenue, HisFBRevenue and
    ''' HisOtherRevenue.
    ''' </summary>
    Public ReadOnly Property HisTotalRevenue() As Double
        Get
            Return mvarHisTotalRevenue
        End Get
    End Property
    Public ReadOnly Property HisTotalTimeVisited() As Integer
        Get
            Return mvarHisTotalTimeVisited
        End Get
    End Property
    Public ReadOnly Property CutDate() As Integer
        Get
            ' Returns the whole days from the cut-off date to arrival, with time of day ignored.
            ' Example: arrival on the 10th with a cut-off on the 3rd gives 7. A cut-off of
            ' 1/1/1900, or one on or after the arrival day, gives 0, so the result is never
            ' negative.
            If mvarCutOfDate <> BNH_MIN_DATE And mvarCutOfDate < mvarArrivalDate.Date Then
                ' This reads mvarArrivalDate, not mvarArrival behind the Arrival property, so
                ' setting Arrival does not change this value.
                Return mvarArrivalDate.Date.Subtract(mvarCutOfDate.Date).Days
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' The setter keeps any time of day it is given. CutDate ignores that part, so 3rd 08:00 and
    ''' 3rd 23:00 give the same result.
    ''' </summary>
    Public Property CutOfDate() As Date
        Get
            Return mvarCutOfDate
        End Get
        Set(ByVal Value As Date)
            mvarCutOfDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the enum held in mvarIsBlock. Callers compare it with TypeStatusBlock members.
    ''' </summary>
    Public Property IsBlock() As TypeStatusBlock
        Get
            Return mvarIsBlock
        End Get
        Set(ByVal Value As TypeStatusBlock)
            mvarIsBlock = Value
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
    ''' <summary>
    ''' A second user object, separate from mvarNguoiDung. Assigning this one leaves that field
    ''' unchanged.
    ''' </summary>
    Public Property NguoiDung2() As BSNguoiDung
        Get
            Return mvarNguoiDung2
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarNguoiDung2 = Value
        End Set
    End Property
    Public Property HelpFileName() As String
        Get
            Return mvarHelpFileName
        End Get
        Set(ByVal Value As String)
            mvarHelpFileName = Value
        End Set
    End Property
    ''' <summary>
    ''' Callers must use the name Resouce, as spelled, to reach the resource manager stored in
    ''' resMgr.
    ''' </summary>
    Public Property Resouce() As System.Resources.ResourceManager
        Get
            Return resMgr
        End Get
        Set(ByVal Value As System.Resources.ResourceManager)
            resMgr = Value
        End Set
    End Property
    Public Property Specials() As String
        Get
            Return mvarSpecials
        End Get
        Set(ByVal Value As String)
            mvarSpecials = Value
        End Set
    End Property
    ''' <summary>
    ''' Nothing until assigned. Nothing here loads the hotel options collection on demand.
    ''' </summary>
    Public Property ColOption() As BLColHotelOptions
        Get
            Return mvarColOption
        End Get
        Set(ByVal Value As BLColHotelOptions)
            mvarColOption = Value
        End Set
    End Property
    Public Property OtherRevenue() As Double
        Get
            Return mvarOtherRevenue
        End Get
        Set(ByVal Value As Double)
            mvarOtherRevenue = Value
        End Set
    End Property
    Public Property FBRevenue() As Double
        Get
            Return mvarFBRevenue
        End Get
        Set(ByVal Value As Double)
            mvarFBRevenue = Value
        End Set
    End Property
    Public Property RoomRevenue() As Double
        Get
            Return mvarRoomRevenue
        End Get
        Set(ByVal Value As Double)
            mvarRoomRevenue = Value
        End Set
    End Property
    Public Property LIN() As Boolean
        Get
            Return mvarLIN
        End Get
        Set(ByVal Value As Boolean)
            mvarLIN = Value
        End Set
    End Property
    ''' <summary>
    ''' A plain flag that callers set. Nothing in this file sets or clears it as part of a check-in.
    ''' </summary>
    Public Property IsCheckingIn() As Boolean
        Get
            Return mvarIsCheckingIn
        End Get
        Set(ByVal Value As Boolean)
            mvarIsCheckingIn = Value
        End Set
    End Property
    ''' <summary>
    ''' This returns this instance's own counter, not the shared mintCount.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property
    ''' <summary>
    ''' Stored as given. It is not derived from Amount, Deposit or the revenue fields.
    ''' </summary>
    Public Property Balance() As Double
        Get
            Return mvarBalance
        End Get
        Set(ByVal Value As Double)
            mvarBalance = Value
        End Set
    End Property
    Public Property IsSpyAction() As Boolean
        Get
            Return mvarIsSpyAction
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSpyAction = Value
        End Set
    End Property


    Private mvarParentGUID As Guid
    Private mvarOrigin As Integer
    Private mvarGUID As Guid

    Private mvarRateRef As Double
    Private mvarExchangeRateRef As Double
    Private mvarResBookBy As String
    Private mvarResBookTel As String

    Private mvarResBookEmail As String
    Private mvarDockGuid As Guid

    Private mvarIsNoBKF As Boolean
    Private mvarCurrRef As Integer
    Private mvarIsChangeConfirm As Boolean
    Private mvarIsChangeResType As Boolean
    Private mvarIsChangeResSource As Boolean
    ''' <summary>
    ''' Declared beside the other reservation change flags, but unlike them it has no property in
    ''' this file.
    ''' </summary>
    Private mvarIsChangeResChanel As Boolean
    Private mvarIsChangeResMarket As Boolean
    Private mvarIsChangeResBookBy As Boolean
    Private mvarIsChangeResBookTel As Boolean
    Private mvarIsChangeResBookEmail As Boolean
    Private mvarIsChangeOrigin As Boolean
    Private mvarIsChangeSpecial As Boolean
    Private mvarIsChangeRouting As Boolean
    ''' <summary>
    ''' A Dim field at class level, and therefore Private like its neighbours.
    ''' </summary>
    Dim mvarTmp_NewRoutingRoomsName As String
    'bien collection save các record giá của Room
    Private mvarColRateDetails As DATA_FOTransactRoomsRateDetails_Col

    Private mvarCountSharedGuests_Auduls As Integer
    Private mvarCountSharedGuests_Childs As Integer
    ''' <summary>
    ''' Backing field for DoNotMove. It is False until set, so by default a room is not marked this
    ''' way.
    ''' </summary>
    Private mvarDoNotMove As Boolean
    ''' <summary>
    ''' Thuộc tính đánh dấu ko cho đưa vào room out of order
    ''' </summary>
    ''' <datetime>2024/06/25</datetime>
    Public Property DoNotMove() As Boolean
        Get
            Return mvarDoNotMove
        End Get
        Set(ByVal Value As Boolean)
            mvarDoNotMove = Value
        End Set
    End Property
    ''' <summary>
    ''' mvarParentMeGUID, mvarParentGUID and mvarParent are three separate parent keys. Each one is
    ''' set independently.
    ''' </summary>
    Private mvarParentMeGUID As Guid
    Private mvarSeriCall As Guid
    ''' <summary>
    ''' Arrival and Departure use these fields, which are distinct from
    ''' mvarArrivalDate/mvarDepartureDate and mvarArrDate/mvarDepDate.
    ''' </summary>
    Private mvarArrival As Date
    Private mvarDeparture As Date
    Private mvarResChanel As BLMaTenParent

    ''' <summary>
    ''' This is a plain field set by callers. It is separate from IsChangeRate, which is worked out
    ''' from the rate each time it is read.
    ''' </summary>
    Public IsChangeRateDetails As Boolean
    Private mvarFolioNum As Integer
    ''' <summary>
    ''' A Guid, so "no pickup" is Guid.Empty rather than False.
    ''' </summary>
    Private mvarCarPickup As Guid
    Private mvarCarPickupTime As DateTime
    Private mvarCompanyAgent As Integer
    Private mvarCompanyAgentGUID As Guid
    ' Them Origin Parent vao Obj In House ?
    Private mvarOriginParent As Integer

    ''' <summary>
    ''' False by default, and never set from the OTA identifier fields.
    ''' </summary>
    Private mvarIsOTA As Boolean
    Private mvarOTARoomTypeID As String
    Private mvarAllotmentId As Integer
    Private mvarAllotmentGuid As Guid
    Private mvarOTA_Id As String
    Private mvarExtBookingRef As String

    Private mvarSalesAgent As Integer
    Private mvarSalesAgentGUID As Guid


    ''' <summary>
    ''' A public field separate from the connection string that SyncExtraChargeDetails receives as a
    ''' parameter. That method does not read it.
    ''' </summary>
    Public ConnectStringToPRIRELORServer As String


    Public ApplyRateDetails As ApplyRate
    ''' <summary>
    ''' A public field holding the pickup record object. It is kept apart from the CarPickup Guid
    ''' and CarPickupTime.
    ''' </summary>
    Public CarPickupObject As DATA_FOTransactRooms_Pickup_Cls
    Private mvarIsChangeComment As Boolean
    ''' <summary>
    ''' Uses an underscore prefix instead of the mvar convention, but it is still a plain Private
    ''' backing field.
    ''' </summary>
    Private _LoaiGUID As Guid
    Public Property LoaiGUID() As Guid
        Get
            Return _LoaiGUID
        End Get
        Set(ByVal Value As Guid)
            _LoaiGUID = Value
        End Set
    End Property
    Public Property ReportFileNameFolio() As String
        Get
            Return mvarReportFileNameFolio
        End Get
        Set(ByVal Value As String)
            mvarReportFileNameFolio = Value
        End Set
    End Property
    Public Property ReportFileNameDraft() As String
        Get
            Return mvarReportFileNameDraft
        End Get
        Set(ByVal Value As String)
            mvarReportFileNameDraft = Value
        End Set
    End Property
    Public Property PaymentMethod() As BLIndex
        Get
            Return mvarPaymentMethod
        End Get
        Set(ByVal Value As BLIndex)
            mvarPaymentMethod = Value
        End Set
    End Property
    Public Property StatusAssign() As TypeStatusAssign
        Get
            Return mvarStatusAssign
        End Get
        Set(ByVal Value As TypeStatusAssign)
            mvarStatusAssign = Value
        End Set
    End Property
    ''' <summary>
    ''' A separate integer from mvarParent. ObjectParent does not read ParentMe when it loads the
    ''' parent reservation.
    ''' </summary>
    Public Property ParentMe() As Integer
        Get
            Return mvarParentMe
        End Get
        Set(ByVal Value As Integer)
            mvarParentMe = Value
        End Set
    End Property
    ''' <summary>
    ''' Kept separately from mvarRoomType and RoomTypeGUID. Setting it leaves the booked room type
    ''' unchanged.
    ''' </summary>
    Public Property RoomTypeUgr() As BLFOPhong05.BFORoomType
        Get
            Return mvarRoomTypeUgr
        End Get
        Set(ByVal Value As BLFOPhong05.BFORoomType)
            mvarRoomTypeUgr = Value
        End Set
    End Property
    ''' <summary>
    ''' Must be assigned before ShareGuests_FullName is read, because that property loops over it
    ''' without checking for Nothing.
    ''' </summary>
    Public Property ColGuestsShared() As BFOColInHouseRooms
        Get
            Return mvarColGuestsShared
        End Get
        Set(ByVal Value As BFOColInHouseRooms)
            mvarColGuestsShared = Value
        End Set
    End Property
    Public Property ColTracerMessage() As BFOColTracerMessage
        Get
            Return mvarColTracerMessage
        End Get
        Set(ByVal Value As BFOColTracerMessage)
            mvarColTracerMessage = Value
        End Set
    End Property
    Public Property GroupMaster() As Integer
        Get
            Return mvarGroupMaster
        End Get
        Set(ByVal Value As Integer)
            mvarGroupMaster = Value
        End Set
    End Property
    Public Property ObjectParent() As BFOReservation
        Get
            ' The reservation is created only on the first read after mvarObjectParent is Nothing.
            ' Later reads reuse the same object.
            If mvarObjectParent Is Nothing Then
                mvarObjectParent = New BFOReservation
                ' The data-access settings are copied only when the reservation is created here.
                ' Set DBWork and DataIOMethod on this room before the first read, or the parent
                ' uses whatever they held at that moment.
                mvarObjectParent.DBWork = MyBase.DBWork
                mvarObjectParent.DataIOMethod = MyBase.DataIOMethod
            End If
            ' Any parent with ID 0 gets its ID from mvarParent and is loaded, and that includes an
            ' object passed to the setter with ID 0. When mvarParent is 0, the ID is still 0 after
            ' the assignment, so every read calls Load again unless Load itself changes the ID.
            If mvarObjectParent.ID = 0 Then
                mvarObjectParent.ID = mvarParent
                mvarObjectParent.Load()
            End If
            ' The same instance is returned on every read, so changes made to it are seen by every
            ' later reader of ObjectParent.
            Return mvarObjectParent
        End Get
        Set(ByVal Value As BFOReservation)
            ' An object assigned here with a nonzero ID is returned as is, without loading.
            mvarObjectParent = Value
        End Set
    End Property
    Public Property ColMessage() As BFOColMessage
        Get
            Return mvarColMessage
        End Get
        Set(ByVal Value As BFOColMessage)
            mvarColMessage = Value
        End Set
    End Property
    Private mvarID As Integer
    ''' <summary>
    ''' The integer key that ObjectParent copies into a new or zero-ID reservation before calling
    ''' Load.
    ''' </summary>
    Private mvarParent As Integer

    Private mvarRoom As BLFOPhong05.BFOPhong
    Private mvarGuest As BFOGuest05.BFOGuest
    ''' <summary>
    ''' The arrival date that CutDate counts from. It is not the field behind the Arrival property.
    ''' </summary>
    Private mvarArrivalDate As Date
    Private mvarDepartureDate As Date
    ''' <summary>
    ''' Stored as given. Nothing here computes it from the arrival and departure dates.
    ''' </summary>
    Private mvarNights As Integer
    'Dùng với số người lớn.
    Private mvarAudults As Integer
    Private mvarChilds As Integer
    ''' <summary>
    ''' Read by IsChangeRate and DiscountValue, so both of them change as soon as the rate field
    ''' changes.
    ''' </summary>
    Private mvarRate As Double
    Private mvarRateCode As BFORateCode
    Private mvarCurrencyUnit As BLIndex
    Private mvarRoomType As BLFOPhong05.BFORoomType
    Private mvarFixedRate As Boolean

    ''' <summary>
    ''' Treated as a percentage by DiscountValue, which divides it by 100. For example, 10 means 10
    ''' percent, not 10 currency units.
    ''' </summary>
    Private mvarDiscount As Double
    Private mvarAmount As Double
    Private mvarDeposit As Double
    Private mvarComments As String
    Private mvarFlightNo As String
    Private mvarPrintRate As Boolean
    Private mvarHouseUse As Boolean
    Private mvarNoPost As Boolean
    Private mvarComp As Boolean
    ''' <summary>
    ''' Holds the room's TypeStatusRoom value. It is separate from mvarStatusAssign, which holds
    ''' TypeStatusAssign.
    ''' </summary>
    Private mvarStatus As TypeStatusRoom
    ''' <summary>
    ''' FlagTypeShow reads this field. Only its Reservation, WalkIn and Group values map to text.
    ''' </summary>
    Private mvarFlagType As TypeFlag
    Private mvarNguoiDung As BSNguoiDung
    Private mvarCapDo As Integer
    Private mvarTGTN As Date
    ''' <summary>
    ''' A third arrival/departure pair besides mvarArrival and mvarArrivalDate. Each pair is set on
    ''' its own.
    ''' </summary>
    Private mvarArrDate As Date
    Private mvarDepDate As Date
    ''' <summary>
    ''' Check-in and check-out times are kept as strings, so no time parsing or range check happens
    ''' here.
    ''' </summary>
    Private mvarCheckInTime As String
    Private mvarCheckOutTime As String
    Private mvarGroupMaster As Integer
    Private mvarRoomTypeUgr As BLFOPhong05.BFORoomType
    Private mvarColMessage As BFOColMessage
    Private mvarObjectParent As BFOReservation


    Private mvarColTracerMessage As BFOColTracerMessage
    Private mvarColGuestsShared As BFOColInHouseRooms
    Private mvarParentMe As Integer

    Private mvarStatusAssign As TypeStatusAssign
    Private mvarPaymentMethod As BLIndex

    Private mvarCheckConnectingRoom As Boolean
    ''' <summary>
    ''' A negative rate or discount gives a negative value, and a discount of 0 gives 0.00. Nothing
    ''' bounds the discount to 0 to 100.
    ''' </summary>
    Public ReadOnly Property DiscountValue() As Double
        Get
            ' Discount is a percentage of the rate, rounded to two places. Example: a rate of 200
            ' with a discount of 12.5 gives 25.00. Math.Round rounds midpoints to even by default.
            Return System.Math.Round(mvarRate * mvarDiscount / 100, 2)
        End Get
    End Property

    ''' <summary>
    ''' The labels are fixed English text. They do not go through the resource manager held in
    ''' resMgr.
    ''' </summary>
    Public ReadOnly Property FlagTypeShow() As String
        Get

            ' Any flag type other than these three returns Nothing, not an empty string.
            Select Case mvarFlagType
                Case TypeFlag.Reservation
                    Return "Reservation"
                Case TypeFlag.WalkIn
                    ' The label for WalkIn has a space, "Walk In", so it differs from the enum
                    ' member's name.
                    Return "Walk In"
                Case TypeFlag.Group
                    Return "Group"
            End Select
            Return Nothing
        End Get
    End Property

End Class
