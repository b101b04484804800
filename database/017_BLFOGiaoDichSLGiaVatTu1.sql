-- 017_BLFOGiaoDichSLGiaVatTu1: goods and service lines with quantity and price. One table shape
-- under the three names the callers hand the line classes: minibar lines of a stay
-- (DATA_FOGiaoDichHangHoaMiniBar, the default), other goods and services of a stay
-- (DATA_GiaoDichHangHoaDichVuKhac) and of a guest (DATA_GiaoDichHangHoaDichVu_KhachHang). Parent is
-- the stay or guest, HangHoa the goods item's ID in the goods table (010's BLVatTu1). Every
-- procedure is TableName & suffix; the readers take the columns in the order below. NgayThang is
-- never NULL, since the loaders cannot turn a NULL into a date.

CREATE TABLE [dbo].[DATA_FOGiaoDichHangHoaMiniBar] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [HangHoa] int NOT NULL DEFAULT 0,
    [SoLuong] nvarchar(50) NOT NULL DEFAULT N'',
    [DonGia] float NOT NULL DEFAULT 0,
    [ThanhTien] float NOT NULL DEFAULT 0,
    [TyLeGiamTru] float NOT NULL DEFAULT 0,
    [SoTienGiamTru] float NOT NULL DEFAULT 0,
    [TongSoTien] float NOT NULL DEFAULT 0,
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichHangHoaMiniBar_Load] @mvarID int AS
    SELECT ID, Parent, NgayThang, HangHoa, SoLuong, DonGia, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu FROM [dbo].[DATA_FOGiaoDichHangHoaMiniBar] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichHangHoaMiniBar_Load_All] AS
    SELECT ID, Parent, NgayThang, HangHoa, SoLuong, DonGia, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu FROM [dbo].[DATA_FOGiaoDichHangHoaMiniBar] ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichHangHoaMiniBar_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, NgayThang, HangHoa, SoLuong, DonGia, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu FROM [dbo].[DATA_FOGiaoDichHangHoaMiniBar] WHERE Parent = @mvarParent ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichHangHoaMiniBar_Load_ByNgayThang] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, NgayThang, HangHoa, SoLuong, DonGia, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu FROM [dbo].[DATA_FOGiaoDichHangHoaMiniBar]
    WHERE NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichHangHoaMiniBar_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarNgayThang datetime, @mvarHangHoa int, @mvarSoLuong nvarchar(50), @mvarDonGia float,
    @mvarThanhTien float, @mvarTyLeGiamTru float, @mvarSoTienGiamTru float, @mvarTongSoTien float, @mvarGhiChu nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DATA_FOGiaoDichHangHoaMiniBar] (Parent, NgayThang, HangHoa, SoLuong, DonGia, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu)
    VALUES (@mvarParent, @mvarNgayThang, @mvarHangHoa, @mvarSoLuong, @mvarDonGia, @mvarThanhTien, @mvarTyLeGiamTru, @mvarSoTienGiamTru, @mvarTongSoTien, @mvarGhiChu)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichHangHoaMiniBar_Update] @mvarID int, @mvarParent int, @mvarNgayThang datetime, @mvarHangHoa int, @mvarSoLuong nvarchar(50), @mvarDonGia float,
    @mvarThanhTien float, @mvarTyLeGiamTru float, @mvarSoTienGiamTru float, @mvarTongSoTien float, @mvarGhiChu nvarchar(255) AS
    UPDATE [dbo].[DATA_FOGiaoDichHangHoaMiniBar] SET Parent = @mvarParent, NgayThang = @mvarNgayThang, HangHoa = @mvarHangHoa, SoLuong = @mvarSoLuong, DonGia = @mvarDonGia,
        ThanhTien = @mvarThanhTien, TyLeGiamTru = @mvarTyLeGiamTru, SoTienGiamTru = @mvarSoTienGiamTru, TongSoTien = @mvarTongSoTien, GhiChu = @mvarGhiChu
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichHangHoaMiniBar_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOGiaoDichHangHoaMiniBar] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichHangHoaMiniBar_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_FOGiaoDichHangHoaMiniBar] WHERE Parent = @mvarParent
GO

CREATE TABLE [dbo].[DATA_GiaoDichHangHoaDichVuKhac] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [HangHoa] int NOT NULL DEFAULT 0,
    [SoLuong] nvarchar(50) NOT NULL DEFAULT N'',
    [DonGia] float NOT NULL DEFAULT 0,
    [ThanhTien] float NOT NULL DEFAULT 0,
    [TyLeGiamTru] float NOT NULL DEFAULT 0,
    [SoTienGiamTru] float NOT NULL DEFAULT 0,
    [TongSoTien] float NOT NULL DEFAULT 0,
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichHangHoaDichVuKhac_Load] @mvarID int AS
    SELECT ID, Parent, NgayThang, HangHoa, SoLuong, DonGia, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu FROM [dbo].[DATA_GiaoDichHangHoaDichVuKhac] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichHangHoaDichVuKhac_Load_All] AS
    SELECT ID, Parent, NgayThang, HangHoa, SoLuong, DonGia, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu FROM [dbo].[DATA_GiaoDichHangHoaDichVuKhac] ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichHangHoaDichVuKhac_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, NgayThang, HangHoa, SoLuong, DonGia, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu FROM [dbo].[DATA_GiaoDichHangHoaDichVuKhac] WHERE Parent = @mvarParent ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichHangHoaDichVuKhac_Load_ByNgayThang] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, NgayThang, HangHoa, SoLuong, DonGia, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu FROM [dbo].[DATA_GiaoDichHangHoaDichVuKhac]
    WHERE NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichHangHoaDichVuKhac_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarNgayThang datetime, @mvarHangHoa int, @mvarSoLuong nvarchar(50), @mvarDonGia float,
    @mvarThanhTien float, @mvarTyLeGiamTru float, @mvarSoTienGiamTru float, @mvarTongSoTien float, @mvarGhiChu nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DATA_GiaoDichHangHoaDichVuKhac] (Parent, NgayThang, HangHoa, SoLuong, DonGia, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu)
    VALUES (@mvarParent, @mvarNgayThang, @mvarHangHoa, @mvarSoLuong, @mvarDonGia, @mvarThanhTien, @mvarTyLeGiamTru, @mvarSoTienGiamTru, @mvarTongSoTien, @mvarGhiChu)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichHangHoaDichVuKhac_Update] @mvarID int, @mvarParent int, @mvarNgayThang datetime, @mvarHangHoa int, @mvarSoLuong nvarchar(50), @mvarDonGia float,
    @mvarThanhTien float, @mvarTyLeGiamTru float, @mvarSoTienGiamTru float, @mvarTongSoTien float, @mvarGhiChu nvarchar(255) AS
    UPDATE [dbo].[DATA_GiaoDichHangHoaDichVuKhac] SET Parent = @mvarParent, NgayThang = @mvarNgayThang, HangHoa = @mvarHangHoa, SoLuong = @mvarSoLuong, DonGia = @mvarDonGia,
        ThanhTien = @mvarThanhTien, TyLeGiamTru = @mvarTyLeGiamTru, SoTienGiamTru = @mvarSoTienGiamTru, TongSoTien = @mvarTongSoTien, GhiChu = @mvarGhiChu
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichHangHoaDichVuKhac_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_GiaoDichHangHoaDichVuKhac] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichHangHoaDichVuKhac_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_GiaoDichHangHoaDichVuKhac] WHERE Parent = @mvarParent
GO

CREATE TABLE [dbo].[DATA_GiaoDichHangHoaDichVu_KhachHang] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [HangHoa] int NOT NULL DEFAULT 0,
    [SoLuong] nvarchar(50) NOT NULL DEFAULT N'',
    [DonGia] float NOT NULL DEFAULT 0,
    [ThanhTien] float NOT NULL DEFAULT 0,
    [TyLeGiamTru] float NOT NULL DEFAULT 0,
    [SoTienGiamTru] float NOT NULL DEFAULT 0,
    [TongSoTien] float NOT NULL DEFAULT 0,
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichHangHoaDichVu_KhachHang_Load] @mvarID int AS
    SELECT ID, Parent, NgayThang, HangHoa, SoLuong, DonGia, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu FROM [dbo].[DATA_GiaoDichHangHoaDichVu_KhachHang] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichHangHoaDichVu_KhachHang_Load_All] AS
    SELECT ID, Parent, NgayThang, HangHoa, SoLuong, DonGia, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu FROM [dbo].[DATA_GiaoDichHangHoaDichVu_KhachHang] ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichHangHoaDichVu_KhachHang_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, NgayThang, HangHoa, SoLuong, DonGia, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu FROM [dbo].[DATA_GiaoDichHangHoaDichVu_KhachHang] WHERE Parent = @mvarParent ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichHangHoaDichVu_KhachHang_Load_ByNgayThang] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, NgayThang, HangHoa, SoLuong, DonGia, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu FROM [dbo].[DATA_GiaoDichHangHoaDichVu_KhachHang]
    WHERE NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichHangHoaDichVu_KhachHang_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarNgayThang datetime, @mvarHangHoa int, @mvarSoLuong nvarchar(50), @mvarDonGia float,
    @mvarThanhTien float, @mvarTyLeGiamTru float, @mvarSoTienGiamTru float, @mvarTongSoTien float, @mvarGhiChu nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DATA_GiaoDichHangHoaDichVu_KhachHang] (Parent, NgayThang, HangHoa, SoLuong, DonGia, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu)
    VALUES (@mvarParent, @mvarNgayThang, @mvarHangHoa, @mvarSoLuong, @mvarDonGia, @mvarThanhTien, @mvarTyLeGiamTru, @mvarSoTienGiamTru, @mvarTongSoTien, @mvarGhiChu)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichHangHoaDichVu_KhachHang_Update] @mvarID int, @mvarParent int, @mvarNgayThang datetime, @mvarHangHoa int, @mvarSoLuong nvarchar(50), @mvarDonGia float,
    @mvarThanhTien float, @mvarTyLeGiamTru float, @mvarSoTienGiamTru float, @mvarTongSoTien float, @mvarGhiChu nvarchar(255) AS
    UPDATE [dbo].[DATA_GiaoDichHangHoaDichVu_KhachHang] SET Parent = @mvarParent, NgayThang = @mvarNgayThang, HangHoa = @mvarHangHoa, SoLuong = @mvarSoLuong, DonGia = @mvarDonGia,
        ThanhTien = @mvarThanhTien, TyLeGiamTru = @mvarTyLeGiamTru, SoTienGiamTru = @mvarSoTienGiamTru, TongSoTien = @mvarTongSoTien, GhiChu = @mvarGhiChu
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichHangHoaDichVu_KhachHang_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_GiaoDichHangHoaDichVu_KhachHang] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_GiaoDichHangHoaDichVu_KhachHang_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_GiaoDichHangHoaDichVu_KhachHang] WHERE Parent = @mvarParent
GO
