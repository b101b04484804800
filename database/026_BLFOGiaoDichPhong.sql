-- 026_BLFOGiaoDichPhong: room stays. A stay (DATA_FOGiaoDichPhong) belongs to a guest transaction
-- (Parent); Phong is the room's ID, NguoiDung the user's ID. Its phone, minibar and other-service
-- charges live in the tables of 013 and 017 with Parent = the stay's ID. The readers take the
-- columns in the order below; the dates are never NULL, since the loaders cannot turn a NULL into
-- a date.

CREATE TABLE [dbo].[DATA_FOGiaoDichPhong] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [Phong] int NOT NULL DEFAULT 0,
    [NgayDat] datetime NOT NULL DEFAULT GETDATE(),
    [NgayTra] datetime NOT NULL DEFAULT GETDATE(),
    [DonGia] float NOT NULL DEFAULT 0,
    [ThanhTien] float NOT NULL DEFAULT 0,
    [TyLeGiamTru] float NOT NULL DEFAULT 0,
    [SoTienGiam] float NOT NULL DEFAULT 0,
    [TongSoTien] float NOT NULL DEFAULT 0,
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N'',
    [NguoiDung] int NOT NULL DEFAULT 0,
    [CapDo] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT GETDATE()
)
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichPhong_Load] @mvarID int AS
    SELECT ID, Parent, NgayThang, Phong, NgayDat, NgayTra, DonGia, ThanhTien, TyLeGiamTru, SoTienGiam, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN
    FROM [dbo].[DATA_FOGiaoDichPhong] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichPhong_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, NgayThang, Phong, NgayDat, NgayTra, DonGia, ThanhTien, TyLeGiamTru, SoTienGiam, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN
    FROM [dbo].[DATA_FOGiaoDichPhong] WHERE Parent = @mvarParent ORDER BY NgayDat, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichPhong_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarNgayThang datetime, @mvarPhong int, @mvarNgayDat datetime, @mvarNgayTra datetime,
    @mvarDonGia float, @mvarThanhTien float, @mvarTyLeGiamTru float, @mvarSoTienGiam float, @mvarTongSoTien float, @mvarGhiChu nvarchar(255), @mvarNguoiDung int,
    @mvarCapDo int, @mvarTGTN datetime AS
BEGIN
    INSERT INTO [dbo].[DATA_FOGiaoDichPhong] (Parent, NgayThang, Phong, NgayDat, NgayTra, DonGia, ThanhTien, TyLeGiamTru, SoTienGiam, TongSoTien, GhiChu, NguoiDung, CapDo, TGTN)
    VALUES (@mvarParent, @mvarNgayThang, @mvarPhong, @mvarNgayDat, @mvarNgayTra, @mvarDonGia, @mvarThanhTien, @mvarTyLeGiamTru, @mvarSoTienGiam, @mvarTongSoTien, @mvarGhiChu, @mvarNguoiDung, @mvarCapDo, @mvarTGTN)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichPhong_Update] @mvarID int, @mvarParent int, @mvarNgayThang datetime, @mvarPhong int, @mvarNgayDat datetime, @mvarNgayTra datetime,
    @mvarDonGia float, @mvarThanhTien float, @mvarTyLeGiamTru float, @mvarSoTienGiam float, @mvarTongSoTien float, @mvarGhiChu nvarchar(255), @mvarNguoiDung int,
    @mvarCapDo int, @mvarTGTN datetime AS
    UPDATE [dbo].[DATA_FOGiaoDichPhong] SET Parent = @mvarParent, NgayThang = @mvarNgayThang, Phong = @mvarPhong, NgayDat = @mvarNgayDat, NgayTra = @mvarNgayTra,
        DonGia = @mvarDonGia, ThanhTien = @mvarThanhTien, TyLeGiamTru = @mvarTyLeGiamTru, SoTienGiam = @mvarSoTienGiam, TongSoTien = @mvarTongSoTien,
        GhiChu = @mvarGhiChu, NguoiDung = @mvarNguoiDung, CapDo = @mvarCapDo, TGTN = @mvarTGTN
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichPhong_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOGiaoDichPhong] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichPhong_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_FOGiaoDichPhong] WHERE Parent = @mvarParent
GO
