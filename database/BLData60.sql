-- BLData60: the lookup tables of the data framework (BLIndex, BLMaTenParent, BLDiaChi) and their procedures,
-- named from the TableName each caller passes: T_Load (@mvarID), T_Load_All, T_Insert (@mvarID OUTPUT), T_Update, T_Delete.
-- ID/name tables (BLIndex, BLColIndex): columns 0 ID, 1 Ten. (DMUC_CHPhanLoaiGiayTo is in 016_ThongTinGiayTo.sql.)
CREATE TABLE [dbo].[DMUC_CHDonViTienTe] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Ten] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHDonViTienTe_Load] @mvarID int AS
BEGIN
    SELECT ID, Ten FROM [dbo].[DMUC_CHDonViTienTe] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHDonViTienTe_Load_All] AS
BEGIN
    SELECT ID, Ten FROM [dbo].[DMUC_CHDonViTienTe] ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHDonViTienTe_Insert] @mvarID int OUTPUT, @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHDonViTienTe] (Ten) VALUES (@mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHDonViTienTe_Update] @mvarID int, @mvarTen nvarchar(255) AS
BEGIN
    UPDATE [dbo].[DMUC_CHDonViTienTe] SET Ten = @mvarTen WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHDonViTienTe_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_CHDonViTienTe] WHERE ID = @mvarID
END
GO
CREATE TABLE [dbo].[DMUC_CHPaymentMethod] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Ten] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHPaymentMethod_Load] @mvarID int AS
BEGIN
    SELECT ID, Ten FROM [dbo].[DMUC_CHPaymentMethod] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHPaymentMethod_Load_All] AS
BEGIN
    SELECT ID, Ten FROM [dbo].[DMUC_CHPaymentMethod] ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHPaymentMethod_Insert] @mvarID int OUTPUT, @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHPaymentMethod] (Ten) VALUES (@mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHPaymentMethod_Update] @mvarID int, @mvarTen nvarchar(255) AS
BEGIN
    UPDATE [dbo].[DMUC_CHPaymentMethod] SET Ten = @mvarTen WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHPaymentMethod_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_CHPaymentMethod] WHERE ID = @mvarID
END
GO
CREATE TABLE [dbo].[DMUC_CHCreditCardMadeBy] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Ten] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHCreditCardMadeBy_Load] @mvarID int AS
BEGIN
    SELECT ID, Ten FROM [dbo].[DMUC_CHCreditCardMadeBy] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHCreditCardMadeBy_Load_All] AS
BEGIN
    SELECT ID, Ten FROM [dbo].[DMUC_CHCreditCardMadeBy] ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHCreditCardMadeBy_Insert] @mvarID int OUTPUT, @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHCreditCardMadeBy] (Ten) VALUES (@mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHCreditCardMadeBy_Update] @mvarID int, @mvarTen nvarchar(255) AS
BEGIN
    UPDATE [dbo].[DMUC_CHCreditCardMadeBy] SET Ten = @mvarTen WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHCreditCardMadeBy_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_CHCreditCardMadeBy] WHERE ID = @mvarID
END
GO
CREATE TABLE [dbo].[DMUC_CHTinhTrang] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Ten] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHTinhTrang_Load] @mvarID int AS
BEGIN
    SELECT ID, Ten FROM [dbo].[DMUC_CHTinhTrang] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHTinhTrang_Load_All] AS
BEGIN
    SELECT ID, Ten FROM [dbo].[DMUC_CHTinhTrang] ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHTinhTrang_Insert] @mvarID int OUTPUT, @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHTinhTrang] (Ten) VALUES (@mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHTinhTrang_Update] @mvarID int, @mvarTen nvarchar(255) AS
BEGIN
    UPDATE [dbo].[DMUC_CHTinhTrang] SET Ten = @mvarTen WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHTinhTrang_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_CHTinhTrang] WHERE ID = @mvarID
END
GO
CREATE TABLE [dbo].[DMUC_FODiscountReason] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Ten] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_FODiscountReason_Load] @mvarID int AS
BEGIN
    SELECT ID, Ten FROM [dbo].[DMUC_FODiscountReason] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FODiscountReason_Load_All] AS
BEGIN
    SELECT ID, Ten FROM [dbo].[DMUC_FODiscountReason] ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FODiscountReason_Insert] @mvarID int OUTPUT, @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_FODiscountReason] (Ten) VALUES (@mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_FODiscountReason_Update] @mvarID int, @mvarTen nvarchar(255) AS
BEGIN
    UPDATE [dbo].[DMUC_FODiscountReason] SET Ten = @mvarTen WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FODiscountReason_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_FODiscountReason] WHERE ID = @mvarID
END
GO
CREATE TABLE [dbo].[DMUC_CHPhanLoaiKhachHang] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Ten] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhanLoaiKhachHang_Load] @mvarID int AS
BEGIN
    SELECT ID, Ten FROM [dbo].[DMUC_CHPhanLoaiKhachHang] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhanLoaiKhachHang_Load_All] AS
BEGIN
    SELECT ID, Ten FROM [dbo].[DMUC_CHPhanLoaiKhachHang] ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhanLoaiKhachHang_Insert] @mvarID int OUTPUT, @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHPhanLoaiKhachHang] (Ten) VALUES (@mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhanLoaiKhachHang_Update] @mvarID int, @mvarTen nvarchar(255) AS
BEGIN
    UPDATE [dbo].[DMUC_CHPhanLoaiKhachHang] SET Ten = @mvarTen WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhanLoaiKhachHang_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_CHPhanLoaiKhachHang] WHERE ID = @mvarID
END
GO
-- code/name/parent tables (BLMaTenParent, BLColMaTenParent): columns 0 ID, 1 Parent, 2 Ma, 3 Ten; GhiChu for
-- IxdaLio's ModLogger.InsertMaTenParent_DynamicTable. DATA_FOLogNight is the night-transfer log (Parent = run, Ma = time, Ten = message).
CREATE TABLE [dbo].[DMUC_FOReservationMarket] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationMarket_Load] @mvarID int AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_FOReservationMarket] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationMarket_Load_All] AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_FOReservationMarket] ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationMarket_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_FOReservationMarket] (Parent, Ma, Ten) VALUES (@mvarParent, @mvarMa, @mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationMarket_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    UPDATE [dbo].[DMUC_FOReservationMarket] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationMarket_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_FOReservationMarket] WHERE ID = @mvarID
END
GO
CREATE TABLE [dbo].[DMUC_FOReservationSource] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationSource_Load] @mvarID int AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_FOReservationSource] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationSource_Load_All] AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_FOReservationSource] ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationSource_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_FOReservationSource] (Parent, Ma, Ten) VALUES (@mvarParent, @mvarMa, @mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationSource_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    UPDATE [dbo].[DMUC_FOReservationSource] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationSource_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_FOReservationSource] WHERE ID = @mvarID
END
GO
CREATE TABLE [dbo].[DMUC_FOReservationChanel] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationChanel_Load] @mvarID int AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_FOReservationChanel] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationChanel_Load_All] AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_FOReservationChanel] ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationChanel_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_FOReservationChanel] (Parent, Ma, Ten) VALUES (@mvarParent, @mvarMa, @mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationChanel_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    UPDATE [dbo].[DMUC_FOReservationChanel] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOReservationChanel_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_FOReservationChanel] WHERE ID = @mvarID
END
GO
CREATE TABLE [dbo].[DMUC_FOSpecial] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_FOSpecial_Load] @mvarID int AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_FOSpecial] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOSpecial_Load_All] AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_FOSpecial] ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOSpecial_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_FOSpecial] (Parent, Ma, Ten) VALUES (@mvarParent, @mvarMa, @mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOSpecial_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    UPDATE [dbo].[DMUC_FOSpecial] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOSpecial_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_FOSpecial] WHERE ID = @mvarID
END
GO
CREATE TABLE [dbo].[DMUC_FOPackages] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_FOPackages_Load] @mvarID int AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_FOPackages] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOPackages_Load_All] AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_FOPackages] ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOPackages_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_FOPackages] (Parent, Ma, Ten) VALUES (@mvarParent, @mvarMa, @mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOPackages_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    UPDATE [dbo].[DMUC_FOPackages] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOPackages_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_FOPackages] WHERE ID = @mvarID
END
GO
CREATE TABLE [dbo].[DMUC_FODiscountAuthority] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_FODiscountAuthority_Load] @mvarID int AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_FODiscountAuthority] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FODiscountAuthority_Load_All] AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_FODiscountAuthority] ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FODiscountAuthority_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_FODiscountAuthority] (Parent, Ma, Ten) VALUES (@mvarParent, @mvarMa, @mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_FODiscountAuthority_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    UPDATE [dbo].[DMUC_FODiscountAuthority] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FODiscountAuthority_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_FODiscountAuthority] WHERE ID = @mvarID
END
GO
CREATE TABLE [dbo].[DMUC_FOEventType] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_FOEventType_Load] @mvarID int AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_FOEventType] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOEventType_Load_All] AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_FOEventType] ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOEventType_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_FOEventType] (Parent, Ma, Ten) VALUES (@mvarParent, @mvarMa, @mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOEventType_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    UPDATE [dbo].[DMUC_FOEventType] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOEventType_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_FOEventType] WHERE ID = @mvarID
END
GO
CREATE TABLE [dbo].[DMUC_FOEventMarket] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_FOEventMarket_Load] @mvarID int AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_FOEventMarket] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOEventMarket_Load_All] AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_FOEventMarket] ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOEventMarket_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_FOEventMarket] (Parent, Ma, Ten) VALUES (@mvarParent, @mvarMa, @mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOEventMarket_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    UPDATE [dbo].[DMUC_FOEventMarket] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOEventMarket_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_FOEventMarket] WHERE ID = @mvarID
END
GO
CREATE TABLE [dbo].[DMUC_FOEventLocation] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_FOEventLocation_Load] @mvarID int AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_FOEventLocation] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOEventLocation_Load_All] AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_FOEventLocation] ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOEventLocation_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_FOEventLocation] (Parent, Ma, Ten) VALUES (@mvarParent, @mvarMa, @mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOEventLocation_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    UPDATE [dbo].[DMUC_FOEventLocation] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOEventLocation_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_FOEventLocation] WHERE ID = @mvarID
END
GO
CREATE TABLE [dbo].[DMUC_CHOutlet] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHOutlet_Load] @mvarID int AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_CHOutlet] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHOutlet_Load_All] AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_CHOutlet] ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHOutlet_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHOutlet] (Parent, Ma, Ten) VALUES (@mvarParent, @mvarMa, @mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHOutlet_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    UPDATE [dbo].[DMUC_CHOutlet] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHOutlet_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_CHOutlet] WHERE ID = @mvarID
END
GO
CREATE TABLE [dbo].[DMUC_CHQuocGia] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHQuocGia_Load] @mvarID int AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_CHQuocGia] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHQuocGia_Load_All] AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DMUC_CHQuocGia] ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHQuocGia_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHQuocGia] (Parent, Ma, Ten) VALUES (@mvarParent, @mvarMa, @mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHQuocGia_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255) AS
BEGIN
    UPDATE [dbo].[DMUC_CHQuocGia] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHQuocGia_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_CHQuocGia] WHERE ID = @mvarID
END
GO
CREATE TABLE [dbo].[DATA_FOLogNight] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NULL DEFAULT N'',
    [Ten] nvarchar(4000) NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DATA_FOLogNight_Load] @mvarID int AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DATA_FOLogNight] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DATA_FOLogNight_Load_All] AS
BEGIN
    SELECT ID, Parent, Ma, Ten FROM [dbo].[DATA_FOLogNight] ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DATA_FOLogNight_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(4000) AS
BEGIN
    INSERT INTO [dbo].[DATA_FOLogNight] (Parent, Ma, Ten) VALUES (@mvarParent, @mvarMa, @mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOLogNight_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(4000) AS
BEGIN
    UPDATE [dbo].[DATA_FOLogNight] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DATA_FOLogNight_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DATA_FOLogNight] WHERE ID = @mvarID
END
GO
-- addresses (BLDiaChi): columns 0 ID, 1 DienGiai.
CREATE TABLE [dbo].[DMUC_CHDiaChi] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [DienGiai] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHDiaChi_Load] @mvarID int AS
BEGIN
    SELECT ID, DienGiai FROM [dbo].[DMUC_CHDiaChi] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHDiaChi_Insert] @mvarID int OUTPUT, @mvarDienGiai nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHDiaChi] (DienGiai) VALUES (@mvarDienGiai)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHDiaChi_Update] @mvarID int, @mvarDienGiai nvarchar(255) AS
BEGIN
    UPDATE [dbo].[DMUC_CHDiaChi] SET DienGiai = @mvarDienGiai WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHDiaChi_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_CHDiaChi] WHERE ID = @mvarID
END
GO
-- seed rows: currencies, payment methods (1 cash, 2 credit card: the IDs 020/022 test), room states (1 OK, 3 OOO, 4 OOS: 023's mLib1)
INSERT INTO [dbo].[DMUC_CHDonViTienTe] (Ten) VALUES (N'VND')
INSERT INTO [dbo].[DMUC_CHDonViTienTe] (Ten) VALUES (N'USD')
INSERT INTO [dbo].[DMUC_CHPaymentMethod] (Ten) VALUES (N'Cash')
INSERT INTO [dbo].[DMUC_CHPaymentMethod] (Ten) VALUES (N'Credit Card')
INSERT INTO [dbo].[DMUC_CHPaymentMethod] (Ten) VALUES (N'Bank Transfer')
-- card makers: the IDs BFOPayment.GhiMaTK turns into the card accounts 90003-90007 and 90012
SET IDENTITY_INSERT [dbo].[DMUC_CHCreditCardMadeBy] ON
INSERT INTO [dbo].[DMUC_CHCreditCardMadeBy] (ID, Ten) VALUES (1, N'Visa')
INSERT INTO [dbo].[DMUC_CHCreditCardMadeBy] (ID, Ten) VALUES (2, N'MasterCard')
INSERT INTO [dbo].[DMUC_CHCreditCardMadeBy] (ID, Ten) VALUES (3, N'American Express')
INSERT INTO [dbo].[DMUC_CHCreditCardMadeBy] (ID, Ten) VALUES (4, N'JCB')
INSERT INTO [dbo].[DMUC_CHCreditCardMadeBy] (ID, Ten) VALUES (5, N'Diners Club')
INSERT INTO [dbo].[DMUC_CHCreditCardMadeBy] (ID, Ten) VALUES (9, N'UnionPay')
SET IDENTITY_INSERT [dbo].[DMUC_CHCreditCardMadeBy] OFF
INSERT INTO [dbo].[DMUC_CHTinhTrang] (Ten) VALUES (N'OK')
INSERT INTO [dbo].[DMUC_CHTinhTrang] (Ten) VALUES (N'House Use')
INSERT INTO [dbo].[DMUC_CHTinhTrang] (Ten) VALUES (N'OOO')
INSERT INTO [dbo].[DMUC_CHTinhTrang] (Ten) VALUES (N'OOS')
GO
