-- 022_BFOInHouseRoom05: stays (DATA_FOTransactRooms), their nightly rates and extra charges, the look-ups a stay loads,
-- and the procedures of the stay record, the light and full stay lists, the occupied rooms and the field updaters.
-- Column order of each reader is the order the loaders read (see BFOInHouseRoom.GetObject.vb GetObject, BFOColInHouseMini.GetObject.vb).
CREATE TABLE [dbo].[DATA_FOTransactRooms] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Room] int NOT NULL DEFAULT 0,
    [Guest] int NOT NULL DEFAULT 0,
    [ArrivalDate] datetime NOT NULL DEFAULT '1900-01-01',
    [DepartureDate] datetime NOT NULL DEFAULT '1900-01-01',
    [Nights] int NOT NULL DEFAULT 0,
    [Audults] int NOT NULL DEFAULT 0,
    [Childs] int NOT NULL DEFAULT 0,
    [Rate] float NOT NULL DEFAULT 0,
    [RateCode] int NOT NULL DEFAULT 0,
    [CurrencyUnit] int NOT NULL DEFAULT 0,
    [RoomType] int NOT NULL DEFAULT 0,
    [FixedRate] bit NOT NULL DEFAULT 0,
    [Discount] float NOT NULL DEFAULT 0,
    [Amount] float NOT NULL DEFAULT 0,
    [Deposit] float NOT NULL DEFAULT 0,
    [Comments] nvarchar(1000) NOT NULL DEFAULT N'',
    [FlightNo] nvarchar(100) NOT NULL DEFAULT N'',
    [PrintRate] bit NOT NULL DEFAULT 0,
    [HouseUse] bit NOT NULL DEFAULT 0,
    [NoPost] bit NOT NULL DEFAULT 0,
    [Comp] bit NOT NULL DEFAULT 0,
    [Status] int NOT NULL DEFAULT 0,
    [FlagType] int NOT NULL DEFAULT 0,
    [NguoiDung] int NOT NULL DEFAULT 0,
    [CapDo] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT '1900-01-01',
    [GroupMaster] int NOT NULL DEFAULT 0,
    [Balance] float NOT NULL DEFAULT 0,
    [RoomTypeUgr] int NOT NULL DEFAULT 0,
    [ParentMe] int NOT NULL DEFAULT 0,
    [StatusAssign] int NOT NULL DEFAULT 0,
    [LIN] bit NOT NULL DEFAULT 0,
    [RoomRevenue] float NOT NULL DEFAULT 0,
    [FBRevenue] float NOT NULL DEFAULT 0,
    [OtherRevenue] float NOT NULL DEFAULT 0,
    [PaymentMethod] int NOT NULL DEFAULT 0,
    [Specials] nvarchar(255) NOT NULL DEFAULT N'',
    [NguoiDung2] int NOT NULL DEFAULT 0,
    [TGTN2] datetime NOT NULL DEFAULT '1900-01-01',
    [IsBlock] int NOT NULL DEFAULT 0,
    [CutOfDate] datetime NOT NULL DEFAULT '1900-01-01',
    [Package] int NOT NULL DEFAULT 0,
    [ArrivalPickUp] bit NOT NULL DEFAULT 0,
    [DeparturePickUp] bit NOT NULL DEFAULT 0,
    [Confirmed] bit NOT NULL DEFAULT 0,
    [ResType] int NOT NULL DEFAULT 0,
    [ResSource] int NOT NULL DEFAULT 0,
    [ResMarket] int NOT NULL DEFAULT 0,
    [ResSpecial] int NOT NULL DEFAULT 0,
    [PackageCodes] nvarchar(255) NOT NULL DEFAULT N'',
    [SpecialsCodes] nvarchar(255) NOT NULL DEFAULT N'',
    [IsNet] bit NOT NULL DEFAULT 0,
    [Origin] int NOT NULL DEFAULT 0,
    [GUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [ParentGUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [RateRef] float NOT NULL DEFAULT 0,
    [ExchangeRateRef] float NOT NULL DEFAULT 0,
    [ResBookBy] nvarchar(255) NOT NULL DEFAULT N'',
    [ResBookTel] nvarchar(100) NOT NULL DEFAULT N'',
    [ResBookEmail] nvarchar(255) NOT NULL DEFAULT N'',
    [HotelID] int NOT NULL DEFAULT 0,
    [HotelGUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [CurrRef] int NOT NULL DEFAULT 0,
    [DockGuid] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [IsNoBKF] bit NOT NULL DEFAULT 0,
    [DoNotMove] bit NOT NULL DEFAULT 0,
    [SeriCall] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [Arrival] datetime NOT NULL DEFAULT '1900-01-01',
    [Departure] datetime NOT NULL DEFAULT '1900-01-01',
    [ParentMeGUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [ResChanel] int NOT NULL DEFAULT 0,
    [FolioNum] int NOT NULL DEFAULT 0,
    [CarPickup] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [CarPickupTime] datetime NOT NULL DEFAULT '1900-01-01',
    [CompanyAgent] int NOT NULL DEFAULT 0,
    [CompanyAgentGUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [OriginParent] int NOT NULL DEFAULT 0,
    [IsOTA] bit NOT NULL DEFAULT 0,
    [OTARoomTypeID] nvarchar(100) NOT NULL DEFAULT N'',
    [AllotmentId] int NOT NULL DEFAULT 0,
    [AllotmentGuid] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [OTA_Id] nvarchar(100) NOT NULL DEFAULT N'',
    [ExtBookingRef] nvarchar(100) NOT NULL DEFAULT N'',
    [SalesAgent] int NOT NULL DEFAULT 0,
    [SalesAgentGUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [RoomTypeGUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [GuestGUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [TicketCode] nvarchar(50) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Load] @mvarID int AS
    SELECT [ID], [Parent], [Room], [Guest], [ArrivalDate], [DepartureDate], [Nights], [Audults], [Childs], [Rate], [RateCode], [CurrencyUnit], [RoomType], [FixedRate], [Discount], [Amount], [Deposit], [Comments], [FlightNo], [PrintRate], [HouseUse], [NoPost], [Comp], [Status], [FlagType], [NguoiDung], [CapDo], [TGTN], [GroupMaster], [Balance], [RoomTypeUgr], [ParentMe], [StatusAssign], [LIN], [RoomRevenue], [FBRevenue], [OtherRevenue], [PaymentMethod], [Specials], [NguoiDung2], [TGTN2], [IsBlock], [CutOfDate], [Package], [ArrivalPickUp], [DeparturePickUp], [Confirmed], [ResType], [ResSource], [ResMarket], [ResSpecial], [PackageCodes], [SpecialsCodes], [IsNet], [Origin], [GUID], [ParentGUID], [RateRef], [ExchangeRateRef], [ResBookBy], [ResBookTel], [ResBookEmail], [HotelID], [HotelGUID], [CurrRef], [DockGuid], [IsNoBKF], [DoNotMove], [SeriCall], [Arrival], [Departure], [ParentMeGUID], [ResChanel], [FolioNum], [CarPickup], [CarPickupTime], [CompanyAgent], [CompanyAgentGUID], [OriginParent], [IsOTA], [OTARoomTypeID], [AllotmentId], [AllotmentGuid], [OTA_Id], [ExtBookingRef], [SalesAgent], [SalesAgentGUID], [RoomTypeGUID], [GuestGUID], [TicketCode]
    FROM [dbo].[DATA_FOTransactRooms] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Insert] @mvarID int OUTPUT,
    @mvarParent int,
    @mvarRoom int,
    @mvarGuest int,
    @mvarArrivalDate datetime,
    @mvarDepartureDate datetime,
    @mvarNights int,
    @mvarAudults int,
    @mvarChilds int,
    @mvarRate float,
    @mvarRateCode int,
    @mvarCurrencyUnit int,
    @mvarRoomType int,
    @mvarFixedRate bit,
    @mvarDiscount float,
    @mvarAmount float,
    @mvarDeposit float,
    @mvarComments nvarchar(1000),
    @mvarFlightNo nvarchar(100),
    @mvarPrintRate bit,
    @mvarHouseUse bit,
    @mvarNoPost bit,
    @mvarComp bit,
    @mvarStatus int,
    @mvarFlagType int,
    @mvarNguoiDung int,
    @mvarCapDo int,
    @mvarTGTN datetime,
    @mvarGroupMaster int,
    @mvarBalance float,
    @mvarRoomTypeUgr int,
    @mvarParentMe int,
    @mvarStatusAssign int,
    @mvarLIN bit,
    @mvarRoomRevenue float,
    @mvarFBRevenue float,
    @mvarOtherRevenue float,
    @mvarPaymentMethod int,
    @mvarSpecials nvarchar(255),
    @mvarNguoiDung2 int,
    @mvarTGTN2 datetime,
    @mvarIsBlock int,
    @mvarCutOfDate datetime,
    @mvarPackage int,
    @mvarArrivalPickUp bit,
    @mvarDeparturePickUp bit,
    @mvarConfirmed bit,
    @mvarResType int,
    @mvarResSource int,
    @mvarResMarket int,
    @mvarResSpecial int,
    @mvarPackageCodes nvarchar(255),
    @mvarSpecialsCodes nvarchar(255),
    @mvarIsNet bit,
    @mvarOrigin int,
    @mvarGUID uniqueidentifier,
    @mvarParentGUID uniqueidentifier,
    @mvarRateRef float,
    @mvarExchangeRateRef float,
    @mvarResBookBy nvarchar(255),
    @mvarResBookTel nvarchar(100),
    @mvarResBookEmail nvarchar(255),
    @mvarHotelID int,
    @mvarHotelGUID uniqueidentifier,
    @mvarCurrRef int,
    @mvarDockGuid uniqueidentifier,
    @mvarIsNoBKF bit,
    @mvarDoNotMove bit,
    @mvarSeriCall uniqueidentifier,
    @mvarArrival datetime,
    @mvarDeparture datetime,
    @mvarParentMeGUID uniqueidentifier,
    @mvarResChanel int,
    @mvarFolioNum int,
    @mvarCarPickup uniqueidentifier,
    @mvarCarPickupTime datetime,
    @mvarCompanyAgent int,
    @mvarCompanyAgentGUID uniqueidentifier,
    @mvarOriginParent int,
    @mvarIsOTA bit,
    @mvarOTARoomTypeID nvarchar(100),
    @mvarAllotmentId int,
    @mvarAllotmentGuid uniqueidentifier,
    @mvarOTA_Id nvarchar(100),
    @mvarExtBookingRef nvarchar(100),
    @mvarSalesAgent int,
    @mvarSalesAgentGUID uniqueidentifier,
    @mvarRoomTypeGUID uniqueidentifier,
    @mvarGuestGUID uniqueidentifier AS
BEGIN
    INSERT INTO [dbo].[DATA_FOTransactRooms] ([Parent], [Room], [Guest], [ArrivalDate], [DepartureDate], [Nights], [Audults], [Childs], [Rate], [RateCode], [CurrencyUnit], [RoomType], [FixedRate], [Discount], [Amount], [Deposit], [Comments], [FlightNo], [PrintRate], [HouseUse], [NoPost], [Comp], [Status], [FlagType], [NguoiDung], [CapDo], [TGTN], [GroupMaster], [Balance], [RoomTypeUgr], [ParentMe], [StatusAssign], [LIN], [RoomRevenue], [FBRevenue], [OtherRevenue], [PaymentMethod], [Specials], [NguoiDung2], [TGTN2], [IsBlock], [CutOfDate], [Package], [ArrivalPickUp], [DeparturePickUp], [Confirmed], [ResType], [ResSource], [ResMarket], [ResSpecial], [PackageCodes], [SpecialsCodes], [IsNet], [Origin], [GUID], [ParentGUID], [RateRef], [ExchangeRateRef], [ResBookBy], [ResBookTel], [ResBookEmail], [HotelID], [HotelGUID], [CurrRef], [DockGuid], [IsNoBKF], [DoNotMove], [SeriCall], [Arrival], [Departure], [ParentMeGUID], [ResChanel], [FolioNum], [CarPickup], [CarPickupTime], [CompanyAgent], [CompanyAgentGUID], [OriginParent], [IsOTA], [OTARoomTypeID], [AllotmentId], [AllotmentGuid], [OTA_Id], [ExtBookingRef], [SalesAgent], [SalesAgentGUID], [RoomTypeGUID], [GuestGUID])
    VALUES (@mvarParent, @mvarRoom, @mvarGuest, @mvarArrivalDate, @mvarDepartureDate, @mvarNights, @mvarAudults, @mvarChilds, @mvarRate, @mvarRateCode, @mvarCurrencyUnit, @mvarRoomType, @mvarFixedRate, @mvarDiscount, @mvarAmount, @mvarDeposit, @mvarComments, @mvarFlightNo, @mvarPrintRate, @mvarHouseUse, @mvarNoPost, @mvarComp, @mvarStatus, @mvarFlagType, @mvarNguoiDung, @mvarCapDo, @mvarTGTN, @mvarGroupMaster, @mvarBalance, @mvarRoomTypeUgr, @mvarParentMe, @mvarStatusAssign, @mvarLIN, @mvarRoomRevenue, @mvarFBRevenue, @mvarOtherRevenue, @mvarPaymentMethod, @mvarSpecials, @mvarNguoiDung2, @mvarTGTN2, @mvarIsBlock, @mvarCutOfDate, @mvarPackage, @mvarArrivalPickUp, @mvarDeparturePickUp, @mvarConfirmed, @mvarResType, @mvarResSource, @mvarResMarket, @mvarResSpecial, @mvarPackageCodes, @mvarSpecialsCodes, @mvarIsNet, @mvarOrigin, @mvarGUID, @mvarParentGUID, @mvarRateRef, @mvarExchangeRateRef, @mvarResBookBy, @mvarResBookTel, @mvarResBookEmail, @mvarHotelID, @mvarHotelGUID, @mvarCurrRef, @mvarDockGuid, @mvarIsNoBKF, @mvarDoNotMove, @mvarSeriCall, @mvarArrival, @mvarDeparture, @mvarParentMeGUID, @mvarResChanel, @mvarFolioNum, @mvarCarPickup, @mvarCarPickupTime, @mvarCompanyAgent, @mvarCompanyAgentGUID, @mvarOriginParent, @mvarIsOTA, @mvarOTARoomTypeID, @mvarAllotmentId, @mvarAllotmentGuid, @mvarOTA_Id, @mvarExtBookingRef, @mvarSalesAgent, @mvarSalesAgentGUID, @mvarRoomTypeGUID, @mvarGuestGUID)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Update] @mvarID int,
    @mvarParent int,
    @mvarRoom int,
    @mvarGuest int,
    @mvarArrivalDate datetime,
    @mvarDepartureDate datetime,
    @mvarNights int,
    @mvarAudults int,
    @mvarChilds int,
    @mvarRate float,
    @mvarRateCode int,
    @mvarCurrencyUnit int,
    @mvarRoomType int,
    @mvarFixedRate bit,
    @mvarDiscount float,
    @mvarAmount float,
    @mvarDeposit float,
    @mvarComments nvarchar(1000),
    @mvarFlightNo nvarchar(100),
    @mvarPrintRate bit,
    @mvarHouseUse bit,
    @mvarNoPost bit,
    @mvarComp bit,
    @mvarStatus int,
    @mvarFlagType int,
    @mvarNguoiDung int,
    @mvarCapDo int,
    @mvarTGTN datetime,
    @mvarGroupMaster int,
    @mvarBalance float,
    @mvarRoomTypeUgr int,
    @mvarParentMe int,
    @mvarStatusAssign int,
    @mvarLIN bit,
    @mvarRoomRevenue float,
    @mvarFBRevenue float,
    @mvarOtherRevenue float,
    @mvarPaymentMethod int,
    @mvarSpecials nvarchar(255),
    @mvarNguoiDung2 int,
    @mvarTGTN2 datetime,
    @mvarIsBlock int,
    @mvarCutOfDate datetime,
    @mvarPackage int,
    @mvarArrivalPickUp bit,
    @mvarDeparturePickUp bit,
    @mvarConfirmed bit,
    @mvarResType int,
    @mvarResSource int,
    @mvarResMarket int,
    @mvarResSpecial int,
    @mvarPackageCodes nvarchar(255),
    @mvarSpecialsCodes nvarchar(255),
    @mvarIsNet bit,
    @mvarOrigin int,
    @mvarGUID uniqueidentifier,
    @mvarParentGUID uniqueidentifier,
    @mvarRateRef float,
    @mvarExchangeRateRef float,
    @mvarResBookBy nvarchar(255),
    @mvarResBookTel nvarchar(100),
    @mvarResBookEmail nvarchar(255),
    @mvarHotelID int,
    @mvarHotelGUID uniqueidentifier,
    @mvarCurrRef int,
    @mvarDockGuid uniqueidentifier,
    @mvarIsNoBKF bit,
    @mvarDoNotMove bit,
    @mvarSeriCall uniqueidentifier,
    @mvarArrival datetime,
    @mvarDeparture datetime,
    @mvarParentMeGUID uniqueidentifier,
    @mvarResChanel int,
    @mvarFolioNum int,
    @mvarCarPickup uniqueidentifier,
    @mvarCarPickupTime datetime,
    @mvarCompanyAgent int,
    @mvarCompanyAgentGUID uniqueidentifier,
    @mvarOriginParent int,
    @mvarIsOTA bit,
    @mvarOTARoomTypeID nvarchar(100),
    @mvarAllotmentId int,
    @mvarAllotmentGuid uniqueidentifier,
    @mvarOTA_Id nvarchar(100),
    @mvarExtBookingRef nvarchar(100),
    @mvarSalesAgent int,
    @mvarSalesAgentGUID uniqueidentifier,
    @mvarRoomTypeGUID uniqueidentifier,
    @mvarGuestGUID uniqueidentifier AS
    UPDATE [dbo].[DATA_FOTransactRooms] SET [Parent] = @mvarParent, [Room] = @mvarRoom, [Guest] = @mvarGuest, [ArrivalDate] = @mvarArrivalDate, [DepartureDate] = @mvarDepartureDate, [Nights] = @mvarNights, [Audults] = @mvarAudults, [Childs] = @mvarChilds, [Rate] = @mvarRate, [RateCode] = @mvarRateCode, [CurrencyUnit] = @mvarCurrencyUnit, [RoomType] = @mvarRoomType, [FixedRate] = @mvarFixedRate, [Discount] = @mvarDiscount, [Amount] = @mvarAmount, [Deposit] = @mvarDeposit, [Comments] = @mvarComments, [FlightNo] = @mvarFlightNo, [PrintRate] = @mvarPrintRate, [HouseUse] = @mvarHouseUse, [NoPost] = @mvarNoPost, [Comp] = @mvarComp, [Status] = @mvarStatus, [FlagType] = @mvarFlagType, [NguoiDung] = @mvarNguoiDung, [CapDo] = @mvarCapDo, [TGTN] = @mvarTGTN, [GroupMaster] = @mvarGroupMaster, [Balance] = @mvarBalance, [RoomTypeUgr] = @mvarRoomTypeUgr, [ParentMe] = @mvarParentMe, [StatusAssign] = @mvarStatusAssign, [LIN] = @mvarLIN, [RoomRevenue] = @mvarRoomRevenue, [FBRevenue] = @mvarFBRevenue, [OtherRevenue] = @mvarOtherRevenue, [PaymentMethod] = @mvarPaymentMethod, [Specials] = @mvarSpecials, [NguoiDung2] = @mvarNguoiDung2, [TGTN2] = @mvarTGTN2, [IsBlock] = @mvarIsBlock, [CutOfDate] = @mvarCutOfDate, [Package] = @mvarPackage, [ArrivalPickUp] = @mvarArrivalPickUp, [DeparturePickUp] = @mvarDeparturePickUp, [Confirmed] = @mvarConfirmed, [ResType] = @mvarResType, [ResSource] = @mvarResSource, [ResMarket] = @mvarResMarket, [ResSpecial] = @mvarResSpecial, [PackageCodes] = @mvarPackageCodes, [SpecialsCodes] = @mvarSpecialsCodes, [IsNet] = @mvarIsNet, [Origin] = @mvarOrigin, [GUID] = @mvarGUID, [ParentGUID] = @mvarParentGUID, [RateRef] = @mvarRateRef, [ExchangeRateRef] = @mvarExchangeRateRef, [ResBookBy] = @mvarResBookBy, [ResBookTel] = @mvarResBookTel, [ResBookEmail] = @mvarResBookEmail, [HotelID] = @mvarHotelID, [HotelGUID] = @mvarHotelGUID, [CurrRef] = @mvarCurrRef, [DockGuid] = @mvarDockGuid, [IsNoBKF] = @mvarIsNoBKF, [DoNotMove] = @mvarDoNotMove, [SeriCall] = @mvarSeriCall, [Arrival] = @mvarArrival, [Departure] = @mvarDeparture, [ParentMeGUID] = @mvarParentMeGUID, [ResChanel] = @mvarResChanel, [FolioNum] = @mvarFolioNum, [CarPickup] = @mvarCarPickup, [CarPickupTime] = @mvarCarPickupTime, [CompanyAgent] = @mvarCompanyAgent, [CompanyAgentGUID] = @mvarCompanyAgentGUID, [OriginParent] = @mvarOriginParent, [IsOTA] = @mvarIsOTA, [OTARoomTypeID] = @mvarOTARoomTypeID, [AllotmentId] = @mvarAllotmentId, [AllotmentGuid] = @mvarAllotmentGuid, [OTA_Id] = @mvarOTA_Id, [ExtBookingRef] = @mvarExtBookingRef, [SalesAgent] = @mvarSalesAgent, [SalesAgentGUID] = @mvarSalesAgentGUID, [RoomTypeGUID] = @mvarRoomTypeGUID, [GuestGUID] = @mvarGuestGUID
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOTransactRooms] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_FOTransactRooms] WHERE Parent = @mvarParent
GO
-- Full stay lists (BFOColInHouseRooms): columns 0-77 of _Load, then IsOTA, OTARoomTypeID, AllotmentId, AllotmentGuid.
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Load_All]  AS
    SELECT TS.[ID], TS.[Parent], TS.[Room], TS.[Guest], TS.[ArrivalDate], TS.[DepartureDate], TS.[Nights], TS.[Audults], TS.[Childs], TS.[Rate], TS.[RateCode], TS.[CurrencyUnit], TS.[RoomType], TS.[FixedRate], TS.[Discount], TS.[Amount], TS.[Deposit], TS.[Comments], TS.[FlightNo], TS.[PrintRate], TS.[HouseUse], TS.[NoPost], TS.[Comp], TS.[Status], TS.[FlagType], TS.[NguoiDung], TS.[CapDo], TS.[TGTN], TS.[GroupMaster], TS.[Balance], TS.[RoomTypeUgr], TS.[ParentMe], TS.[StatusAssign], TS.[LIN], TS.[RoomRevenue], TS.[FBRevenue], TS.[OtherRevenue], TS.[PaymentMethod], TS.[Specials], TS.[NguoiDung2], TS.[TGTN2], TS.[IsBlock], TS.[CutOfDate], TS.[Package], TS.[ArrivalPickUp], TS.[DeparturePickUp], TS.[Confirmed], TS.[ResType], TS.[ResSource], TS.[ResMarket], TS.[ResSpecial], TS.[PackageCodes], TS.[SpecialsCodes], TS.[IsNet], TS.[Origin], TS.[GUID], TS.[ParentGUID], TS.[RateRef], TS.[ExchangeRateRef], TS.[ResBookBy], TS.[ResBookTel], TS.[ResBookEmail], TS.[HotelID], TS.[HotelGUID], TS.[CurrRef], TS.[DockGuid], TS.[IsNoBKF], TS.[DoNotMove], TS.[SeriCall], TS.[Arrival], TS.[Departure], TS.[ParentMeGUID], TS.[ResChanel], TS.[FolioNum], TS.[CarPickup], TS.[CarPickupTime], TS.[CompanyAgent], TS.[CompanyAgentGUID], TS.[IsOTA], TS.[OTARoomTypeID], TS.[AllotmentId], TS.[AllotmentGuid]
    FROM [dbo].[DATA_FOTransactRooms] AS TS
    WHERE 1 = 1 ORDER BY TS.ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Load_ByParent] @mvarParent int AS
    SELECT TS.[ID], TS.[Parent], TS.[Room], TS.[Guest], TS.[ArrivalDate], TS.[DepartureDate], TS.[Nights], TS.[Audults], TS.[Childs], TS.[Rate], TS.[RateCode], TS.[CurrencyUnit], TS.[RoomType], TS.[FixedRate], TS.[Discount], TS.[Amount], TS.[Deposit], TS.[Comments], TS.[FlightNo], TS.[PrintRate], TS.[HouseUse], TS.[NoPost], TS.[Comp], TS.[Status], TS.[FlagType], TS.[NguoiDung], TS.[CapDo], TS.[TGTN], TS.[GroupMaster], TS.[Balance], TS.[RoomTypeUgr], TS.[ParentMe], TS.[StatusAssign], TS.[LIN], TS.[RoomRevenue], TS.[FBRevenue], TS.[OtherRevenue], TS.[PaymentMethod], TS.[Specials], TS.[NguoiDung2], TS.[TGTN2], TS.[IsBlock], TS.[CutOfDate], TS.[Package], TS.[ArrivalPickUp], TS.[DeparturePickUp], TS.[Confirmed], TS.[ResType], TS.[ResSource], TS.[ResMarket], TS.[ResSpecial], TS.[PackageCodes], TS.[SpecialsCodes], TS.[IsNet], TS.[Origin], TS.[GUID], TS.[ParentGUID], TS.[RateRef], TS.[ExchangeRateRef], TS.[ResBookBy], TS.[ResBookTel], TS.[ResBookEmail], TS.[HotelID], TS.[HotelGUID], TS.[CurrRef], TS.[DockGuid], TS.[IsNoBKF], TS.[DoNotMove], TS.[SeriCall], TS.[Arrival], TS.[Departure], TS.[ParentMeGUID], TS.[ResChanel], TS.[FolioNum], TS.[CarPickup], TS.[CarPickupTime], TS.[CompanyAgent], TS.[CompanyAgentGUID], TS.[IsOTA], TS.[OTARoomTypeID], TS.[AllotmentId], TS.[AllotmentGuid]
    FROM [dbo].[DATA_FOTransactRooms] AS TS
    WHERE TS.Parent = @mvarParent ORDER BY TS.ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Load_ByParentGUID] @mvarParentGUID uniqueidentifier AS
    SELECT TS.[ID], TS.[Parent], TS.[Room], TS.[Guest], TS.[ArrivalDate], TS.[DepartureDate], TS.[Nights], TS.[Audults], TS.[Childs], TS.[Rate], TS.[RateCode], TS.[CurrencyUnit], TS.[RoomType], TS.[FixedRate], TS.[Discount], TS.[Amount], TS.[Deposit], TS.[Comments], TS.[FlightNo], TS.[PrintRate], TS.[HouseUse], TS.[NoPost], TS.[Comp], TS.[Status], TS.[FlagType], TS.[NguoiDung], TS.[CapDo], TS.[TGTN], TS.[GroupMaster], TS.[Balance], TS.[RoomTypeUgr], TS.[ParentMe], TS.[StatusAssign], TS.[LIN], TS.[RoomRevenue], TS.[FBRevenue], TS.[OtherRevenue], TS.[PaymentMethod], TS.[Specials], TS.[NguoiDung2], TS.[TGTN2], TS.[IsBlock], TS.[CutOfDate], TS.[Package], TS.[ArrivalPickUp], TS.[DeparturePickUp], TS.[Confirmed], TS.[ResType], TS.[ResSource], TS.[ResMarket], TS.[ResSpecial], TS.[PackageCodes], TS.[SpecialsCodes], TS.[IsNet], TS.[Origin], TS.[GUID], TS.[ParentGUID], TS.[RateRef], TS.[ExchangeRateRef], TS.[ResBookBy], TS.[ResBookTel], TS.[ResBookEmail], TS.[HotelID], TS.[HotelGUID], TS.[CurrRef], TS.[DockGuid], TS.[IsNoBKF], TS.[DoNotMove], TS.[SeriCall], TS.[Arrival], TS.[Departure], TS.[ParentMeGUID], TS.[ResChanel], TS.[FolioNum], TS.[CarPickup], TS.[CarPickupTime], TS.[CompanyAgent], TS.[CompanyAgentGUID], TS.[IsOTA], TS.[OTARoomTypeID], TS.[AllotmentId], TS.[AllotmentGuid]
    FROM [dbo].[DATA_FOTransactRooms] AS TS
    WHERE TS.ParentGUID = @mvarParentGUID ORDER BY TS.ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Load_ByParentMe] @mvarParentMe int AS
    SELECT TS.[ID], TS.[Parent], TS.[Room], TS.[Guest], TS.[ArrivalDate], TS.[DepartureDate], TS.[Nights], TS.[Audults], TS.[Childs], TS.[Rate], TS.[RateCode], TS.[CurrencyUnit], TS.[RoomType], TS.[FixedRate], TS.[Discount], TS.[Amount], TS.[Deposit], TS.[Comments], TS.[FlightNo], TS.[PrintRate], TS.[HouseUse], TS.[NoPost], TS.[Comp], TS.[Status], TS.[FlagType], TS.[NguoiDung], TS.[CapDo], TS.[TGTN], TS.[GroupMaster], TS.[Balance], TS.[RoomTypeUgr], TS.[ParentMe], TS.[StatusAssign], TS.[LIN], TS.[RoomRevenue], TS.[FBRevenue], TS.[OtherRevenue], TS.[PaymentMethod], TS.[Specials], TS.[NguoiDung2], TS.[TGTN2], TS.[IsBlock], TS.[CutOfDate], TS.[Package], TS.[ArrivalPickUp], TS.[DeparturePickUp], TS.[Confirmed], TS.[ResType], TS.[ResSource], TS.[ResMarket], TS.[ResSpecial], TS.[PackageCodes], TS.[SpecialsCodes], TS.[IsNet], TS.[Origin], TS.[GUID], TS.[ParentGUID], TS.[RateRef], TS.[ExchangeRateRef], TS.[ResBookBy], TS.[ResBookTel], TS.[ResBookEmail], TS.[HotelID], TS.[HotelGUID], TS.[CurrRef], TS.[DockGuid], TS.[IsNoBKF], TS.[DoNotMove], TS.[SeriCall], TS.[Arrival], TS.[Departure], TS.[ParentMeGUID], TS.[ResChanel], TS.[FolioNum], TS.[CarPickup], TS.[CarPickupTime], TS.[CompanyAgent], TS.[CompanyAgentGUID], TS.[IsOTA], TS.[OTARoomTypeID], TS.[AllotmentId], TS.[AllotmentGuid]
    FROM [dbo].[DATA_FOTransactRooms] AS TS
    WHERE TS.ParentMe = @mvarParentMe ORDER BY TS.ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Load_ByStatus] @mvarStatus int AS
    SELECT TS.[ID], TS.[Parent], TS.[Room], TS.[Guest], TS.[ArrivalDate], TS.[DepartureDate], TS.[Nights], TS.[Audults], TS.[Childs], TS.[Rate], TS.[RateCode], TS.[CurrencyUnit], TS.[RoomType], TS.[FixedRate], TS.[Discount], TS.[Amount], TS.[Deposit], TS.[Comments], TS.[FlightNo], TS.[PrintRate], TS.[HouseUse], TS.[NoPost], TS.[Comp], TS.[Status], TS.[FlagType], TS.[NguoiDung], TS.[CapDo], TS.[TGTN], TS.[GroupMaster], TS.[Balance], TS.[RoomTypeUgr], TS.[ParentMe], TS.[StatusAssign], TS.[LIN], TS.[RoomRevenue], TS.[FBRevenue], TS.[OtherRevenue], TS.[PaymentMethod], TS.[Specials], TS.[NguoiDung2], TS.[TGTN2], TS.[IsBlock], TS.[CutOfDate], TS.[Package], TS.[ArrivalPickUp], TS.[DeparturePickUp], TS.[Confirmed], TS.[ResType], TS.[ResSource], TS.[ResMarket], TS.[ResSpecial], TS.[PackageCodes], TS.[SpecialsCodes], TS.[IsNet], TS.[Origin], TS.[GUID], TS.[ParentGUID], TS.[RateRef], TS.[ExchangeRateRef], TS.[ResBookBy], TS.[ResBookTel], TS.[ResBookEmail], TS.[HotelID], TS.[HotelGUID], TS.[CurrRef], TS.[DockGuid], TS.[IsNoBKF], TS.[DoNotMove], TS.[SeriCall], TS.[Arrival], TS.[Departure], TS.[ParentMeGUID], TS.[ResChanel], TS.[FolioNum], TS.[CarPickup], TS.[CarPickupTime], TS.[CompanyAgent], TS.[CompanyAgentGUID], TS.[IsOTA], TS.[OTARoomTypeID], TS.[AllotmentId], TS.[AllotmentGuid]
    FROM [dbo].[DATA_FOTransactRooms] AS TS
    WHERE TS.Status = @mvarStatus ORDER BY TS.ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Load_BySoPhong_Status] @mvarSo nvarchar(50), @mvarStatus int AS
    SELECT TS.[ID], TS.[Parent], TS.[Room], TS.[Guest], TS.[ArrivalDate], TS.[DepartureDate], TS.[Nights], TS.[Audults], TS.[Childs], TS.[Rate], TS.[RateCode], TS.[CurrencyUnit], TS.[RoomType], TS.[FixedRate], TS.[Discount], TS.[Amount], TS.[Deposit], TS.[Comments], TS.[FlightNo], TS.[PrintRate], TS.[HouseUse], TS.[NoPost], TS.[Comp], TS.[Status], TS.[FlagType], TS.[NguoiDung], TS.[CapDo], TS.[TGTN], TS.[GroupMaster], TS.[Balance], TS.[RoomTypeUgr], TS.[ParentMe], TS.[StatusAssign], TS.[LIN], TS.[RoomRevenue], TS.[FBRevenue], TS.[OtherRevenue], TS.[PaymentMethod], TS.[Specials], TS.[NguoiDung2], TS.[TGTN2], TS.[IsBlock], TS.[CutOfDate], TS.[Package], TS.[ArrivalPickUp], TS.[DeparturePickUp], TS.[Confirmed], TS.[ResType], TS.[ResSource], TS.[ResMarket], TS.[ResSpecial], TS.[PackageCodes], TS.[SpecialsCodes], TS.[IsNet], TS.[Origin], TS.[GUID], TS.[ParentGUID], TS.[RateRef], TS.[ExchangeRateRef], TS.[ResBookBy], TS.[ResBookTel], TS.[ResBookEmail], TS.[HotelID], TS.[HotelGUID], TS.[CurrRef], TS.[DockGuid], TS.[IsNoBKF], TS.[DoNotMove], TS.[SeriCall], TS.[Arrival], TS.[Departure], TS.[ParentMeGUID], TS.[ResChanel], TS.[FolioNum], TS.[CarPickup], TS.[CarPickupTime], TS.[CompanyAgent], TS.[CompanyAgentGUID], TS.[IsOTA], TS.[OTARoomTypeID], TS.[AllotmentId], TS.[AllotmentGuid]
    FROM [dbo].[DATA_FOTransactRooms] AS TS INNER JOIN [dbo].[DMUC_FOPhong] AS P ON TS.Room = P.ID
    WHERE P.So = @mvarSo AND TS.Status = @mvarStatus ORDER BY TS.ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Load_ByArrivalDate] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT TS.[ID], TS.[Parent], TS.[Room], TS.[Guest], TS.[ArrivalDate], TS.[DepartureDate], TS.[Nights], TS.[Audults], TS.[Childs], TS.[Rate], TS.[RateCode], TS.[CurrencyUnit], TS.[RoomType], TS.[FixedRate], TS.[Discount], TS.[Amount], TS.[Deposit], TS.[Comments], TS.[FlightNo], TS.[PrintRate], TS.[HouseUse], TS.[NoPost], TS.[Comp], TS.[Status], TS.[FlagType], TS.[NguoiDung], TS.[CapDo], TS.[TGTN], TS.[GroupMaster], TS.[Balance], TS.[RoomTypeUgr], TS.[ParentMe], TS.[StatusAssign], TS.[LIN], TS.[RoomRevenue], TS.[FBRevenue], TS.[OtherRevenue], TS.[PaymentMethod], TS.[Specials], TS.[NguoiDung2], TS.[TGTN2], TS.[IsBlock], TS.[CutOfDate], TS.[Package], TS.[ArrivalPickUp], TS.[DeparturePickUp], TS.[Confirmed], TS.[ResType], TS.[ResSource], TS.[ResMarket], TS.[ResSpecial], TS.[PackageCodes], TS.[SpecialsCodes], TS.[IsNet], TS.[Origin], TS.[GUID], TS.[ParentGUID], TS.[RateRef], TS.[ExchangeRateRef], TS.[ResBookBy], TS.[ResBookTel], TS.[ResBookEmail], TS.[HotelID], TS.[HotelGUID], TS.[CurrRef], TS.[DockGuid], TS.[IsNoBKF], TS.[DoNotMove], TS.[SeriCall], TS.[Arrival], TS.[Departure], TS.[ParentMeGUID], TS.[ResChanel], TS.[FolioNum], TS.[CarPickup], TS.[CarPickupTime], TS.[CompanyAgent], TS.[CompanyAgentGUID], TS.[IsOTA], TS.[OTARoomTypeID], TS.[AllotmentId], TS.[AllotmentGuid]
    FROM [dbo].[DATA_FOTransactRooms] AS TS
    WHERE TS.ArrivalDate >= @mvarNgayDau AND TS.ArrivalDate <= @mvarNgayCuoi ORDER BY TS.ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Load_ByArrivalDateAndStatus] @mvarNgayDau datetime, @mvarNgayCuoi datetime, @mvarStatus int AS
    SELECT TS.[ID], TS.[Parent], TS.[Room], TS.[Guest], TS.[ArrivalDate], TS.[DepartureDate], TS.[Nights], TS.[Audults], TS.[Childs], TS.[Rate], TS.[RateCode], TS.[CurrencyUnit], TS.[RoomType], TS.[FixedRate], TS.[Discount], TS.[Amount], TS.[Deposit], TS.[Comments], TS.[FlightNo], TS.[PrintRate], TS.[HouseUse], TS.[NoPost], TS.[Comp], TS.[Status], TS.[FlagType], TS.[NguoiDung], TS.[CapDo], TS.[TGTN], TS.[GroupMaster], TS.[Balance], TS.[RoomTypeUgr], TS.[ParentMe], TS.[StatusAssign], TS.[LIN], TS.[RoomRevenue], TS.[FBRevenue], TS.[OtherRevenue], TS.[PaymentMethod], TS.[Specials], TS.[NguoiDung2], TS.[TGTN2], TS.[IsBlock], TS.[CutOfDate], TS.[Package], TS.[ArrivalPickUp], TS.[DeparturePickUp], TS.[Confirmed], TS.[ResType], TS.[ResSource], TS.[ResMarket], TS.[ResSpecial], TS.[PackageCodes], TS.[SpecialsCodes], TS.[IsNet], TS.[Origin], TS.[GUID], TS.[ParentGUID], TS.[RateRef], TS.[ExchangeRateRef], TS.[ResBookBy], TS.[ResBookTel], TS.[ResBookEmail], TS.[HotelID], TS.[HotelGUID], TS.[CurrRef], TS.[DockGuid], TS.[IsNoBKF], TS.[DoNotMove], TS.[SeriCall], TS.[Arrival], TS.[Departure], TS.[ParentMeGUID], TS.[ResChanel], TS.[FolioNum], TS.[CarPickup], TS.[CarPickupTime], TS.[CompanyAgent], TS.[CompanyAgentGUID], TS.[IsOTA], TS.[OTARoomTypeID], TS.[AllotmentId], TS.[AllotmentGuid]
    FROM [dbo].[DATA_FOTransactRooms] AS TS
    WHERE TS.ArrivalDate >= @mvarNgayDau AND TS.ArrivalDate <= @mvarNgayCuoi AND TS.Status = @mvarStatus ORDER BY TS.ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Load_ByDepartureDate] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT TS.[ID], TS.[Parent], TS.[Room], TS.[Guest], TS.[ArrivalDate], TS.[DepartureDate], TS.[Nights], TS.[Audults], TS.[Childs], TS.[Rate], TS.[RateCode], TS.[CurrencyUnit], TS.[RoomType], TS.[FixedRate], TS.[Discount], TS.[Amount], TS.[Deposit], TS.[Comments], TS.[FlightNo], TS.[PrintRate], TS.[HouseUse], TS.[NoPost], TS.[Comp], TS.[Status], TS.[FlagType], TS.[NguoiDung], TS.[CapDo], TS.[TGTN], TS.[GroupMaster], TS.[Balance], TS.[RoomTypeUgr], TS.[ParentMe], TS.[StatusAssign], TS.[LIN], TS.[RoomRevenue], TS.[FBRevenue], TS.[OtherRevenue], TS.[PaymentMethod], TS.[Specials], TS.[NguoiDung2], TS.[TGTN2], TS.[IsBlock], TS.[CutOfDate], TS.[Package], TS.[ArrivalPickUp], TS.[DeparturePickUp], TS.[Confirmed], TS.[ResType], TS.[ResSource], TS.[ResMarket], TS.[ResSpecial], TS.[PackageCodes], TS.[SpecialsCodes], TS.[IsNet], TS.[Origin], TS.[GUID], TS.[ParentGUID], TS.[RateRef], TS.[ExchangeRateRef], TS.[ResBookBy], TS.[ResBookTel], TS.[ResBookEmail], TS.[HotelID], TS.[HotelGUID], TS.[CurrRef], TS.[DockGuid], TS.[IsNoBKF], TS.[DoNotMove], TS.[SeriCall], TS.[Arrival], TS.[Departure], TS.[ParentMeGUID], TS.[ResChanel], TS.[FolioNum], TS.[CarPickup], TS.[CarPickupTime], TS.[CompanyAgent], TS.[CompanyAgentGUID], TS.[IsOTA], TS.[OTARoomTypeID], TS.[AllotmentId], TS.[AllotmentGuid]
    FROM [dbo].[DATA_FOTransactRooms] AS TS
    WHERE TS.DepartureDate >= @mvarNgayDau AND TS.DepartureDate <= @mvarNgayCuoi ORDER BY TS.ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Load_ByDepartureDateAndStatus] @mvarNgayDau datetime, @mvarNgayCuoi datetime, @mvarStatus int AS
    SELECT TS.[ID], TS.[Parent], TS.[Room], TS.[Guest], TS.[ArrivalDate], TS.[DepartureDate], TS.[Nights], TS.[Audults], TS.[Childs], TS.[Rate], TS.[RateCode], TS.[CurrencyUnit], TS.[RoomType], TS.[FixedRate], TS.[Discount], TS.[Amount], TS.[Deposit], TS.[Comments], TS.[FlightNo], TS.[PrintRate], TS.[HouseUse], TS.[NoPost], TS.[Comp], TS.[Status], TS.[FlagType], TS.[NguoiDung], TS.[CapDo], TS.[TGTN], TS.[GroupMaster], TS.[Balance], TS.[RoomTypeUgr], TS.[ParentMe], TS.[StatusAssign], TS.[LIN], TS.[RoomRevenue], TS.[FBRevenue], TS.[OtherRevenue], TS.[PaymentMethod], TS.[Specials], TS.[NguoiDung2], TS.[TGTN2], TS.[IsBlock], TS.[CutOfDate], TS.[Package], TS.[ArrivalPickUp], TS.[DeparturePickUp], TS.[Confirmed], TS.[ResType], TS.[ResSource], TS.[ResMarket], TS.[ResSpecial], TS.[PackageCodes], TS.[SpecialsCodes], TS.[IsNet], TS.[Origin], TS.[GUID], TS.[ParentGUID], TS.[RateRef], TS.[ExchangeRateRef], TS.[ResBookBy], TS.[ResBookTel], TS.[ResBookEmail], TS.[HotelID], TS.[HotelGUID], TS.[CurrRef], TS.[DockGuid], TS.[IsNoBKF], TS.[DoNotMove], TS.[SeriCall], TS.[Arrival], TS.[Departure], TS.[ParentMeGUID], TS.[ResChanel], TS.[FolioNum], TS.[CarPickup], TS.[CarPickupTime], TS.[CompanyAgent], TS.[CompanyAgentGUID], TS.[IsOTA], TS.[OTARoomTypeID], TS.[AllotmentId], TS.[AllotmentGuid]
    FROM [dbo].[DATA_FOTransactRooms] AS TS
    WHERE TS.DepartureDate >= @mvarNgayDau AND TS.DepartureDate <= @mvarNgayCuoi AND TS.Status = @mvarStatus ORDER BY TS.ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Load_LikeGuestName] @mvarGuestName nvarchar(255) AS
    SELECT TS.[ID], TS.[Parent], TS.[Room], TS.[Guest], TS.[ArrivalDate], TS.[DepartureDate], TS.[Nights], TS.[Audults], TS.[Childs], TS.[Rate], TS.[RateCode], TS.[CurrencyUnit], TS.[RoomType], TS.[FixedRate], TS.[Discount], TS.[Amount], TS.[Deposit], TS.[Comments], TS.[FlightNo], TS.[PrintRate], TS.[HouseUse], TS.[NoPost], TS.[Comp], TS.[Status], TS.[FlagType], TS.[NguoiDung], TS.[CapDo], TS.[TGTN], TS.[GroupMaster], TS.[Balance], TS.[RoomTypeUgr], TS.[ParentMe], TS.[StatusAssign], TS.[LIN], TS.[RoomRevenue], TS.[FBRevenue], TS.[OtherRevenue], TS.[PaymentMethod], TS.[Specials], TS.[NguoiDung2], TS.[TGTN2], TS.[IsBlock], TS.[CutOfDate], TS.[Package], TS.[ArrivalPickUp], TS.[DeparturePickUp], TS.[Confirmed], TS.[ResType], TS.[ResSource], TS.[ResMarket], TS.[ResSpecial], TS.[PackageCodes], TS.[SpecialsCodes], TS.[IsNet], TS.[Origin], TS.[GUID], TS.[ParentGUID], TS.[RateRef], TS.[ExchangeRateRef], TS.[ResBookBy], TS.[ResBookTel], TS.[ResBookEmail], TS.[HotelID], TS.[HotelGUID], TS.[CurrRef], TS.[DockGuid], TS.[IsNoBKF], TS.[DoNotMove], TS.[SeriCall], TS.[Arrival], TS.[Departure], TS.[ParentMeGUID], TS.[ResChanel], TS.[FolioNum], TS.[CarPickup], TS.[CarPickupTime], TS.[CompanyAgent], TS.[CompanyAgentGUID], TS.[IsOTA], TS.[OTARoomTypeID], TS.[AllotmentId], TS.[AllotmentGuid]
    FROM [dbo].[DATA_FOTransactRooms] AS TS INNER JOIN [dbo].[DATA_FOGuest] AS G ON TS.Guest = G.ID
    WHERE G.GuestName LIKE @mvarGuestName + N'%' ORDER BY TS.ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Load_LikeGuestName_Status] @mvarGuestName nvarchar(255), @mvarStatus int AS
    SELECT TS.[ID], TS.[Parent], TS.[Room], TS.[Guest], TS.[ArrivalDate], TS.[DepartureDate], TS.[Nights], TS.[Audults], TS.[Childs], TS.[Rate], TS.[RateCode], TS.[CurrencyUnit], TS.[RoomType], TS.[FixedRate], TS.[Discount], TS.[Amount], TS.[Deposit], TS.[Comments], TS.[FlightNo], TS.[PrintRate], TS.[HouseUse], TS.[NoPost], TS.[Comp], TS.[Status], TS.[FlagType], TS.[NguoiDung], TS.[CapDo], TS.[TGTN], TS.[GroupMaster], TS.[Balance], TS.[RoomTypeUgr], TS.[ParentMe], TS.[StatusAssign], TS.[LIN], TS.[RoomRevenue], TS.[FBRevenue], TS.[OtherRevenue], TS.[PaymentMethod], TS.[Specials], TS.[NguoiDung2], TS.[TGTN2], TS.[IsBlock], TS.[CutOfDate], TS.[Package], TS.[ArrivalPickUp], TS.[DeparturePickUp], TS.[Confirmed], TS.[ResType], TS.[ResSource], TS.[ResMarket], TS.[ResSpecial], TS.[PackageCodes], TS.[SpecialsCodes], TS.[IsNet], TS.[Origin], TS.[GUID], TS.[ParentGUID], TS.[RateRef], TS.[ExchangeRateRef], TS.[ResBookBy], TS.[ResBookTel], TS.[ResBookEmail], TS.[HotelID], TS.[HotelGUID], TS.[CurrRef], TS.[DockGuid], TS.[IsNoBKF], TS.[DoNotMove], TS.[SeriCall], TS.[Arrival], TS.[Departure], TS.[ParentMeGUID], TS.[ResChanel], TS.[FolioNum], TS.[CarPickup], TS.[CarPickupTime], TS.[CompanyAgent], TS.[CompanyAgentGUID], TS.[IsOTA], TS.[OTARoomTypeID], TS.[AllotmentId], TS.[AllotmentGuid]
    FROM [dbo].[DATA_FOTransactRooms] AS TS INNER JOIN [dbo].[DATA_FOGuest] AS G ON TS.Guest = G.ID
    WHERE G.GuestName LIKE @mvarGuestName + N'%' AND TS.Status = @mvarStatus ORDER BY TS.ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Load_LikeFistName] @mvarFistName nvarchar(255) AS
    SELECT TS.[ID], TS.[Parent], TS.[Room], TS.[Guest], TS.[ArrivalDate], TS.[DepartureDate], TS.[Nights], TS.[Audults], TS.[Childs], TS.[Rate], TS.[RateCode], TS.[CurrencyUnit], TS.[RoomType], TS.[FixedRate], TS.[Discount], TS.[Amount], TS.[Deposit], TS.[Comments], TS.[FlightNo], TS.[PrintRate], TS.[HouseUse], TS.[NoPost], TS.[Comp], TS.[Status], TS.[FlagType], TS.[NguoiDung], TS.[CapDo], TS.[TGTN], TS.[GroupMaster], TS.[Balance], TS.[RoomTypeUgr], TS.[ParentMe], TS.[StatusAssign], TS.[LIN], TS.[RoomRevenue], TS.[FBRevenue], TS.[OtherRevenue], TS.[PaymentMethod], TS.[Specials], TS.[NguoiDung2], TS.[TGTN2], TS.[IsBlock], TS.[CutOfDate], TS.[Package], TS.[ArrivalPickUp], TS.[DeparturePickUp], TS.[Confirmed], TS.[ResType], TS.[ResSource], TS.[ResMarket], TS.[ResSpecial], TS.[PackageCodes], TS.[SpecialsCodes], TS.[IsNet], TS.[Origin], TS.[GUID], TS.[ParentGUID], TS.[RateRef], TS.[ExchangeRateRef], TS.[ResBookBy], TS.[ResBookTel], TS.[ResBookEmail], TS.[HotelID], TS.[HotelGUID], TS.[CurrRef], TS.[DockGuid], TS.[IsNoBKF], TS.[DoNotMove], TS.[SeriCall], TS.[Arrival], TS.[Departure], TS.[ParentMeGUID], TS.[ResChanel], TS.[FolioNum], TS.[CarPickup], TS.[CarPickupTime], TS.[CompanyAgent], TS.[CompanyAgentGUID], TS.[IsOTA], TS.[OTARoomTypeID], TS.[AllotmentId], TS.[AllotmentGuid]
    FROM [dbo].[DATA_FOTransactRooms] AS TS INNER JOIN [dbo].[DATA_FOGuest] AS G ON TS.Guest = G.ID
    WHERE G.FistName LIKE @mvarFistName + N'%' ORDER BY TS.ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Load_LikeFistName_Status] @mvarFistName nvarchar(255), @mvarStatus int AS
    SELECT TS.[ID], TS.[Parent], TS.[Room], TS.[Guest], TS.[ArrivalDate], TS.[DepartureDate], TS.[Nights], TS.[Audults], TS.[Childs], TS.[Rate], TS.[RateCode], TS.[CurrencyUnit], TS.[RoomType], TS.[FixedRate], TS.[Discount], TS.[Amount], TS.[Deposit], TS.[Comments], TS.[FlightNo], TS.[PrintRate], TS.[HouseUse], TS.[NoPost], TS.[Comp], TS.[Status], TS.[FlagType], TS.[NguoiDung], TS.[CapDo], TS.[TGTN], TS.[GroupMaster], TS.[Balance], TS.[RoomTypeUgr], TS.[ParentMe], TS.[StatusAssign], TS.[LIN], TS.[RoomRevenue], TS.[FBRevenue], TS.[OtherRevenue], TS.[PaymentMethod], TS.[Specials], TS.[NguoiDung2], TS.[TGTN2], TS.[IsBlock], TS.[CutOfDate], TS.[Package], TS.[ArrivalPickUp], TS.[DeparturePickUp], TS.[Confirmed], TS.[ResType], TS.[ResSource], TS.[ResMarket], TS.[ResSpecial], TS.[PackageCodes], TS.[SpecialsCodes], TS.[IsNet], TS.[Origin], TS.[GUID], TS.[ParentGUID], TS.[RateRef], TS.[ExchangeRateRef], TS.[ResBookBy], TS.[ResBookTel], TS.[ResBookEmail], TS.[HotelID], TS.[HotelGUID], TS.[CurrRef], TS.[DockGuid], TS.[IsNoBKF], TS.[DoNotMove], TS.[SeriCall], TS.[Arrival], TS.[Departure], TS.[ParentMeGUID], TS.[ResChanel], TS.[FolioNum], TS.[CarPickup], TS.[CarPickupTime], TS.[CompanyAgent], TS.[CompanyAgentGUID], TS.[IsOTA], TS.[OTARoomTypeID], TS.[AllotmentId], TS.[AllotmentGuid]
    FROM [dbo].[DATA_FOTransactRooms] AS TS INNER JOIN [dbo].[DATA_FOGuest] AS G ON TS.Guest = G.ID
    WHERE G.FistName LIKE @mvarFistName + N'%' AND TS.Status = @mvarStatus ORDER BY TS.ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Load_LikeName] @mvarFistName nvarchar(255), @mvarGuestName nvarchar(255) AS
    SELECT TS.[ID], TS.[Parent], TS.[Room], TS.[Guest], TS.[ArrivalDate], TS.[DepartureDate], TS.[Nights], TS.[Audults], TS.[Childs], TS.[Rate], TS.[RateCode], TS.[CurrencyUnit], TS.[RoomType], TS.[FixedRate], TS.[Discount], TS.[Amount], TS.[Deposit], TS.[Comments], TS.[FlightNo], TS.[PrintRate], TS.[HouseUse], TS.[NoPost], TS.[Comp], TS.[Status], TS.[FlagType], TS.[NguoiDung], TS.[CapDo], TS.[TGTN], TS.[GroupMaster], TS.[Balance], TS.[RoomTypeUgr], TS.[ParentMe], TS.[StatusAssign], TS.[LIN], TS.[RoomRevenue], TS.[FBRevenue], TS.[OtherRevenue], TS.[PaymentMethod], TS.[Specials], TS.[NguoiDung2], TS.[TGTN2], TS.[IsBlock], TS.[CutOfDate], TS.[Package], TS.[ArrivalPickUp], TS.[DeparturePickUp], TS.[Confirmed], TS.[ResType], TS.[ResSource], TS.[ResMarket], TS.[ResSpecial], TS.[PackageCodes], TS.[SpecialsCodes], TS.[IsNet], TS.[Origin], TS.[GUID], TS.[ParentGUID], TS.[RateRef], TS.[ExchangeRateRef], TS.[ResBookBy], TS.[ResBookTel], TS.[ResBookEmail], TS.[HotelID], TS.[HotelGUID], TS.[CurrRef], TS.[DockGuid], TS.[IsNoBKF], TS.[DoNotMove], TS.[SeriCall], TS.[Arrival], TS.[Departure], TS.[ParentMeGUID], TS.[ResChanel], TS.[FolioNum], TS.[CarPickup], TS.[CarPickupTime], TS.[CompanyAgent], TS.[CompanyAgentGUID], TS.[IsOTA], TS.[OTARoomTypeID], TS.[AllotmentId], TS.[AllotmentGuid]
    FROM [dbo].[DATA_FOTransactRooms] AS TS INNER JOIN [dbo].[DATA_FOGuest] AS G ON TS.Guest = G.ID
    WHERE G.FistName LIKE @mvarFistName + N'%' AND G.GuestName LIKE @mvarGuestName + N'%' ORDER BY TS.ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Load_LikeName_Status] @mvarGuestName nvarchar(255), @mvarFistName nvarchar(255), @mvarStatus int AS
    SELECT TS.[ID], TS.[Parent], TS.[Room], TS.[Guest], TS.[ArrivalDate], TS.[DepartureDate], TS.[Nights], TS.[Audults], TS.[Childs], TS.[Rate], TS.[RateCode], TS.[CurrencyUnit], TS.[RoomType], TS.[FixedRate], TS.[Discount], TS.[Amount], TS.[Deposit], TS.[Comments], TS.[FlightNo], TS.[PrintRate], TS.[HouseUse], TS.[NoPost], TS.[Comp], TS.[Status], TS.[FlagType], TS.[NguoiDung], TS.[CapDo], TS.[TGTN], TS.[GroupMaster], TS.[Balance], TS.[RoomTypeUgr], TS.[ParentMe], TS.[StatusAssign], TS.[LIN], TS.[RoomRevenue], TS.[FBRevenue], TS.[OtherRevenue], TS.[PaymentMethod], TS.[Specials], TS.[NguoiDung2], TS.[TGTN2], TS.[IsBlock], TS.[CutOfDate], TS.[Package], TS.[ArrivalPickUp], TS.[DeparturePickUp], TS.[Confirmed], TS.[ResType], TS.[ResSource], TS.[ResMarket], TS.[ResSpecial], TS.[PackageCodes], TS.[SpecialsCodes], TS.[IsNet], TS.[Origin], TS.[GUID], TS.[ParentGUID], TS.[RateRef], TS.[ExchangeRateRef], TS.[ResBookBy], TS.[ResBookTel], TS.[ResBookEmail], TS.[HotelID], TS.[HotelGUID], TS.[CurrRef], TS.[DockGuid], TS.[IsNoBKF], TS.[DoNotMove], TS.[SeriCall], TS.[Arrival], TS.[Departure], TS.[ParentMeGUID], TS.[ResChanel], TS.[FolioNum], TS.[CarPickup], TS.[CarPickupTime], TS.[CompanyAgent], TS.[CompanyAgentGUID], TS.[IsOTA], TS.[OTARoomTypeID], TS.[AllotmentId], TS.[AllotmentGuid]
    FROM [dbo].[DATA_FOTransactRooms] AS TS INNER JOIN [dbo].[DATA_FOGuest] AS G ON TS.Guest = G.ID
    WHERE G.FistName LIKE @mvarFistName + N'%' AND G.GuestName LIKE @mvarGuestName + N'%' AND TS.Status = @mvarStatus ORDER BY TS.ID
GO
-- Occupied rooms between two dates (BFOColInHouseCheckRoomVacant): 0 ID, 1 Room, 2 RoomType; reservations and checked-in stays.
CREATE PROCEDURE [dbo].[DATA_FOTransactionRoomsLoadRoomOccupied] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Room, RoomType FROM [dbo].[DATA_FOTransactRooms]
    WHERE Status IN (0, 1) AND Room > 0 AND ArrivalDate < @mvarNgayCuoi AND DepartureDate > @mvarNgayDau
    ORDER BY ID
GO
-- Light stay layout (BFOInHouseMini / BFOColInHouseMini, 74 columns, BFOColInHouseMini.GetObject.vb GetObject), one inline function for all its loaders.
CREATE FUNCTION [dbo].[FOTransactionMini] ()
RETURNS TABLE AS RETURN (
    SELECT TS.ID, TS.Parent, ISNULL(P.So, N'') AS Room, ISNULL(LP.Ma, N'') AS RoomType, ISNULL(G.FistName, N'') AS GuestFirstName,
        ISNULL(G.GuestName, N'') AS GuestLastName, TS.ArrivalDate, TS.DepartureDate, TS.Status, TS.FlagType,
        ISNULL(Company.Ten, N'') AS Company, ISNULL(Agent.Ten, N'') AS Agent, TS.Comments, ISNULL(G.Company, 0) AS CompanyID,
        ISNULL(G.Agent, 0) AS AgentID, TS.Guest AS GuestID, TS.ParentMe, TS.Rate,
        CASE WHEN ISNULL(P.Floor, N'') = N'' THEN 0 ELSE CAST(P.Floor AS int) END AS Floor,
        TS.Room AS RoomID, TS.StatusAssign, TS.CapDo, ISNULL(RC.Ma, N'') AS RateCode, ISNULL(R.ReservCode, N'') AS GroupCode,
        ISNULL(GT.Ten, N'') AS GuestTitle, ISNULL(G.City, N'') AS City, ISNULL(G.Passport, N'') AS Passport, TS.GUID, TS.Specials,
        ISNULL(PK.Ma, N'') AS PackageCode, ISNULL(PK.Ten, N'') AS PackageName, ISNULL(LP.Ten, N'') AS RoomTypeName, TS.Confirmed,
        ISNULL(RT.Ten, N'') AS ResTypeName, ISNULL(RS.Ma, N'') AS ResSourceCode, ISNULL(RS.Ten, N'') AS ResSourceName,
        ISNULL(RM.Ma, N'') AS ResMarketCode, ISNULL(RM.Ten, N'') AS ResMarketName, ISNULL(RCh.Ma, N'') AS ResChanelCode,
        ISNULL(RCh.Ten, N'') AS ResChanelName, TS.PackageCodes AS PackageCodesText, TS.SpecialsCodes AS SpecialsCodesText,
        0 AS RoomTypeFlag, TS.HouseUse, TS.Comp, TS.NoPost, TS.HotelGUID, TS.DockGuid, TS.SeriCall, TS.ParentMeGUID, TS.OriginParent,
        TS.IsOTA, TS.OTARoomTypeID, TS.AllotmentId, TS.AllotmentGuid, TS.CompanyAgent AS CompanyAgentID, ISNULL(CA.Ma, N'') AS CompanyAgentMa,
        ISNULL(CA.Ten, N'') AS CompanyAgentTen, ISNULL(RC.Ten, N'') AS RateCodeName, TS.OTA_Id, TS.DoNotMove, TS.GroupMaster,
        ISNULL(G.Country, 0) AS guestCountryId, ISNULL(QG.Ma, N'') AS guestCountryCode, N'' AS guestProvince, N'' AS guestDistrict,
        N'' AS guestVillage, N'' AS guestAddress, N'' AS guestSoNhaDuong, ISNULL(G.BirthDay, '1900-01-01') AS Birthday, N'' AS guestPhone,
        TS.IsBlock, TS.TicketCode, TS.IsNet
    FROM [dbo].[DATA_FOTransactRooms] AS TS
        LEFT OUTER JOIN [dbo].[DMUC_FOPhong] AS P ON TS.Room = P.ID
        LEFT OUTER JOIN [dbo].[DMUC_FOLoaiPhong] AS LP ON TS.RoomType = LP.ID
        LEFT OUTER JOIN [dbo].[DATA_FOGuest] AS G ON TS.Guest = G.ID
        LEFT OUTER JOIN [dbo].[DMUC_CHKhachHang] AS Company ON G.Company = Company.ID
        LEFT OUTER JOIN [dbo].[DMUC_CHKhachHang] AS Agent ON G.Agent = Agent.ID
        LEFT OUTER JOIN [dbo].[DMUC_CHKhachHang] AS CA ON TS.CompanyAgent = CA.ID
        LEFT OUTER JOIN [dbo].[DMUC_FORateCode] AS RC ON TS.RateCode = RC.ID
        LEFT OUTER JOIN [dbo].[DATA_FOReservation] AS R ON TS.Parent = R.ID
        LEFT OUTER JOIN [dbo].[DMUC_FOGuestTitle] AS GT ON G.Titles = GT.ID
        LEFT OUTER JOIN [dbo].[DMUC_FOPackages] AS PK ON TS.Package = PK.ID
        LEFT OUTER JOIN [dbo].[DMUC_FOReservationType] AS RT ON TS.ResType = RT.ID
        LEFT OUTER JOIN [dbo].[DMUC_FOReservationSource] AS RS ON TS.ResSource = RS.ID
        LEFT OUTER JOIN [dbo].[DMUC_FOReservationMarket] AS RM ON TS.ResMarket = RM.ID
        LEFT OUTER JOIN [dbo].[DMUC_FOReservationChanel] AS RCh ON TS.ResChanel = RCh.ID
        LEFT OUTER JOIN [dbo].[DMUC_CHQuocGia] AS QG ON G.Country = QG.ID
)
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactionMini_LoadByID] @mvarID int AS
    SELECT * FROM [dbo].[FOTransactionMini]() WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactionMini_LoadByStatus] @mvarStatus int AS
    SELECT * FROM [dbo].[FOTransactionMini]() WHERE Status = @mvarStatus ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactionMini_LoadByParent] @mvarParent int AS
    SELECT * FROM [dbo].[FOTransactionMini]() WHERE Parent = @mvarParent ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactionMini_LoadByParentStatus] @mvarParent int, @mvarStatus int AS
    SELECT * FROM [dbo].[FOTransactionMini]() WHERE Parent = @mvarParent AND Status = @mvarStatus ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactionMini_LoadByParentMeStatus] @mvarParentMe int, @mvarStatus int AS
    SELECT * FROM [dbo].[FOTransactionMini]() WHERE ParentMe = @mvarParentMe AND Status = @mvarStatus ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactionMini_LoadByArrivalDate] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT * FROM [dbo].[FOTransactionMini]() WHERE ArrivalDate >= @mvarNgayDau AND ArrivalDate <= @mvarNgayCuoi ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactionMini_LoadByArrivalDateAndStatus] @mvarNgayDau datetime, @mvarNgayCuoi datetime, @mvarStatus int AS
    SELECT * FROM [dbo].[FOTransactionMini]() WHERE ArrivalDate >= @mvarNgayDau AND ArrivalDate <= @mvarNgayCuoi AND Status = @mvarStatus ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactionMini_LoadByDepartureDate] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT * FROM [dbo].[FOTransactionMini]() WHERE DepartureDate >= @mvarNgayDau AND DepartureDate <= @mvarNgayCuoi ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactionMini_LoadByDepartureDateAndStatus] @mvarNgayDau datetime, @mvarNgayCuoi datetime, @mvarStatus int AS
    SELECT * FROM [dbo].[FOTransactionMini]() WHERE DepartureDate >= @mvarNgayDau AND DepartureDate <= @mvarNgayCuoi AND Status = @mvarStatus ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactionMini_Load_ByName] @mvarFistName nvarchar(255), @mvarGuestName nvarchar(255), @mvarStatus int AS
    SELECT * FROM [dbo].[FOTransactionMini]() WHERE GuestFirstName LIKE @mvarFistName + N'%' AND GuestLastName LIKE @mvarGuestName + N'%' AND Status = @mvarStatus ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactionMini_LoadLikeSoPhongStatus] @mvarSo nvarchar(50), @mvarStatus int AS
    SELECT * FROM [dbo].[FOTransactionMini]() WHERE Room LIKE @mvarSo + N'%' AND Status = @mvarStatus ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactionMini_LoadMainBySoPhongStatus] @mvarSo nvarchar(50), @mvarStatus int AS
    SELECT * FROM [dbo].[FOTransactionMini]() WHERE Room = @mvarSo AND Status = @mvarStatus AND ParentMe = 0 ORDER BY ID
GO
-- The main stay of a room with the room assigned (StatusAssign 1) and its arrival on the given day (BFOInHouseMini.LoadByRoomAssigned).
CREATE PROCEDURE [dbo].[DATA_FOTransactionMini_LoadMainBySoPhongStatus_Assigned] @mvarSo nvarchar(50), @mvarNgayThang datetime, @mvarStatus int AS
    SELECT * FROM [dbo].[FOTransactionMini]() WHERE Room = @mvarSo AND Status = @mvarStatus AND ParentMe = 0 AND StatusAssign = 1
        AND ArrivalDate >= @mvarNgayThang AND ArrivalDate < DATEADD(day, 1, @mvarNgayThang) ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactionMini_LoadBySoPhongStatus] @mvarSo nvarchar(50), @mvarStatus int, @mvarCom int = 0, @mvarAgent int = 0,
    @mvarArrFrom datetime = NULL, @mvarArrTo datetime = NULL, @mvarDepFrom datetime = NULL, @mvarDepTo datetime = NULL AS
    SELECT * FROM [dbo].[FOTransactionMini]() WHERE Room = @mvarSo AND Status = @mvarStatus
        AND (@mvarCom = 0 OR CompanyID = @mvarCom) AND (@mvarAgent = 0 OR AgentID = @mvarAgent)
        AND (@mvarArrFrom IS NULL OR ArrivalDate >= @mvarArrFrom) AND (@mvarArrTo IS NULL OR ArrivalDate <= @mvarArrTo)
        AND (@mvarDepFrom IS NULL OR DepartureDate >= @mvarDepFrom) AND (@mvarDepTo IS NULL OR DepartureDate <= @mvarDepTo)
    ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Load_SoPhong_InHouse] @mvarID int AS
    SELECT P.So FROM [dbo].[DATA_FOTransactRooms] AS TS INNER JOIN [dbo].[DMUC_FOPhong] AS P ON TS.Room = P.ID WHERE TS.ID = @mvarID
GO
-- The special requests of a stay (BFOInHouseRoom.GetSpecials).
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_LoadSpecials] @mvarID int AS
    SELECT Specials FROM [dbo].[DATA_FOTransactRooms] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactionMini_LoadByGroupCodeStatus] @mvarGroupCode nvarchar(50), @mvarStatus int AS
    SELECT * FROM [dbo].[FOTransactionMini]() WHERE GroupCode = @mvarGroupCode AND Status = @mvarStatus ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactionMini_LoadByParentStatus_RoomingList_SoPhong] @mvarParent int, @mvarStatus int AS
    SELECT * FROM [dbo].[FOTransactionMini]() WHERE Parent = @mvarParent AND Status = @mvarStatus ORDER BY Room, CapDo
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactionMini_LoadByStatus_RoomPlan] AS
    SELECT * FROM [dbo].[FOTransactionMini]() WHERE Status IN (0, 1) ORDER BY ID
GO
-- Reservation header (DATA_FOReservation_Load, BFOReservation.vb:737): columns 0-45 in this order.
CREATE TABLE [dbo].[DATA_FOReservation] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0, [ReservationDate] datetime NOT NULL DEFAULT '1900-01-01', [GroupsMaster] int NOT NULL DEFAULT 0,
    [ReservCode] nvarchar(50) NOT NULL DEFAULT N'', [Guest] int NOT NULL DEFAULT 0, [ArrivalDate] datetime NOT NULL DEFAULT '1900-01-01',
    [DepartureDate] datetime NOT NULL DEFAULT '1900-01-01', [Nighs] int NOT NULL DEFAULT 0, [Audults] int NOT NULL DEFAULT 0,
    [Childs] int NOT NULL DEFAULT 0, [Market] int NOT NULL DEFAULT 0, [ReservationType] int NOT NULL DEFAULT 0,
    [ResevationSource] int NOT NULL DEFAULT 0, [BookedBy] nvarchar(255) NOT NULL DEFAULT N'', [Discounts] float NOT NULL DEFAULT 0,
    [DiscountReason] int NOT NULL DEFAULT 0, [DiscountAuthorrity] int NOT NULL DEFAULT 0, [ApproximateCode] nvarchar(50) NOT NULL DEFAULT N'',
    [Amounts] float NOT NULL DEFAULT 0, [PaymentMethod] int NOT NULL DEFAULT 0, [CCNo] nvarchar(50) NOT NULL DEFAULT N'',
    [CCExpDate] datetime NOT NULL DEFAULT '1900-01-01', [CCMadeBy] int NOT NULL DEFAULT 0, [Packages] int NOT NULL DEFAULT 0,
    [Special] int NOT NULL DEFAULT 0, [Conf] nvarchar(50) NOT NULL DEFAULT N'', [Comments] nvarchar(1000) NOT NULL DEFAULT N'',
    [Status] int NOT NULL DEFAULT 0, [FlagType] int NOT NULL DEFAULT 0, [NguoiDung] int NOT NULL DEFAULT 0, [CapDo] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT '1900-01-01', [Confirmed] bit NOT NULL DEFAULT 0, [Flight] nvarchar(100) NOT NULL DEFAULT N'',
    [ArrivalTime] datetime NOT NULL DEFAULT '1900-01-01', [DepartureTime] datetime NOT NULL DEFAULT '1900-01-01', [StatusRecord] int NOT NULL DEFAULT 0,
    [BookByPhone] nvarchar(100) NOT NULL DEFAULT N'', [BookByFax] nvarchar(100) NOT NULL DEFAULT N'', [BookByEmail] nvarchar(255) NOT NULL DEFAULT N'',
    [GUID] uniqueidentifier NOT NULL DEFAULT NEWID(), [HotelID] int NOT NULL DEFAULT 0,
    [HotelGUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000', [ConfirmNum] nvarchar(50) NOT NULL DEFAULT N'',
    [GroupName] nvarchar(255) NOT NULL DEFAULT N''
)
GO
-- Guest titles and types (BLIndex look-ups of the guest): 0 ID, 1 Ten.
CREATE TABLE [dbo].[DMUC_FOGuestTitle] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Ten] nvarchar(100) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_FOGuestTitle_Load] @mvarID int AS
    SELECT ID, Ten FROM [dbo].[DMUC_FOGuestTitle] WHERE ID = @mvarID
GO
CREATE TABLE [dbo].[DMUC_FOGuestType] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Ten] nvarchar(100) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_FOGuestType_Load] @mvarID int AS
    SELECT ID, Ten FROM [dbo].[DMUC_FOGuestType] WHERE ID = @mvarID
GO
-- Rate codes (BFORateCode, 17 columns) and their details per room type (BFORateCodeDetails, 11 columns).
CREATE TABLE [dbo].[DMUC_FORateCode] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parrent] int NOT NULL DEFAULT 0, [Ma] nvarchar(50) NOT NULL DEFAULT N'', [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N'', [DiscountFB] float NOT NULL DEFAULT 0, [DiscountLaundry] float NOT NULL DEFAULT 0,
    [DiscountOther] float NOT NULL DEFAULT 0, [DiscountMinibar] float NOT NULL DEFAULT 0, [NguoiDung] int NOT NULL DEFAULT 0,
    [CapDo] int NOT NULL DEFAULT 0, [TGTN] datetime NOT NULL DEFAULT '1900-01-01', [NguoiDung2] int NOT NULL DEFAULT 0,
    [TGTN2] datetime NOT NULL DEFAULT '1900-01-01', [DateFrom] datetime NOT NULL DEFAULT '1900-01-01',
    [DateTo] datetime NOT NULL DEFAULT '1900-01-01', [MarketCode] int NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DMUC_FORateCode_Load] @mvarID int AS
    SELECT ID, Parrent, Ma, Ten, GhiChu, DiscountFB, DiscountLaundry, DiscountOther, DiscountMinibar, NguoiDung, CapDo, TGTN,
        NguoiDung2, TGTN2, DateFrom, DateTo, MarketCode FROM [dbo].[DMUC_FORateCode] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FORateCode_Load_All] AS
    SELECT ID, Parrent, Ma, Ten, GhiChu, DiscountFB, DiscountLaundry, DiscountOther, DiscountMinibar, NguoiDung, CapDo, TGTN,
        NguoiDung2, TGTN2, DateFrom, DateTo, MarketCode FROM [dbo].[DMUC_FORateCode] ORDER BY Ma
GO
CREATE PROCEDURE [dbo].[DMUC_FORateCode_Load_ByMa] @mvarMa nvarchar(50) AS
    SELECT ID, Parrent, Ma, Ten, GhiChu, DiscountFB, DiscountLaundry, DiscountOther, DiscountMinibar, NguoiDung, CapDo, TGTN,
        NguoiDung2, TGTN2, DateFrom, DateTo, MarketCode FROM [dbo].[DMUC_FORateCode] WHERE Ma = @mvarMa
GO
CREATE PROCEDURE [dbo].[DMUC_FORateCode_Load_LikeMa] @mvarMa nvarchar(50) AS
    SELECT ID, Parrent, Ma, Ten, GhiChu, DiscountFB, DiscountLaundry, DiscountOther, DiscountMinibar, NguoiDung, CapDo, TGTN,
        NguoiDung2, TGTN2, DateFrom, DateTo, MarketCode FROM [dbo].[DMUC_FORateCode] WHERE Ma LIKE @mvarMa + N'%' ORDER BY Ma
GO
CREATE PROCEDURE [dbo].[DMUC_FORateCode_Insert] @mvarID int OUTPUT,
    @mvarParrent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarGhiChu nvarchar(255), @mvarDiscountFB float,
    @mvarDiscountLaundry float, @mvarDiscountOther float, @mvarDiscountMinibar float, @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime,
    @mvarNguoiDung2 int, @mvarTGTN2 datetime, @mvarDateFrom datetime, @mvarDateTo datetime, @mvarMarketCode int AS
BEGIN
    INSERT INTO [dbo].[DMUC_FORateCode] (Parrent, Ma, Ten, GhiChu, DiscountFB, DiscountLaundry, DiscountOther, DiscountMinibar, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2, DateFrom, DateTo, MarketCode) VALUES (@mvarParrent, @mvarMa, @mvarTen, @mvarGhiChu, @mvarDiscountFB, @mvarDiscountLaundry, @mvarDiscountOther, @mvarDiscountMinibar, @mvarNguoiDung, @mvarCapDo, @mvarTGTN, @mvarNguoiDung2, @mvarTGTN2, @mvarDateFrom, @mvarDateTo, @mvarMarketCode)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_FORateCode_Update] @mvarID int,
    @mvarParrent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarGhiChu nvarchar(255), @mvarDiscountFB float,
    @mvarDiscountLaundry float, @mvarDiscountOther float, @mvarDiscountMinibar float, @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime,
    @mvarNguoiDung2 int, @mvarTGTN2 datetime, @mvarDateFrom datetime, @mvarDateTo datetime, @mvarMarketCode int AS
    UPDATE [dbo].[DMUC_FORateCode] SET Parrent = @mvarParrent, Ma = @mvarMa, Ten = @mvarTen, GhiChu = @mvarGhiChu, DiscountFB = @mvarDiscountFB, DiscountLaundry = @mvarDiscountLaundry, DiscountOther = @mvarDiscountOther, DiscountMinibar = @mvarDiscountMinibar, NguoiDung = @mvarNguoiDung, CapDo = @mvarCapDo, TGTN = @mvarTGTN, NguoiDung2 = @mvarNguoiDung2, TGTN2 = @mvarTGTN2, DateFrom = @mvarDateFrom, DateTo = @mvarDateTo, MarketCode = @mvarMarketCode WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FORateCode_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_FORateCodeDetails] WHERE Parent = @mvarID
    DELETE FROM [dbo].[DMUC_FORateCode] WHERE ID = @mvarID
END
GO
CREATE TABLE [dbo].[DMUC_FORateCodeDetails] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0, [RoomTypeCode] int NOT NULL DEFAULT 0, [Rate] float NOT NULL DEFAULT 0,
    [Benefit] nvarchar(255) NOT NULL DEFAULT N'', [NguoiDung] int NOT NULL DEFAULT 0, [CapDo] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT '1900-01-01', [NguoiDung2] int NOT NULL DEFAULT 0, [TGTN2] datetime NOT NULL DEFAULT '1900-01-01',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_FORateCodeDetails_Load_ByParent] @mvarParent int AS
    SELECT ID FROM [dbo].[DMUC_FORateCodeDetails] WHERE Parent = @mvarParent ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_FORateCodeDetails_Load] @mvarID int AS
    SELECT ID, Parent, RoomTypeCode, Rate, Benefit, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2, GhiChu FROM [dbo].[DMUC_FORateCodeDetails] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FORateCodeDetails_Load_ByRoomTypeCode] @mvarRoomTypeCode int, @mvarRateCodeID int, @dArr datetime = NULL AS
    SELECT ID, Parent, RoomTypeCode, Rate, Benefit, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2, GhiChu FROM [dbo].[DMUC_FORateCodeDetails] WHERE RoomTypeCode = @mvarRoomTypeCode AND Parent = @mvarRateCodeID
GO
CREATE PROCEDURE [dbo].[DMUC_FORateCodeDetails_Insert] @mvarID int OUTPUT,
    @mvarParent int, @mvarRoomTypeCode int, @mvarRate float, @mvarBenefit nvarchar(255), @mvarNguoiDung int, @mvarCapDo int,
    @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime, @mvarGhiChu nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_FORateCodeDetails] (Parent, RoomTypeCode, Rate, Benefit, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2, GhiChu) VALUES (@mvarParent, @mvarRoomTypeCode, @mvarRate, @mvarBenefit, @mvarNguoiDung, @mvarCapDo, @mvarTGTN, @mvarNguoiDung2, @mvarTGTN2, @mvarGhiChu)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_FORateCodeDetails_Update] @mvarID int,
    @mvarParent int, @mvarRoomTypeCode int, @mvarRate float, @mvarBenefit nvarchar(255), @mvarNguoiDung int, @mvarCapDo int,
    @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime, @mvarGhiChu nvarchar(255) AS
    UPDATE [dbo].[DMUC_FORateCodeDetails] SET Parent = @mvarParent, RoomTypeCode = @mvarRoomTypeCode, Rate = @mvarRate, Benefit = @mvarBenefit, NguoiDung = @mvarNguoiDung, CapDo = @mvarCapDo, TGTN = @mvarTGTN, NguoiDung2 = @mvarNguoiDung2, TGTN2 = @mvarTGTN2, GhiChu = @mvarGhiChu WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FORateCodeDetails_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_FORateCodeDetails] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FORateCodeDetails_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DMUC_FORateCodeDetails] WHERE Parent = @mvarParent
GO
-- Reservation types: 0 ID, 1 Ten, 2 IsConfirm, 3 Ma.
CREATE TABLE [dbo].[DMUC_FOReservationType] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Ten] nvarchar(255) NOT NULL DEFAULT N'', [IsConfirm] bit NOT NULL DEFAULT 0, [Ma] nvarchar(50) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationType_Load] @mvarID int AS
    SELECT ID, Ten, IsConfirm, Ma FROM [dbo].[DMUC_FOReservationType] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationType_Load_ByMa] @mvarMa nvarchar(50) AS
    SELECT ID, Ten, IsConfirm, Ma FROM [dbo].[DMUC_FOReservationType] WHERE Ma = @mvarMa
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationType_Insert] @mvarID int OUTPUT, @mvarTen nvarchar(255), @mvarIsConfirm bit, @mvarMa nvarchar(50) AS
BEGIN
    INSERT INTO [dbo].[DMUC_FOReservationType] (Ten, IsConfirm, Ma) VALUES (@mvarTen, @mvarIsConfirm, @mvarMa)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationType_Update] @mvarID int, @mvarTen nvarchar(255), @mvarIsConfirm bit, @mvarMa nvarchar(50) AS
    UPDATE [dbo].[DMUC_FOReservationType] SET Ten = @mvarTen, IsConfirm = @mvarIsConfirm, Ma = @mvarMa WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationType_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_FOReservationType] WHERE ID = @mvarID
GO
-- Package composition lines (DMUC_FOPackagesDetails_Cls): 0 ID, 1 Guid, 2 Parent, 3 ParentGuid, 4 PackageCode, 5 NgayThang,
-- 6 MaTK (the statistic account's code), 7 DonGia, 8 SoLuong, 9 ThanhTien, 10 GhiChu. _Delete_ByParent takes the parent line's Guid.
CREATE TABLE [dbo].[DMUC_FOPackagesDetails] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Guid] uniqueidentifier NOT NULL DEFAULT NEWID(), [Parent] int NOT NULL DEFAULT 0,
    [ParentGuid] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000', [PackageCode] nvarchar(50) NOT NULL DEFAULT N'',
    [NgayThang] nvarchar(50) NOT NULL DEFAULT N'', [MaTK] nvarchar(255) NOT NULL DEFAULT N'', [DonGia] float NOT NULL DEFAULT 0,
    [SoLuong] float NOT NULL DEFAULT 0, [ThanhTien] float NOT NULL DEFAULT 0, [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_FOPackagesDetails_Load] @mvarID int AS
    SELECT ID, Guid, Parent, ParentGuid, PackageCode, NgayThang, MaTK, DonGia, SoLuong, ThanhTien, GhiChu FROM [dbo].[DMUC_FOPackagesDetails] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FOPackagesDetails_Insert] @mvarID int OUTPUT, @mvarGuid uniqueidentifier, @mvarParent int, @mvarParentGuid uniqueidentifier,
    @mvarPackageCode nvarchar(50), @mvarNgayThang nvarchar(50), @mvarMaTK nvarchar(255), @mvarDonGia float, @mvarSoLuong float, @mvarThanhTien float, @mvarGhiChu nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_FOPackagesDetails] (Guid, Parent, ParentGuid, PackageCode, NgayThang, MaTK, DonGia, SoLuong, ThanhTien, GhiChu)
    VALUES (@mvarGuid, @mvarParent, @mvarParentGuid, @mvarPackageCode, @mvarNgayThang, @mvarMaTK, @mvarDonGia, @mvarSoLuong, @mvarThanhTien, @mvarGhiChu)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOPackagesDetails_Update] @mvarID int, @mvarGuid uniqueidentifier, @mvarParent int, @mvarParentGuid uniqueidentifier,
    @mvarPackageCode nvarchar(50), @mvarNgayThang nvarchar(50), @mvarMaTK nvarchar(255), @mvarDonGia float, @mvarSoLuong float, @mvarThanhTien float, @mvarGhiChu nvarchar(255) AS
    UPDATE [dbo].[DMUC_FOPackagesDetails] SET Guid = @mvarGuid, Parent = @mvarParent, ParentGuid = @mvarParentGuid, PackageCode = @mvarPackageCode, NgayThang = @mvarNgayThang,
        MaTK = @mvarMaTK, DonGia = @mvarDonGia, SoLuong = @mvarSoLuong, ThanhTien = @mvarThanhTien, GhiChu = @mvarGhiChu WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FOPackagesDetails_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_FOPackagesDetails] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FOPackagesDetails_Delete_ByParent] @mvarGuid uniqueidentifier AS
    DELETE FROM [dbo].[DMUC_FOPackagesDetails] WHERE ParentGuid = @mvarGuid
GO
CREATE PROCEDURE [dbo].[DMUC_FOPackagesDetails_Delete_Guid] @mvarGuid uniqueidentifier AS
    DELETE FROM [dbo].[DMUC_FOPackagesDetails] WHERE Guid = @mvarGuid
GO
-- Package lines (DMUC_FOPackageDetails_Cls): 0 ID, 1 Guid, 2 Parent, 3 ParentGuid, 4 MaTK, 5 SoLuong, 6 DonGia, 7 ThanhTien,
-- 8 TypeCharge (1 one time, 2 every day), 9 GhiChu, 10 NguoiDung, 11 TGTN, 12 NguoiDung2, 13 TGTN2, 14 FlagType, 15 Status, 16 Active.
CREATE TABLE [dbo].[DMUC_FOPackageDetails] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Guid] uniqueidentifier NOT NULL DEFAULT NEWID(), [Parent] int NOT NULL DEFAULT 0,
    [ParentGuid] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000', [MaTK] nvarchar(255) NOT NULL DEFAULT N'',
    [SoLuong] float NOT NULL DEFAULT 0, [DonGia] float NOT NULL DEFAULT 0, [ThanhTien] float NOT NULL DEFAULT 0, [TypeCharge] int NOT NULL DEFAULT 0,
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N'', [NguoiDung] int NOT NULL DEFAULT 0, [TGTN] datetime NOT NULL DEFAULT '1900-01-01',
    [NguoiDung2] int NOT NULL DEFAULT 0, [TGTN2] datetime NOT NULL DEFAULT '1900-01-01', [FlagType] int NOT NULL DEFAULT 0,
    [Status] int NOT NULL DEFAULT 0, [Active] bit NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DMUC_FOPackageDetails_Load] @mvarID int AS
    SELECT ID, Guid, Parent, ParentGuid, MaTK, SoLuong, DonGia, ThanhTien, TypeCharge, GhiChu, NguoiDung, TGTN, NguoiDung2, TGTN2, FlagType, Status, Active
    FROM [dbo].[DMUC_FOPackageDetails] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FOPackageDetails_Insert] @mvarID int OUTPUT, @mvarGuid uniqueidentifier, @mvarParent int, @mvarParentGuid uniqueidentifier,
    @mvarMaTK nvarchar(255), @mvarSoLuong float, @mvarDonGia float, @mvarThanhTien float, @mvarTypeCharge int, @mvarGhiChu nvarchar(255), @mvarNguoiDung int,
    @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime, @mvarFlagType int, @mvarStatus int, @mvarActive bit AS
BEGIN
    INSERT INTO [dbo].[DMUC_FOPackageDetails] (Guid, Parent, ParentGuid, MaTK, SoLuong, DonGia, ThanhTien, TypeCharge, GhiChu, NguoiDung, TGTN, NguoiDung2, TGTN2, FlagType, Status, Active)
    VALUES (@mvarGuid, @mvarParent, ISNULL(@mvarParentGuid, '00000000-0000-0000-0000-000000000000'), @mvarMaTK, @mvarSoLuong, @mvarDonGia, @mvarThanhTien, @mvarTypeCharge,
        @mvarGhiChu, @mvarNguoiDung, @mvarTGTN, @mvarNguoiDung2, @mvarTGTN2, @mvarFlagType, @mvarStatus, @mvarActive)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOPackageDetails_Update] @mvarID int, @mvarGuid uniqueidentifier, @mvarParent int, @mvarParentGuid uniqueidentifier,
    @mvarMaTK nvarchar(255), @mvarSoLuong float, @mvarDonGia float, @mvarThanhTien float, @mvarTypeCharge int, @mvarGhiChu nvarchar(255), @mvarNguoiDung int,
    @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime, @mvarFlagType int, @mvarStatus int, @mvarActive bit AS
    UPDATE [dbo].[DMUC_FOPackageDetails] SET Guid = @mvarGuid, Parent = @mvarParent, ParentGuid = ISNULL(@mvarParentGuid, '00000000-0000-0000-0000-000000000000'),
        MaTK = @mvarMaTK, SoLuong = @mvarSoLuong, DonGia = @mvarDonGia, ThanhTien = @mvarThanhTien, TypeCharge = @mvarTypeCharge, GhiChu = @mvarGhiChu,
        NguoiDung = @mvarNguoiDung, TGTN = @mvarTGTN, NguoiDung2 = @mvarNguoiDung2, TGTN2 = @mvarTGTN2, FlagType = @mvarFlagType, Status = @mvarStatus, Active = @mvarActive
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FOPackageDetails_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_FOPackageDetails] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FOPackageDetails_Delete_ByParent] @mvarGuid uniqueidentifier AS
    DELETE FROM [dbo].[DMUC_FOPackageDetails] WHERE ParentGuid = @mvarGuid
GO
-- Extra charges of a stay (DATA_FOExtraCharge_Cls/_Coll, 20 columns).
CREATE TABLE [dbo].[DATA_FOExtraCharge] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0, [InHouse] int NOT NULL DEFAULT 0, [TaiKhoan] int NOT NULL DEFAULT 0,
    [MaTK] nvarchar(50) NOT NULL DEFAULT N'', [TenTK] nvarchar(255) NOT NULL DEFAULT N'', [SoLuong] float NOT NULL DEFAULT 0,
    [DonGia] float NOT NULL DEFAULT 0, [ThanhTien] float NOT NULL DEFAULT 0, [FlagType] int NOT NULL DEFAULT 0,
    [NguoiDung] int NOT NULL DEFAULT 0, [TGTN] datetime NOT NULL DEFAULT '1900-01-01', [NguoiDung2] int NOT NULL DEFAULT 0,
    [TGTN2] datetime NOT NULL DEFAULT '1900-01-01', [GhiChu] nvarchar(255) NOT NULL DEFAULT N'',
    [NgayThang] datetime NOT NULL DEFAULT '1900-01-01', [KieuNgay] int NOT NULL DEFAULT 0,
    [TuNgay] datetime NOT NULL DEFAULT '1900-01-01', [DenNgay] datetime NOT NULL DEFAULT '1900-01-01', [AutoPost] bit NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DATA_FOExtraCharge_Load_ByInHouse] @mvarInHouse int AS
    SELECT ID, Parent, InHouse, TaiKhoan, MaTK, TenTK, SoLuong, DonGia, ThanhTien, FlagType, NguoiDung, TGTN, NguoiDung2, TGTN2,
        GhiChu, NgayThang, KieuNgay, DATEDIFF(day, '1900-01-01', TuNgay), DATEDIFF(day, '1900-01-01', DenNgay), AutoPost
    FROM [dbo].[DATA_FOExtraCharge] WHERE InHouse = @mvarInHouse ORDER BY ID
GO
-- Nightly rate lines of a stay (DATA_FOTransactRoomsRateDetails_*, 16 columns) and their sync from the TVP.
CREATE TABLE [dbo].[DATA_FOTransactRoomsRateDetails] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Guid] uniqueidentifier NOT NULL DEFAULT NEWID(), [Parent] int NOT NULL DEFAULT 0,
    [ParentGuid] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000', [NgayThang] datetime NOT NULL DEFAULT '1900-01-01',
    [Rate] float NOT NULL DEFAULT 0, [RateNET] float NOT NULL DEFAULT 0, [PackageCode] nvarchar(50) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N'', [NguoiDung] int NOT NULL DEFAULT 0, [TGTN] datetime NOT NULL DEFAULT '1900-01-01',
    [NguoiDung2] int NOT NULL DEFAULT 0, [TGTN2] datetime NOT NULL DEFAULT '1900-01-01', [CapDo] int NOT NULL DEFAULT 0,
    [FlagType] int NOT NULL DEFAULT 0, [NgayThu] int NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRoomsRateDetails_Load_ByParentGUID] @mvarParentGUID uniqueidentifier AS
    SELECT ID, Guid, Parent, ParentGuid, NgayThang, Rate, RateNET, PackageCode, GhiChu, NguoiDung, TGTN, NguoiDung2, TGTN2, CapDo, FlagType, NgayThu
    FROM [dbo].[DATA_FOTransactRoomsRateDetails] WHERE ParentGuid = @mvarParentGUID ORDER BY NgayThang
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRoomsRateDetails_Load_ByParent] @mvarParent int AS
    SELECT ID, Guid, Parent, ParentGuid, NgayThang, Rate, RateNET, PackageCode, GhiChu, NguoiDung, TGTN, NguoiDung2, TGTN2, CapDo, FlagType, NgayThu
    FROM [dbo].[DATA_FOTransactRoomsRateDetails] WHERE Parent = @mvarParent ORDER BY NgayThang
GO
CREATE TYPE [dbo].[TVP_TransactRoomsRateDetails] AS TABLE (
    [NgayThang] datetime, [Rate] float, [RateNET] float, [PackageCode] nvarchar(50), [GhiChu] nvarchar(255),
    [NgayThu] smallint, [BKFCode] nvarchar(50), [PKGCode2] nvarchar(50)
)
GO
-- The given lines replace the stay's nightly rate lines; with no lines given the stored ones stay.
CREATE PROCEDURE [dbo].[SP_TransactRooms_SyncRateDetails] @TSRoomID int, @TSRoomGUID uniqueidentifier, @UserID int, @IsForceReset bit,
    @Details [dbo].[TVP_TransactRoomsRateDetails] READONLY AS
BEGIN
    IF EXISTS (SELECT NgayThang FROM @Details)
    BEGIN
        DELETE FROM [dbo].[DATA_FOTransactRoomsRateDetails] WHERE Parent = @TSRoomID
        INSERT INTO [dbo].[DATA_FOTransactRoomsRateDetails] (Parent, ParentGuid, NgayThang, Rate, RateNET, PackageCode, GhiChu, NguoiDung, TGTN, NguoiDung2, TGTN2, NgayThu)
        SELECT @TSRoomID, ISNULL(@TSRoomGUID, '00000000-0000-0000-0000-000000000000'), NgayThang, Rate, RateNET, ISNULL(PackageCode, N''),
            ISNULL(GhiChu, N''), @UserID, GETDATE(), @UserID, GETDATE(), NgayThu FROM @Details
    END
END
GO
-- Stay field updaters and look-ups (BFOInHouseRoom Shared members).
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_UpdateRate] @mvarID int, @mvarRate float, @UserID int AS
BEGIN
    UPDATE [dbo].[DATA_FOTransactRooms] SET Rate = @mvarRate, NguoiDung = @UserID, TGTN = GETDATE() WHERE ID = @mvarID
    UPDATE [dbo].[DATA_FOTransactRoomsRateDetails] SET Rate = @mvarRate, NguoiDung = @UserID, TGTN = GETDATE() WHERE Parent = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_UpdateRateOnly] @mvarID int, @mvarRate float, @UserID int AS
    UPDATE [dbo].[DATA_FOTransactRooms] SET Rate = @mvarRate, NguoiDung = @UserID, TGTN = GETDATE() WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactions_CheckStatus] @mvarID int AS
    SELECT Status FROM [dbo].[DATA_FOTransactRooms] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_UpdateParentMe] @mvarID int, @mvarParentMe int AS
    UPDATE [dbo].[DATA_FOTransactRooms] SET ParentMe = @mvarParentMe WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_UpdateRoomID] @mvarID int, @mvarRoom int, @mvarNguoiDung int AS
    UPDATE [dbo].[DATA_FOTransactRooms] SET Room = @mvarRoom, NguoiDung = @mvarNguoiDung, TGTN = GETDATE() WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Update_Comment_ByID] @mvarID int, @mvarComment nvarchar(1000) AS
    UPDATE [dbo].[DATA_FOTransactRooms] SET Comments = @mvarComment WHERE ID = @mvarID
GO
-- House statistics: rooms (main stays, ParentMe = 0) and guests (adults and children) in house now, and staying over a night.
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_GetRoomOCC] AS
    SELECT COUNT(ID) FROM [dbo].[DATA_FOTransactRooms] WHERE Status = 1 AND ParentMe = 0
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_GetGuestOCC] AS
    SELECT ISNULL(SUM(Audults + Childs), 0) FROM [dbo].[DATA_FOTransactRooms] WHERE Status = 1
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_CountRoomsToNight] @mvarNgayThang datetime AS
    SELECT COUNT(ID) FROM [dbo].[DATA_FOTransactRooms]
    WHERE Status IN (0, 1) AND ParentMe = 0 AND ArrivalDate <= @mvarNgayThang AND DepartureDate > @mvarNgayThang
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_CountGuestsToNight] @mvarNgayThang datetime AS
    SELECT ISNULL(SUM(Audults + Childs), 0) FROM [dbo].[DATA_FOTransactRooms]
    WHERE Status IN (0, 1) AND ArrivalDate <= @mvarNgayThang AND DepartureDate > @mvarNgayThang
GO
-- Airport and car pickup of a stay (DATA_FOTransactRooms_Pickup_*, 19 columns; its load by GUID reads SELECT * by position)
CREATE TABLE [dbo].[DATA_FOTransactRooms_Pickup] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [GUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [Longtitude] float NOT NULL DEFAULT 0,
    [Latitude] float NOT NULL DEFAULT 0,
    [MaDiemDon] nvarchar(50) NULL DEFAULT N'',
    [TenDiemDon] nvarchar(255) NULL DEFAULT N'',
    [DienThoai] nvarchar(50) NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NULL DEFAULT N'',
    [PickUpVehicle] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [PickUpTime] datetime NOT NULL DEFAULT '1900-01-01',
    [NguoiDung] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT '1900-01-01',
    [NguoiDung2] int NOT NULL DEFAULT 0,
    [TGTN2] datetime NOT NULL DEFAULT '1900-01-01',
    [IsDeleted] bit NOT NULL DEFAULT 0,
    [Status] int NOT NULL DEFAULT 0,
    [DiemTraKhach] nvarchar(255) NULL DEFAULT N'',
    [PickUpVehicleDeparture] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000'
)
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Pickup_Load] @mvarID int AS
    SELECT ID, Parent, GUID, Longtitude, Latitude, MaDiemDon, TenDiemDon, DienThoai, GhiChu, PickUpVehicle, PickUpTime, NguoiDung, TGTN, NguoiDung2, TGTN2, IsDeleted, Status, DiemTraKhach, PickUpVehicleDeparture FROM [dbo].[DATA_FOTransactRooms_Pickup] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Pickup_Load_All]  AS
    SELECT ID, Parent, GUID, Longtitude, Latitude, MaDiemDon, TenDiemDon, DienThoai, GhiChu, PickUpVehicle, PickUpTime, NguoiDung, TGTN, NguoiDung2, TGTN2, IsDeleted, Status, DiemTraKhach, PickUpVehicleDeparture FROM [dbo].[DATA_FOTransactRooms_Pickup] ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Pickup_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, GUID, Longtitude, Latitude, MaDiemDon, TenDiemDon, DienThoai, GhiChu, PickUpVehicle, PickUpTime, NguoiDung, TGTN, NguoiDung2, TGTN2, IsDeleted, Status, DiemTraKhach, PickUpVehicleDeparture FROM [dbo].[DATA_FOTransactRooms_Pickup] WHERE Parent = @mvarParent ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Pickup_Insert] @mvarID int OUTPUT,
    @mvarParent int,
    @mvarGUID uniqueidentifier,
    @mvarLongtitude float,
    @mvarLatitude float,
    @mvarMaDiemDon nvarchar(50) = NULL,
    @mvarTenDiemDon nvarchar(255) = NULL,
    @mvarDienThoai nvarchar(50) = NULL,
    @mvarGhiChu nvarchar(255) = NULL,
    @mvarPickUpVehicle uniqueidentifier,
    @mvarPickUpTime datetime,
    @mvarNguoiDung int,
    @mvarTGTN datetime,
    @mvarNguoiDung2 int,
    @mvarTGTN2 datetime,
    @mvarIsDeleted bit,
    @mvarStatus int,
    @mvarDiemTraKhach nvarchar(255) = NULL,
    @mvarPickUpVehicleDeparture uniqueidentifier AS
BEGIN
    INSERT INTO [dbo].[DATA_FOTransactRooms_Pickup] (Parent, GUID, Longtitude, Latitude, MaDiemDon, TenDiemDon, DienThoai, GhiChu, PickUpVehicle, PickUpTime, NguoiDung, TGTN, NguoiDung2, TGTN2, IsDeleted, Status, DiemTraKhach, PickUpVehicleDeparture)
    VALUES (@mvarParent, @mvarGUID, @mvarLongtitude, @mvarLatitude, @mvarMaDiemDon, @mvarTenDiemDon, @mvarDienThoai, @mvarGhiChu, @mvarPickUpVehicle, @mvarPickUpTime, @mvarNguoiDung, @mvarTGTN, @mvarNguoiDung2, @mvarTGTN2, @mvarIsDeleted, @mvarStatus, @mvarDiemTraKhach, @mvarPickUpVehicleDeparture)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Pickup_Update] @mvarID int,
    @mvarParent int,
    @mvarGUID uniqueidentifier,
    @mvarLongtitude float,
    @mvarLatitude float,
    @mvarMaDiemDon nvarchar(50) = NULL,
    @mvarTenDiemDon nvarchar(255) = NULL,
    @mvarDienThoai nvarchar(50) = NULL,
    @mvarGhiChu nvarchar(255) = NULL,
    @mvarPickUpVehicle uniqueidentifier,
    @mvarPickUpTime datetime,
    @mvarNguoiDung int,
    @mvarTGTN datetime,
    @mvarNguoiDung2 int,
    @mvarTGTN2 datetime,
    @mvarIsDeleted bit,
    @mvarStatus int,
    @mvarDiemTraKhach nvarchar(255) = NULL,
    @mvarPickUpVehicleDeparture uniqueidentifier AS
    UPDATE [dbo].[DATA_FOTransactRooms_Pickup] SET Parent = @mvarParent, GUID = @mvarGUID, Longtitude = @mvarLongtitude, Latitude = @mvarLatitude, MaDiemDon = @mvarMaDiemDon, TenDiemDon = @mvarTenDiemDon, DienThoai = @mvarDienThoai, GhiChu = @mvarGhiChu, PickUpVehicle = @mvarPickUpVehicle, PickUpTime = @mvarPickUpTime, NguoiDung = @mvarNguoiDung, TGTN = @mvarTGTN, NguoiDung2 = @mvarNguoiDung2, TGTN2 = @mvarTGTN2, IsDeleted = @mvarIsDeleted, Status = @mvarStatus, DiemTraKhach = @mvarDiemTraKhach, PickUpVehicleDeparture = @mvarPickUpVehicleDeparture
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Pickup_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOTransactRooms_Pickup] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_Pickup_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_FOTransactRooms_Pickup] WHERE Parent = @mvarParent
GO
-- Pickup vehicles (DMUC_CHCarPickup_Cls, 19 columns)
CREATE TABLE [dbo].[DMUC_CHCarPickup] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NULL DEFAULT N'',
    [BienSo] nvarchar(50) NULL DEFAULT N'',
    [LaiXe] int NOT NULL DEFAULT 0,
    [LaiXeTen] nvarchar(255) NULL DEFAULT N'',
    [DienThoai] nvarchar(50) NULL DEFAULT N'',
    [DienThoai2] nvarchar(50) NULL DEFAULT N'',
    [ChuSoHuu] int NOT NULL DEFAULT 0,
    [ChuSoHuuTen] nvarchar(255) NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NULL DEFAULT N'',
    [GhiChu2] nvarchar(255) NULL DEFAULT N'',
    [GUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [IsDeleted] bit NOT NULL DEFAULT 0,
    [NguoiDung] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT '1900-01-01',
    [NguoiDung2] int NOT NULL DEFAULT 0,
    [TGTN2] datetime NOT NULL DEFAULT '1900-01-01',
    [Status] int NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHCarPickup_Load] @mvarID int AS
    SELECT ID, Parent, Ma, BienSo, LaiXe, LaiXeTen, DienThoai, DienThoai2, ChuSoHuu, ChuSoHuuTen, GhiChu, GhiChu2, GUID, IsDeleted, NguoiDung, TGTN, NguoiDung2, TGTN2, Status FROM [dbo].[DMUC_CHCarPickup] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHCarPickup_Load_All] AS
    SELECT ID, Parent, Ma, BienSo, LaiXe, LaiXeTen, DienThoai, DienThoai2, ChuSoHuu, ChuSoHuuTen, GhiChu, GhiChu2, GUID, IsDeleted, NguoiDung, TGTN, NguoiDung2, TGTN2, Status FROM [dbo].[DMUC_CHCarPickup] WHERE IsDeleted = 0 ORDER BY Ma
GO
CREATE PROCEDURE [dbo].[DMUC_CHCarPickup_Load_ByMa] @mvarMa nvarchar(50) AS
    SELECT ID, Parent, Ma, BienSo, LaiXe, LaiXeTen, DienThoai, DienThoai2, ChuSoHuu, ChuSoHuuTen, GhiChu, GhiChu2, GUID, IsDeleted, NguoiDung, TGTN, NguoiDung2, TGTN2, Status FROM [dbo].[DMUC_CHCarPickup] WHERE Ma = @mvarMa
GO
CREATE PROCEDURE [dbo].[DMUC_CHCarPickup_LoadGUID] @mvarGUID nvarchar(50) AS
    SELECT ID, Parent, Ma, BienSo, LaiXe, LaiXeTen, DienThoai, DienThoai2, ChuSoHuu, ChuSoHuuTen, GhiChu, GhiChu2, GUID, IsDeleted, NguoiDung, TGTN, NguoiDung2, TGTN2, Status FROM [dbo].[DMUC_CHCarPickup] WHERE GUID = CAST(@mvarGUID AS uniqueidentifier)
GO
CREATE PROCEDURE [dbo].[DMUC_CHCarPickup_Insert] @mvarID int OUTPUT,
    @mvarParent int,
    @mvarMa nvarchar(50) = NULL,
    @mvarBienSo nvarchar(50) = NULL,
    @mvarLaiXe int,
    @mvarLaiXeTen nvarchar(255) = NULL,
    @mvarDienThoai nvarchar(50) = NULL,
    @mvarDienThoai2 nvarchar(50) = NULL,
    @mvarChuSoHuu int,
    @mvarChuSoHuuTen nvarchar(255) = NULL,
    @mvarGhiChu nvarchar(255) = NULL,
    @mvarGhiChu2 nvarchar(255) = NULL,
    @mvarGUID uniqueidentifier,
    @mvarIsDeleted bit,
    @mvarNguoiDung int,
    @mvarTGTN datetime,
    @mvarNguoiDung2 int,
    @mvarTGTN2 datetime,
    @mvarStatus int AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHCarPickup] (Parent, Ma, BienSo, LaiXe, LaiXeTen, DienThoai, DienThoai2, ChuSoHuu, ChuSoHuuTen, GhiChu, GhiChu2, GUID, IsDeleted, NguoiDung, TGTN, NguoiDung2, TGTN2, Status)
    VALUES (@mvarParent, @mvarMa, @mvarBienSo, @mvarLaiXe, @mvarLaiXeTen, @mvarDienThoai, @mvarDienThoai2, @mvarChuSoHuu, @mvarChuSoHuuTen, @mvarGhiChu, @mvarGhiChu2, @mvarGUID, @mvarIsDeleted, @mvarNguoiDung, @mvarTGTN, @mvarNguoiDung2, @mvarTGTN2, @mvarStatus)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHCarPickup_Update] @mvarID int,
    @mvarParent int,
    @mvarMa nvarchar(50) = NULL,
    @mvarBienSo nvarchar(50) = NULL,
    @mvarLaiXe int,
    @mvarLaiXeTen nvarchar(255) = NULL,
    @mvarDienThoai nvarchar(50) = NULL,
    @mvarDienThoai2 nvarchar(50) = NULL,
    @mvarChuSoHuu int,
    @mvarChuSoHuuTen nvarchar(255) = NULL,
    @mvarGhiChu nvarchar(255) = NULL,
    @mvarGhiChu2 nvarchar(255) = NULL,
    @mvarGUID uniqueidentifier,
    @mvarIsDeleted bit,
    @mvarNguoiDung int,
    @mvarTGTN datetime,
    @mvarNguoiDung2 int,
    @mvarTGTN2 datetime,
    @mvarStatus int AS
    UPDATE [dbo].[DMUC_CHCarPickup] SET Parent = @mvarParent, Ma = @mvarMa, BienSo = @mvarBienSo, LaiXe = @mvarLaiXe, LaiXeTen = @mvarLaiXeTen, DienThoai = @mvarDienThoai, DienThoai2 = @mvarDienThoai2, ChuSoHuu = @mvarChuSoHuu, ChuSoHuuTen = @mvarChuSoHuuTen, GhiChu = @mvarGhiChu, GhiChu2 = @mvarGhiChu2, GUID = @mvarGUID, IsDeleted = @mvarIsDeleted, NguoiDung = @mvarNguoiDung, TGTN = @mvarTGTN, NguoiDung2 = @mvarNguoiDung2, TGTN2 = @mvarTGTN2, Status = @mvarStatus
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHCarPickup_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_CHCarPickup] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHCarPickup_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DMUC_CHCarPickup] WHERE Parent = @mvarParent
GO
-- Group summary cache: one row for a reservation group (stays whose Parent is the group).
-- Rooms are the main stays (ParentMe = 0), guests all adults and children, room revenue rate by nights,
-- fixed charges the group's extra charges; the master is the stay marked GroupMaster, else the first.
CREATE FUNCTION [dbo].[GetSummaryOfGroup] (@GroupID int)
RETURNS TABLE AS RETURN (
    SELECT S.Rms, S.Gsts, S.RoomRev, S.FixChargeRev, S.RoomRev + S.FixChargeRev AS TotalRev,
        ISNULL(S.MasterID, 0) AS MasterID, ISNULL(M.StatusAssign, 0) AS MasterStatus, ISNULL(P.So, N'') AS MasterRmsNo, S.Deposit
    FROM (SELECT SUM(CASE WHEN TS.ParentMe = 0 THEN 1 ELSE 0 END) AS Rms, ISNULL(SUM(TS.Audults + TS.Childs), 0) AS Gsts,
            ISNULL(SUM(CASE WHEN TS.ParentMe = 0 THEN TS.Rate * TS.Nights ELSE 0 END), 0) AS RoomRev,
            ISNULL((SELECT SUM(E.ThanhTien) FROM [dbo].[DATA_FOExtraCharge] AS E WHERE E.InHouse IN (SELECT X.ID FROM [dbo].[DATA_FOTransactRooms] AS X WHERE X.Parent = @GroupID)), 0) AS FixChargeRev,
            ISNULL(MIN(CASE WHEN TS.GroupMaster <> 0 THEN TS.ID END), MIN(TS.ID)) AS MasterID, ISNULL(SUM(TS.Deposit), 0) AS Deposit
        FROM [dbo].[DATA_FOTransactRooms] AS TS WHERE TS.Parent = @GroupID) AS S
    LEFT JOIN [dbo].[DATA_FOTransactRooms] AS M ON M.ID = S.MasterID
    LEFT JOIN [dbo].[DMUC_FOPhong] AS P ON P.ID = M.Room
)
GO
-- Night-audit runs (BFOCheckNightAuditor_WebAPI): 0 ID, 1 Parent, 2 NguoiDung, 3 NgayThang, 4 BatDau, 5 KetThuc,
-- 6 ServerName, 7 Rermark, 8 Status, 9 FlagType, 10 TuNgay, 11 DenNgay. Status 0 is a finished run; the last run is the latest date.
CREATE TABLE [dbo].[DATA_FONightAuditor] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0, [NguoiDung] int NOT NULL DEFAULT 0, [NgayThang] datetime NOT NULL DEFAULT '1900-01-01',
    [BatDau] datetime NOT NULL DEFAULT '1900-01-01', [KetThuc] datetime NOT NULL DEFAULT '1900-01-01',
    [ServerName] nvarchar(255) NOT NULL DEFAULT N'', [Rermark] nvarchar(255) NOT NULL DEFAULT N'',
    [Status] int NOT NULL DEFAULT 0, [FlagType] int NOT NULL DEFAULT 0,
    [TuNgay] datetime NOT NULL DEFAULT '1900-01-01', [DenNgay] datetime NOT NULL DEFAULT '1900-01-01'
)
GO
CREATE PROCEDURE [dbo].[DATA_FONightAuditor_Load] @mvarID int AS
    SELECT ID, Parent, NguoiDung, NgayThang, BatDau, KetThuc, ServerName, Rermark, Status, FlagType, TuNgay, DenNgay
    FROM [dbo].[DATA_FONightAuditor] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FONightAuditor_Load_LastNightRun] AS
    SELECT TOP 1 ID, Parent, NguoiDung, NgayThang, BatDau, KetThuc, ServerName, Rermark, Status, FlagType, TuNgay, DenNgay
    FROM [dbo].[DATA_FONightAuditor] WHERE Status = 0 ORDER BY NgayThang DESC, ID DESC
GO
CREATE PROCEDURE [dbo].[DATA_FONightAuditor_Load_ByNgayThangStatus] @mvarNgayThang datetime, @mvarStatus int AS
    SELECT ID, Parent, NguoiDung, NgayThang, BatDau, KetThuc, ServerName, Rermark, Status, FlagType, TuNgay, DenNgay
    FROM [dbo].[DATA_FONightAuditor]
    WHERE Status = @mvarStatus AND NgayThang >= CAST(CONVERT(nvarchar(10), @mvarNgayThang, 120) AS datetime)
        AND NgayThang < DATEADD(day, 1, CAST(CONVERT(nvarchar(10), @mvarNgayThang, 120) AS datetime))
    ORDER BY ID
GO
-- Extra charges of a stay (DATA_FOExtraCharge_Cls: _Load/_Insert/_Update/_Delete/_Delete_ByParent) and extra-bed
-- statistics: an extra bed is an extra charge posted to the account code the hotel option ExtraBed names.
-- TuNgay/DenNgay are whole day numbers in the class; the datetime columns hold them as days from 1900-01-01.
CREATE PROCEDURE [dbo].[DATA_FOExtraCharge_Load] @mvarID int AS
    SELECT ID, Parent, InHouse, TaiKhoan, MaTK, TenTK, SoLuong, DonGia, ThanhTien, FlagType, NguoiDung, TGTN, NguoiDung2, TGTN2,
        GhiChu, NgayThang, KieuNgay, DATEDIFF(day, '1900-01-01', TuNgay), DATEDIFF(day, '1900-01-01', DenNgay), AutoPost
    FROM [dbo].[DATA_FOExtraCharge] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOExtraCharge_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarInHouse int, @mvarTaiKhoan int,
    @mvarMaTK nvarchar(50), @mvarTenTK nvarchar(255), @mvarSoLuong float, @mvarDonGia float, @mvarThanhTien float, @mvarFlagType int,
    @mvarNguoiDung int, @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime, @mvarGhiChu nvarchar(255), @mvarNgayThang datetime,
    @mvarKieuNgay int, @mvarTuNgay int, @mvarDenNgay int, @mvarAutoPost bit AS
BEGIN
    INSERT INTO [dbo].[DATA_FOExtraCharge] (Parent, InHouse, TaiKhoan, MaTK, TenTK, SoLuong, DonGia, ThanhTien, FlagType, NguoiDung, TGTN,
        NguoiDung2, TGTN2, GhiChu, NgayThang, KieuNgay, TuNgay, DenNgay, AutoPost)
    VALUES (@mvarParent, @mvarInHouse, @mvarTaiKhoan, @mvarMaTK, @mvarTenTK, @mvarSoLuong, @mvarDonGia, @mvarThanhTien, @mvarFlagType,
        @mvarNguoiDung, @mvarTGTN, @mvarNguoiDung2, @mvarTGTN2, @mvarGhiChu, @mvarNgayThang, @mvarKieuNgay,
        DATEADD(day, @mvarTuNgay, '1900-01-01'), DATEADD(day, @mvarDenNgay, '1900-01-01'), @mvarAutoPost)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOExtraCharge_Update] @mvarID int, @mvarParent int, @mvarInHouse int, @mvarTaiKhoan int,
    @mvarMaTK nvarchar(50), @mvarTenTK nvarchar(255), @mvarSoLuong float, @mvarDonGia float, @mvarThanhTien float, @mvarFlagType int,
    @mvarNguoiDung int, @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime, @mvarGhiChu nvarchar(255), @mvarNgayThang datetime,
    @mvarKieuNgay int, @mvarTuNgay int, @mvarDenNgay int, @mvarAutoPost bit AS
    UPDATE [dbo].[DATA_FOExtraCharge] SET Parent = @mvarParent, InHouse = @mvarInHouse, TaiKhoan = @mvarTaiKhoan, MaTK = @mvarMaTK,
        TenTK = @mvarTenTK, SoLuong = @mvarSoLuong, DonGia = @mvarDonGia, ThanhTien = @mvarThanhTien, FlagType = @mvarFlagType,
        NguoiDung = @mvarNguoiDung, TGTN = @mvarTGTN, NguoiDung2 = @mvarNguoiDung2, TGTN2 = @mvarTGTN2, GhiChu = @mvarGhiChu,
        NgayThang = @mvarNgayThang, KieuNgay = @mvarKieuNgay, TuNgay = DATEADD(day, @mvarTuNgay, '1900-01-01'),
        DenNgay = DATEADD(day, @mvarDenNgay, '1900-01-01'), AutoPost = @mvarAutoPost WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOExtraCharge_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DATA_FOExtraCharge_Details] WHERE Parent = @mvarID
    DELETE FROM [dbo].[DATA_FOExtraCharge] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DATA_FOExtraCharge_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_FOExtraCharge] WHERE Parent = @mvarParent
GO
CREATE PROCEDURE [dbo].[ExtraBed_Count_InDay] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ISNULL(SUM(SoLuong), 0) FROM [dbo].[DATA_FOExtraCharge]
    WHERE NgayThang >= @mvarNgayDau AND NgayThang <= @mvarNgayCuoi
        AND MaTK = (SELECT TOP 1 GiaTri FROM [dbo].[DMUC_CHHotelOptions] WHERE Ten = N'ExtraBed')
GO
-- The per-night schedule of an extra charge (DATA_FOExtraCharge_Details_Coll, 22 columns), written by its sync from the TVP.
CREATE TABLE [dbo].[DATA_FOExtraCharge_Details] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Guid] uniqueidentifier NOT NULL DEFAULT NEWID(), [Parent] int NOT NULL DEFAULT 0,
    [ParentGUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000', [InHouse] int NOT NULL DEFAULT 0,
    [InHouseGUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000', [NgayThang] datetime NOT NULL DEFAULT '1900-01-01',
    [MaTK] nvarchar(50) NOT NULL DEFAULT N'', [TenTK] nvarchar(255) NOT NULL DEFAULT N'', [SoLuong] float NOT NULL DEFAULT 0,
    [DonGia] float NOT NULL DEFAULT 0, [ThanhTien] float NOT NULL DEFAULT 0, [Status] int NOT NULL DEFAULT 0,
    [NguoiDung] int NOT NULL DEFAULT 0, [TGTN] datetime NOT NULL DEFAULT '1900-01-01', [NguoiDung2] int NOT NULL DEFAULT 0,
    [TGTN2] datetime NOT NULL DEFAULT '1900-01-01', [GhiChu] nvarchar(255) NOT NULL DEFAULT N'', [NgayThu] int NOT NULL DEFAULT 0,
    [AutoPost] bit NOT NULL DEFAULT 0, [TuNgay] int NOT NULL DEFAULT 0, [DenNgay] int NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DATA_FOExtraCharge_Details_Load_ByParent] @mvarParent int AS
    SELECT ID, Guid, Parent, ParentGUID, InHouse, InHouseGUID, NgayThang, MaTK, TenTK, SoLuong, DonGia, ThanhTien, Status, NguoiDung, TGTN,
        NguoiDung2, TGTN2, GhiChu, NgayThu, AutoPost, TuNgay, DenNgay FROM [dbo].[DATA_FOExtraCharge_Details] WHERE Parent = @mvarParent ORDER BY NgayThang
GO
CREATE TYPE [dbo].[TVP_ExtraCharge_Details] AS TABLE (
    [NgayThang] datetime, [SoLuong] float, [DonGia] float, [ThanhTien] float, [AutoPost] bit, [GhiChu] nvarchar(255)
)
GO
-- The given nights replace the charge's schedule, under the charge's account; with none given the stored ones stay.
-- The day type and the hand-picked days are already in each night's AutoPost.
CREATE PROCEDURE [dbo].[SP_ExtraCharge_SyncDetails_v3] @ExtraID int, @ExtraGUID uniqueidentifier, @TSRoomID int, @TSRoomGUID uniqueidentifier,
    @KieuNgay int, @ManualPostDays nvarchar(4000), @UserID int, @IsForceReset bit, @Details [dbo].[TVP_ExtraCharge_Details] READONLY AS
BEGIN
    IF EXISTS (SELECT NgayThang FROM @Details)
    BEGIN
        DELETE FROM [dbo].[DATA_FOExtraCharge_Details] WHERE Parent = @ExtraID
        INSERT INTO [dbo].[DATA_FOExtraCharge_Details] (Parent, ParentGUID, InHouse, InHouseGUID, NgayThang, MaTK, TenTK, SoLuong, DonGia, ThanhTien,
            NguoiDung, TGTN, NguoiDung2, TGTN2, GhiChu, AutoPost)
        SELECT @ExtraID, ISNULL(@ExtraGUID, '00000000-0000-0000-0000-000000000000'), @TSRoomID, ISNULL(@TSRoomGUID, '00000000-0000-0000-0000-000000000000'),
            D.NgayThang, E.MaTK, E.TenTK, D.SoLuong, D.DonGia, D.ThanhTien, @UserID, GETDATE(), @UserID, GETDATE(), ISNULL(D.GhiChu, N''), D.AutoPost
        FROM @Details AS D JOIN [dbo].[DATA_FOExtraCharge] AS E ON E.ID = @ExtraID
    END
END
GO
-- The night of the period with the most extra beds posted (schedule nights of the ExtraBed account), the earliest of equals.
CREATE PROCEDURE [dbo].[ExtraBed_Count_MaxIn_D1D2] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT TOP 1 SUM(SoLuong) AS MaxUsage, NgayThang AS PeakDate FROM [dbo].[DATA_FOExtraCharge_Details]
    WHERE NgayThang >= @mvarNgayDau AND NgayThang <= @mvarNgayCuoi AND AutoPost = 1
        AND MaTK = (SELECT TOP 1 GiaTri FROM [dbo].[DMUC_CHHotelOptions] WHERE Ten = N'ExtraBed')
    GROUP BY NgayThang ORDER BY SUM(SoLuong) DESC, NgayThang
GO
-- Reservation header and group booking (BFOReservation): load, insert, update, delete, status and code look-ups.
CREATE PROCEDURE [dbo].[DATA_FOReservation_Load] @mvarID int AS
    SELECT ID, Parent, ReservationDate, GroupsMaster, ReservCode, Guest, ArrivalDate, DepartureDate, Nighs, Audults, Childs, Market, ReservationType, ResevationSource, BookedBy, Discounts, DiscountReason, DiscountAuthorrity, ApproximateCode, Amounts, PaymentMethod, CCNo, CCExpDate, CCMadeBy, Packages, Special, Conf, Comments, Status, FlagType, NguoiDung, CapDo, TGTN, Confirmed, Flight, ArrivalTime, DepartureTime, StatusRecord, BookByPhone, BookByFax, BookByEmail, GUID, HotelID, HotelGUID, ConfirmNum, GroupName FROM [dbo].[DATA_FOReservation] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOReservation_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarReservationDate datetime, @mvarGroupsMaster int, @mvarReservCode nvarchar(50), @mvarGuest int, @mvarArrivalDate datetime, @mvarDepartureDate datetime, @mvarNighs int, @mvarAudults int, @mvarChilds int, @mvarMarket int, @mvarReservationType int, @mvarResevationSource int, @mvarBookedBy nvarchar(255), @mvarDiscounts float, @mvarDiscountReason int, @mvarDiscountAuthorrity int, @mvarApproximateCode nvarchar(50), @mvarAmounts float, @mvarPaymentMethod int, @mvarCCNo nvarchar(50), @mvarCCExpDate datetime, @mvarCCMadeBy int, @mvarPackages int, @mvarSpecial int, @mvarConf nvarchar(50), @mvarComments nvarchar(1000), @mvarStatus int, @mvarFlagType int, @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime, @mvarConfirmed bit, @mvarFlight int, @mvarArrivalTime nvarchar(50), @mvarDepartureTime nvarchar(50), @mvarStatusRecord int, @mvarBookByPhone nvarchar(100), @mvarBookByFax nvarchar(100), @mvarBookByEmail nvarchar(255), @mvarGUID uniqueidentifier, @mvarHotelID int, @mvarHotelGUID uniqueidentifier, @mvarConfirmNum nvarchar(50), @mvarGroupName nvarchar(255) AS
    INSERT INTO [dbo].[DATA_FOReservation] ([Parent], [ReservationDate], [GroupsMaster], [ReservCode], [Guest], [ArrivalDate], [DepartureDate], [Nighs], [Audults], [Childs], [Market], [ReservationType], [ResevationSource], [BookedBy], [Discounts], [DiscountReason], [DiscountAuthorrity], [ApproximateCode], [Amounts], [PaymentMethod], [CCNo], [CCExpDate], [CCMadeBy], [Packages], [Special], [Conf], [Comments], [Status], [FlagType], [NguoiDung], [CapDo], [TGTN], [Confirmed], [Flight], [ArrivalTime], [DepartureTime], [StatusRecord], [BookByPhone], [BookByFax], [BookByEmail], [GUID], [HotelID], [HotelGUID], [ConfirmNum], [GroupName]) VALUES (@mvarParent, @mvarReservationDate, @mvarGroupsMaster, @mvarReservCode, @mvarGuest, @mvarArrivalDate, @mvarDepartureDate, @mvarNighs, @mvarAudults, @mvarChilds, @mvarMarket, @mvarReservationType, @mvarResevationSource, @mvarBookedBy, @mvarDiscounts, @mvarDiscountReason, @mvarDiscountAuthorrity, @mvarApproximateCode, @mvarAmounts, @mvarPaymentMethod, @mvarCCNo, @mvarCCExpDate, @mvarCCMadeBy, @mvarPackages, @mvarSpecial, @mvarConf, @mvarComments, @mvarStatus, @mvarFlagType, @mvarNguoiDung, @mvarCapDo, @mvarTGTN, @mvarConfirmed, @mvarFlight, CASE WHEN @mvarArrivalTime = N'' THEN CAST('1900-01-01' AS datetime) ELSE CAST(@mvarArrivalTime AS datetime) END, CASE WHEN @mvarDepartureTime = N'' THEN CAST('1900-01-01' AS datetime) ELSE CAST(@mvarDepartureTime AS datetime) END, @mvarStatusRecord, @mvarBookByPhone, @mvarBookByFax, @mvarBookByEmail, @mvarGUID, @mvarHotelID, @mvarHotelGUID, @mvarConfirmNum, @mvarGroupName)
    SET @mvarID = SCOPE_IDENTITY()
GO
CREATE PROCEDURE [dbo].[DATA_FOReservation_Update] @mvarID int, @mvarParent int, @mvarReservationDate datetime, @mvarGroupsMaster int, @mvarReservCode nvarchar(50), @mvarGuest int, @mvarArrivalDate datetime, @mvarDepartureDate datetime, @mvarNighs int, @mvarAudults int, @mvarChilds int, @mvarMarket int, @mvarReservationType int, @mvarResevationSource int, @mvarBookedBy nvarchar(255), @mvarDiscounts float, @mvarDiscountReason int, @mvarDiscountAuthorrity int, @mvarApproximateCode nvarchar(50), @mvarAmounts float, @mvarPaymentMethod int, @mvarCCNo nvarchar(50), @mvarCCExpDate datetime, @mvarCCMadeBy int, @mvarPackages int, @mvarSpecial int, @mvarConf nvarchar(50), @mvarComments nvarchar(1000), @mvarStatus int, @mvarFlagType int, @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime, @mvarConfirmed bit, @mvarFlight int, @mvarArrivalTime nvarchar(50), @mvarDepartureTime nvarchar(50), @mvarStatusRecord int, @mvarBookByPhone nvarchar(100), @mvarBookByFax nvarchar(100), @mvarBookByEmail nvarchar(255), @mvarGUID uniqueidentifier, @mvarHotelID int, @mvarHotelGUID uniqueidentifier, @mvarConfirmNum nvarchar(50), @mvarGroupName nvarchar(255) AS
    UPDATE [dbo].[DATA_FOReservation] SET [Parent] = @mvarParent, [ReservationDate] = @mvarReservationDate, [GroupsMaster] = @mvarGroupsMaster, [ReservCode] = @mvarReservCode, [Guest] = @mvarGuest, [ArrivalDate] = @mvarArrivalDate, [DepartureDate] = @mvarDepartureDate, [Nighs] = @mvarNighs, [Audults] = @mvarAudults, [Childs] = @mvarChilds, [Market] = @mvarMarket, [ReservationType] = @mvarReservationType, [ResevationSource] = @mvarResevationSource, [BookedBy] = @mvarBookedBy, [Discounts] = @mvarDiscounts, [DiscountReason] = @mvarDiscountReason, [DiscountAuthorrity] = @mvarDiscountAuthorrity, [ApproximateCode] = @mvarApproximateCode, [Amounts] = @mvarAmounts, [PaymentMethod] = @mvarPaymentMethod, [CCNo] = @mvarCCNo, [CCExpDate] = @mvarCCExpDate, [CCMadeBy] = @mvarCCMadeBy, [Packages] = @mvarPackages, [Special] = @mvarSpecial, [Conf] = @mvarConf, [Comments] = @mvarComments, [Status] = @mvarStatus, [FlagType] = @mvarFlagType, [NguoiDung] = @mvarNguoiDung, [CapDo] = @mvarCapDo, [TGTN] = @mvarTGTN, [Confirmed] = @mvarConfirmed, [Flight] = @mvarFlight, [ArrivalTime] = CASE WHEN @mvarArrivalTime = N'' THEN CAST('1900-01-01' AS datetime) ELSE CAST(@mvarArrivalTime AS datetime) END, [DepartureTime] = CASE WHEN @mvarDepartureTime = N'' THEN CAST('1900-01-01' AS datetime) ELSE CAST(@mvarDepartureTime AS datetime) END, [StatusRecord] = @mvarStatusRecord, [BookByPhone] = @mvarBookByPhone, [BookByFax] = @mvarBookByFax, [BookByEmail] = @mvarBookByEmail, [GUID] = @mvarGUID, [HotelID] = @mvarHotelID, [HotelGUID] = @mvarHotelGUID, [ConfirmNum] = @mvarConfirmNum, [GroupName] = @mvarGroupName WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOReservation_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DATA_FOTransactRoomsRateDetails] WHERE Parent IN (SELECT ID FROM [dbo].[DATA_FOTransactRooms] WHERE Parent = @mvarID)
    DELETE FROM [dbo].[DATA_FOTransactRooms] WHERE Parent = @mvarID
    DELETE FROM [dbo].[DATA_FOReservation] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DATA_FOReservation_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_FOReservation] WHERE Parent = @mvarParent
GO
CREATE PROCEDURE [dbo].[DATA_FOReservation_UpdateTrangThai] @mvarID int, @mvarTrangThai int AS
    UPDATE [dbo].[DATA_FOReservation] SET Status = @mvarTrangThai WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOReservation_Check_ByReservCode] @mvarReservCode nvarchar(50) AS
    SELECT COUNT(*) FROM [dbo].[DATA_FOReservation] WHERE ReservCode = @mvarReservCode
GO
CREATE PROCEDURE [dbo].[DATA_FOReservation_GetID_ByReservCode] @mvarReservCode nvarchar(50), @mvarStatus int AS
    SELECT MAX(ID) FROM [dbo].[DATA_FOReservation] WHERE ReservCode = @mvarReservCode AND Status = @mvarStatus
GO
CREATE PROCEDURE [dbo].[DATA_FOReservation_GetMaxID] AS
    SELECT ISNULL(MAX(ID), 0) FROM [dbo].[DATA_FOReservation]
GO
-- Room queue: rooms waiting for assignment (DATA_FOQueueRooms_Cls, 20 columns).
CREATE TABLE [dbo].[DATA_FOQueueRooms] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0, [GUID] uniqueidentifier NOT NULL DEFAULT NEWID(),
    [ParentGUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000', [NgayThang] datetime NOT NULL DEFAULT '1900-01-01',
    [InHouse] int NOT NULL DEFAULT 0, [InHouseGUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [GuestsFullName] nvarchar(255) NOT NULL DEFAULT N'', [RoomNo] nvarchar(50) NOT NULL DEFAULT N'', [RoomID] int NOT NULL DEFAULT 0,
    [NgayGioDen] datetime NOT NULL DEFAULT '1900-01-01', [SegPriority] int NOT NULL DEFAULT 0, [CheckedIn] bit NOT NULL DEFAULT 0,
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N'', [Status] int NOT NULL DEFAULT 0, [StatusAssign] int NOT NULL DEFAULT 0,
    [NguoiDung] int NOT NULL DEFAULT 0, [TGTN] datetime NOT NULL DEFAULT '1900-01-01', [NguoiDung2] int NOT NULL DEFAULT 0,
    [TGTN2] datetime NOT NULL DEFAULT '1900-01-01'
)
GO
CREATE PROCEDURE [dbo].[DATA_FOQueueRooms_Load] @mvarID int AS
    SELECT ID, Parent, GUID, ParentGUID, NgayThang, InHouse, InHouseGUID, GuestsFullName, RoomNo, RoomID, NgayGioDen, SegPriority,
        CheckedIn, GhiChu, Status, StatusAssign, NguoiDung, TGTN, NguoiDung2, TGTN2 FROM [dbo].[DATA_FOQueueRooms] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOQueueRooms_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarGUID uniqueidentifier, @mvarParentGUID uniqueidentifier,
    @mvarNgayThang datetime, @mvarInHouse int, @mvarInHouseGUID uniqueidentifier, @mvarGuestsFullName nvarchar(255), @mvarRoomNo nvarchar(50),
    @mvarRoomID int, @mvarNgayGioDen datetime, @mvarSegPriority int, @mvarCheckedIn bit, @mvarGhiChu nvarchar(255), @mvarStatus int,
    @mvarStatusAssign int, @mvarNguoiDung int, @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime AS
BEGIN
    INSERT INTO [dbo].[DATA_FOQueueRooms] (Parent, GUID, ParentGUID, NgayThang, InHouse, InHouseGUID, GuestsFullName, RoomNo, RoomID, NgayGioDen,
        SegPriority, CheckedIn, GhiChu, Status, StatusAssign, NguoiDung, TGTN, NguoiDung2, TGTN2)
    VALUES (@mvarParent, @mvarGUID, @mvarParentGUID, @mvarNgayThang, @mvarInHouse, @mvarInHouseGUID, @mvarGuestsFullName, @mvarRoomNo, @mvarRoomID,
        @mvarNgayGioDen, @mvarSegPriority, @mvarCheckedIn, @mvarGhiChu, @mvarStatus, @mvarStatusAssign, @mvarNguoiDung, @mvarTGTN, @mvarNguoiDung2, @mvarTGTN2)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOQueueRooms_Update] @mvarID int, @mvarParent int, @mvarGUID uniqueidentifier, @mvarParentGUID uniqueidentifier,
    @mvarNgayThang datetime, @mvarInHouse int, @mvarInHouseGUID uniqueidentifier, @mvarGuestsFullName nvarchar(255), @mvarRoomNo nvarchar(50),
    @mvarRoomID int, @mvarNgayGioDen datetime, @mvarSegPriority int, @mvarCheckedIn bit, @mvarGhiChu nvarchar(255), @mvarStatus int,
    @mvarStatusAssign int, @mvarNguoiDung int, @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime AS
    UPDATE [dbo].[DATA_FOQueueRooms] SET Parent = @mvarParent, GUID = @mvarGUID, ParentGUID = @mvarParentGUID, NgayThang = @mvarNgayThang,
        InHouse = @mvarInHouse, InHouseGUID = @mvarInHouseGUID, GuestsFullName = @mvarGuestsFullName, RoomNo = @mvarRoomNo, RoomID = @mvarRoomID,
        NgayGioDen = @mvarNgayGioDen, SegPriority = @mvarSegPriority, CheckedIn = @mvarCheckedIn, GhiChu = @mvarGhiChu, Status = @mvarStatus,
        StatusAssign = @mvarStatusAssign, NguoiDung = @mvarNguoiDung, TGTN = @mvarTGTN, NguoiDung2 = @mvarNguoiDung2, TGTN2 = @mvarTGTN2
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOQueueRooms_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOQueueRooms] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOQueueRooms_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_FOQueueRooms] WHERE Parent = @mvarParent
GO
-- Hotels of a licensee customer (ZENNOLIX_DATA_KhachSan_Cls/_Coll, table DATA_KhachSan, 18 columns).
CREATE TABLE [dbo].[DATA_KhachSan] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [GUID] uniqueidentifier NOT NULL DEFAULT NEWID(), [Parent] int NOT NULL DEFAULT 0,
    [ParentGUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000', [Sequency] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'', [HotelName] nvarchar(255) NOT NULL DEFAULT N'', [GhiChu] nvarchar(255) NOT NULL DEFAULT N'',
    [DBName] nvarchar(255) NOT NULL DEFAULT N'', [IPAddress] nvarchar(255) NOT NULL DEFAULT N'', [IsDeleted] bit NOT NULL DEFAULT 0,
    [CreateDate] datetime NOT NULL DEFAULT '1900-01-01', [UserID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [AutoID] int NOT NULL DEFAULT 0, [MELREMEX_DBName] nvarchar(255) NOT NULL DEFAULT N'', [MELREMEX_IPAddress] nvarchar(255) NOT NULL DEFAULT N'',
    [NgayBatDau] datetime NOT NULL DEFAULT '1900-01-01', [NgayKetThuc] datetime NOT NULL DEFAULT '1900-01-01'
)
GO
CREATE PROCEDURE [dbo].[DATA_KhachSan_Load] @mvarID int AS
    SELECT ID, GUID, Parent, ParentGUID, Sequency, Ma, HotelName, GhiChu, DBName, IPAddress, IsDeleted, CreateDate, UserID, AutoID,
        MELREMEX_DBName, MELREMEX_IPAddress, NgayBatDau, NgayKetThuc FROM [dbo].[DATA_KhachSan] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_KhachSan_Load_ByParent] @mvarParent int AS
    SELECT ID FROM [dbo].[DATA_KhachSan] WHERE Parent = @mvarParent ORDER BY Sequency, ID
GO
CREATE PROCEDURE [dbo].[DATA_KhachSan_Insert] @mvarID int OUTPUT, @mvarGUID uniqueidentifier, @mvarParent int, @mvarParentGUID uniqueidentifier,
    @mvarSequency int, @mvarMa nvarchar(50), @mvarHotelName nvarchar(255), @mvarGhiChu nvarchar(255), @mvarDBName nvarchar(255),
    @mvarIPAddress nvarchar(255), @mvarIsDeleted bit, @mvarCreateDate datetime, @mvarUserID uniqueidentifier, @mvarAutoID int,
    @mvarMELREMEX_DBName nvarchar(255), @mvarMELREMEX_IPAddress nvarchar(255), @mvarNgayBatDau datetime, @mvarNgayKetThuc datetime AS
BEGIN
    INSERT INTO [dbo].[DATA_KhachSan] (GUID, Parent, ParentGUID, Sequency, Ma, HotelName, GhiChu, DBName, IPAddress, IsDeleted, CreateDate,
        UserID, AutoID, MELREMEX_DBName, MELREMEX_IPAddress, NgayBatDau, NgayKetThuc)
    VALUES (@mvarGUID, @mvarParent, @mvarParentGUID, @mvarSequency, @mvarMa, @mvarHotelName, @mvarGhiChu, @mvarDBName, @mvarIPAddress,
        @mvarIsDeleted, @mvarCreateDate, @mvarUserID, @mvarAutoID, @mvarMELREMEX_DBName, @mvarMELREMEX_IPAddress, @mvarNgayBatDau, @mvarNgayKetThuc)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_KhachSan_Update] @mvarID int, @mvarGUID uniqueidentifier, @mvarParent int, @mvarParentGUID uniqueidentifier,
    @mvarSequency int, @mvarMa nvarchar(50), @mvarHotelName nvarchar(255), @mvarGhiChu nvarchar(255), @mvarDBName nvarchar(255),
    @mvarIPAddress nvarchar(255), @mvarIsDeleted bit, @mvarCreateDate datetime, @mvarUserID uniqueidentifier, @mvarAutoID int,
    @mvarMELREMEX_DBName nvarchar(255), @mvarMELREMEX_IPAddress nvarchar(255), @mvarNgayBatDau datetime, @mvarNgayKetThuc datetime AS
    UPDATE [dbo].[DATA_KhachSan] SET GUID = @mvarGUID, Parent = @mvarParent, ParentGUID = @mvarParentGUID, Sequency = @mvarSequency, Ma = @mvarMa,
        HotelName = @mvarHotelName, GhiChu = @mvarGhiChu, DBName = @mvarDBName, IPAddress = @mvarIPAddress, IsDeleted = @mvarIsDeleted,
        CreateDate = @mvarCreateDate, UserID = @mvarUserID, AutoID = @mvarAutoID, MELREMEX_DBName = @mvarMELREMEX_DBName,
        MELREMEX_IPAddress = @mvarMELREMEX_IPAddress, NgayBatDau = @mvarNgayBatDau, NgayKetThuc = @mvarNgayKetThuc WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_KhachSan_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_KhachSan] WHERE ID = @mvarID
GO
-- Flight information of a stay (BFOFlyInformation, 7 columns).
CREATE TABLE [dbo].[DATA_FOFlyInformation] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0, [FlyArrival] nvarchar(50) NOT NULL DEFAULT N'', [Arrival] datetime NOT NULL DEFAULT '1900-01-01',
    [FlyDeparture] nvarchar(50) NOT NULL DEFAULT N'', [Departure] datetime NOT NULL DEFAULT '1900-01-01', [Remark] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DATA_FOFlyInformation_Load] @mvarID int AS
    SELECT ID, Parent, FlyArrival, Arrival, FlyDeparture, Departure, Remark FROM [dbo].[DATA_FOFlyInformation] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOFlyInformation_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarFlyArrival nvarchar(50), @mvarArrival datetime,
    @mvarFlyDeparture nvarchar(50), @mvarDeparture datetime, @mvarRemark nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DATA_FOFlyInformation] (Parent, FlyArrival, Arrival, FlyDeparture, Departure, Remark)
    VALUES (@mvarParent, @mvarFlyArrival, @mvarArrival, @mvarFlyDeparture, @mvarDeparture, @mvarRemark)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOFlyInformation_Update] @mvarID int, @mvarParent int, @mvarFlyArrival nvarchar(50), @mvarArrival datetime,
    @mvarFlyDeparture nvarchar(50), @mvarDeparture datetime, @mvarRemark nvarchar(255) AS
    UPDATE [dbo].[DATA_FOFlyInformation] SET Parent = @mvarParent, FlyArrival = @mvarFlyArrival, Arrival = @mvarArrival,
        FlyDeparture = @mvarFlyDeparture, Departure = @mvarDeparture, Remark = @mvarRemark WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOFlyInformation_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOFlyInformation] WHERE ID = @mvarID
GO
-- One-call booking engine (BookingEngine.CreateNewBooking_Advanced): the header, its guests (TVP_Guests), one stay line a
-- guest (TVP_Rooms, linked to its guest by GuestGUID; extra guests share the stay of the room's first guest) and fixed charges
-- (TVP_Booking_FixCharges, on the stay line of TargetTSRoomGUID), in one call; the new reservation ID comes back in @ReservationID.
CREATE TYPE [dbo].[TVP_Guests] AS TABLE (
    [Parent] int,
    [GuestName] nvarchar(1000),
    [FistName] nvarchar(1000),
    [Titles] int,
    [Adress] nvarchar(1000),
    [Zip] nvarchar(1000),
    [City] nvarchar(1000),
    [Profession] nvarchar(1000),
    [NoOfGuest] int,
    [Phone] nvarchar(1000),
    [Languages] int,
    [Country] int,
    [Nationality] nvarchar(1000),
    [Agent] int,
    [Company] int,
    [Source] int,
    [GroupsGuest] int,
    [PrefLast] nvarchar(1000),
    [Comments] nvarchar(1000),
    [Passport] nvarchar(1000),
    [VisaNumber] nvarchar(1000),
    [VisaExpDate] datetime,
    [EntryPort] nvarchar(1000),
    [EntryDate] datetime,
    [ADNumber] nvarchar(1000),
    [CCNo] nvarchar(1000),
    [CCExpDate] datetime,
    [CCMadeBy] int,
    [Deposit] float,
    [TaxCode] nvarchar(1000),
    [FlagType] int,
    [NguoiDung] int,
    [CapDo] int,
    [TGTN] datetime,
    [GuestType] int,
    [BirthDay] datetime,
    [Balance] float,
    [IDFix] int,
    [GUID] uniqueidentifier,
    [ParentGUID] uniqueidentifier,
    [AccountCode] nvarchar(1000),
    [PassportDate] datetime,
    [KhachNN] nvarchar(1000),
    [GioiTinh] nvarchar(1000),
    [LoaiGiayTo] nvarchar(1000),
    [NgheNghiep] nvarchar(1000),
    [DanToc] nvarchar(1000),
    [TonGiao] nvarchar(1000),
    [MucDichLuuTru] nvarchar(1000),
    [QuocGia_New] nvarchar(1000),
    [Tinh] nvarchar(1000),
    [Huyen] nvarchar(1000),
    [Xa] nvarchar(1000),
    [SoNhaDuong] nvarchar(1000),
    [HanTamTru] datetime,
    [GhiChu] nvarchar(1000),
    [VietKieu] nvarchar(1000),
    [LoaiThiThuc] nvarchar(1000),
    [NoiCapThiThiThuc] nvarchar(1000),
    [LyDoHetHanTamTru] nvarchar(1000),
    [NoiDungLyDoHetHan] nvarchar(1000),
    [VisaDate] datetime,
    [HotelGUID] uniqueidentifier
)
GO
CREATE TYPE [dbo].[TVP_Rooms] AS TABLE (
    [Parent] int,
    [Room] int,
    [Guest] int,
    [ArrivalDate] datetime,
    [DepartureDate] datetime,
    [Nights] int,
    [Audults] int,
    [Childs] int,
    [Rate] float,
    [RateCode] int,
    [CurrencyUnit] int,
    [RoomType] int,
    [FixedRate] bit,
    [Discount] float,
    [Amount] float,
    [Deposit] float,
    [Comments] nvarchar(1000),
    [FlightNo] nvarchar(1000),
    [PrintRate] bit,
    [HouseUse] bit,
    [NoPost] bit,
    [Comp] bit,
    [Status] int,
    [FlagType] int,
    [NguoiDung] int,
    [CapDo] int,
    [TGTN] datetime,
    [GroupMaster] int,
    [Balance] float,
    [RoomTypeUgr] int,
    [ParentMe] int,
    [StatusAssign] int,
    [LIN] bit,
    [RoomRevenue] float,
    [FBRevenue] float,
    [OtherRevenue] float,
    [PaymentMethod] int,
    [Specials] nvarchar(1000),
    [NguoiDung2] int,
    [TGTN2] datetime,
    [IsBLock] int,
    [CutOfDate] datetime,
    [Package] int,
    [ArrivalPickUp] bit,
    [DeparturePickUp] bit,
    [Confirmed] bit,
    [ResType] int,
    [ResSource] int,
    [ResMarket] int,
    [ResSpecial] int,
    [PackageCodes] nvarchar(1000),
    [SpecialsCodes] nvarchar(1000),
    [IsNet] bit,
    [Origin] int,
    [GUID] uniqueidentifier,
    [ParentGUID] uniqueidentifier,
    [RateRef] float,
    [ExchangeRateRef] float,
    [ResBookBy] nvarchar(1000),
    [ResBookTel] nvarchar(1000),
    [ResBookEmail] nvarchar(1000),
    [HotelID] int,
    [HotelGUID] uniqueidentifier,
    [CurrRef] int,
    [DockGuid] uniqueidentifier,
    [IsNoBKF] bit,
    [DoNotMove] bit,
    [SeriCall] uniqueidentifier,
    [Arrival] datetime,
    [Departure] datetime,
    [ParentMeGuid] uniqueidentifier,
    [ResChanel] int,
    [FolioNum] bigint,
    [CarPickUp] uniqueidentifier,
    [CarPickUpTime] datetime,
    [CompanyAgent] int,
    [CompanyAgentGUID] uniqueidentifier,
    [OriginParent] int,
    [IsOTA] bit,
    [OTARoomTypeID] nvarchar(1000),
    [AllotmentId] int,
    [AllotmentGuid] uniqueidentifier,
    [OTA_Id] nvarchar(1000),
    [ExtBookingRef] nvarchar(1000),
    [SalesAgent] int,
    [SalesAgentGUID] uniqueidentifier,
    [RoomTypeGUID] uniqueidentifier,
    [GuestGUID] uniqueidentifier
)
GO
CREATE TYPE [dbo].[TVP_Booking_FixCharges] AS TABLE (
    [TargetTSRoomGUID] uniqueidentifier, [MaTK] nvarchar(50), [TenTK] nvarchar(255), [UseDate] datetime, [Quantity] float,
    [Price] float, [GhiChu] nvarchar(255), [AutoPost] bit
)
GO
CREATE PROCEDURE [dbo].[SP_Booking_Insert_Full_v4] @mvarParent int, @mvarReservationDate datetime, @mvarGroupsMaster int, @mvarReservCode nvarchar(50), @mvarGuest int, @mvarArrivalDate datetime, @mvarDepartureDate datetime, @mvarNighs int, @mvarAudults int, @mvarChilds int, @mvarMarket int, @mvarReservationType int, @mvarResevationSource int, @mvarBookedBy nvarchar(255), @mvarDiscounts float, @mvarDiscountReason int, @mvarDiscountAuthorrity int, @mvarApproximateCode nvarchar(50), @mvarAmounts float, @mvarPaymentMethod int, @mvarCCNo nvarchar(50), @mvarCCExpDate datetime, @mvarCCMadeBy int, @mvarPackages int, @mvarSpecial int, @mvarConf nvarchar(50), @mvarComments nvarchar(1000), @mvarStatus int, @mvarFlagType int, @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime, @mvarConfirmed bit, @mvarFlight int, @mvarArrivalTime datetime, @mvarDepartureTime datetime, @mvarStatusRecord int, @mvarBookByPhone nvarchar(100), @mvarBookByFax nvarchar(100), @mvarBookByEmail nvarchar(255), @mvarGUID uniqueidentifier, @mvarHotelID int, @mvarHotelGUID uniqueidentifier, @mvarConfirmNum nvarchar(50), @mvarGroupName nvarchar(255),
    @Guests [dbo].[TVP_Guests] READONLY, @Rooms [dbo].[TVP_Rooms] READONLY, @FixCharges [dbo].[TVP_Booking_FixCharges] READONLY,
    @ReservationID int OUTPUT AS
BEGIN
    INSERT INTO [dbo].[DATA_FOReservation] ([Parent], [ReservationDate], [GroupsMaster], [ReservCode], [Guest], [ArrivalDate], [DepartureDate], [Nighs], [Audults], [Childs], [Market], [ReservationType], [ResevationSource], [BookedBy], [Discounts], [DiscountReason], [DiscountAuthorrity], [ApproximateCode], [Amounts], [PaymentMethod], [CCNo], [CCExpDate], [CCMadeBy], [Packages], [Special], [Conf], [Comments], [Status], [FlagType], [NguoiDung], [CapDo], [TGTN], [Confirmed], [Flight], [ArrivalTime], [DepartureTime], [StatusRecord], [BookByPhone], [BookByFax], [BookByEmail], [GUID], [HotelID], [HotelGUID], [ConfirmNum], [GroupName]) VALUES (ISNULL(@mvarParent, 0), ISNULL(@mvarReservationDate, '1900-01-01'), ISNULL(@mvarGroupsMaster, 0), ISNULL(@mvarReservCode, N''), ISNULL(@mvarGuest, 0), ISNULL(@mvarArrivalDate, '1900-01-01'), ISNULL(@mvarDepartureDate, '1900-01-01'), ISNULL(@mvarNighs, 0), ISNULL(@mvarAudults, 0), ISNULL(@mvarChilds, 0), ISNULL(@mvarMarket, 0), ISNULL(@mvarReservationType, 0), ISNULL(@mvarResevationSource, 0), ISNULL(@mvarBookedBy, N''), ISNULL(@mvarDiscounts, 0), ISNULL(@mvarDiscountReason, 0), ISNULL(@mvarDiscountAuthorrity, 0), ISNULL(@mvarApproximateCode, N''), ISNULL(@mvarAmounts, 0), ISNULL(@mvarPaymentMethod, 0), ISNULL(@mvarCCNo, N''), ISNULL(@mvarCCExpDate, '1900-01-01'), ISNULL(@mvarCCMadeBy, 0), ISNULL(@mvarPackages, 0), ISNULL(@mvarSpecial, 0), ISNULL(@mvarConf, N''), ISNULL(@mvarComments, N''), ISNULL(@mvarStatus, 0), ISNULL(@mvarFlagType, 0), ISNULL(@mvarNguoiDung, 0), ISNULL(@mvarCapDo, 0), ISNULL(@mvarTGTN, '1900-01-01'), ISNULL(@mvarConfirmed, 0), ISNULL(@mvarFlight, 0), ISNULL(@mvarArrivalTime, '1900-01-01'), ISNULL(@mvarDepartureTime, '1900-01-01'), ISNULL(@mvarStatusRecord, 0), ISNULL(@mvarBookByPhone, N''), ISNULL(@mvarBookByFax, N''), ISNULL(@mvarBookByEmail, N''), ISNULL(@mvarGUID, '00000000-0000-0000-0000-000000000000'), ISNULL(@mvarHotelID, 0), ISNULL(@mvarHotelGUID, '00000000-0000-0000-0000-000000000000'), ISNULL(@mvarConfirmNum, N''), ISNULL(@mvarGroupName, N''))
    SET @ReservationID = SCOPE_IDENTITY()
    INSERT INTO [dbo].[DATA_FOGuest] ([Parent], [GUID], [ParentGUID], [GuestName], [FistName], [Titles], [GuestType], [Country], [City], [Agent], [Company], [Passport], [CCNo], [CCExpDate], [CCMadeBy], [Deposit], [IDFix], [TGTN], [BirthDay], [PassportDate])
        SELECT @ReservationID, ISNULL(G.[GUID], '00000000-0000-0000-0000-000000000000'), ISNULL(G.[ParentGUID], '00000000-0000-0000-0000-000000000000'), ISNULL(G.[GuestName], N''), ISNULL(G.[FistName], N''), ISNULL(G.[Titles], 0), ISNULL(G.[GuestType], 0), ISNULL(G.[Country], 0), ISNULL(G.[City], N''), ISNULL(G.[Agent], 0), ISNULL(G.[Company], 0), ISNULL(G.[Passport], N''), ISNULL(G.[CCNo], N''), ISNULL(G.[CCExpDate], '1900-01-01'), ISNULL(G.[CCMadeBy], 0), ISNULL(G.[Deposit], 0), ISNULL(G.[IDFix], 0), ISNULL(G.[TGTN], '1900-01-01'), ISNULL(G.[BirthDay], '1900-01-01'), ISNULL(G.[PassportDate], '1900-01-01') FROM @Guests AS G
    UPDATE [dbo].[DATA_FOGuest] SET IDFix = ID WHERE Parent = @ReservationID AND ParentGUID = @mvarGUID AND IDFix = 0
    INSERT INTO [dbo].[DATA_FOTransactRooms] ([Parent], [Room], [Guest], [ArrivalDate], [DepartureDate], [Nights], [Audults], [Childs], [Rate], [RateCode], [CurrencyUnit], [RoomType], [FixedRate], [Discount], [Amount], [Deposit], [Comments], [FlightNo], [PrintRate], [HouseUse], [NoPost], [Comp], [Status], [FlagType], [NguoiDung], [CapDo], [TGTN], [GroupMaster], [Balance], [RoomTypeUgr], [ParentMe], [StatusAssign], [LIN], [RoomRevenue], [FBRevenue], [OtherRevenue], [PaymentMethod], [Specials], [NguoiDung2], [TGTN2], [IsBLock], [CutOfDate], [Package], [ArrivalPickUp], [DeparturePickUp], [Confirmed], [ResType], [ResSource], [ResMarket], [ResSpecial], [PackageCodes], [SpecialsCodes], [IsNet], [Origin], [GUID], [ParentGUID], [RateRef], [ExchangeRateRef], [ResBookBy], [ResBookTel], [ResBookEmail], [HotelID], [HotelGUID], [CurrRef], [DockGuid], [IsNoBKF], [DoNotMove], [SeriCall], [Arrival], [Departure], [ParentMeGuid], [ResChanel], [FolioNum], [CarPickUp], [CarPickUpTime], [CompanyAgent], [CompanyAgentGUID], [OriginParent], [IsOTA], [OTARoomTypeID], [AllotmentId], [AllotmentGuid], [OTA_Id], [ExtBookingRef], [SalesAgent], [SalesAgentGUID], [RoomTypeGUID], [GuestGUID])
        SELECT @ReservationID, ISNULL(R.[Room], 0), ISNULL(X.ID, 0), ISNULL(R.[ArrivalDate], '1900-01-01'), ISNULL(R.[DepartureDate], '1900-01-01'), ISNULL(R.[Nights], 0), ISNULL(R.[Audults], 0), ISNULL(R.[Childs], 0), ISNULL(R.[Rate], 0), ISNULL(R.[RateCode], 0), ISNULL(R.[CurrencyUnit], 0), ISNULL(R.[RoomType], 0), ISNULL(R.[FixedRate], 0), ISNULL(R.[Discount], 0), ISNULL(R.[Amount], 0), ISNULL(R.[Deposit], 0), ISNULL(R.[Comments], N''), ISNULL(R.[FlightNo], N''), ISNULL(R.[PrintRate], 0), ISNULL(R.[HouseUse], 0), ISNULL(R.[NoPost], 0), ISNULL(R.[Comp], 0), ISNULL(R.[Status], 0), ISNULL(R.[FlagType], 0), ISNULL(R.[NguoiDung], 0), ISNULL(R.[CapDo], 0), ISNULL(R.[TGTN], '1900-01-01'), ISNULL(R.[GroupMaster], 0), ISNULL(R.[Balance], 0), ISNULL(R.[RoomTypeUgr], 0), ISNULL(R.[ParentMe], 0), ISNULL(R.[StatusAssign], 0), ISNULL(R.[LIN], 0), ISNULL(R.[RoomRevenue], 0), ISNULL(R.[FBRevenue], 0), ISNULL(R.[OtherRevenue], 0), ISNULL(R.[PaymentMethod], 0), ISNULL(R.[Specials], N''), ISNULL(R.[NguoiDung2], 0), ISNULL(R.[TGTN2], '1900-01-01'), ISNULL(R.[IsBLock], 0), ISNULL(R.[CutOfDate], '1900-01-01'), ISNULL(R.[Package], 0), ISNULL(R.[ArrivalPickUp], 0), ISNULL(R.[DeparturePickUp], 0), ISNULL(R.[Confirmed], 0), ISNULL(R.[ResType], 0), ISNULL(R.[ResSource], 0), ISNULL(R.[ResMarket], 0), ISNULL(R.[ResSpecial], 0), ISNULL(R.[PackageCodes], N''), ISNULL(R.[SpecialsCodes], N''), ISNULL(R.[IsNet], 0), ISNULL(R.[Origin], 0), ISNULL(R.[GUID], '00000000-0000-0000-0000-000000000000'), ISNULL(R.[ParentGUID], '00000000-0000-0000-0000-000000000000'), ISNULL(R.[RateRef], 0), ISNULL(R.[ExchangeRateRef], 0), ISNULL(R.[ResBookBy], N''), ISNULL(R.[ResBookTel], N''), ISNULL(R.[ResBookEmail], N''), ISNULL(R.[HotelID], 0), ISNULL(R.[HotelGUID], '00000000-0000-0000-0000-000000000000'), ISNULL(R.[CurrRef], 0), ISNULL(R.[DockGuid], '00000000-0000-0000-0000-000000000000'), ISNULL(R.[IsNoBKF], 0), ISNULL(R.[DoNotMove], 0), ISNULL(R.[SeriCall], '00000000-0000-0000-0000-000000000000'), ISNULL(R.[Arrival], '1900-01-01'), ISNULL(R.[Departure], '1900-01-01'), ISNULL(R.[ParentMeGuid], '00000000-0000-0000-0000-000000000000'), ISNULL(R.[ResChanel], 0), ISNULL(R.[FolioNum], 0), ISNULL(R.[CarPickUp], '00000000-0000-0000-0000-000000000000'), ISNULL(R.[CarPickUpTime], '1900-01-01'), ISNULL(R.[CompanyAgent], 0), ISNULL(R.[CompanyAgentGUID], '00000000-0000-0000-0000-000000000000'), ISNULL(R.[OriginParent], 0), ISNULL(R.[IsOTA], 0), ISNULL(R.[OTARoomTypeID], N''), ISNULL(R.[AllotmentId], 0), ISNULL(R.[AllotmentGuid], '00000000-0000-0000-0000-000000000000'), ISNULL(R.[OTA_Id], N''), ISNULL(R.[ExtBookingRef], N''), ISNULL(R.[SalesAgent], 0), ISNULL(R.[SalesAgentGUID], '00000000-0000-0000-0000-000000000000'), ISNULL(R.[RoomTypeGUID], '00000000-0000-0000-0000-000000000000'), ISNULL(R.[GuestGUID], '00000000-0000-0000-0000-000000000000') FROM @Rooms AS R LEFT JOIN [dbo].[DATA_FOGuest] AS X ON X.GUID = R.GuestGUID
    UPDATE T SET ParentMe = M.ID
        FROM [dbo].[DATA_FOTransactRooms] AS T INNER JOIN [dbo].[DATA_FOTransactRooms] AS M ON M.Parent = @ReservationID AND M.GuestGUID = T.ParentMeGUID
        WHERE T.Parent = @ReservationID
    INSERT INTO [dbo].[DATA_FOExtraCharge] (Parent, InHouse, MaTK, TenTK, SoLuong, DonGia, ThanhTien, NgayThang, TuNgay, DenNgay, GhiChu, AutoPost, NguoiDung, TGTN)
        SELECT @ReservationID, TS.ID, ISNULL(F.MaTK, N''), ISNULL(F.TenTK, N''), ISNULL(F.Quantity, 0), ISNULL(F.Price, 0), ISNULL(F.Quantity, 0) * ISNULL(F.Price, 0),
            ISNULL(F.UseDate, '1900-01-01'), ISNULL(F.UseDate, '1900-01-01'), ISNULL(F.UseDate, '1900-01-01'), ISNULL(F.GhiChu, N''), ISNULL(F.AutoPost, 0), @mvarNguoiDung, @mvarTGTN
        FROM @FixCharges AS F INNER JOIN [dbo].[DATA_FOTransactRooms] AS TS ON TS.GUID = F.TargetTSRoomGUID AND TS.Parent = @ReservationID
END
GO
-- Occupancy statistics rows: room-type count and rate of a transaction room on a day (DATA_FOOccupied_Cls, 16 columns).
CREATE TABLE [dbo].[DATA_FOOccupied] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [GUID] uniqueidentifier NOT NULL DEFAULT NEWID(), [HotelId] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [TSRoomID] int NOT NULL DEFAULT 0, [TSRoomGuid] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [NgayThang] datetime NOT NULL DEFAULT '1900-01-01', [RoomTypeID] int NOT NULL DEFAULT 0, [RoomTypeCode] nvarchar(50) NOT NULL DEFAULT N'',
    [RoomTypeName] nvarchar(255) NOT NULL DEFAULT N'', [SoLuong] int NOT NULL DEFAULT 0, [RoomRate] float NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT GETDATE(), [Status] int NOT NULL DEFAULT 0, [FlagType] int NOT NULL DEFAULT 0,
    [ParentMe] int NOT NULL DEFAULT 0, [ParentMeGuid] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000'
)
GO
CREATE PROCEDURE [dbo].[DATA_FOOccupied_Load] @mvarID int AS
    SELECT ID, GUID, HotelId, TSRoomID, TSRoomGuid, NgayThang, RoomTypeID, RoomTypeCode, RoomTypeName, SoLuong, RoomRate, TGTN, Status,
        FlagType, ParentMe, ParentMeGuid FROM [dbo].[DATA_FOOccupied] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOOccupied_Insert] @mvarID int OUTPUT, @mvarGUID uniqueidentifier, @mvarHotelId uniqueidentifier, @mvarTSRoomID int,
    @mvarTSRoomGuid uniqueidentifier, @mvarNgayThang datetime, @mvarRoomTypeID int, @mvarRoomTypeCode nvarchar(50), @mvarRoomTypeName nvarchar(255),
    @mvarSoLuong int, @mvarRoomRate float, @mvarStatus int, @mvarFlagType int, @mvarParentMe int, @mvarParentMeGuid uniqueidentifier AS
BEGIN
    INSERT INTO [dbo].[DATA_FOOccupied] (GUID, HotelId, TSRoomID, TSRoomGuid, NgayThang, RoomTypeID, RoomTypeCode, RoomTypeName, SoLuong, RoomRate,
        Status, FlagType, ParentMe, ParentMeGuid)
    VALUES (@mvarGUID, @mvarHotelId, @mvarTSRoomID, @mvarTSRoomGuid, @mvarNgayThang, @mvarRoomTypeID, @mvarRoomTypeCode, @mvarRoomTypeName,
        @mvarSoLuong, @mvarRoomRate, @mvarStatus, @mvarFlagType, @mvarParentMe, @mvarParentMeGuid)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOOccupied_Update] @mvarID int, @mvarGUID uniqueidentifier, @mvarHotelId uniqueidentifier, @mvarTSRoomID int,
    @mvarTSRoomGuid uniqueidentifier, @mvarNgayThang datetime, @mvarRoomTypeID int, @mvarRoomTypeCode nvarchar(50), @mvarRoomTypeName nvarchar(255),
    @mvarSoLuong int, @mvarRoomRate float, @mvarStatus int, @mvarFlagType int, @mvarParentMe int, @mvarParentMeGuid uniqueidentifier AS
    UPDATE [dbo].[DATA_FOOccupied] SET GUID = @mvarGUID, HotelId = @mvarHotelId, TSRoomID = @mvarTSRoomID, TSRoomGuid = @mvarTSRoomGuid,
        NgayThang = @mvarNgayThang, RoomTypeID = @mvarRoomTypeID, RoomTypeCode = @mvarRoomTypeCode, RoomTypeName = @mvarRoomTypeName,
        SoLuong = @mvarSoLuong, RoomRate = @mvarRoomRate, Status = @mvarStatus, FlagType = @mvarFlagType, ParentMe = @mvarParentMe,
        ParentMeGuid = @mvarParentMeGuid WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOOccupied_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOOccupied] WHERE ID = @mvarID
GO
-- Banquet events (BFOEvents/BFOColEvents, 48 columns in the order the readers read them): the event is saved
-- through _Insert/_Update and listed by its day; the day's range runs from @mvarNgayDau to the end of @mvarNgayCuoi.
CREATE TABLE [dbo].[DATA_FOEvents] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0, [NgayThang] datetime NOT NULL DEFAULT '1900-01-01', [DonVi] nvarchar(255) NOT NULL DEFAULT N'',
    [NumberRef] nvarchar(255) NOT NULL DEFAULT N'', [Title] nvarchar(255) NOT NULL DEFAULT N'',
    [Summaze] nvarchar(255) NOT NULL DEFAULT N'', [DiaDiem] nvarchar(255) NOT NULL DEFAULT N'', [Revenue] float NOT NULL DEFAULT 0,
    [Price] float NOT NULL DEFAULT 0, [Content] nvarchar(4000) NOT NULL DEFAULT N'', [FrontOffice] nvarchar(255) NOT NULL DEFAULT N'',
    [Receptions] nvarchar(255) NOT NULL DEFAULT N'', [BellDoor] nvarchar(255) NOT NULL DEFAULT N'',
    [Securitie] nvarchar(255) NOT NULL DEFAULT N'', [Restaurant] nvarchar(255) NOT NULL DEFAULT N'',
    [HSKP] nvarchar(255) NOT NULL DEFAULT N'', [Administration] nvarchar(255) NOT NULL DEFAULT N'',
    [IT] nvarchar(255) NOT NULL DEFAULT N'', [Enginering] nvarchar(255) NOT NULL DEFAULT N'', [Kitchen] nvarchar(255) NOT NULL DEFAULT N'',
    [Store] nvarchar(255) NOT NULL DEFAULT N'', [GhiChu] nvarchar(255) NOT NULL DEFAULT N'', [NguoiDung] int NOT NULL DEFAULT 0,
    [CapDo] int NOT NULL DEFAULT 0, [TGTN] datetime NOT NULL DEFAULT '1900-01-01', [NguoiDung2] int NOT NULL DEFAULT 0,
    [TGTN2] datetime NOT NULL DEFAULT '1900-01-01', [Account] nvarchar(255) NOT NULL DEFAULT N'',
    [Person] nvarchar(255) NOT NULL DEFAULT N'', [ContactPerson] nvarchar(255) NOT NULL DEFAULT N'',
    [ContactTel] nvarchar(255) NOT NULL DEFAULT N'', [ContactMobile] nvarchar(255) NOT NULL DEFAULT N'',
    [ContactFax] nvarchar(255) NOT NULL DEFAULT N'', [TinhChat] nvarchar(255) NOT NULL DEFAULT N'', [InHouse] int NOT NULL DEFAULT 0,
    [Status] int NOT NULL DEFAULT 0, [FlagType] int NOT NULL DEFAULT 0, [RoomNo] nvarchar(255) NOT NULL DEFAULT N'',
    [Pax] int NOT NULL DEFAULT 0, [Deposit] float NOT NULL DEFAULT 0, [BookingCode] nvarchar(255) NOT NULL DEFAULT N'',
    [FOC] int NOT NULL DEFAULT 0, [GUID] uniqueidentifier NULL, [DiaDiemMa] nvarchar(255) NOT NULL DEFAULT N'',
    [Source] int NOT NULL DEFAULT 0, [EventType] int NOT NULL DEFAULT 0, [EventMarket] int NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DATA_FOEvents_Load_ByNgayThang] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, NgayThang, DonVi, NumberRef, Title, Summaze, DiaDiem, Revenue, Price, Content, FrontOffice, Receptions, BellDoor,
        Securitie, Restaurant, HSKP, Administration, IT, Enginering, Kitchen, Store, GhiChu, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2, Account,
        Person, ContactPerson, ContactTel, ContactMobile, ContactFax, TinhChat, InHouse, Status, FlagType, RoomNo, Pax, Deposit, BookingCode, FOC,
        GUID, DiaDiemMa, Source, EventType, EventMarket
    FROM [dbo].[DATA_FOEvents] WHERE NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOEvents_Insert] @mvarID int OUTPUT,
    @mvarParent int, @mvarNgayThang datetime, @mvarDonVi nvarchar(255), @mvarNumberRef nvarchar(255), @mvarTitle nvarchar(255),
    @mvarSummaze nvarchar(255), @mvarDiaDiem nvarchar(255), @mvarRevenue float, @mvarPrice float, @mvarContent nvarchar(4000),
    @mvarFrontOffice nvarchar(255), @mvarReceptions nvarchar(255), @mvarBellDoor nvarchar(255), @mvarSecuritie nvarchar(255),
    @mvarRestaurant nvarchar(255), @mvarHSKP nvarchar(255), @mvarAdministration nvarchar(255), @mvarIT nvarchar(255),
    @mvarEnginering nvarchar(255), @mvarKitchen nvarchar(255), @mvarStore nvarchar(255), @mvarGhiChu nvarchar(255), @mvarNguoiDung int,
    @mvarCapDo int, @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime, @mvarAccount nvarchar(255), @mvarPerson nvarchar(255),
    @mvarContactPerson nvarchar(255), @mvarContactTel nvarchar(255), @mvarContactMobile nvarchar(255), @mvarContactFax nvarchar(255),
    @mvarTinhChat nvarchar(255), @mvarInHouse int, @mvarStatus int, @mvarFlagType int, @mvarRoomNo nvarchar(255), @mvarPax int,
    @mvarDeposit float, @mvarBookingCode nvarchar(255), @mvarFOC int, @mvarGUID uniqueidentifier, @mvarDiaDiemMa nvarchar(255),
    @mvarSource int, @mvarEventType int, @mvarEventMarket int AS
BEGIN
    INSERT INTO [dbo].[DATA_FOEvents] (Parent, NgayThang, DonVi, NumberRef, Title, Summaze, DiaDiem, Revenue, Price, Content, FrontOffice, Receptions, BellDoor,
        Securitie, Restaurant, HSKP, Administration, IT, Enginering, Kitchen, Store, GhiChu, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2,
        Account, Person, ContactPerson, ContactTel, ContactMobile, ContactFax, TinhChat, InHouse, Status, FlagType, RoomNo, Pax, Deposit,
        BookingCode, FOC, GUID, DiaDiemMa, Source, EventType, EventMarket)
    VALUES (@mvarParent, @mvarNgayThang, @mvarDonVi, @mvarNumberRef, @mvarTitle, @mvarSummaze, @mvarDiaDiem, @mvarRevenue, @mvarPrice,
        @mvarContent, @mvarFrontOffice, @mvarReceptions, @mvarBellDoor, @mvarSecuritie, @mvarRestaurant, @mvarHSKP, @mvarAdministration,
        @mvarIT, @mvarEnginering, @mvarKitchen, @mvarStore, @mvarGhiChu, @mvarNguoiDung, @mvarCapDo, @mvarTGTN, @mvarNguoiDung2,
        @mvarTGTN2, @mvarAccount, @mvarPerson, @mvarContactPerson, @mvarContactTel, @mvarContactMobile, @mvarContactFax, @mvarTinhChat,
        @mvarInHouse, @mvarStatus, @mvarFlagType, @mvarRoomNo, @mvarPax, @mvarDeposit, @mvarBookingCode, @mvarFOC, @mvarGUID,
        @mvarDiaDiemMa, @mvarSource, @mvarEventType, @mvarEventMarket)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOEvents_Update] @mvarID int,
    @mvarParent int, @mvarNgayThang datetime, @mvarDonVi nvarchar(255), @mvarNumberRef nvarchar(255), @mvarTitle nvarchar(255),
    @mvarSummaze nvarchar(255), @mvarDiaDiem nvarchar(255), @mvarRevenue float, @mvarPrice float, @mvarContent nvarchar(4000),
    @mvarFrontOffice nvarchar(255), @mvarReceptions nvarchar(255), @mvarBellDoor nvarchar(255), @mvarSecuritie nvarchar(255),
    @mvarRestaurant nvarchar(255), @mvarHSKP nvarchar(255), @mvarAdministration nvarchar(255), @mvarIT nvarchar(255),
    @mvarEnginering nvarchar(255), @mvarKitchen nvarchar(255), @mvarStore nvarchar(255), @mvarGhiChu nvarchar(255), @mvarNguoiDung int,
    @mvarCapDo int, @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime, @mvarAccount nvarchar(255), @mvarPerson nvarchar(255),
    @mvarContactPerson nvarchar(255), @mvarContactTel nvarchar(255), @mvarContactMobile nvarchar(255), @mvarContactFax nvarchar(255),
    @mvarTinhChat nvarchar(255), @mvarInHouse int, @mvarStatus int, @mvarFlagType int, @mvarRoomNo nvarchar(255), @mvarPax int,
    @mvarDeposit float, @mvarBookingCode nvarchar(255), @mvarFOC int, @mvarGUID uniqueidentifier, @mvarDiaDiemMa nvarchar(255),
    @mvarSource int, @mvarEventType int, @mvarEventMarket int AS
    UPDATE [dbo].[DATA_FOEvents] SET Parent = @mvarParent, NgayThang = @mvarNgayThang, DonVi = @mvarDonVi, NumberRef = @mvarNumberRef, Title = @mvarTitle,
        Summaze = @mvarSummaze, DiaDiem = @mvarDiaDiem, Revenue = @mvarRevenue, Price = @mvarPrice, Content = @mvarContent,
        FrontOffice = @mvarFrontOffice, Receptions = @mvarReceptions, BellDoor = @mvarBellDoor, Securitie = @mvarSecuritie,
        Restaurant = @mvarRestaurant, HSKP = @mvarHSKP, Administration = @mvarAdministration, IT = @mvarIT, Enginering = @mvarEnginering,
        Kitchen = @mvarKitchen, Store = @mvarStore, GhiChu = @mvarGhiChu, NguoiDung = @mvarNguoiDung, CapDo = @mvarCapDo, TGTN = @mvarTGTN,
        NguoiDung2 = @mvarNguoiDung2, TGTN2 = @mvarTGTN2, Account = @mvarAccount, Person = @mvarPerson, ContactPerson = @mvarContactPerson,
        ContactTel = @mvarContactTel, ContactMobile = @mvarContactMobile, ContactFax = @mvarContactFax, TinhChat = @mvarTinhChat,
        InHouse = @mvarInHouse, Status = @mvarStatus, FlagType = @mvarFlagType, RoomNo = @mvarRoomNo, Pax = @mvarPax,
        Deposit = @mvarDeposit, BookingCode = @mvarBookingCode, FOC = @mvarFOC, GUID = @mvarGUID, DiaDiemMa = @mvarDiaDiemMa,
        Source = @mvarSource, EventType = @mvarEventType, EventMarket = @mvarEventMarket
    WHERE ID = @mvarID
GO
-- The event's SET goods item is found again by the event's GUID (frmFOEvents).
CREATE PROCEDURE [dbo].[DMUC_CHHangHoaDichVu_Update_GUID] @mvarID int, @mvarEventGUID uniqueidentifier AS
    UPDATE [dbo].[DMUC_CHHangHoaDichVu] SET EventGUID = @mvarEventGUID WHERE ID = @mvarID
GO
-- Set menu of a banquet event: the goods (IDChild) under the event's SET item (Parent) (DATA_FOSetMenu_Cls/_Coll, 5 columns).
CREATE TABLE [dbo].[DATA_FOSetMenu] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0, [ParentGUID] uniqueidentifier NULL, [IDChild] int NOT NULL DEFAULT 0, [GUIDChild] uniqueidentifier NULL
)
GO
CREATE PROCEDURE [dbo].[DATA_FOSetMenu_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, ParentGUID, IDChild, GUIDChild FROM [dbo].[DATA_FOSetMenu] WHERE Parent = @mvarParent ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOSetMenu_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarParentGUID uniqueidentifier, @mvarIDChild int,
    @mvarGUIDChild uniqueidentifier AS
BEGIN
    INSERT INTO [dbo].[DATA_FOSetMenu] (Parent, ParentGUID, IDChild, GUIDChild) VALUES (@mvarParent, @mvarParentGUID, @mvarIDChild, @mvarGUIDChild)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOSetMenu_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOSetMenu] WHERE ID = @mvarID
GO
-- Report templates of the event prints, looked up by their encrypted Title (frmFOEvents.GetFileNameReports).
CREATE TABLE [dbo].[DATA_FOFile] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Title] nvarchar(255) NOT NULL DEFAULT N'', [Image] varbinary(max) NULL
)
GO
-- Deposits of a banquet event (DATA_FOEventDeposite_Cls/_Coll, 16 columns).
CREATE TABLE [dbo].[DATA_FOEventDeposite] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0, [GUID] uniqueidentifier NOT NULL DEFAULT NEWID(),
    [ParentGUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000', [NgayThang] datetime NOT NULL DEFAULT '1900-01-01',
    [NguoiDat] nvarchar(255) NOT NULL DEFAULT N'', [CMT] nvarchar(50) NOT NULL DEFAULT N'', [SoTien] float NOT NULL DEFAULT 0,
    [PaymentBy] nvarchar(50) NOT NULL DEFAULT N'', [GhiChu] nvarchar(255) NOT NULL DEFAULT N'', [GhiChu2] nvarchar(255) NOT NULL DEFAULT N'',
    [FlagType] int NOT NULL DEFAULT 0, [NguoiDung] int NOT NULL DEFAULT 0, [TGTN] datetime NOT NULL DEFAULT '1900-01-01',
    [NguoiDung2] int NOT NULL DEFAULT 0, [TGTN2] datetime NOT NULL DEFAULT '1900-01-01'
)
GO
CREATE PROCEDURE [dbo].[DATA_FOEventDeposite_Load] @mvarID int AS
    SELECT ID, Parent, GUID, ParentGUID, NgayThang, NguoiDat, CMT, SoTien, PaymentBy, GhiChu, GhiChu2, FlagType, NguoiDung, TGTN, NguoiDung2, TGTN2
    FROM [dbo].[DATA_FOEventDeposite] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOEventDeposite_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, GUID, ParentGUID, NgayThang, NguoiDat, CMT, SoTien, PaymentBy, GhiChu, GhiChu2, FlagType, NguoiDung, TGTN, NguoiDung2, TGTN2
    FROM [dbo].[DATA_FOEventDeposite] WHERE Parent = @mvarParent ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOEventDeposite_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarGUID uniqueidentifier, @mvarParentGUID uniqueidentifier,
    @mvarNgayThang datetime, @mvarNguoiDat nvarchar(255), @mvarCMT nvarchar(50), @mvarSoTien float, @mvarPaymentBy nvarchar(50),
    @mvarGhiChu nvarchar(255), @mvarGhiChu2 nvarchar(255), @mvarFlagType int, @mvarNguoiDung int, @mvarTGTN datetime,
    @mvarNguoiDung2 int, @mvarTGTN2 datetime AS
BEGIN
    INSERT INTO [dbo].[DATA_FOEventDeposite] (Parent, GUID, ParentGUID, NgayThang, NguoiDat, CMT, SoTien, PaymentBy, GhiChu, GhiChu2, FlagType,
        NguoiDung, TGTN, NguoiDung2, TGTN2)
    VALUES (@mvarParent, @mvarGUID, @mvarParentGUID, @mvarNgayThang, @mvarNguoiDat, @mvarCMT, @mvarSoTien, @mvarPaymentBy, @mvarGhiChu,
        @mvarGhiChu2, @mvarFlagType, @mvarNguoiDung, @mvarTGTN, @mvarNguoiDung2, @mvarTGTN2)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOEventDeposite_Update] @mvarID int, @mvarParent int, @mvarGUID uniqueidentifier, @mvarParentGUID uniqueidentifier,
    @mvarNgayThang datetime, @mvarNguoiDat nvarchar(255), @mvarCMT nvarchar(50), @mvarSoTien float, @mvarPaymentBy nvarchar(50),
    @mvarGhiChu nvarchar(255), @mvarGhiChu2 nvarchar(255), @mvarFlagType int, @mvarNguoiDung int, @mvarTGTN datetime,
    @mvarNguoiDung2 int, @mvarTGTN2 datetime AS
    UPDATE [dbo].[DATA_FOEventDeposite] SET Parent = @mvarParent, GUID = @mvarGUID, ParentGUID = @mvarParentGUID, NgayThang = @mvarNgayThang,
        NguoiDat = @mvarNguoiDat, CMT = @mvarCMT, SoTien = @mvarSoTien, PaymentBy = @mvarPaymentBy, GhiChu = @mvarGhiChu, GhiChu2 = @mvarGhiChu2,
        FlagType = @mvarFlagType, NguoiDung = @mvarNguoiDung, TGTN = @mvarTGTN, NguoiDung2 = @mvarNguoiDung2, TGTN2 = @mvarTGTN2 WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOEventDeposite_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOEventDeposite] WHERE ID = @mvarID
GO
