-- 022_BFOInHouseRoom05: stays (DATA_FOTransactRooms), their nightly rates and extra charges, the look-ups a stay loads,
-- and the procedures of the jobs brought up (stay record, light and full stay lists, occupied rooms, field updaters).
-- Column order of each reader is the order the loaders read (see BFOInHouseRoom.10.vb GetObject, BFOColInHouseMini.4.vb).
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
-- Occupied rooms between two dates (BFOColInHouseCheckRoomVacant): 0 ID, 1 Room, 2 RoomType; reservations and checked-in stays.
CREATE PROCEDURE [dbo].[DATA_FOTransactionRoomsLoadRoomOccupied] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Room, RoomType FROM [dbo].[DATA_FOTransactRooms]
    WHERE Status IN (0, 1) AND Room > 0 AND ArrivalDate < @mvarNgayCuoi AND DepartureDate > @mvarNgayDau
    ORDER BY ID
GO
-- Light stay layout (BFOInHouseMini / BFOColInHouseMini, 74 columns, BFOColInHouseMini.4.vb GetObject), one inline function for all its loaders.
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
        GhiChu, NgayThang, KieuNgay, TuNgay, DenNgay, AutoPost FROM [dbo].[DATA_FOExtraCharge] WHERE InHouse = @mvarInHouse ORDER BY ID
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
