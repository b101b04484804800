-- 021_BLFOGiaoDichVatTu1: minibar and other-services charges of a stay (Parent = the stay's ID,
-- Guest = the guest's ID) and their goods lines (Parent = the charge's ID, HangHoa = the goods
-- item's ID in DMUC_CHHangHoaDichVu). Every procedure is TableName & suffix, as BFOColGiaoDichVatTu1,
-- BFOGiaoDichVatTu1 and BFOColChiTietGiaoDichVatTu1 build it; the readers take the columns in the
-- order below. The code's default charge table, DATA_FOGiaoDichHangHoaMiniBar, holds 017's goods
-- lines in this catalog, so the charges live in DATA_FOGiaoDichVatTu1, which the host hands the
-- collection. The dates are never NULL, since the loaders cannot turn a NULL into a date.
CREATE TABLE [dbo].[DATA_FOGiaoDichVatTu1] (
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
    [NightAuditorRun] int NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichVatTu1_Load_All] AS
    SELECT ID, Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun
    FROM [dbo].[DATA_FOGiaoDichVatTu1] ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichVatTu1_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun
    FROM [dbo].[DATA_FOGiaoDichVatTu1] WHERE Parent = @mvarParent ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichVatTu1_Load_ByParentTypeCharge] @mvarParent int, @mvarTypeCharge int AS
    SELECT ID, Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun
    FROM [dbo].[DATA_FOGiaoDichVatTu1] WHERE Parent = @mvarParent AND FreeCharge = @mvarTypeCharge ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichVatTu1_Load_ByParentAndDate] @mvarParent int, @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun
    FROM [dbo].[DATA_FOGiaoDichVatTu1] WHERE Parent = @mvarParent AND NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichVatTu1_Load_BySo] @mvarSo nvarchar(50) AS
    SELECT ID, Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun
    FROM [dbo].[DATA_FOGiaoDichVatTu1] WHERE So = @mvarSo ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichVatTu1_Load_LikeSo] @mvarSo nvarchar(50) AS
    SELECT ID, Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun
    FROM [dbo].[DATA_FOGiaoDichVatTu1] WHERE So LIKE N'%' + @mvarSo + N'%' ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichVatTu1_Load_ByNgayThangFreeCharge] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun
    FROM [dbo].[DATA_FOGiaoDichVatTu1] WHERE FreeCharge = 1 AND NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichVatTu1_Load_ByNgayThangCharge] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun
    FROM [dbo].[DATA_FOGiaoDichVatTu1] WHERE FreeCharge = 0 AND NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichVatTu1_Load_ByNgayThang] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun
    FROM [dbo].[DATA_FOGiaoDichVatTu1] WHERE NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichVatTu1_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarNgayThang datetime, @mvarSo nvarchar(50), @mvarThanhTien float, @mvarTyLeGiamTru float, @mvarSoTienGiamTru float,
    @mvarTongSoTien float, @mvarGhiChu nvarchar(255), @mvarNguoiDung int, @mvarCapDo int, @mvarGuest int, @mvarFreeCharge bit, @mvarStatus int,
    @mvarServicesCharge float, @mvarVATCharge float, @mvarNightAuditorRun int AS
BEGIN
    INSERT INTO [dbo].[DATA_FOGiaoDichVatTu1] (Parent, NgayThang, So, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN, Guest, FreeCharge, Status, ServicesCharge, VATCharge, NightAuditorRun)
    VALUES (@mvarParent, @mvarNgayThang, @mvarSo, @mvarThanhTien, @mvarTyLeGiamTru, @mvarSoTienGiamTru, @mvarTongSoTien, @mvarGhiChu, @mvarNguoiDung, @mvarCapDo, GETDATE(), @mvarGuest, @mvarFreeCharge, @mvarStatus, @mvarServicesCharge, @mvarVATCharge, @mvarNightAuditorRun)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichVatTu1_Update] @mvarID int, @mvarParent int, @mvarNgayThang datetime, @mvarSo nvarchar(50), @mvarThanhTien float, @mvarTyLeGiamTru float, @mvarSoTienGiamTru float,
    @mvarTongSoTien float, @mvarGhiChu nvarchar(255), @mvarNguoiDung int, @mvarCapDo int, @mvarGuest int, @mvarFreeCharge bit, @mvarStatus int,
    @mvarServicesCharge float, @mvarVATCharge float, @mvarNightAuditorRun int AS
    UPDATE [dbo].[DATA_FOGiaoDichVatTu1] SET Parent = @mvarParent, NgayThang = @mvarNgayThang, So = @mvarSo, ThanhTien = @mvarThanhTien, TyLeGiamTru = @mvarTyLeGiamTru,
        SoTienGiamTru = @mvarSoTienGiamTru, TongSoTien = @mvarTongSoTien, GhiChu = @mvarGhiChu, NguoiDung = @mvarNguoiDung, CapDo = @mvarCapDo, TGTN = GETDATE(),
        Guest = @mvarGuest, FreeCharge = @mvarFreeCharge, Status = @mvarStatus, ServicesCharge = @mvarServicesCharge, VATCharge = @mvarVATCharge, NightAuditorRun = @mvarNightAuditorRun
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichVatTu1_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOGiaoDichVatTu1] WHERE ID = @mvarID
GO
CREATE TABLE [dbo].[DATA_FOChiTietGiaoDichMiniBar] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [HangHoa] int NOT NULL DEFAULT 0,
    [SoLuong] float NOT NULL DEFAULT 0,
    [DonGia] float NOT NULL DEFAULT 0,
    [ThanhTien] float NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DATA_FOChiTietGiaoDichMiniBar_Load_ByParent] @mvarParent int AS
    SELECT c.ID, c.Parent, c.HangHoa, c.SoLuong, c.DonGia, c.ThanhTien, v.Ma, v.Ten
    FROM [dbo].[DATA_FOChiTietGiaoDichMiniBar] c LEFT JOIN [dbo].[DMUC_CHHangHoaDichVu] v ON v.ID = c.HangHoa WHERE c.Parent = @mvarParent ORDER BY c.ID
GO
CREATE PROCEDURE [dbo].[DATA_FOChiTietGiaoDichMiniBar_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarHangHoa int, @mvarSoLuong float, @mvarDonGia float, @mvarThanhTien float AS
BEGIN
    INSERT INTO [dbo].[DATA_FOChiTietGiaoDichMiniBar] (Parent, HangHoa, SoLuong, DonGia, ThanhTien) VALUES (@mvarParent, @mvarHangHoa, @mvarSoLuong, @mvarDonGia, @mvarThanhTien)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOChiTietGiaoDichMiniBar_Update] @mvarID int, @mvarParent int, @mvarHangHoa int, @mvarSoLuong float, @mvarDonGia float, @mvarThanhTien float AS
    UPDATE [dbo].[DATA_FOChiTietGiaoDichMiniBar] SET Parent = @mvarParent, HangHoa = @mvarHangHoa, SoLuong = @mvarSoLuong, DonGia = @mvarDonGia, ThanhTien = @mvarThanhTien WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOChiTietGiaoDichMiniBar_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOChiTietGiaoDichMiniBar] WHERE ID = @mvarID
GO
