-- 023_LaundryDry: housekeeping and laundry. Every procedure is TableName & suffix as the classes
-- build it (BHSKPQuanAoGiatLa, BFOGiaoDichQAGL, BFOChiTietGiaoDichQAGL, BHSKPLostFound, BHSKBlockRooms,
-- BHSKRoomStatus, BHSKSupervisorCheckList, BHSKDetailSupuvisorCheckList and their collections); the
-- readers take the columns in the order of each table below (ID first). Rooms are DMUC_FOPhong (002),
-- conditions DMUC_CHTinhTrang (BLData60: 1 OK, 3 OOO, 4 OOS).
-- laundry price list: one garment with its laundry / dry cleaning / pressing prices in VND and USD
CREATE TABLE [dbo].[DMUC_HSKPQuanAoGiatLa] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [TenNN] nvarchar(255) NOT NULL DEFAULT N'',
    [LaundryVND] float NOT NULL DEFAULT 0,
    [LaundryUSD] float NOT NULL DEFAULT 0,
    [DryCleaningVND] float NOT NULL DEFAULT 0,
    [DryCleaningUSD] float NOT NULL DEFAULT 0,
    [PressingOnlyVND] float NOT NULL DEFAULT 0,
    [PressingOnlyUSD] float NOT NULL DEFAULT 0,
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N'',
    [FlagType] int NOT NULL DEFAULT 0,
    [Status] int NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DMUC_HSKPQuanAoGiatLa_Load] @mvarID int AS
    SELECT ID, Parent, Ma, Ten, TenNN, LaundryVND, LaundryUSD, DryCleaningVND, DryCleaningUSD, PressingOnlyVND, PressingOnlyUSD, GhiChu, FlagType, Status FROM [dbo].[DMUC_HSKPQuanAoGiatLa] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_HSKPQuanAoGiatLa_Load_All] AS
    SELECT ID, Parent, Ma, Ten, TenNN, LaundryVND, LaundryUSD, DryCleaningVND, DryCleaningUSD, PressingOnlyVND, PressingOnlyUSD, GhiChu, FlagType, Status FROM [dbo].[DMUC_HSKPQuanAoGiatLa] ORDER BY Ma
GO
CREATE PROCEDURE [dbo].[DMUC_HSKPQuanAoGiatLa_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, Ma, Ten, TenNN, LaundryVND, LaundryUSD, DryCleaningVND, DryCleaningUSD, PressingOnlyVND, PressingOnlyUSD, GhiChu, FlagType, Status FROM [dbo].[DMUC_HSKPQuanAoGiatLa] WHERE Parent = @mvarParent ORDER BY Ma
GO
CREATE PROCEDURE [dbo].[DMUC_HSKPQuanAoGiatLa_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarTenNN nvarchar(255), @mvarLaundryVND float, @mvarLaundryUSD float, @mvarDryCleaningVND float, @mvarDryCleaningUSD float, @mvarPressingOnlyVND float, @mvarPressingOnlyUSD float, @mvarGhiChu nvarchar(255), @mvarFlagType int, @mvarStatus int AS
BEGIN
    INSERT INTO [dbo].[DMUC_HSKPQuanAoGiatLa] (Parent, Ma, Ten, TenNN, LaundryVND, LaundryUSD, DryCleaningVND, DryCleaningUSD, PressingOnlyVND, PressingOnlyUSD, GhiChu, FlagType, Status)
    VALUES (@mvarParent, @mvarMa, @mvarTen, @mvarTenNN, @mvarLaundryVND, @mvarLaundryUSD, @mvarDryCleaningVND, @mvarDryCleaningUSD, @mvarPressingOnlyVND, @mvarPressingOnlyUSD, @mvarGhiChu, @mvarFlagType, @mvarStatus)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_HSKPQuanAoGiatLa_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarTenNN nvarchar(255), @mvarLaundryVND float, @mvarLaundryUSD float, @mvarDryCleaningVND float, @mvarDryCleaningUSD float, @mvarPressingOnlyVND float, @mvarPressingOnlyUSD float, @mvarGhiChu nvarchar(255), @mvarFlagType int, @mvarStatus int AS
    UPDATE [dbo].[DMUC_HSKPQuanAoGiatLa] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen, TenNN = @mvarTenNN, LaundryVND = @mvarLaundryVND, LaundryUSD = @mvarLaundryUSD, DryCleaningVND = @mvarDryCleaningVND, DryCleaningUSD = @mvarDryCleaningUSD, PressingOnlyVND = @mvarPressingOnlyVND, PressingOnlyUSD = @mvarPressingOnlyUSD, GhiChu = @mvarGhiChu, FlagType = @mvarFlagType, Status = @mvarStatus WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_HSKPQuanAoGiatLa_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_HSKPQuanAoGiatLa] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_HSKPQuanAoGiatLa_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DMUC_HSKPQuanAoGiatLa] WHERE Parent = @mvarParent
GO
CREATE PROCEDURE [dbo].[DMUC_HSKPQuanAoGiatLa_Load_ByMa] @mvarMa nvarchar(50) AS
    SELECT ID, Parent, Ma, Ten, TenNN, LaundryVND, LaundryUSD, DryCleaningVND, DryCleaningUSD, PressingOnlyVND, PressingOnlyUSD, GhiChu, FlagType, Status FROM [dbo].[DMUC_HSKPQuanAoGiatLa] WHERE Ma = @mvarMa
GO
-- laundry vouchers: Parent = the stay (DATA_FOTransactRooms.ID), Guest = the guest
CREATE TABLE [dbo].[DATA_GiaoDichQuanAoGiatLa] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [So] nvarchar(50) NOT NULL DEFAULT N'',
    [ThanhTien] float NOT NULL DEFAULT 0,
    [TyLeGiamTru] float NOT NULL DEFAULT 0,
    [SoTienGiamTru] float NOT NULL DEFAULT 0,
    [TongSoTien] float NOT NULL DEFAULT 0,
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N'',
    [NguoiDung] int NOT NULL DEFAULT 0,
    [CapDo] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT GETDATE(),
    [Guest] int NOT NULL DEFAULT 0,
    [FreeCharge] bit NOT NULL DEFAULT 0,
    [Status] int NOT NULL DEFAULT 0,
    [ServicesCharge] float NOT NULL DEFAULT 0,
    [VATCharge] float NOT NULL DEFAULT 0,
    [NightAuditorRun] int NOT NULL DEFAULT 0,
    [TongVND] float NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichQuanAoGiatLa_Load] @mvarID int AS
    SELECT ID, Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun, TongVND FROM [dbo].[DATA_GiaoDichQuanAoGiatLa] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichQuanAoGiatLa_Load_All] AS
    SELECT ID, Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun, TongVND FROM [dbo].[DATA_GiaoDichQuanAoGiatLa] ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichQuanAoGiatLa_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun, TongVND FROM [dbo].[DATA_GiaoDichQuanAoGiatLa] WHERE Parent = @mvarParent ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichQuanAoGiatLa_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarNgayThang datetime, @mvarSo nvarchar(50), @mvarThanhTien float, @mvarTyLeGiamTru float, @mvarSoTienGiamTru float, @mvarTongSoTien float, @mvarGhiChu nvarchar(255), @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime, @mvarGuest int, @mvarFreeCharge bit, @mvarStatus int, @mvarServicesCharge float, @mvarVATCharge float, @mvarNightAuditorRun int, @mvarTongVND float AS
BEGIN
    INSERT INTO [dbo].[DATA_GiaoDichQuanAoGiatLa] (Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun, TongVND)
    VALUES (@mvarParent, @mvarNgayThang, @mvarSo, @mvarThanhTien, @mvarTyLeGiamTru, @mvarSoTienGiamTru, @mvarTongSoTien, @mvarGhiChu, @mvarNguoiDung, @mvarCapDo, @mvarTGTN, @mvarGuest, @mvarFreeCharge, @mvarStatus, @mvarServicesCharge, @mvarVATCharge, @mvarNightAuditorRun, @mvarTongVND)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichQuanAoGiatLa_Update] @mvarID int, @mvarParent int, @mvarNgayThang datetime, @mvarSo nvarchar(50), @mvarThanhTien float, @mvarTyLeGiamTru float, @mvarSoTienGiamTru float, @mvarTongSoTien float, @mvarGhiChu nvarchar(255), @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime, @mvarGuest int, @mvarFreeCharge bit, @mvarStatus int, @mvarServicesCharge float, @mvarVATCharge float, @mvarNightAuditorRun int, @mvarTongVND float AS
    UPDATE [dbo].[DATA_GiaoDichQuanAoGiatLa] SET Parent = @mvarParent, NgayThang = @mvarNgayThang, So = @mvarSo, ThanhTien = @mvarThanhTien, TyLeGiamTru = @mvarTyLeGiamTru, SoTienGiamTru = @mvarSoTienGiamTru, TongSoTien = @mvarTongSoTien, GhiChu = @mvarGhiChu, NguoiDung = @mvarNguoiDung, CapDo = @mvarCapDo, TGTN = @mvarTGTN, Guest = @mvarGuest, FreeCharge = @mvarFreeCharge, Status = @mvarStatus, ServicesCharge = @mvarServicesCharge, VATCharge = @mvarVATCharge, NightAuditorRun = @mvarNightAuditorRun, TongVND = @mvarTongVND WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichQuanAoGiatLa_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_GiaoDichQuanAoGiatLa] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichQuanAoGiatLa_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_GiaoDichQuanAoGiatLa] WHERE Parent = @mvarParent
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichQuanAoGiatLa_Load_BySo] @mvarSo nvarchar(50) AS
    SELECT ID, Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun, TongVND FROM [dbo].[DATA_GiaoDichQuanAoGiatLa] WHERE So = @mvarSo ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichQuanAoGiatLa_Load_LikeSo] @mvarSo nvarchar(50) AS
    SELECT ID, Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun, TongVND FROM [dbo].[DATA_GiaoDichQuanAoGiatLa] WHERE So LIKE N'%' + @mvarSo + N'%' ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichQuanAoGiatLa_Load_ByParentTypeCharge] @mvarParent int, @mvarTypeCharge int AS
    SELECT ID, Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun, TongVND FROM [dbo].[DATA_GiaoDichQuanAoGiatLa] WHERE Parent = @mvarParent AND FreeCharge = @mvarTypeCharge ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichQuanAoGiatLa_Load_ByParentAndDate] @mvarParent int, @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun, TongVND FROM [dbo].[DATA_GiaoDichQuanAoGiatLa] WHERE Parent = @mvarParent AND NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichQuanAoGiatLa_Load_ByNgayThang] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun, TongVND FROM [dbo].[DATA_GiaoDichQuanAoGiatLa] WHERE NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichQuanAoGiatLa_Load_ByNgayThangFreeCharge] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun, TongVND FROM [dbo].[DATA_GiaoDichQuanAoGiatLa] WHERE FreeCharge = 1 AND NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichQuanAoGiatLa_Load_ByNgayThangCharge] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun, TongVND FROM [dbo].[DATA_GiaoDichQuanAoGiatLa] WHERE FreeCharge = 0 AND NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichQuanAoGiatLa_CountFreeChargeByDate] @mvarNgayCuoi datetime, @mvarNgayDau datetime AS
    SELECT COUNT(*) FROM [dbo].[DATA_GiaoDichQuanAoGiatLa] WHERE FreeCharge = 1 AND NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi)
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichQuanAoGiatLa_RoutingFromFO] @mvarID int, @mvarParent int, @mvarNguoiDung int AS
    UPDATE [dbo].[DATA_GiaoDichQuanAoGiatLa] SET Parent = @mvarParent, NguoiDung = @mvarNguoiDung, TGTN = GETDATE() WHERE ID = @mvarID
GO
-- laundry voucher lines: Parent = the voucher, HangHoa = the garment, FlagType 0 laundry, 1 dry cleaning, 2 pressing
CREATE TABLE [dbo].[DATA_FOChiTietGiaoDichLaundry] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [HangHoa] int NOT NULL DEFAULT 0,
    [SoLuong] float NOT NULL DEFAULT 0,
    [DonGia] float NOT NULL DEFAULT 0,
    [ThanhTien] float NOT NULL DEFAULT 0,
    [FlagType] int NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DATA_FOChiTietGiaoDichLaundry_Load] @mvarID int AS
    SELECT ID, Parent, HangHoa, SoLuong, DonGia, ThanhTien, FlagType FROM [dbo].[DATA_FOChiTietGiaoDichLaundry] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOChiTietGiaoDichLaundry_Load_All] AS
    SELECT ID, Parent, HangHoa, SoLuong, DonGia, ThanhTien, FlagType FROM [dbo].[DATA_FOChiTietGiaoDichLaundry] ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOChiTietGiaoDichLaundry_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, HangHoa, SoLuong, DonGia, ThanhTien, FlagType FROM [dbo].[DATA_FOChiTietGiaoDichLaundry] WHERE Parent = @mvarParent ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOChiTietGiaoDichLaundry_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarHangHoa int, @mvarSoLuong float, @mvarDonGia float, @mvarThanhTien float, @mvarFlagType int AS
BEGIN
    INSERT INTO [dbo].[DATA_FOChiTietGiaoDichLaundry] (Parent, HangHoa, SoLuong, DonGia, ThanhTien, FlagType)
    VALUES (@mvarParent, @mvarHangHoa, @mvarSoLuong, @mvarDonGia, @mvarThanhTien, @mvarFlagType)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOChiTietGiaoDichLaundry_Update] @mvarID int, @mvarParent int, @mvarHangHoa int, @mvarSoLuong float, @mvarDonGia float, @mvarThanhTien float, @mvarFlagType int AS
    UPDATE [dbo].[DATA_FOChiTietGiaoDichLaundry] SET Parent = @mvarParent, HangHoa = @mvarHangHoa, SoLuong = @mvarSoLuong, DonGia = @mvarDonGia, ThanhTien = @mvarThanhTien, FlagType = @mvarFlagType WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOChiTietGiaoDichLaundry_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOChiTietGiaoDichLaundry] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOChiTietGiaoDichLaundry_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_FOChiTietGiaoDichLaundry] WHERE Parent = @mvarParent
GO
-- lost and found register
CREATE TABLE [dbo].[DATA_HSKPLostFound] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [InRoom] bit NOT NULL DEFAULT 0,
    [Location] nvarchar(255) NOT NULL DEFAULT N'',
    [Code] nvarchar(50) NOT NULL DEFAULT N'',
    [Description] nvarchar(255) NOT NULL DEFAULT N'',
    [FounderName] nvarchar(255) NOT NULL DEFAULT N'',
    [FounderPos] nvarchar(255) NOT NULL DEFAULT N'',
    [FounderDept] nvarchar(255) NOT NULL DEFAULT N'',
    [ReturnedDate] datetime NOT NULL DEFAULT '1900-01-01',
    [ClaimantIDCard] nvarchar(255) NOT NULL DEFAULT N'',
    [WitnessedFO] nvarchar(255) NOT NULL DEFAULT N'',
    [WitnessesHSK] nvarchar(255) NOT NULL DEFAULT N'',
    [Guest] int NOT NULL DEFAULT 0,
    [GuestName] nvarchar(255) NOT NULL DEFAULT N'',
    [Status] int NOT NULL DEFAULT 0,
    [FlagType] int NOT NULL DEFAULT 0,
    [NguoiDung] int NOT NULL DEFAULT 0,
    [CapDo] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT GETDATE(),
    [NguoiDung2] int NOT NULL DEFAULT 0,
    [TGTN2] datetime NOT NULL DEFAULT '1900-01-01',
    [ClaimantName] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DATA_HSKPLostFound_Load] @mvarID int AS
    SELECT ID, Parent, NgayThang, InRoom, Location, Code, Description, FounderName, FounderPos, FounderDept, ReturnedDate, ClaimantIDCard, WitnessedFO, WitnessesHSK, Guest, GuestName, Status, FlagType, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2, ClaimantName FROM [dbo].[DATA_HSKPLostFound] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_HSKPLostFound_Load_All] AS
    SELECT ID, Parent, NgayThang, InRoom, Location, Code, Description, FounderName, FounderPos, FounderDept, ReturnedDate, ClaimantIDCard, WitnessedFO, WitnessesHSK, Guest, GuestName, Status, FlagType, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2, ClaimantName FROM [dbo].[DATA_HSKPLostFound] ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKPLostFound_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, NgayThang, InRoom, Location, Code, Description, FounderName, FounderPos, FounderDept, ReturnedDate, ClaimantIDCard, WitnessedFO, WitnessesHSK, Guest, GuestName, Status, FlagType, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2, ClaimantName FROM [dbo].[DATA_HSKPLostFound] WHERE Parent = @mvarParent ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKPLostFound_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarNgayThang datetime, @mvarInRoom bit, @mvarLocation nvarchar(255), @mvarCode nvarchar(50), @mvarDescription nvarchar(255), @mvarFounderName nvarchar(255), @mvarFounderPos nvarchar(255), @mvarFounderDept nvarchar(255), @mvarReturnedDate datetime, @mvarClaimantIDCard nvarchar(255), @mvarWitnessedFO nvarchar(255), @mvarWitnessesHSK nvarchar(255), @mvarGuest int, @mvarGuestName nvarchar(255), @mvarStatus int, @mvarFlagType int, @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime, @mvarClaimantName nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DATA_HSKPLostFound] (Parent, NgayThang, InRoom, Location, Code, Description, FounderName, FounderPos, FounderDept, ReturnedDate, ClaimantIDCard, WitnessedFO, WitnessesHSK, Guest, GuestName, Status, FlagType, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2, ClaimantName)
    VALUES (@mvarParent, @mvarNgayThang, @mvarInRoom, @mvarLocation, @mvarCode, @mvarDescription, @mvarFounderName, @mvarFounderPos, @mvarFounderDept, @mvarReturnedDate, @mvarClaimantIDCard, @mvarWitnessedFO, @mvarWitnessesHSK, @mvarGuest, @mvarGuestName, @mvarStatus, @mvarFlagType, @mvarNguoiDung, @mvarCapDo, @mvarTGTN, @mvarNguoiDung2, @mvarTGTN2, @mvarClaimantName)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_HSKPLostFound_Update] @mvarID int, @mvarParent int, @mvarNgayThang datetime, @mvarInRoom bit, @mvarLocation nvarchar(255), @mvarCode nvarchar(50), @mvarDescription nvarchar(255), @mvarFounderName nvarchar(255), @mvarFounderPos nvarchar(255), @mvarFounderDept nvarchar(255), @mvarReturnedDate datetime, @mvarClaimantIDCard nvarchar(255), @mvarWitnessedFO nvarchar(255), @mvarWitnessesHSK nvarchar(255), @mvarGuest int, @mvarGuestName nvarchar(255), @mvarStatus int, @mvarFlagType int, @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime, @mvarClaimantName nvarchar(255) AS
    UPDATE [dbo].[DATA_HSKPLostFound] SET Parent = @mvarParent, NgayThang = @mvarNgayThang, InRoom = @mvarInRoom, Location = @mvarLocation, Code = @mvarCode, Description = @mvarDescription, FounderName = @mvarFounderName, FounderPos = @mvarFounderPos, FounderDept = @mvarFounderDept, ReturnedDate = @mvarReturnedDate, ClaimantIDCard = @mvarClaimantIDCard, WitnessedFO = @mvarWitnessedFO, WitnessesHSK = @mvarWitnessesHSK, Guest = @mvarGuest, GuestName = @mvarGuestName, Status = @mvarStatus, FlagType = @mvarFlagType, NguoiDung = @mvarNguoiDung, CapDo = @mvarCapDo, TGTN = @mvarTGTN, NguoiDung2 = @mvarNguoiDung2, TGTN2 = @mvarTGTN2, ClaimantName = @mvarClaimantName WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_HSKPLostFound_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_HSKPLostFound] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_HSKPLostFound_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_HSKPLostFound] WHERE Parent = @mvarParent
GO
-- rooms blocked out of order (TinhTrang 3) or out of service (4) from DateFrom to DateTo; Status 0 block, 1 unblock
CREATE TABLE [dbo].[DATA_HSKBlockRooms] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Room] int NOT NULL DEFAULT 0,
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [DateFrom] datetime NOT NULL DEFAULT '1900-01-01',
    [DateTo] datetime NOT NULL DEFAULT '1900-01-01',
    [TinhTrang] int NOT NULL DEFAULT 0,
    [Remark] nvarchar(255) NOT NULL DEFAULT N'',
    [NguoiDung] int NOT NULL DEFAULT 0,
    [CapDo] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT GETDATE(),
    [FlagType] int NOT NULL DEFAULT 0,
    [Status] int NOT NULL DEFAULT 0,
    [OnlyReservation] bit NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_Load] @mvarID int AS
    SELECT ID, Parent, Room, NgayThang, DateFrom, DateTo, TinhTrang, Remark, NguoiDung, CapDo, TGTN, FlagType, Status, OnlyReservation FROM [dbo].[DATA_HSKBlockRooms] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_Load_All] AS
    SELECT ID, Parent, Room, NgayThang, DateFrom, DateTo, TinhTrang, Remark, NguoiDung, CapDo, TGTN, FlagType, Status, OnlyReservation FROM [dbo].[DATA_HSKBlockRooms] ORDER BY DateFrom, ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, Room, NgayThang, DateFrom, DateTo, TinhTrang, Remark, NguoiDung, CapDo, TGTN, FlagType, Status, OnlyReservation FROM [dbo].[DATA_HSKBlockRooms] WHERE Parent = @mvarParent ORDER BY DateFrom, ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarRoom int, @mvarNgayThang datetime, @mvarDateFrom datetime, @mvarDateTo datetime, @mvarTinhTrang int, @mvarRemark nvarchar(255), @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime, @mvarFlagType int, @mvarStatus int, @mvarOnlyReservation bit AS
BEGIN
    INSERT INTO [dbo].[DATA_HSKBlockRooms] (Parent, Room, NgayThang, DateFrom, DateTo, TinhTrang, Remark, NguoiDung, CapDo, TGTN, FlagType, Status, OnlyReservation)
    VALUES (@mvarParent, @mvarRoom, @mvarNgayThang, @mvarDateFrom, @mvarDateTo, @mvarTinhTrang, @mvarRemark, @mvarNguoiDung, @mvarCapDo, @mvarTGTN, @mvarFlagType, @mvarStatus, @mvarOnlyReservation)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_Update] @mvarID int, @mvarParent int, @mvarRoom int, @mvarNgayThang datetime, @mvarDateFrom datetime, @mvarDateTo datetime, @mvarTinhTrang int, @mvarRemark nvarchar(255), @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime, @mvarFlagType int, @mvarStatus int, @mvarOnlyReservation bit AS
    UPDATE [dbo].[DATA_HSKBlockRooms] SET Parent = @mvarParent, Room = @mvarRoom, NgayThang = @mvarNgayThang, DateFrom = @mvarDateFrom, DateTo = @mvarDateTo, TinhTrang = @mvarTinhTrang, Remark = @mvarRemark, NguoiDung = @mvarNguoiDung, CapDo = @mvarCapDo, TGTN = @mvarTGTN, FlagType = @mvarFlagType, Status = @mvarStatus, OnlyReservation = @mvarOnlyReservation WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_HSKBlockRooms] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_HSKBlockRooms] WHERE Parent = @mvarParent
GO
CREATE PROCEDURE [dbo].[DATA_HSKP_GetStatus] @mvarRoomID int, @mvarNgayThang datetime, @mvarStatus int AS
    SELECT ID, Parent, Room, NgayThang, DateFrom, DateTo, TinhTrang, Remark, NguoiDung, CapDo, TGTN, FlagType, Status, OnlyReservation FROM [dbo].[DATA_HSKBlockRooms] WHERE Room = @mvarRoomID AND Status = @mvarStatus AND DateFrom <= @mvarNgayThang AND DateTo >= @mvarNgayThang
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_CheckExist] @mvarRoomID int, @mvarFromDate datetime, @mvarToDate datetime, @mvarStatus int AS
    SELECT ID, Parent, Room, NgayThang, DateFrom, DateTo, TinhTrang, Remark, NguoiDung, CapDo, TGTN, FlagType, Status, OnlyReservation FROM [dbo].[DATA_HSKBlockRooms] WHERE Room = @mvarRoomID AND Status = @mvarStatus AND DateFrom <= @mvarToDate AND DateTo >= @mvarFromDate
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_UpdateStatus] @mvarID int, @mvarNguoiDung int, @mvarStatus int AS
    UPDATE [dbo].[DATA_HSKBlockRooms] SET Status = @mvarStatus, NguoiDung = @mvarNguoiDung, TGTN = GETDATE() WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_GetOOOs] @mvarNgayThang datetime, @mvarRoomType int AS
    SELECT COUNT(*) FROM [dbo].[DATA_HSKBlockRooms] AS B INNER JOIN [dbo].[DMUC_FOPhong] AS P ON B.Room = P.ID WHERE B.TinhTrang = 3 AND B.Status = 0 AND B.DateFrom <= @mvarNgayThang AND B.DateTo >= @mvarNgayThang AND (@mvarRoomType = 0 OR P.Loai = @mvarRoomType)
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_GetOOSs] @mvarNgayThang datetime, @mvarRoomType int AS
    SELECT COUNT(*) FROM [dbo].[DATA_HSKBlockRooms] AS B INNER JOIN [dbo].[DMUC_FOPhong] AS P ON B.Room = P.ID WHERE B.TinhTrang = 4 AND B.Status = 0 AND B.DateFrom <= @mvarNgayThang AND B.DateTo >= @mvarNgayThang AND (@mvarRoomType = 0 OR P.Loai = @mvarRoomType)
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_GetOOOs_OOSs] @mvarNgayThang datetime, @mvarRoomType int AS
    SELECT COUNT(*) FROM [dbo].[DATA_HSKBlockRooms] AS B INNER JOIN [dbo].[DMUC_FOPhong] AS P ON B.Room = P.ID WHERE B.Status = 0 AND B.DateFrom <= @mvarNgayThang AND B.DateTo >= @mvarNgayThang AND (@mvarRoomType = 0 OR P.Loai = @mvarRoomType)
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_GetOOOAndOOSBySoPhong] @mvarNgayThang datetime, @mvarSoPhong nvarchar(20) AS
BEGIN
    DECLARE @nTinhTrang int
    SET @nTinhTrang = 1
    SELECT TOP 1 @nTinhTrang = B.TinhTrang FROM [dbo].[DATA_HSKBlockRooms] AS B INNER JOIN [dbo].[DMUC_FOPhong] AS P ON B.Room = P.ID
        WHERE P.So = @mvarSoPhong AND B.Status = 0 AND B.DateFrom <= @mvarNgayThang AND B.DateTo >= @mvarNgayThang ORDER BY B.ID DESC
    SELECT @nTinhTrang
END
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_GetOOOAndOOSBySoPhong_retTable] @mvarNgayDau datetime, @mvarNgayCuoi datetime, @mvarSoPhong nvarchar(50) AS
    SELECT B.ID, B.Room, P.So, B.DateFrom, B.DateTo, B.TinhTrang, DATEDIFF(day, B.DateFrom, B.DateTo) + 1 AS SoNgay FROM [dbo].[DATA_HSKBlockRooms] AS B INNER JOIN [dbo].[DMUC_FOPhong] AS P ON B.Room = P.ID WHERE P.So = @mvarSoPhong AND B.Status = 0 AND B.DateFrom <= @mvarNgayCuoi AND B.DateTo >= @mvarNgayDau ORDER BY B.DateFrom
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_Load_ByNgayThangANDStatus] @mvarNgayThang datetime, @mvarStatus int AS
    SELECT ID, Parent, Room, NgayThang, DateFrom, DateTo, TinhTrang, Remark, NguoiDung, CapDo, TGTN, FlagType, Status, OnlyReservation FROM [dbo].[DATA_HSKBlockRooms] WHERE Status = @mvarStatus AND DateFrom <= @mvarNgayThang AND DateTo >= @mvarNgayThang ORDER BY DateFrom, ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_Load_ByNgayThang] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, Room, NgayThang, DateFrom, DateTo, TinhTrang, Remark, NguoiDung, CapDo, TGTN, FlagType, Status, OnlyReservation FROM [dbo].[DATA_HSKBlockRooms] WHERE NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_Load_ByDateToANDStatus] @mvarDateTo datetime, @mvarStatus int AS
    SELECT ID, Parent, Room, NgayThang, DateFrom, DateTo, TinhTrang, Remark, NguoiDung, CapDo, TGTN, FlagType, Status, OnlyReservation FROM [dbo].[DATA_HSKBlockRooms] WHERE Status = @mvarStatus AND DateTo < DATEADD(day, 1, @mvarDateTo) ORDER BY DateTo, ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_Load_ByDateFrom] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, Room, NgayThang, DateFrom, DateTo, TinhTrang, Remark, NguoiDung, CapDo, TGTN, FlagType, Status, OnlyReservation FROM [dbo].[DATA_HSKBlockRooms] WHERE DateFrom >= @mvarNgayDau AND DateFrom < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY DateFrom, ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_Load_ByDateTo] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, Room, NgayThang, DateFrom, DateTo, TinhTrang, Remark, NguoiDung, CapDo, TGTN, FlagType, Status, OnlyReservation FROM [dbo].[DATA_HSKBlockRooms] WHERE DateTo >= @mvarNgayDau AND DateTo < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY DateTo, ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_Load_ByTinhTrang] @mvarTinhTrang int AS
    SELECT ID, Parent, Room, NgayThang, DateFrom, DateTo, TinhTrang, Remark, NguoiDung, CapDo, TGTN, FlagType, Status, OnlyReservation FROM [dbo].[DATA_HSKBlockRooms] WHERE TinhTrang = @mvarTinhTrang ORDER BY DateFrom, ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_Load_ByStatus] @mvarStatus int AS
    SELECT ID, Parent, Room, NgayThang, DateFrom, DateTo, TinhTrang, Remark, NguoiDung, CapDo, TGTN, FlagType, Status, OnlyReservation FROM [dbo].[DATA_HSKBlockRooms] WHERE Status = @mvarStatus ORDER BY DateFrom, ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKBlockRooms_LoadBySoPhong] @mvarSoPhong nvarchar(50), @mvarStatus int AS
    SELECT B.ID, B.Parent, B.Room, B.NgayThang, B.DateFrom, B.DateTo, B.TinhTrang, B.Remark, B.NguoiDung, B.CapDo, B.TGTN, B.FlagType, B.Status, B.OnlyReservation FROM [dbo].[DATA_HSKBlockRooms] AS B INNER JOIN [dbo].[DMUC_FOPhong] AS P ON B.Room = P.ID WHERE P.So = @mvarSoPhong AND (@mvarStatus = -1 OR B.Status = @mvarStatus) ORDER BY B.DateFrom, B.ID
GO
-- daily housekeeping room-status sheet: one row per room and day
CREATE TABLE [dbo].[DATA_HSKRoomStatus] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [Room] int NOT NULL DEFAULT 0,
    [SO] bit NOT NULL DEFAULT 0,
    [LB] bit NOT NULL DEFAULT 0,
    [NB] bit NOT NULL DEFAULT 0,
    [XB] bit NOT NULL DEFAULT 0,
    [OCC] bit NOT NULL DEFAULT 0,
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N'',
    [NguoiDung] int NOT NULL DEFAULT 0,
    [CapDo] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT GETDATE(),
    [RoomNo] nvarchar(50) NOT NULL DEFAULT N'',
    [OOO] bit NOT NULL DEFAULT 0,
    [OOS] bit NOT NULL DEFAULT 0,
    [VC] bit NOT NULL DEFAULT 0,
    [VD] bit NOT NULL DEFAULT 0,
    [Supervisor] nvarchar(255) NOT NULL DEFAULT N'',
    [EA] bit NOT NULL DEFAULT 0,
    [ED] bit NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DATA_HSKRoomStatus_Load] @mvarID int AS
    SELECT ID, Parent, NgayThang, Room, SO, LB, NB, XB, OCC, GhiChu, NguoiDung, CapDo, TGTN, RoomNo, OOO, OOS, VC, VD, Supervisor, EA, ED FROM [dbo].[DATA_HSKRoomStatus] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_HSKRoomStatus_Load_All] AS
    SELECT ID, Parent, NgayThang, Room, SO, LB, NB, XB, OCC, GhiChu, NguoiDung, CapDo, TGTN, RoomNo, OOO, OOS, VC, VD, Supervisor, EA, ED FROM [dbo].[DATA_HSKRoomStatus] ORDER BY RoomNo, ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKRoomStatus_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, NgayThang, Room, SO, LB, NB, XB, OCC, GhiChu, NguoiDung, CapDo, TGTN, RoomNo, OOO, OOS, VC, VD, Supervisor, EA, ED FROM [dbo].[DATA_HSKRoomStatus] WHERE Parent = @mvarParent ORDER BY RoomNo, ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKRoomStatus_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarNgayThang datetime, @mvarRoom int, @mvarSO bit, @mvarLB bit, @mvarNB bit, @mvarXB bit, @mvarOCC bit, @mvarGhiChu nvarchar(255), @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime, @mvarRoomNo nvarchar(50), @mvarOOO bit, @mvarOOS bit, @mvarVC bit, @mvarVD bit, @mvarSupervisor nvarchar(255), @mvarEA bit, @mvarED bit AS
BEGIN
    INSERT INTO [dbo].[DATA_HSKRoomStatus] (Parent, NgayThang, Room, SO, LB, NB, XB, OCC, GhiChu, NguoiDung, CapDo, TGTN, RoomNo, OOO, OOS, VC, VD, Supervisor, EA, ED)
    VALUES (@mvarParent, @mvarNgayThang, @mvarRoom, @mvarSO, @mvarLB, @mvarNB, @mvarXB, @mvarOCC, @mvarGhiChu, @mvarNguoiDung, @mvarCapDo, @mvarTGTN, @mvarRoomNo, @mvarOOO, @mvarOOS, @mvarVC, @mvarVD, @mvarSupervisor, @mvarEA, @mvarED)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_HSKRoomStatus_Update] @mvarID int, @mvarParent int, @mvarNgayThang datetime, @mvarRoom int, @mvarSO bit, @mvarLB bit, @mvarNB bit, @mvarXB bit, @mvarOCC bit, @mvarGhiChu nvarchar(255), @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime, @mvarRoomNo nvarchar(50), @mvarOOO bit, @mvarOOS bit, @mvarVC bit, @mvarVD bit, @mvarSupervisor nvarchar(255), @mvarEA bit, @mvarED bit AS
    UPDATE [dbo].[DATA_HSKRoomStatus] SET Parent = @mvarParent, NgayThang = @mvarNgayThang, Room = @mvarRoom, SO = @mvarSO, LB = @mvarLB, NB = @mvarNB, XB = @mvarXB, OCC = @mvarOCC, GhiChu = @mvarGhiChu, NguoiDung = @mvarNguoiDung, CapDo = @mvarCapDo, TGTN = @mvarTGTN, RoomNo = @mvarRoomNo, OOO = @mvarOOO, OOS = @mvarOOS, VC = @mvarVC, VD = @mvarVD, Supervisor = @mvarSupervisor, EA = @mvarEA, ED = @mvarED WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_HSKRoomStatus_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_HSKRoomStatus] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_HSKRoomStatus_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_HSKRoomStatus] WHERE Parent = @mvarParent
GO
CREATE PROCEDURE [dbo].[DATA_HSKRoomStatus_Load_BySo] @mvarSo nvarchar(50) AS
    SELECT ID, Parent, NgayThang, Room, SO, LB, NB, XB, OCC, GhiChu, NguoiDung, CapDo, TGTN, RoomNo, OOO, OOS, VC, VD, Supervisor, EA, ED FROM [dbo].[DATA_HSKRoomStatus] WHERE RoomNo = @mvarSo ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKRoomStatus_Load_LikeSo] @mvarSo nvarchar(50) AS
    SELECT ID, Parent, NgayThang, Room, SO, LB, NB, XB, OCC, GhiChu, NguoiDung, CapDo, TGTN, RoomNo, OOO, OOS, VC, VD, Supervisor, EA, ED FROM [dbo].[DATA_HSKRoomStatus] WHERE RoomNo LIKE N'%' + @mvarSo + N'%' ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKRoomStatus_Load_ByNgayThang] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, NgayThang, Room, SO, LB, NB, XB, OCC, GhiChu, NguoiDung, CapDo, TGTN, RoomNo, OOO, OOS, VC, VD, Supervisor, EA, ED FROM [dbo].[DATA_HSKRoomStatus] WHERE NgayThang >= @mvarNgayDau AND NgayThang <= @mvarNgayCuoi ORDER BY RoomNo, ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKRoomStatus_Load_RoomID_ByNgayThang] @mvarRoomID int, @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, NgayThang, Room, SO, LB, NB, XB, OCC, GhiChu, NguoiDung, CapDo, TGTN, RoomNo, OOO, OOS, VC, VD, Supervisor, EA, ED FROM [dbo].[DATA_HSKRoomStatus] WHERE Room = @mvarRoomID AND NgayThang >= @mvarNgayDau AND NgayThang <= @mvarNgayCuoi ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKRoomStatus_Load_ByNgayThangAndFloor] @mvarNgayDau datetime, @mvarNgayCuoi datetime, @mvarFloor int AS
    SELECT R.ID, R.Parent, R.NgayThang, R.Room, R.SO, R.LB, R.NB, R.XB, R.OCC, R.GhiChu, R.NguoiDung, R.CapDo, R.TGTN, R.RoomNo, R.OOO, R.OOS, R.VC, R.VD, R.Supervisor, R.EA, R.ED FROM [dbo].[DATA_HSKRoomStatus] AS R INNER JOIN [dbo].[DMUC_FOPhong] AS P ON R.Room = P.ID WHERE R.NgayThang >= @mvarNgayDau AND R.NgayThang <= @mvarNgayCuoi AND (@mvarFloor = 0 OR P.Floor = CONVERT(nvarchar(10), @mvarFloor)) ORDER BY R.RoomNo, R.ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKRoomStatus_UpdateVC] @mvarVC bit, @mvarRoom int, @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    UPDATE [dbo].[DATA_HSKRoomStatus] SET VC = @mvarVC WHERE Room = @mvarRoom AND NgayThang >= @mvarNgayDau AND NgayThang <= @mvarNgayCuoi
GO
-- floor supervisor AM/PM check list: one header per date and floor
CREATE TABLE [dbo].[DATA_HSKSupervisorCheckList] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [Floor] int NOT NULL DEFAULT 0,
    [AMSupervisor] nvarchar(255) NOT NULL DEFAULT N'',
    [RASectionA] nvarchar(255) NOT NULL DEFAULT N'',
    [RASectionB] nvarchar(255) NOT NULL DEFAULT N'',
    [RASectionC] nvarchar(255) NOT NULL DEFAULT N'',
    [VIP] nvarchar(255) NOT NULL DEFAULT N'',
    [LSGP] nvarchar(255) NOT NULL DEFAULT N'',
    [ExtraBed] nvarchar(255) NOT NULL DEFAULT N'',
    [BabyCot] nvarchar(255) NOT NULL DEFAULT N'',
    [BLANKET] nvarchar(255) NOT NULL DEFAULT N'',
    [PILLOW] nvarchar(255) NOT NULL DEFAULT N'',
    [BATHROBE] nvarchar(255) NOT NULL DEFAULT N'',
    [IRONRBOARD] nvarchar(255) NOT NULL DEFAULT N'',
    [RAROR] nvarchar(255) NOT NULL DEFAULT N'',
    [HAIRDRYER] nvarchar(255) NOT NULL DEFAULT N'',
    [TRANSFOMER] nvarchar(255) NOT NULL DEFAULT N'',
    [ADAPTER] nvarchar(255) NOT NULL DEFAULT N'',
    [OILHEATER] nvarchar(255) NOT NULL DEFAULT N'',
    [VASE] nvarchar(255) NOT NULL DEFAULT N'',
    [FLOWERPOT] nvarchar(255) NOT NULL DEFAULT N'',
    [Status] int NOT NULL DEFAULT 0,
    [NguoiDung] int NOT NULL DEFAULT 0,
    [CapDo] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT GETDATE(),
    [PMSupervisor] nvarchar(255) NOT NULL DEFAULT N'',
    [Remark] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DATA_HSKSupervisorCheckList_Load] @mvarID int AS
    SELECT ID, Parent, NgayThang, Floor, AMSupervisor, RASectionA, RASectionB, RASectionC, VIP, LSGP, ExtraBed, BabyCot, BLANKET, PILLOW, BATHROBE, IRONRBOARD, RAROR, HAIRDRYER, TRANSFOMER, ADAPTER, OILHEATER, VASE, FLOWERPOT, Status, NguoiDung, CapDo, TGTN, PMSupervisor, Remark FROM [dbo].[DATA_HSKSupervisorCheckList] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_HSKSupervisorCheckList_Load_All] AS
    SELECT ID, Parent, NgayThang, Floor, AMSupervisor, RASectionA, RASectionB, RASectionC, VIP, LSGP, ExtraBed, BabyCot, BLANKET, PILLOW, BATHROBE, IRONRBOARD, RAROR, HAIRDRYER, TRANSFOMER, ADAPTER, OILHEATER, VASE, FLOWERPOT, Status, NguoiDung, CapDo, TGTN, PMSupervisor, Remark FROM [dbo].[DATA_HSKSupervisorCheckList] ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKSupervisorCheckList_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, NgayThang, Floor, AMSupervisor, RASectionA, RASectionB, RASectionC, VIP, LSGP, ExtraBed, BabyCot, BLANKET, PILLOW, BATHROBE, IRONRBOARD, RAROR, HAIRDRYER, TRANSFOMER, ADAPTER, OILHEATER, VASE, FLOWERPOT, Status, NguoiDung, CapDo, TGTN, PMSupervisor, Remark FROM [dbo].[DATA_HSKSupervisorCheckList] WHERE Parent = @mvarParent ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKSupervisorCheckList_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarNgayThang datetime, @mvarFloor int, @mvarAMSupervisor nvarchar(255), @mvarRASectionA nvarchar(255), @mvarRASectionB nvarchar(255), @mvarRASectionC nvarchar(255), @mvarVIP nvarchar(255), @mvarLSGP nvarchar(255), @mvarExtraBed nvarchar(255), @mvarBabyCot nvarchar(255), @mvarBLANKET nvarchar(255), @mvarPILLOW nvarchar(255), @mvarBATHROBE nvarchar(255), @mvarIRONRBOARD nvarchar(255), @mvarRAROR nvarchar(255), @mvarHAIRDRYER nvarchar(255), @mvarTRANSFOMER nvarchar(255), @mvarADAPTER nvarchar(255), @mvarOILHEATER nvarchar(255), @mvarVASE nvarchar(255), @mvarFLOWERPOT nvarchar(255), @mvarStatus int, @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime, @mvarPMSupervisor nvarchar(255), @mvarRemark nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DATA_HSKSupervisorCheckList] (Parent, NgayThang, Floor, AMSupervisor, RASectionA, RASectionB, RASectionC, VIP, LSGP, ExtraBed, BabyCot, BLANKET, PILLOW, BATHROBE, IRONRBOARD, RAROR, HAIRDRYER, TRANSFOMER, ADAPTER, OILHEATER, VASE, FLOWERPOT, Status, NguoiDung, CapDo, TGTN, PMSupervisor, Remark)
    VALUES (@mvarParent, @mvarNgayThang, @mvarFloor, @mvarAMSupervisor, @mvarRASectionA, @mvarRASectionB, @mvarRASectionC, @mvarVIP, @mvarLSGP, @mvarExtraBed, @mvarBabyCot, @mvarBLANKET, @mvarPILLOW, @mvarBATHROBE, @mvarIRONRBOARD, @mvarRAROR, @mvarHAIRDRYER, @mvarTRANSFOMER, @mvarADAPTER, @mvarOILHEATER, @mvarVASE, @mvarFLOWERPOT, @mvarStatus, @mvarNguoiDung, @mvarCapDo, @mvarTGTN, @mvarPMSupervisor, @mvarRemark)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_HSKSupervisorCheckList_Update] @mvarID int, @mvarParent int, @mvarNgayThang datetime, @mvarFloor int, @mvarAMSupervisor nvarchar(255), @mvarRASectionA nvarchar(255), @mvarRASectionB nvarchar(255), @mvarRASectionC nvarchar(255), @mvarVIP nvarchar(255), @mvarLSGP nvarchar(255), @mvarExtraBed nvarchar(255), @mvarBabyCot nvarchar(255), @mvarBLANKET nvarchar(255), @mvarPILLOW nvarchar(255), @mvarBATHROBE nvarchar(255), @mvarIRONRBOARD nvarchar(255), @mvarRAROR nvarchar(255), @mvarHAIRDRYER nvarchar(255), @mvarTRANSFOMER nvarchar(255), @mvarADAPTER nvarchar(255), @mvarOILHEATER nvarchar(255), @mvarVASE nvarchar(255), @mvarFLOWERPOT nvarchar(255), @mvarStatus int, @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime, @mvarPMSupervisor nvarchar(255), @mvarRemark nvarchar(255) AS
    UPDATE [dbo].[DATA_HSKSupervisorCheckList] SET Parent = @mvarParent, NgayThang = @mvarNgayThang, Floor = @mvarFloor, AMSupervisor = @mvarAMSupervisor, RASectionA = @mvarRASectionA, RASectionB = @mvarRASectionB, RASectionC = @mvarRASectionC, VIP = @mvarVIP, LSGP = @mvarLSGP, ExtraBed = @mvarExtraBed, BabyCot = @mvarBabyCot, BLANKET = @mvarBLANKET, PILLOW = @mvarPILLOW, BATHROBE = @mvarBATHROBE, IRONRBOARD = @mvarIRONRBOARD, RAROR = @mvarRAROR, HAIRDRYER = @mvarHAIRDRYER, TRANSFOMER = @mvarTRANSFOMER, ADAPTER = @mvarADAPTER, OILHEATER = @mvarOILHEATER, VASE = @mvarVASE, FLOWERPOT = @mvarFLOWERPOT, Status = @mvarStatus, NguoiDung = @mvarNguoiDung, CapDo = @mvarCapDo, TGTN = @mvarTGTN, PMSupervisor = @mvarPMSupervisor, Remark = @mvarRemark WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_HSKSupervisorCheckList_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_HSKSupervisorCheckList] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_HSKSupervisorCheckList_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_HSKSupervisorCheckList] WHERE Parent = @mvarParent
GO
CREATE PROCEDURE [dbo].[DATA_HSKSupervisorCheckList_Load_ByNgayThangAndFloor] @mvarNgayDau datetime, @mvarNgayCuoi datetime, @mvarFloor int AS
    SELECT ID, Parent, NgayThang, Floor, AMSupervisor, RASectionA, RASectionB, RASectionC, VIP, LSGP, ExtraBed, BabyCot, BLANKET, PILLOW, BATHROBE, IRONRBOARD, RAROR, HAIRDRYER, TRANSFOMER, ADAPTER, OILHEATER, VASE, FLOWERPOT, Status, NguoiDung, CapDo, TGTN, PMSupervisor, Remark FROM [dbo].[DATA_HSKSupervisorCheckList] WHERE NgayThang >= @mvarNgayDau AND NgayThang <= @mvarNgayCuoi AND Floor = @mvarFloor ORDER BY ID
GO
-- check-list lines: one room of a check list with its AM and PM status
CREATE TABLE [dbo].[DATA_HSKDetailSupuvisorCheckList] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Room] int NOT NULL DEFAULT 0,
    [AMStatus] nvarchar(50) NOT NULL DEFAULT N'',
    [AMCheck] nvarchar(255) NOT NULL DEFAULT N'',
    [AMRemark] nvarchar(255) NOT NULL DEFAULT N'',
    [PMStatus] nvarchar(50) NOT NULL DEFAULT N'',
    [PMCheck] nvarchar(255) NOT NULL DEFAULT N'',
    [PMRemark] nvarchar(255) NOT NULL DEFAULT N'',
    [NguoiDung] int NOT NULL DEFAULT 0,
    [CapDo] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT GETDATE(),
    [Status] int NOT NULL DEFAULT 0,
    [AMInHouseID] int NOT NULL DEFAULT 0,
    [PMInHouseID] int NOT NULL DEFAULT 0,
    [AMGuestName] nvarchar(255) NOT NULL DEFAULT N'',
    [PMGuestName] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DATA_HSKDetailSupuvisorCheckList_Load] @mvarID int AS
    SELECT ID, Parent, Room, AMStatus, AMCheck, AMRemark, PMStatus, PMCheck, PMRemark, NguoiDung, CapDo, TGTN, Status, AMInHouseID, PMInHouseID, AMGuestName, PMGuestName FROM [dbo].[DATA_HSKDetailSupuvisorCheckList] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_HSKDetailSupuvisorCheckList_Load_All] AS
    SELECT ID, Parent, Room, AMStatus, AMCheck, AMRemark, PMStatus, PMCheck, PMRemark, NguoiDung, CapDo, TGTN, Status, AMInHouseID, PMInHouseID, AMGuestName, PMGuestName FROM [dbo].[DATA_HSKDetailSupuvisorCheckList] ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKDetailSupuvisorCheckList_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, Room, AMStatus, AMCheck, AMRemark, PMStatus, PMCheck, PMRemark, NguoiDung, CapDo, TGTN, Status, AMInHouseID, PMInHouseID, AMGuestName, PMGuestName FROM [dbo].[DATA_HSKDetailSupuvisorCheckList] WHERE Parent = @mvarParent ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_HSKDetailSupuvisorCheckList_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarRoom int, @mvarAMStatus nvarchar(50), @mvarAMCheck nvarchar(255), @mvarAMRemark nvarchar(255), @mvarPMStatus nvarchar(50), @mvarPMCheck nvarchar(255), @mvarPMRemark nvarchar(255), @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime, @mvarStatus int, @mvarAMInHouseID int, @mvarPMInHouseID int, @mvarAMGuestName nvarchar(255), @mvarPMGuestName nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DATA_HSKDetailSupuvisorCheckList] (Parent, Room, AMStatus, AMCheck, AMRemark, PMStatus, PMCheck, PMRemark, NguoiDung, CapDo, TGTN, Status, AMInHouseID, PMInHouseID, AMGuestName, PMGuestName)
    VALUES (@mvarParent, @mvarRoom, @mvarAMStatus, @mvarAMCheck, @mvarAMRemark, @mvarPMStatus, @mvarPMCheck, @mvarPMRemark, @mvarNguoiDung, @mvarCapDo, @mvarTGTN, @mvarStatus, @mvarAMInHouseID, @mvarPMInHouseID, @mvarAMGuestName, @mvarPMGuestName)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_HSKDetailSupuvisorCheckList_Update] @mvarID int, @mvarParent int, @mvarRoom int, @mvarAMStatus nvarchar(50), @mvarAMCheck nvarchar(255), @mvarAMRemark nvarchar(255), @mvarPMStatus nvarchar(50), @mvarPMCheck nvarchar(255), @mvarPMRemark nvarchar(255), @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime, @mvarStatus int, @mvarAMInHouseID int, @mvarPMInHouseID int, @mvarAMGuestName nvarchar(255), @mvarPMGuestName nvarchar(255) AS
    UPDATE [dbo].[DATA_HSKDetailSupuvisorCheckList] SET Parent = @mvarParent, Room = @mvarRoom, AMStatus = @mvarAMStatus, AMCheck = @mvarAMCheck, AMRemark = @mvarAMRemark, PMStatus = @mvarPMStatus, PMCheck = @mvarPMCheck, PMRemark = @mvarPMRemark, NguoiDung = @mvarNguoiDung, CapDo = @mvarCapDo, TGTN = @mvarTGTN, Status = @mvarStatus, AMInHouseID = @mvarAMInHouseID, PMInHouseID = @mvarPMInHouseID, AMGuestName = @mvarAMGuestName, PMGuestName = @mvarPMGuestName WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_HSKDetailSupuvisorCheckList_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_HSKDetailSupuvisorCheckList] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_HSKDetailSupuvisorCheckList_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_HSKDetailSupuvisorCheckList] WHERE Parent = @mvarParent
GO
-- night audits: one row per audited day (NgayThang) with the day whose room charge it posted
CREATE TABLE [dbo].[FO_NightAuditor] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [NgayCharge] datetime NOT NULL DEFAULT GETDATE()
)
GO
CREATE PROCEDURE [dbo].[FO_NightAudotor_LastDay] AS
    SELECT ISNULL((SELECT MAX(NgayThang) FROM [dbo].[FO_NightAuditor]), CONVERT(datetime, '1900-01-01'))
GO
CREATE PROCEDURE [dbo].[FO_NightAudotor_LastCharge] AS
    SELECT ISNULL((SELECT MAX(NgayCharge) FROM [dbo].[FO_NightAuditor]), CONVERT(datetime, '1900-01-01'))
GO
