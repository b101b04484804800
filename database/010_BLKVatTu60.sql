-- 010 BLKVatTu60: the goods catalogues (BLVatTu1 / BLColVatTu1, also read by the legacy BLVatTu / BLColVatTu
-- through the first 12 columns), the material price list (BLDonGiaVatTu) and the look-up of a goods group by
-- code (the group table DMUC_CHNhomHang is in 019_LorreVia.sql).
-- Goods columns in order: 0 ID, 1 Parent (the item a component belongs to, 0 = none), 2 Ma, 3 Ten, 4 TenNN,
-- 5 QuyCach, 6 QuyCachNN, 7 DonViTinh, 8 DonViTinh2, 9 GhiChu1, 10 GhiChu2, 11 NhomHang, 12 PhanLoai, 13 DonGia,
-- 14 Outlet, 15 GUID, 16 FullName, 17 AccountCode, 18 HinhAnh, 19 NhomHangGUID, 20 NgayTao, 21 DonGiaUSD,
-- 22 IsSetMenu, 23 NumberRef, 24 EventGUID, 25 StatusRec (0 active, 1 inactive, -1 deleted), 26 DaDinhLuong,
-- 27 HotelGUID.
-- materials and goods (the default table of the goods classes)
CREATE TABLE [dbo].[DMUC_CHVatTu] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [TenNN] nvarchar(255) NOT NULL DEFAULT N'',
    [QuyCach] nvarchar(255) NOT NULL DEFAULT N'',
    [QuyCachNN] nvarchar(255) NOT NULL DEFAULT N'',
    [DonViTinh] nvarchar(50) NOT NULL DEFAULT N'',
    [DonViTinh2] nvarchar(50) NOT NULL DEFAULT N'',
    [GhiChu1] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu2] nvarchar(255) NOT NULL DEFAULT N'',
    [NhomHang] int NOT NULL DEFAULT 0,
    [PhanLoai] int NOT NULL DEFAULT 0,
    [DonGia] float NOT NULL DEFAULT 0,
    [Outlet] int NOT NULL DEFAULT 0,
    [GUID] uniqueidentifier NULL,
    [FullName] nvarchar(255) NOT NULL DEFAULT N'',
    [AccountCode] nvarchar(50) NOT NULL DEFAULT N'',
    [HinhAnh] image NULL,
    [NhomHangGUID] uniqueidentifier NULL,
    [NgayTao] datetime NOT NULL DEFAULT GETDATE(),
    [DonGiaUSD] float NOT NULL DEFAULT 0,
    [IsSetMenu] bit NOT NULL DEFAULT 0,
    [NumberRef] nvarchar(50) NOT NULL DEFAULT N'',
    [EventGUID] uniqueidentifier NULL,
    [StatusRec] int NOT NULL DEFAULT 0,
    [DaDinhLuong] bit NOT NULL DEFAULT 0,
    [HotelGUID] uniqueidentifier NULL
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHVatTu_Load_All] AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHVatTu] ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHVatTu_Load] @mvarID int AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHVatTu] WHERE ID = @mvarID ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHVatTu_Load_GUID] @mvarGuid uniqueidentifier AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHVatTu] WHERE [GUID] = @mvarGuid ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHVatTu_Load_ByMa] @mvarMa nvarchar(50) AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHVatTu] WHERE Ma = @mvarMa ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHVatTu_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHVatTu] WHERE Parent = @mvarParent ORDER BY ID
GO
-- the components of an item: the lists send @mvarID, the items @mvarParent
CREATE PROCEDURE [dbo].[DMUC_CHVatTu_Load_AllChildrent] @mvarID int = NULL, @mvarParent int = NULL AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHVatTu] WHERE Parent = ISNULL(@mvarID, @mvarParent) ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHVatTu_Load_ByNhomHang] @mvarNhomHang int AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHVatTu] WHERE NhomHang = @mvarNhomHang ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHVatTu_Load_ByOutlet] @mvarOutlet int AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHVatTu] WHERE Outlet = @mvarOutlet ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHVatTu_Load_ByPhanLoai] @mvarPhanLoai int AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHVatTu] WHERE PhanLoai = @mvarPhanLoai ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHVatTu_Load_ByPhanLoai2] @mvarPhanLoai1 int, @mvarPhanLoai2 int AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHVatTu] WHERE PhanLoai IN (@mvarPhanLoai1, @mvarPhanLoai2) ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHVatTu_Load_ByPhanLoai3] @mvarPhanLoai1 int, @mvarPhanLoai2 int, @mvarPhanLoai3 int AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHVatTu] WHERE PhanLoai IN (@mvarPhanLoai1, @mvarPhanLoai2, @mvarPhanLoai3) ORDER BY ID
GO
-- the legacy materials (BLVatTu) send the first 12 parameters, SaveSync the first 19: what is not
-- sent keeps its default on insert and its value on update
CREATE PROCEDURE [dbo].[DMUC_CHVatTu_Insert] @mvarID int OUTPUT,
    @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarTenNN nvarchar(255), @mvarQuyCach nvarchar(255),
    @mvarQuyCachNN nvarchar(255), @mvarDonViTinh nvarchar(50), @mvarDonViTinh2 nvarchar(50), @mvarGhiChu1 nvarchar(255),
    @mvarGhiChu2 nvarchar(255), @mvarNhomHang int,
    @mvarPhanLoai int = NULL, @mvarDonGia float = NULL, @mvarOutlet int = NULL, @mvarGUID uniqueidentifier = NULL,
    @mvarFullName nvarchar(255) = NULL, @mvarAccountCode nvarchar(50) = NULL, @mvarNhomHangGUID uniqueidentifier = NULL,
    @mvarDonGiaUSD float = NULL, @mvarIsSetMenu bit = NULL, @mvarNumberRef nvarchar(50) = NULL,
    @mvarEventGUID uniqueidentifier = NULL, @mvarStatusRec int = NULL, @mvarDaDinhLuong bit = NULL
AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHVatTu] (Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang,
        PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, NhomHangGUID, DonGiaUSD, IsSetMenu, NumberRef, EventGUID,
        StatusRec, DaDinhLuong)
    VALUES (@mvarParent, @mvarMa, @mvarTen, @mvarTenNN, @mvarQuyCach, @mvarQuyCachNN, @mvarDonViTinh, @mvarDonViTinh2,
        @mvarGhiChu1, @mvarGhiChu2, @mvarNhomHang, ISNULL(@mvarPhanLoai, 0), ISNULL(@mvarDonGia, 0), ISNULL(@mvarOutlet, 0),
        ISNULL(@mvarGUID, NEWID()), ISNULL(@mvarFullName, N''), ISNULL(@mvarAccountCode, N''), @mvarNhomHangGUID,
        ISNULL(@mvarDonGiaUSD, 0), ISNULL(@mvarIsSetMenu, 0), ISNULL(@mvarNumberRef, N''), @mvarEventGUID,
        ISNULL(@mvarStatusRec, 0), ISNULL(@mvarDaDinhLuong, 0))
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHVatTu_Update] @mvarID int,
    @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarTenNN nvarchar(255), @mvarQuyCach nvarchar(255),
    @mvarQuyCachNN nvarchar(255), @mvarDonViTinh nvarchar(50), @mvarDonViTinh2 nvarchar(50), @mvarGhiChu1 nvarchar(255),
    @mvarGhiChu2 nvarchar(255), @mvarNhomHang int,
    @mvarPhanLoai int = NULL, @mvarDonGia float = NULL, @mvarOutlet int = NULL, @mvarGUID uniqueidentifier = NULL,
    @mvarFullName nvarchar(255) = NULL, @mvarAccountCode nvarchar(50) = NULL, @mvarNhomHangGUID uniqueidentifier = NULL,
    @mvarDonGiaUSD float = NULL, @mvarIsSetMenu bit = NULL, @mvarNumberRef nvarchar(50) = NULL,
    @mvarEventGUID uniqueidentifier = NULL, @mvarStatusRec int = NULL, @mvarDaDinhLuong bit = NULL
AS
    UPDATE [dbo].[DMUC_CHVatTu] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen, TenNN = @mvarTenNN, QuyCach = @mvarQuyCach,
        QuyCachNN = @mvarQuyCachNN, DonViTinh = @mvarDonViTinh, DonViTinh2 = @mvarDonViTinh2, GhiChu1 = @mvarGhiChu1,
        GhiChu2 = @mvarGhiChu2, NhomHang = @mvarNhomHang, PhanLoai = ISNULL(@mvarPhanLoai, PhanLoai),
        DonGia = ISNULL(@mvarDonGia, DonGia), Outlet = ISNULL(@mvarOutlet, Outlet), [GUID] = ISNULL(@mvarGUID, [GUID]),
        FullName = ISNULL(@mvarFullName, FullName), AccountCode = ISNULL(@mvarAccountCode, AccountCode),
        NhomHangGUID = ISNULL(@mvarNhomHangGUID, NhomHangGUID), DonGiaUSD = ISNULL(@mvarDonGiaUSD, DonGiaUSD),
        IsSetMenu = ISNULL(@mvarIsSetMenu, IsSetMenu), NumberRef = ISNULL(@mvarNumberRef, NumberRef),
        EventGUID = ISNULL(@mvarEventGUID, EventGUID), StatusRec = ISNULL(@mvarStatusRec, StatusRec),
        DaDinhLuong = ISNULL(@mvarDaDinhLuong, DaDinhLuong)
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHVatTu_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_CHVatTu] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHVatTu_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DMUC_CHVatTu] WHERE Parent = @mvarParent
GO
-- goods and services sold (restaurant, minibar, events: dishes and their ingredients)
CREATE TABLE [dbo].[DMUC_CHHangHoaDichVu] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [TenNN] nvarchar(255) NOT NULL DEFAULT N'',
    [QuyCach] nvarchar(255) NOT NULL DEFAULT N'',
    [QuyCachNN] nvarchar(255) NOT NULL DEFAULT N'',
    [DonViTinh] nvarchar(50) NOT NULL DEFAULT N'',
    [DonViTinh2] nvarchar(50) NOT NULL DEFAULT N'',
    [GhiChu1] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu2] nvarchar(255) NOT NULL DEFAULT N'',
    [NhomHang] int NOT NULL DEFAULT 0,
    [PhanLoai] int NOT NULL DEFAULT 0,
    [DonGia] float NOT NULL DEFAULT 0,
    [Outlet] int NOT NULL DEFAULT 0,
    [GUID] uniqueidentifier NULL,
    [FullName] nvarchar(255) NOT NULL DEFAULT N'',
    [AccountCode] nvarchar(50) NOT NULL DEFAULT N'',
    [HinhAnh] image NULL,
    [NhomHangGUID] uniqueidentifier NULL,
    [NgayTao] datetime NOT NULL DEFAULT GETDATE(),
    [DonGiaUSD] float NOT NULL DEFAULT 0,
    [IsSetMenu] bit NOT NULL DEFAULT 0,
    [NumberRef] nvarchar(50) NOT NULL DEFAULT N'',
    [EventGUID] uniqueidentifier NULL,
    [StatusRec] int NOT NULL DEFAULT 0,
    [DaDinhLuong] bit NOT NULL DEFAULT 0,
    [HotelGUID] uniqueidentifier NULL
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHHangHoaDichVu_Load_All] AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHHangHoaDichVu] ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHHangHoaDichVu_Load] @mvarID int AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHHangHoaDichVu] WHERE ID = @mvarID ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHHangHoaDichVu_Load_GUID] @mvarGuid uniqueidentifier AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHHangHoaDichVu] WHERE [GUID] = @mvarGuid ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHHangHoaDichVu_Load_ByMa] @mvarMa nvarchar(50) AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHHangHoaDichVu] WHERE Ma = @mvarMa ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHHangHoaDichVu_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHHangHoaDichVu] WHERE Parent = @mvarParent ORDER BY ID
GO
-- the components of an item: the lists send @mvarID, the items @mvarParent
CREATE PROCEDURE [dbo].[DMUC_CHHangHoaDichVu_Load_AllChildrent] @mvarID int = NULL, @mvarParent int = NULL AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHHangHoaDichVu] WHERE Parent = ISNULL(@mvarID, @mvarParent) ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHHangHoaDichVu_Load_ByNhomHang] @mvarNhomHang int AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHHangHoaDichVu] WHERE NhomHang = @mvarNhomHang ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHHangHoaDichVu_Load_ByOutlet] @mvarOutlet int AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHHangHoaDichVu] WHERE Outlet = @mvarOutlet ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHHangHoaDichVu_Load_ByPhanLoai] @mvarPhanLoai int AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHHangHoaDichVu] WHERE PhanLoai = @mvarPhanLoai ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHHangHoaDichVu_Load_ByPhanLoai2] @mvarPhanLoai1 int, @mvarPhanLoai2 int AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHHangHoaDichVu] WHERE PhanLoai IN (@mvarPhanLoai1, @mvarPhanLoai2) ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHHangHoaDichVu_Load_ByPhanLoai3] @mvarPhanLoai1 int, @mvarPhanLoai2 int, @mvarPhanLoai3 int AS
    SELECT ID, Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang, PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, HinhAnh, NhomHangGUID, NgayTao, DonGiaUSD, IsSetMenu, NumberRef, EventGUID, StatusRec, DaDinhLuong, HotelGUID
    FROM [dbo].[DMUC_CHHangHoaDichVu] WHERE PhanLoai IN (@mvarPhanLoai1, @mvarPhanLoai2, @mvarPhanLoai3) ORDER BY ID
GO
-- the legacy materials (BLVatTu) send the first 12 parameters, SaveSync the first 19: what is not
-- sent keeps its default on insert and its value on update
CREATE PROCEDURE [dbo].[DMUC_CHHangHoaDichVu_Insert] @mvarID int OUTPUT,
    @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarTenNN nvarchar(255), @mvarQuyCach nvarchar(255),
    @mvarQuyCachNN nvarchar(255), @mvarDonViTinh nvarchar(50), @mvarDonViTinh2 nvarchar(50), @mvarGhiChu1 nvarchar(255),
    @mvarGhiChu2 nvarchar(255), @mvarNhomHang int,
    @mvarPhanLoai int = NULL, @mvarDonGia float = NULL, @mvarOutlet int = NULL, @mvarGUID uniqueidentifier = NULL,
    @mvarFullName nvarchar(255) = NULL, @mvarAccountCode nvarchar(50) = NULL, @mvarNhomHangGUID uniqueidentifier = NULL,
    @mvarDonGiaUSD float = NULL, @mvarIsSetMenu bit = NULL, @mvarNumberRef nvarchar(50) = NULL,
    @mvarEventGUID uniqueidentifier = NULL, @mvarStatusRec int = NULL, @mvarDaDinhLuong bit = NULL
AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHHangHoaDichVu] (Parent, Ma, Ten, TenNN, QuyCach, QuyCachNN, DonViTinh, DonViTinh2, GhiChu1, GhiChu2, NhomHang,
        PhanLoai, DonGia, Outlet, [GUID], FullName, AccountCode, NhomHangGUID, DonGiaUSD, IsSetMenu, NumberRef, EventGUID,
        StatusRec, DaDinhLuong)
    VALUES (@mvarParent, @mvarMa, @mvarTen, @mvarTenNN, @mvarQuyCach, @mvarQuyCachNN, @mvarDonViTinh, @mvarDonViTinh2,
        @mvarGhiChu1, @mvarGhiChu2, @mvarNhomHang, ISNULL(@mvarPhanLoai, 0), ISNULL(@mvarDonGia, 0), ISNULL(@mvarOutlet, 0),
        ISNULL(@mvarGUID, NEWID()), ISNULL(@mvarFullName, N''), ISNULL(@mvarAccountCode, N''), @mvarNhomHangGUID,
        ISNULL(@mvarDonGiaUSD, 0), ISNULL(@mvarIsSetMenu, 0), ISNULL(@mvarNumberRef, N''), @mvarEventGUID,
        ISNULL(@mvarStatusRec, 0), ISNULL(@mvarDaDinhLuong, 0))
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHHangHoaDichVu_Update] @mvarID int,
    @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarTenNN nvarchar(255), @mvarQuyCach nvarchar(255),
    @mvarQuyCachNN nvarchar(255), @mvarDonViTinh nvarchar(50), @mvarDonViTinh2 nvarchar(50), @mvarGhiChu1 nvarchar(255),
    @mvarGhiChu2 nvarchar(255), @mvarNhomHang int,
    @mvarPhanLoai int = NULL, @mvarDonGia float = NULL, @mvarOutlet int = NULL, @mvarGUID uniqueidentifier = NULL,
    @mvarFullName nvarchar(255) = NULL, @mvarAccountCode nvarchar(50) = NULL, @mvarNhomHangGUID uniqueidentifier = NULL,
    @mvarDonGiaUSD float = NULL, @mvarIsSetMenu bit = NULL, @mvarNumberRef nvarchar(50) = NULL,
    @mvarEventGUID uniqueidentifier = NULL, @mvarStatusRec int = NULL, @mvarDaDinhLuong bit = NULL
AS
    UPDATE [dbo].[DMUC_CHHangHoaDichVu] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen, TenNN = @mvarTenNN, QuyCach = @mvarQuyCach,
        QuyCachNN = @mvarQuyCachNN, DonViTinh = @mvarDonViTinh, DonViTinh2 = @mvarDonViTinh2, GhiChu1 = @mvarGhiChu1,
        GhiChu2 = @mvarGhiChu2, NhomHang = @mvarNhomHang, PhanLoai = ISNULL(@mvarPhanLoai, PhanLoai),
        DonGia = ISNULL(@mvarDonGia, DonGia), Outlet = ISNULL(@mvarOutlet, Outlet), [GUID] = ISNULL(@mvarGUID, [GUID]),
        FullName = ISNULL(@mvarFullName, FullName), AccountCode = ISNULL(@mvarAccountCode, AccountCode),
        NhomHangGUID = ISNULL(@mvarNhomHangGUID, NhomHangGUID), DonGiaUSD = ISNULL(@mvarDonGiaUSD, DonGiaUSD),
        IsSetMenu = ISNULL(@mvarIsSetMenu, IsSetMenu), NumberRef = ISNULL(@mvarNumberRef, NumberRef),
        EventGUID = ISNULL(@mvarEventGUID, EventGUID), StatusRec = ISNULL(@mvarStatusRec, StatusRec),
        DaDinhLuong = ISNULL(@mvarDaDinhLuong, DaDinhLuong)
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHHangHoaDichVu_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_CHHangHoaDichVu] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHHangHoaDichVu_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DMUC_CHHangHoaDichVu] WHERE Parent = @mvarParent
GO
CREATE PROCEDURE [dbo].[DMUC_CHNhomHang_Load_ByMa] @mvarMa nvarchar(50) AS
    SELECT ID, Parent, Ma, Ten, GhiChu FROM [dbo].[DMUC_CHNhomHang] WHERE Ma = @mvarMa
GO
-- material prices (BLDonGiaVatTu): 0 ID, 1 VatTu (DMUC_CHVatTu), 2 NgayThang, 3 DonGiaNhap, 4 DonGiaXuat, 5 GhiChu
CREATE TABLE [dbo].[DMUC_CHDonGiaVatTu] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [VatTu] int NOT NULL DEFAULT 0,
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [DonGiaNhap] float NOT NULL DEFAULT 0,
    [DonGiaXuat] float NOT NULL DEFAULT 0,
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHDonGiaVatTu_Load_All] AS
    SELECT ID, VatTu, NgayThang, DonGiaNhap, DonGiaXuat, GhiChu FROM [dbo].[DMUC_CHDonGiaVatTu] ORDER BY VatTu, NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHDonGiaVatTu_Insert] @mvarID int OUTPUT, @mvarVatTu int, @mvarNgayThang datetime,
    @mvarDonGiaNhap float, @mvarDonGiaXuat float, @mvarGhiChu nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHDonGiaVatTu] (VatTu, NgayThang, DonGiaNhap, DonGiaXuat, GhiChu)
    VALUES (@mvarVatTu, @mvarNgayThang, @mvarDonGiaNhap, @mvarDonGiaXuat, @mvarGhiChu)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHDonGiaVatTu_Update] @mvarID int, @mvarVatTu int, @mvarNgayThang datetime,
    @mvarDonGiaNhap float, @mvarDonGiaXuat float, @mvarGhiChu nvarchar(255) AS
    UPDATE [dbo].[DMUC_CHDonGiaVatTu] SET VatTu = @mvarVatTu, NgayThang = @mvarNgayThang, DonGiaNhap = @mvarDonGiaNhap,
        DonGiaXuat = @mvarDonGiaXuat, GhiChu = @mvarGhiChu WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHDonGiaVatTu_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_CHDonGiaVatTu] WHERE ID = @mvarID
GO
