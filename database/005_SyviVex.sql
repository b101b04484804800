-- 005 SyviVex: the hotel options (BLColHotelOptions) and the company/agent discount agreements (BLHDiscountComAgent).
-- Option ID = SOLVIZASystemConstDefine.SystemOptions; the program reads them by position in ID order (Item(n) = ID n + 1),
-- so the seed rows are IDs 1..57 without gaps: 5 LTSP (long-stay split on when > 0), 22 TimeToChangePMHousekeeping ("HH:MM"),
-- 57 TimeToCheckOut (hour).
CREATE TABLE [dbo].[DMUC_CHHotelOptions] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Ten] nvarchar(100) NOT NULL DEFAULT N'',
    [GiaTri] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHHotelOptions_Load_All] AS
BEGIN
    SELECT ID, Ten, GiaTri FROM [dbo].[DMUC_CHHotelOptions] ORDER BY ID
END
GO
CREATE TABLE [dbo].[DATA_HDiscountComAgent] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Company] int NOT NULL DEFAULT 0,
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [MiniBar] float NOT NULL DEFAULT 0,
    [Laundry] float NOT NULL DEFAULT 0,
    [SoNgayO] int NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DATA_HDiscountComAgent_LoadLastMiniBar] @mvarCompany int AS
BEGIN
    SELECT TOP 1 MiniBar FROM [dbo].[DATA_HDiscountComAgent] WHERE Company = @mvarCompany ORDER BY NgayThang DESC, ID DESC
END
GO
CREATE PROCEDURE [dbo].[DATA_HDiscountComAgent_LoadLastLaundrySoNgayO] @mvarCompany int, @mvarSoNgayO int AS
BEGIN
    SELECT TOP 1 Laundry FROM [dbo].[DATA_HDiscountComAgent] WHERE Company = @mvarCompany AND SoNgayO <= @mvarSoNgayO
    ORDER BY NgayThang DESC, SoNgayO DESC, ID DESC
END
GO
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'UserDefault', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'TienTeNgamDinh', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'ChongLenThue', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'NhaHangNgamDinh', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'LTSP', N'1')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'NightAuditorType', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'NightAuditorTime', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'TimeDelayNoShow', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'VATChargeFactor', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'ServicesChargeFactor', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'ArrivalDefaultAdd', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'NightStay', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'ExtraBed', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'TimeDelayForServe', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'MinibarIncludeVAT', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'LaundryInculdeVAT', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'OtherServicesIncludeVAT', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'MinibarMustInputDetailItems', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'LaundryMustInputDetailsItems', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'RoomChargeIncludedVATAndSC', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'CheckVATInvoiceWhenCheckOut', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'TimeToChangePMHousekeeping', N'14:00')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'AutomaticSendEmail', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'EmailAddress', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'EmailAltertive', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'TimeToSendEmail', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'SMTPDefault', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'EmailFrom', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'AR_InputeVoucherCityLedger', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'AR_CheckDateWhenInput', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'FO_AutoUpdateGuest', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'FO_InputDescriptionForCancelReservation', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'CheckLimitCityLedger', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'AutomacticApplyVATChargeFB', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'AutomacticApplyServiceChargeFB', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'DefaultCurrencyAtFB', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'DefaultCurrencyAtOtherOutlet', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'PrintResgistrationCardWhenWlakIN', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'TotalFloor', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'TotalRoomInFloor', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'FloorStartRoom', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'GridHeight', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'GridWidth', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'AllowedChangeArrivalDate', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'AllowedChangeDepartureDate', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'ShowPlanByFloor', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'AutoCancelCutOfDate', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'AutoInputVoucherNumber', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'LaundryIncludeSC', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'MinibarIncludedSC', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'OtherServiceIncludeSC', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'VoucherMinibarRequireNumber', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'VoucherLaundryRequireNumber', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'VoucherOtherRequireNumber', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'RebateRequireNumber', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'AutoChargeLateCO', N'0')
INSERT INTO [dbo].[DMUC_CHHotelOptions] (Ten, GiaTri) VALUES (N'TimeToCheckOut', N'12')
GO
