-- 020_QuaveTec: the guest folio. DATA_FOFolio holds the folio lines (BFOFolio, BFOColFolio), grouped into
-- bills (DATA_FOGroupFolio, BFOGroupFolio) that also carry their payments (DATA_FOGroupFolioPayment, BFOPayment),
-- plus the VAT invoices of frmInvoiceVAT (DATA_FOInvoiceVAT). Procedures are TableName & suffix except the
-- fixed names the code writes out; the readers take the columns in the order selected below. Dates are never
-- NULL (the loaders cannot turn a NULL into a date).
-- Folio lines. 011's AR import reads the lines transferred to AR (TransferToAR = 1) of a debitor, with Guest
-- as the guest's name; the folio code writes the guest's ID there (@mvarGuest int). 022 sums the lines by
-- account code (MaTK).
CREATE TABLE [dbo].[DATA_FOFolio] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [InHouse] int NOT NULL DEFAULT 0,
    [InHouseFrom] int NOT NULL DEFAULT 0,
    [ParentRoot] int NOT NULL DEFAULT 0,
    [FlagParent] int NOT NULL DEFAULT 0,
    [Audited] bit NOT NULL DEFAULT 0,
    [DateCreate] datetime NOT NULL DEFAULT GETDATE(),
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [DienGiai] nvarchar(255) NOT NULL DEFAULT N'',
    [DonVi] nvarchar(50) NOT NULL DEFAULT N'',
    [DonGia] float NOT NULL DEFAULT 0,
    [SoLuong] float NOT NULL DEFAULT 0,
    [ThanhTien] float NOT NULL DEFAULT 0,
    [Status] int NOT NULL DEFAULT 0,
    [NguoiDung] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT GETDATE(),
    [CapDo] int NOT NULL DEFAULT 0,
    [Tag] int NOT NULL DEFAULT 0,
    [FlagType] int NOT NULL DEFAULT 0,
    [ParentMe] int NOT NULL DEFAULT 0,
    [Guest] nvarchar(255) NOT NULL DEFAULT N'',
    [SoPhong] nvarchar(50) NOT NULL DEFAULT N'',
    [Location] int NOT NULL DEFAULT 0,
    [Rebate] bit NOT NULL DEFAULT 0,
    [MaTK] nvarchar(50) NOT NULL DEFAULT N'',
    [ThanhTien1] float NOT NULL DEFAULT 0,
    [IDChild] int NOT NULL DEFAULT 0,
    [Condense] bit NOT NULL DEFAULT 0,
    [Suplement] nvarchar(255) NOT NULL DEFAULT N'',
    [Adjustment] nvarchar(255) NOT NULL DEFAULT N'',
    [TransferToAR] int NOT NULL DEFAULT 0,
    [NguoiDung2] int NOT NULL DEFAULT 0,
    [Debitor] int NOT NULL DEFAULT 0,
    [TransferToAC] bit NOT NULL DEFAULT 0,
    [InHouseOrigin] int NOT NULL DEFAULT 0,
    [ThanhTienVND] float NOT NULL DEFAULT 0,
    [ThanhTien1VND] float NOT NULL DEFAULT 0,
    [TyGia] float NOT NULL DEFAULT 0,
    [RecID_PH11] int NOT NULL DEFAULT 0,
    [RecID_PH15] int NOT NULL DEFAULT 0,
    [FlagType2] int NOT NULL DEFAULT 0,
    [GUID] uniqueidentifier NULL,
    [ParentGUID] uniqueidentifier NULL,
    [InHouseOriginGUID] uniqueidentifier NULL,
    [InHouseGUID] uniqueidentifier NULL,
    [InHouseFromGUID] uniqueidentifier NULL,
    [ParentRootGUID] uniqueidentifier NULL,
    [HotelID] int NOT NULL DEFAULT 0,
    [HotelGUID] uniqueidentifier NULL,
    [OutletCode] nvarchar(50) NOT NULL DEFAULT N'',
    [DockGUID] uniqueidentifier NULL,
    [PackageCode] nvarchar(50) NOT NULL DEFAULT N''
)
GO
-- Long layout (BFOColFolio.GetObject, BFOFolio): the table's columns 0-53 in their order.
CREATE PROCEDURE [dbo].[DATA_FOFolio_Load_All] AS
    SELECT * FROM [dbo].[DATA_FOFolio] ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOFolio_Load_ByParent] @mvarParent int AS
    SELECT * FROM [dbo].[DATA_FOFolio] WHERE Parent = @mvarParent ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOFolio_Load_ByMa] @mvarMa nvarchar(50) AS
    SELECT * FROM [dbo].[DATA_FOFolio] WHERE Ma = @mvarMa ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOFolio_Load_LikeMa] @mvarMa nvarchar(50) AS
    SELECT * FROM [dbo].[DATA_FOFolio] WHERE Ma LIKE @mvarMa + N'%' ORDER BY Ma, NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOFolio_Load_ByNgayThang] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT * FROM [dbo].[DATA_FOFolio] WHERE NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY NgayThang, ID
GO
-- The lines of the period posted to a group's master stay (ParentMe set).
CREATE PROCEDURE [dbo].[DATA_FOFolio_Load_ByNgayThangParentMe] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT * FROM [dbo].[DATA_FOFolio] WHERE ParentMe <> 0 AND NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY ParentMe, NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOFolio_Load_ByDateCreate] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT * FROM [dbo].[DATA_FOFolio] WHERE DateCreate >= @mvarNgayDau AND DateCreate < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY DateCreate, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOFolio_Load_ByParentRootAndFlagParent] @mvarParentRoot int, @mvarFlagParent int AS
    SELECT TOP 1 * FROM [dbo].[DATA_FOFolio] WHERE ParentRoot = @mvarParentRoot AND FlagParent = @mvarFlagParent ORDER BY ID
GO
-- Short layout (BFOColFolio.GetObject with InHouse): columns 0-36 as above, then 37 GUID, 38 ParentGUID,
-- 39 DockGUID, 40 InHouseOriginGUID, 41 InHouseGUID, 42 InHouseFromGUID, 43 ParentRootGUID, 44 HotelID,
-- 45 HotelGUID, 46 OutletCode.
CREATE PROCEDURE [dbo].[DATA_FOFolio_Load_ByInHouse] @mvarInHouse int AS
    SELECT ID, Parent, NgayThang, InHouse, InHouseFrom, ParentRoot, FlagParent, Audited, DateCreate, Ma, DienGiai, DonVi, DonGia, SoLuong, ThanhTien, Status, NguoiDung, TGTN, CapDo, Tag, FlagType, ParentMe, Guest, SoPhong, Location, Rebate, MaTK, ThanhTien1, IDChild, Condense, Suplement, Adjustment, TransferToAR, NguoiDung2, Debitor, TransferToAC, InHouseOrigin, GUID, ParentGUID, DockGUID, InHouseOriginGUID, InHouseGUID, InHouseFromGUID, ParentRootGUID, HotelID, HotelGUID, OutletCode
    FROM [dbo].[DATA_FOFolio] WHERE InHouse = @mvarInHouse ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOFolio_Insert] @mvarID int OUTPUT,
    @mvarParent int,
    @mvarNgayThang datetime,
    @mvarInHouse int,
    @mvarInHouseFrom int,
    @mvarParentRoot int,
    @mvarFlagParent int,
    @mvarAudited bit,
    @mvarDateCreate datetime,
    @mvarMa nvarchar(50),
    @mvarDienGiai nvarchar(255),
    @mvarDonVi nvarchar(50),
    @mvarDonGia float,
    @mvarSoLuong float,
    @mvarThanhTien float,
    @mvarStatus int,
    @mvarNguoiDung int,
    @mvarTGTN datetime,
    @mvarCapDo int,
    @mvarTag int,
    @mvarFlagType int,
    @mvarParentMe int,
    @mvarGuest int,
    @mvarSoPhong nvarchar(50),
    @mvarLocation int,
    @mvarRebate bit,
    @mvarMaTK nvarchar(50),
    @mvarThanhTien1 float,
    @mvarIDChild int,
    @mvarCondense bit,
    @mvarSuplement nvarchar(255),
    @mvarAdjustment nvarchar(255),
    @mvarTransferToAR int,
    @mvarNguoiDung2 int,
    @mvarDebitor int,
    @mvarTransferToAC bit,
    @mvarInHouseOrigin int,
    @mvarThanhTienVND float,
    @mvarThanhTien1VND float,
    @mvarTyGia float,
    @mvarRecID_PH11 int,
    @mvarRecID_PH15 int,
    @mvarFlagType2 int,
    @mvarGUID uniqueidentifier,
    @mvarParentGUID uniqueidentifier,
    @mvarInHouseOriginGUID uniqueidentifier,
    @mvarInHouseGUID uniqueidentifier,
    @mvarInHouseFromGUID uniqueidentifier,
    @mvarParentRootGUID uniqueidentifier,
    @mvarHotelID int,
    @mvarHotelGUID uniqueidentifier,
    @mvarOutletCode nvarchar(50),
    @mvarDockGUID uniqueidentifier,
    @mvarPackageCode nvarchar(50) AS
BEGIN
    INSERT INTO [dbo].[DATA_FOFolio] (Parent, NgayThang, InHouse, InHouseFrom, ParentRoot, FlagParent, Audited, DateCreate, Ma, DienGiai, DonVi, DonGia, SoLuong, ThanhTien, Status, NguoiDung, TGTN, CapDo, Tag, FlagType, ParentMe, Guest, SoPhong, Location, Rebate, MaTK, ThanhTien1, IDChild, Condense, Suplement, Adjustment, TransferToAR, NguoiDung2, Debitor, TransferToAC, InHouseOrigin, ThanhTienVND, ThanhTien1VND, TyGia, RecID_PH11, RecID_PH15, FlagType2, GUID, ParentGUID, InHouseOriginGUID, InHouseGUID, InHouseFromGUID, ParentRootGUID, HotelID, HotelGUID, OutletCode, DockGUID, PackageCode)
    VALUES (@mvarParent, @mvarNgayThang, @mvarInHouse, @mvarInHouseFrom, @mvarParentRoot, @mvarFlagParent, @mvarAudited, @mvarDateCreate, @mvarMa, @mvarDienGiai, @mvarDonVi, @mvarDonGia, @mvarSoLuong, @mvarThanhTien, @mvarStatus, @mvarNguoiDung, @mvarTGTN, @mvarCapDo, @mvarTag, @mvarFlagType, @mvarParentMe, @mvarGuest, @mvarSoPhong, @mvarLocation, @mvarRebate, @mvarMaTK, @mvarThanhTien1, @mvarIDChild, @mvarCondense, @mvarSuplement, @mvarAdjustment, @mvarTransferToAR, @mvarNguoiDung2, @mvarDebitor, @mvarTransferToAC, @mvarInHouseOrigin, @mvarThanhTienVND, @mvarThanhTien1VND, @mvarTyGia, @mvarRecID_PH11, @mvarRecID_PH15, @mvarFlagType2, @mvarGUID, @mvarParentGUID, @mvarInHouseOriginGUID, @mvarInHouseGUID, @mvarInHouseFromGUID, @mvarParentRootGUID, @mvarHotelID, @mvarHotelGUID, @mvarOutletCode, @mvarDockGUID, @mvarPackageCode)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOFolio_Update] @mvarID int,
    @mvarParent int,
    @mvarNgayThang datetime,
    @mvarInHouse int,
    @mvarInHouseFrom int,
    @mvarParentRoot int,
    @mvarFlagParent int,
    @mvarAudited bit,
    @mvarDateCreate datetime,
    @mvarMa nvarchar(50),
    @mvarDienGiai nvarchar(255),
    @mvarDonVi nvarchar(50),
    @mvarDonGia float,
    @mvarSoLuong float,
    @mvarThanhTien float,
    @mvarStatus int,
    @mvarNguoiDung int,
    @mvarTGTN datetime,
    @mvarCapDo int,
    @mvarTag int,
    @mvarFlagType int,
    @mvarParentMe int,
    @mvarGuest int,
    @mvarSoPhong nvarchar(50),
    @mvarLocation int,
    @mvarRebate bit,
    @mvarMaTK nvarchar(50),
    @mvarThanhTien1 float,
    @mvarIDChild int,
    @mvarCondense bit,
    @mvarSuplement nvarchar(255),
    @mvarAdjustment nvarchar(255),
    @mvarTransferToAR int,
    @mvarNguoiDung2 int,
    @mvarDebitor int,
    @mvarTransferToAC bit,
    @mvarInHouseOrigin int,
    @mvarThanhTienVND float,
    @mvarThanhTien1VND float,
    @mvarTyGia float,
    @mvarRecID_PH11 int,
    @mvarRecID_PH15 int,
    @mvarFlagType2 int,
    @mvarGUID uniqueidentifier,
    @mvarParentGUID uniqueidentifier,
    @mvarInHouseOriginGUID uniqueidentifier,
    @mvarInHouseGUID uniqueidentifier,
    @mvarInHouseFromGUID uniqueidentifier,
    @mvarParentRootGUID uniqueidentifier,
    @mvarHotelID int,
    @mvarHotelGUID uniqueidentifier,
    @mvarOutletCode nvarchar(50),
    @mvarDockGUID uniqueidentifier,
    @mvarPackageCode nvarchar(50) AS
    UPDATE [dbo].[DATA_FOFolio] SET Parent = @mvarParent, NgayThang = @mvarNgayThang, InHouse = @mvarInHouse, InHouseFrom = @mvarInHouseFrom, ParentRoot = @mvarParentRoot, FlagParent = @mvarFlagParent, Audited = @mvarAudited, DateCreate = @mvarDateCreate, Ma = @mvarMa, DienGiai = @mvarDienGiai, DonVi = @mvarDonVi, DonGia = @mvarDonGia, SoLuong = @mvarSoLuong, ThanhTien = @mvarThanhTien, Status = @mvarStatus, NguoiDung = @mvarNguoiDung, TGTN = @mvarTGTN, CapDo = @mvarCapDo, Tag = @mvarTag, FlagType = @mvarFlagType, ParentMe = @mvarParentMe, Guest = @mvarGuest, SoPhong = @mvarSoPhong, Location = @mvarLocation, Rebate = @mvarRebate, MaTK = @mvarMaTK, ThanhTien1 = @mvarThanhTien1, IDChild = @mvarIDChild, Condense = @mvarCondense, Suplement = @mvarSuplement, Adjustment = @mvarAdjustment, TransferToAR = @mvarTransferToAR, NguoiDung2 = @mvarNguoiDung2, Debitor = @mvarDebitor, TransferToAC = @mvarTransferToAC, InHouseOrigin = @mvarInHouseOrigin, ThanhTienVND = @mvarThanhTienVND, ThanhTien1VND = @mvarThanhTien1VND, TyGia = @mvarTyGia, RecID_PH11 = @mvarRecID_PH11, RecID_PH15 = @mvarRecID_PH15, FlagType2 = @mvarFlagType2, GUID = @mvarGUID, ParentGUID = @mvarParentGUID, InHouseOriginGUID = @mvarInHouseOriginGUID, InHouseGUID = @mvarInHouseGUID, InHouseFromGUID = @mvarInHouseFromGUID, ParentRootGUID = @mvarParentRootGUID, HotelID = @mvarHotelID, HotelGUID = @mvarHotelGUID, OutletCode = @mvarOutletCode, DockGUID = @mvarDockGUID, PackageCode = @mvarPackageCode
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOFolio_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOFolio] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOFolio_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_FOFolio] WHERE Parent = @mvarParent
GO
-- Re-links a line to a bill with the stay, kind and user BFOFolio.UpdateParent gives it; NguoiDung2 keeps
-- the user who changed the line, TGTN the time.
CREATE PROCEDURE [dbo].[DATA_FOFolio_UpdateParent] @mvarID int, @mvarParent int, @mvarInHouse int, @mvarFlagParent int, @mvarNguoiDung int, @mvarNguoiDung2 int AS
    UPDATE [dbo].[DATA_FOFolio] SET Parent = @mvarParent, InHouse = @mvarInHouse, FlagParent = @mvarFlagParent, NguoiDung = @mvarNguoiDung, NguoiDung2 = @mvarNguoiDung2, TGTN = GETDATE() WHERE ID = @mvarID
GO
-- The line a module posted for its record (ParentRoot = the payment, voucher ... ID; FlagParent = the module).
-- A payment's credit (ThanhTien1) is also its line's amount (BFOFolio.Save).
CREATE PROCEDURE [dbo].[DATA_FOFolio_UpdateMaThanhTien1DienGiai_ByParentRootAndFlagParentAndLocation] @mvarMa nvarchar(50), @mvarThanhTien1 float, @mvarDienGiai nvarchar(255), @mvarParentRoot int, @mvarFlagParent int, @mvarLocation int, @mvarNguoiDung int AS
    UPDATE [dbo].[DATA_FOFolio] SET Ma = @mvarMa, ThanhTien1 = @mvarThanhTien1, ThanhTien = @mvarThanhTien1, DienGiai = @mvarDienGiai, NguoiDung2 = @mvarNguoiDung, TGTN = GETDATE()
    WHERE ParentRoot = @mvarParentRoot AND FlagParent = @mvarFlagParent AND Location = @mvarLocation
GO
CREATE PROCEDURE [dbo].[DATA_FOFolio_UpdateMaThanhTienDienGiai_ByParentRootAndFlagParentAndLocation] @mvarMa nvarchar(50), @mvarThanhTien float, @mvarDienGiai nvarchar(255), @mvarParentRoot int, @mvarFlagParent int, @mvarLocation int, @mvarNguoiDung int AS
    UPDATE [dbo].[DATA_FOFolio] SET Ma = @mvarMa, ThanhTien = @mvarThanhTien, DienGiai = @mvarDienGiai, NguoiDung2 = @mvarNguoiDung, TGTN = GETDATE()
    WHERE ParentRoot = @mvarParentRoot AND FlagParent = @mvarFlagParent AND Location = @mvarLocation
GO
CREATE PROCEDURE [dbo].[DATA_FOFolio_UpdateMaThanhTien_ByParentRootAndFlagParent] @mvarMa nvarchar(50), @mvarThanhTien float, @mvarParentRoot int, @mvarFlagParent int, @mvarNguoiDung int AS
    UPDATE [dbo].[DATA_FOFolio] SET Ma = @mvarMa, ThanhTien = @mvarThanhTien, NguoiDung2 = @mvarNguoiDung, TGTN = GETDATE()
    WHERE ParentRoot = @mvarParentRoot AND FlagParent = @mvarFlagParent
GO
-- Bills (group folios) of a stay: InHouse = the stay's ID. _Load reads columns 0-22 in this order.
CREATE TABLE [dbo].[DATA_FOGroupFolio] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [So] nvarchar(50) NOT NULL DEFAULT N'',
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [TongSoTien] float NOT NULL DEFAULT 0,
    [Status] int NOT NULL DEFAULT 0,
    [FlagType] int NOT NULL DEFAULT 0,
    [TongSoDaTT] float NOT NULL DEFAULT 0,
    [NguoiDung] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT GETDATE(),
    [CapDo] int NOT NULL DEFAULT 0,
    [FlagTypePost] int NOT NULL DEFAULT 0,
    [DateCreate] datetime NOT NULL DEFAULT GETDATE(),
    [Audited] bit NOT NULL DEFAULT 0,
    [TenKhach] nvarchar(255) NOT NULL DEFAULT N'',
    [TenCongTy] nvarchar(255) NOT NULL DEFAULT N'',
    [DiaChi] nvarchar(255) NOT NULL DEFAULT N'',
    [MaSoThue] nvarchar(50) NOT NULL DEFAULT N'',
    [Rebate] bit NOT NULL DEFAULT 0,
    [FlagParent] int NOT NULL DEFAULT 0,
    [InHouse] int NOT NULL DEFAULT 0,
    [Location] int NOT NULL DEFAULT 0,
    [ConVoucher] bit NOT NULL DEFAULT 0,
    [GUID] uniqueidentifier NULL,
    [InHouseGUID] uniqueidentifier NULL,
    [HotelID] int NOT NULL DEFAULT 0,
    [HotelGUID] uniqueidentifier NULL
)
GO
CREATE PROCEDURE [dbo].[DATA_FOGroupFolio_Load] @mvarID int AS
    SELECT * FROM [dbo].[DATA_FOGroupFolio] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGroupFolio_Load_BySo] @mvarSo nvarchar(50) AS
    SELECT TOP 1 * FROM [dbo].[DATA_FOGroupFolio] WHERE So = @mvarSo ORDER BY ID
GO
-- SaveUpdateFolio sends no GUID or hotel fields: they default to NULL / 0, and an update keeps the stored ones.
CREATE PROCEDURE [dbo].[DATA_FOGroupFolio_Insert] @mvarID int OUTPUT,
    @mvarParent int,
    @mvarSo nvarchar(50),
    @mvarNgayThang datetime,
    @mvarTongSoTien float,
    @mvarStatus int,
    @mvarFlagType int,
    @mvarTongSoDaTT float,
    @mvarNguoiDung int,
    @mvarTGTN datetime,
    @mvarCapDo int,
    @mvarFlagTypePost int,
    @mvarDateCreate datetime,
    @mvarAudited bit,
    @mvarTenKhach nvarchar(255),
    @mvarTenCongTy nvarchar(255),
    @mvarDiaChi nvarchar(255),
    @mvarMaSoThue nvarchar(50),
    @mvarRebate bit,
    @mvarFlagParent int,
    @mvarInHouse int,
    @mvarLocation int,
    @mvarConVoucher bit,
    @mvarGUID uniqueidentifier = NULL, @mvarInHouseGUID uniqueidentifier = NULL, @mvarHotelID int = 0, @mvarHotelGUID uniqueidentifier = NULL AS
BEGIN
    INSERT INTO [dbo].[DATA_FOGroupFolio] (Parent, So, NgayThang, TongSoTien, Status, FlagType, TongSoDaTT, NguoiDung, TGTN, CapDo, FlagTypePost, DateCreate, Audited, TenKhach, TenCongTy, DiaChi, MaSoThue, Rebate, FlagParent, InHouse, Location, ConVoucher, GUID, InHouseGUID, HotelID, HotelGUID)
    VALUES (@mvarParent, @mvarSo, @mvarNgayThang, @mvarTongSoTien, @mvarStatus, @mvarFlagType, @mvarTongSoDaTT, @mvarNguoiDung, @mvarTGTN, @mvarCapDo, @mvarFlagTypePost, @mvarDateCreate, @mvarAudited, @mvarTenKhach, @mvarTenCongTy, @mvarDiaChi, @mvarMaSoThue, @mvarRebate, @mvarFlagParent, @mvarInHouse, @mvarLocation, @mvarConVoucher, @mvarGUID, @mvarInHouseGUID, @mvarHotelID, @mvarHotelGUID)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOGroupFolio_Update] @mvarID int,
    @mvarParent int,
    @mvarSo nvarchar(50),
    @mvarNgayThang datetime,
    @mvarTongSoTien float,
    @mvarStatus int,
    @mvarFlagType int,
    @mvarTongSoDaTT float,
    @mvarNguoiDung int,
    @mvarTGTN datetime,
    @mvarCapDo int,
    @mvarFlagTypePost int,
    @mvarDateCreate datetime,
    @mvarAudited bit,
    @mvarTenKhach nvarchar(255),
    @mvarTenCongTy nvarchar(255),
    @mvarDiaChi nvarchar(255),
    @mvarMaSoThue nvarchar(50),
    @mvarRebate bit,
    @mvarFlagParent int,
    @mvarInHouse int,
    @mvarLocation int,
    @mvarConVoucher bit,
    @mvarGUID uniqueidentifier = NULL, @mvarInHouseGUID uniqueidentifier = NULL, @mvarHotelID int = NULL, @mvarHotelGUID uniqueidentifier = NULL AS
    UPDATE [dbo].[DATA_FOGroupFolio] SET Parent = @mvarParent, So = @mvarSo, NgayThang = @mvarNgayThang, TongSoTien = @mvarTongSoTien, Status = @mvarStatus, FlagType = @mvarFlagType, TongSoDaTT = @mvarTongSoDaTT, NguoiDung = @mvarNguoiDung, TGTN = @mvarTGTN, CapDo = @mvarCapDo, FlagTypePost = @mvarFlagTypePost, DateCreate = @mvarDateCreate, Audited = @mvarAudited, TenKhach = @mvarTenKhach, TenCongTy = @mvarTenCongTy, DiaChi = @mvarDiaChi, MaSoThue = @mvarMaSoThue, Rebate = @mvarRebate, FlagParent = @mvarFlagParent, InHouse = @mvarInHouse, Location = @mvarLocation, ConVoucher = @mvarConVoucher,
        GUID = ISNULL(@mvarGUID, GUID), InHouseGUID = ISNULL(@mvarInHouseGUID, InHouseGUID), HotelID = ISNULL(@mvarHotelID, HotelID), HotelGUID = ISNULL(@mvarHotelGUID, HotelGUID)
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGroupFolio_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOGroupFolio] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGroupFolio_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_FOGroupFolio] WHERE Parent = @mvarParent
GO
-- The first (main) bill of a stay: its ID; with its GUID.
CREATE PROCEDURE [dbo].[DATA_FOGroupFolio_FirstFolio] @mvarInHouse int AS
    SELECT TOP 1 ID FROM [dbo].[DATA_FOGroupFolio] WHERE InHouse = @mvarInHouse ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGroupFolio_FirstFolioGUID] @mvarInHouse int AS
    SELECT TOP 1 ID, GUID FROM [dbo].[DATA_FOGroupFolio] WHERE InHouse = @mvarInHouse ORDER BY ID
GO
-- Payments of a bill (Parent = the bill's ID). Readers take columns 0-15 in this order; PaymentBy,
-- CCMadeBy and DonViTienTe are IDs of DMUC_CHPaymentMethod, DMUC_CHCreditCardMadeBy, DMUC_CHDonViTienTe.
CREATE TABLE [dbo].[DATA_FOGroupFolioPayment] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [PaymentBy] int NOT NULL DEFAULT 0,
    [SoTien] float NOT NULL DEFAULT 0,
    [FlagType] int NOT NULL DEFAULT 0,
    [Status] int NOT NULL DEFAULT 0,
    [CCMadeBy] int NOT NULL DEFAULT 0,
    [ExchangeRate] float NOT NULL DEFAULT 0,
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [DonViTienTe] int NOT NULL DEFAULT 0,
    [SoPhong] nvarchar(50) NOT NULL DEFAULT N'',
    [TGTN] datetime NOT NULL DEFAULT GETDATE(),
    [NguoiDung] int NOT NULL DEFAULT 0,
    [CapDo] int NOT NULL DEFAULT 0,
    [Location] int NOT NULL DEFAULT 0,
    [ParentRoot] int NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DATA_FOGroupFolioPayment_Load] @mvarID int AS
    SELECT * FROM [dbo].[DATA_FOGroupFolioPayment] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGroupFolioPayment_Load_ByParent] @mvarParent int AS
    SELECT * FROM [dbo].[DATA_FOGroupFolioPayment] WHERE Parent = @mvarParent ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGroupFolioPayment_Load_ByParentAndLocation] @mvarParent int, @mvarLocation int AS
    SELECT * FROM [dbo].[DATA_FOGroupFolioPayment] WHERE Parent = @mvarParent AND Location = @mvarLocation ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGroupFolioPayment_Load_ByParentRootAndLocation] @mvarParentRoot int, @mvarLocation int AS
    SELECT * FROM [dbo].[DATA_FOGroupFolioPayment] WHERE ParentRoot = @mvarParentRoot AND Location = @mvarLocation ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGroupFolioPayment_Insert] @mvarID int OUTPUT,
    @mvarParent int,
    @mvarPaymentBy int,
    @mvarSoTien float,
    @mvarFlagType int,
    @mvarStatus int,
    @mvarCCMadeBy int,
    @mvarExchangeRate float,
    @mvarNgayThang datetime,
    @mvarDonViTienTe int,
    @mvarSoPhong nvarchar(50),
    @mvarTGTN datetime,
    @mvarNguoiDung int,
    @mvarCapDo int,
    @mvarLocation int,
    @mvarParentRoot int AS
BEGIN
    INSERT INTO [dbo].[DATA_FOGroupFolioPayment] (Parent, PaymentBy, SoTien, FlagType, Status, CCMadeBy, ExchangeRate, NgayThang, DonViTienTe, SoPhong, TGTN, NguoiDung, CapDo, Location, ParentRoot)
    VALUES (@mvarParent, @mvarPaymentBy, @mvarSoTien, @mvarFlagType, @mvarStatus, @mvarCCMadeBy, @mvarExchangeRate, @mvarNgayThang, @mvarDonViTienTe, @mvarSoPhong, @mvarTGTN, @mvarNguoiDung, @mvarCapDo, @mvarLocation, @mvarParentRoot)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOGroupFolioPayment_Update] @mvarID int,
    @mvarParent int,
    @mvarPaymentBy int,
    @mvarSoTien float,
    @mvarFlagType int,
    @mvarStatus int,
    @mvarCCMadeBy int,
    @mvarExchangeRate float,
    @mvarNgayThang datetime,
    @mvarDonViTienTe int,
    @mvarSoPhong nvarchar(50),
    @mvarTGTN datetime,
    @mvarNguoiDung int,
    @mvarCapDo int,
    @mvarLocation int,
    @mvarParentRoot int AS
    UPDATE [dbo].[DATA_FOGroupFolioPayment] SET Parent = @mvarParent, PaymentBy = @mvarPaymentBy, SoTien = @mvarSoTien, FlagType = @mvarFlagType, Status = @mvarStatus, CCMadeBy = @mvarCCMadeBy, ExchangeRate = @mvarExchangeRate, NgayThang = @mvarNgayThang, DonViTienTe = @mvarDonViTienTe, SoPhong = @mvarSoPhong, TGTN = @mvarTGTN, NguoiDung = @mvarNguoiDung, CapDo = @mvarCapDo, Location = @mvarLocation, ParentRoot = @mvarParentRoot
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGroupFolioPayment_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOGroupFolioPayment] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGroupFolioPayment_Delete_ByID] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOGroupFolioPayment] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGroupFolioPayment_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_FOGroupFolioPayment] WHERE Parent = @mvarParent
GO
CREATE PROCEDURE [dbo].[DATA_FOGroupFolioPayment_Delete_ByParentRootAndLocation] @mvarParentRoot int, @mvarLocation int AS
    DELETE FROM [dbo].[DATA_FOGroupFolioPayment] WHERE ParentRoot = @mvarParentRoot AND Location = @mvarLocation
GO
CREATE PROCEDURE [dbo].[DATA_FOGroupFolioPayment_UpdateParent] @mvarID int, @mvarParent int AS
    UPDATE [dbo].[DATA_FOGroupFolioPayment] SET Parent = @mvarParent WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGroupFolioPayment_UpdateStatus] @mvarID int, @mvarStatus int, @mvarNguoiDung int AS
    UPDATE [dbo].[DATA_FOGroupFolioPayment] SET Status = @mvarStatus, NguoiDung = @mvarNguoiDung, TGTN = GETDATE() WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGroupFolioPayment_GetID_ByParentRootAndLocation] @mvarParentRoot int, @mvarLocation int AS
    SELECT TOP 1 ID FROM [dbo].[DATA_FOGroupFolioPayment] WHERE ParentRoot = @mvarParentRoot AND Location = @mvarLocation ORDER BY ID
GO
-- VAT invoices (frmInvoiceVAT): Folio = the bill, InHouse = the stay.
CREATE TABLE [dbo].[DATA_FOInvoiceVAT] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [ParentRoot] int NOT NULL DEFAULT 0,
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [So] nvarchar(50) NOT NULL DEFAULT N'',
    [SoTien] float NOT NULL DEFAULT 0,
    [PTThanhToan] int NOT NULL DEFAULT 0,
    [DVTienTe] int NOT NULL DEFAULT 0,
    [NguoiDung] int NOT NULL DEFAULT 0,
    [CapDo] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT GETDATE(),
    [Status] int NOT NULL DEFAULT 0,
    [FlagType] int NOT NULL DEFAULT 0,
    [IsContinue] bit NOT NULL DEFAULT 0,
    [GroupMe] int NOT NULL DEFAULT 0,
    [Folio] int NOT NULL DEFAULT 0,
    [GuestName] nvarchar(255) NOT NULL DEFAULT N'',
    [Company] nvarchar(255) NOT NULL DEFAULT N'',
    [Address] nvarchar(255) NOT NULL DEFAULT N'',
    [VATCode] nvarchar(50) NOT NULL DEFAULT N'',
    [InHouse] int NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DATA_FOInvoiceVAT_Insert] @mvarID int OUTPUT,
    @mvarParentRoot int,
    @mvarNgayThang datetime,
    @mvarSo nvarchar(50),
    @mvarSoTien float,
    @mvarPTThanhToan int,
    @mvarDVTienTe int,
    @mvarNguoiDung int,
    @mvarCapDo int,
    @mvarTGTN datetime,
    @mvarStatus int,
    @mvarFlagType int,
    @mvarIsContinue bit,
    @mvarGroupMe int,
    @mvarFolio int,
    @mvarGuestName nvarchar(255),
    @mvarCompany nvarchar(255),
    @mvarAddress nvarchar(255),
    @mvarVATCode nvarchar(50),
    @mvarInHouse int AS
BEGIN
    INSERT INTO [dbo].[DATA_FOInvoiceVAT] (ParentRoot, NgayThang, So, SoTien, PTThanhToan, DVTienTe, NguoiDung, CapDo, TGTN, Status, FlagType, IsContinue, GroupMe, Folio, GuestName, Company, Address, VATCode, InHouse)
    VALUES (@mvarParentRoot, @mvarNgayThang, @mvarSo, @mvarSoTien, @mvarPTThanhToan, @mvarDVTienTe, @mvarNguoiDung, @mvarCapDo, @mvarTGTN, @mvarStatus, @mvarFlagType, @mvarIsContinue, @mvarGroupMe, @mvarFolio, @mvarGuestName, @mvarCompany, @mvarAddress, @mvarVATCode, @mvarInHouse)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOInvoiceVAT_Update] @mvarID int,
    @mvarParentRoot int,
    @mvarNgayThang datetime,
    @mvarSo nvarchar(50),
    @mvarSoTien float,
    @mvarPTThanhToan int,
    @mvarDVTienTe int,
    @mvarNguoiDung int,
    @mvarCapDo int,
    @mvarTGTN datetime,
    @mvarStatus int,
    @mvarFlagType int,
    @mvarIsContinue bit,
    @mvarGroupMe int,
    @mvarFolio int,
    @mvarGuestName nvarchar(255),
    @mvarCompany nvarchar(255),
    @mvarAddress nvarchar(255),
    @mvarVATCode nvarchar(50),
    @mvarInHouse int AS
    UPDATE [dbo].[DATA_FOInvoiceVAT] SET ParentRoot = @mvarParentRoot, NgayThang = @mvarNgayThang, So = @mvarSo, SoTien = @mvarSoTien, PTThanhToan = @mvarPTThanhToan, DVTienTe = @mvarDVTienTe, NguoiDung = @mvarNguoiDung, CapDo = @mvarCapDo, TGTN = @mvarTGTN, Status = @mvarStatus, FlagType = @mvarFlagType, IsContinue = @mvarIsContinue, GroupMe = @mvarGroupMe, Folio = @mvarFolio, GuestName = @mvarGuestName, Company = @mvarCompany, Address = @mvarAddress, VATCode = @mvarVATCode, InHouse = @mvarInHouse
    WHERE ID = @mvarID
GO
