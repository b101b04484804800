-- 025_BLFOGiaoDichKhach: guest transactions (a guest's stay account). KhachHang is the customer's ID
-- (DMUC_CHKhachHang), NguoiDung the user's ID, FlagType 0 open / 1 closed. Its papers, room stays,
-- restaurant bills and other services live in the tables of 016, 026, GiaoDichNhaHang and 017 with
-- Parent = the transaction's ID. Every reader takes the columns in the order below; the dates are
-- never NULL, since the loaders cannot turn a NULL into a date.

CREATE TABLE [dbo].[DATA_FOGiaoDichKhach] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [KhachHang] int NOT NULL DEFAULT 0,
    [TSTienPhong] float NOT NULL DEFAULT 0,
    [TSTienNhaHang] float NOT NULL DEFAULT 0,
    [TSTienKhac] float NOT NULL DEFAULT 0,
    [TSTienDienThoai] float NOT NULL DEFAULT 0,
    [TyLeGiam] int NOT NULL DEFAULT 0,
    [SoTienGiam] float NOT NULL DEFAULT 0,
    [TongSoTien] float NOT NULL DEFAULT 0,
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N'',
    [FlagType] int NOT NULL DEFAULT 0,
    [NguoiDung] int NOT NULL DEFAULT 0,
    [CapDo] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT GETDATE()
)
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichKhach_Load] @mvarID int AS
    SELECT ID, Parent, Ma, NgayThang, KhachHang, TSTienPhong, TSTienNhaHang, TSTienKhac, TSTienDienThoai, TyLeGiam, SoTienGiam, TongSoTien, GhiChu, FlagType, NguoiDung, CapDo, TGTN
    FROM [dbo].[DATA_FOGiaoDichKhach] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichKhach_Load_ByMa] @mvarMa nvarchar(50) AS
    SELECT ID, Parent, Ma, NgayThang, KhachHang, TSTienPhong, TSTienNhaHang, TSTienKhac, TSTienDienThoai, TyLeGiam, SoTienGiam, TongSoTien, GhiChu, FlagType, NguoiDung, CapDo, TGTN
    FROM [dbo].[DATA_FOGiaoDichKhach] WHERE Ma = @mvarMa ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichKhach_Load_LikeMa] @mvarMa nvarchar(50) AS
    SELECT ID, Parent, Ma, NgayThang, KhachHang, TSTienPhong, TSTienNhaHang, TSTienKhac, TSTienDienThoai, TyLeGiam, SoTienGiam, TongSoTien, GhiChu, FlagType, NguoiDung, CapDo, TGTN
    FROM [dbo].[DATA_FOGiaoDichKhach] WHERE Ma LIKE N'%' + @mvarMa + N'%' ORDER BY Ma, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichKhach_Load_All] AS
    SELECT ID, Parent, Ma, NgayThang, KhachHang, TSTienPhong, TSTienNhaHang, TSTienKhac, TSTienDienThoai, TyLeGiam, SoTienGiam, TongSoTien, GhiChu, FlagType, NguoiDung, CapDo, TGTN
    FROM [dbo].[DATA_FOGiaoDichKhach] ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichKhach_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, Ma, NgayThang, KhachHang, TSTienPhong, TSTienNhaHang, TSTienKhac, TSTienDienThoai, TyLeGiam, SoTienGiam, TongSoTien, GhiChu, FlagType, NguoiDung, CapDo, TGTN
    FROM [dbo].[DATA_FOGiaoDichKhach] WHERE Parent = @mvarParent ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichKhach_Load_ByNgayThang] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, Ma, NgayThang, KhachHang, TSTienPhong, TSTienNhaHang, TSTienKhac, TSTienDienThoai, TyLeGiam, SoTienGiam, TongSoTien, GhiChu, FlagType, NguoiDung, CapDo, TGTN
    FROM [dbo].[DATA_FOGiaoDichKhach] WHERE NgayThang >= @mvarNgayDau AND NgayThang <= @mvarNgayCuoi ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichKhach_Load_ByFlagType] @mvarFlagType int AS
    SELECT ID, Parent, Ma, NgayThang, KhachHang, TSTienPhong, TSTienNhaHang, TSTienKhac, TSTienDienThoai, TyLeGiam, SoTienGiam, TongSoTien, GhiChu, FlagType, NguoiDung, CapDo, TGTN
    FROM [dbo].[DATA_FOGiaoDichKhach] WHERE FlagType = @mvarFlagType ORDER BY ID
GO
-- The transactions that held room @mvarSoPhong in a stay overlapping @mvarNgayDau .. @mvarNgayCuoi.
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichKhach_Load_BySoPhong] @mvarSoPhong nvarchar(20), @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, Ma, NgayThang, KhachHang, TSTienPhong, TSTienNhaHang, TSTienKhac, TSTienDienThoai, TyLeGiam, SoTienGiam, TongSoTien, GhiChu, FlagType, NguoiDung, CapDo, TGTN
    FROM [dbo].[DATA_FOGiaoDichKhach] WHERE ID IN (SELECT GP.Parent FROM [dbo].[DATA_FOGiaoDichPhong] AS GP INNER JOIN [dbo].[DMUC_FOPhong] AS P ON P.ID = GP.Phong
        WHERE P.So = @mvarSoPhong AND GP.NgayDat <= @mvarNgayCuoi AND GP.NgayTra >= @mvarNgayDau) ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichKhach_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(50), @mvarNgayThang datetime, @mvarKhachHang int,
    @mvarTSTienPhong float, @mvarTSTienNhaHang float, @mvarTSTienKhac float, @mvarTSTienDienThoai float, @mvarTyLeGiam int, @mvarSoTienGiam float,
    @mvarTongSoTien float, @mvarGhiChu nvarchar(255), @mvarFlagType int, @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime AS
BEGIN
    INSERT INTO [dbo].[DATA_FOGiaoDichKhach] (Parent, Ma, NgayThang, KhachHang, TSTienPhong, TSTienNhaHang, TSTienKhac, TSTienDienThoai, TyLeGiam, SoTienGiam, TongSoTien, GhiChu, FlagType, NguoiDung, CapDo, TGTN)
    VALUES (@mvarParent, @mvarMa, @mvarNgayThang, @mvarKhachHang, @mvarTSTienPhong, @mvarTSTienNhaHang, @mvarTSTienKhac, @mvarTSTienDienThoai, @mvarTyLeGiam, @mvarSoTienGiam, @mvarTongSoTien, @mvarGhiChu, @mvarFlagType, @mvarNguoiDung, @mvarCapDo, @mvarTGTN)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichKhach_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(50), @mvarNgayThang datetime, @mvarKhachHang int,
    @mvarTSTienPhong float, @mvarTSTienNhaHang float, @mvarTSTienKhac float, @mvarTSTienDienThoai float, @mvarTyLeGiam int, @mvarSoTienGiam float,
    @mvarTongSoTien float, @mvarGhiChu nvarchar(255), @mvarFlagType int, @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime AS
    UPDATE [dbo].[DATA_FOGiaoDichKhach] SET Parent = @mvarParent, Ma = @mvarMa, NgayThang = @mvarNgayThang, KhachHang = @mvarKhachHang, TSTienPhong = @mvarTSTienPhong,
        TSTienNhaHang = @mvarTSTienNhaHang, TSTienKhac = @mvarTSTienKhac, TSTienDienThoai = @mvarTSTienDienThoai, TyLeGiam = @mvarTyLeGiam, SoTienGiam = @mvarSoTienGiam,
        TongSoTien = @mvarTongSoTien, GhiChu = @mvarGhiChu, FlagType = @mvarFlagType, NguoiDung = @mvarNguoiDung, CapDo = @mvarCapDo, TGTN = @mvarTGTN
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichKhach_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOGiaoDichKhach] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichKhach_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_FOGiaoDichKhach] WHERE Parent = @mvarParent
GO
