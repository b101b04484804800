-- 013_BLFOGiaoDichDienThoai: the phone calls charged to a stay (Parent = the stay's ID). Every
-- procedure is TableName & suffix, as BFOGiaoDichDienThoai and BFOColGiaoDichDienThoai build it;
-- the readers take the columns in the order below. The dates are never NULL, since the loaders
-- cannot turn a NULL into a date.
CREATE TABLE [dbo].[DATA_FOGiaoDichDienThoai] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Phong] int NOT NULL DEFAULT 0,
    [MayLe1] nvarchar(50) NOT NULL DEFAULT N'',
    [MayLe2] nvarchar(50) NOT NULL DEFAULT N'',
    [TrungKe] int NOT NULL DEFAULT 0,
    [SoDuocGoi] nvarchar(50) NOT NULL DEFAULT N'',
    [BatDau] datetime NOT NULL DEFAULT GETDATE(),
    [KetThuc] datetime NOT NULL DEFAULT GETDATE(),
    [Duration] float NOT NULL DEFAULT 0,
    [MaDonGia] int NOT NULL DEFAULT 0,
    [DonGia] float NOT NULL DEFAULT 0,
    [ThanhTien] float NOT NULL DEFAULT 0,
    [TyleGiamTru] int NOT NULL DEFAULT 0,
    [SoTienGiamTru] int NOT NULL DEFAULT 0,
    [TongSoTien] float NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichDienThoai_Load] @mvarID int AS
    SELECT ID, Parent, Phong, MayLe1, MayLe2, TrungKe, SoDuocGoi, BatDau, KetThuc, Duration, MaDonGia, DonGia, ThanhTien, TyleGiamTru, SoTienGiamTru, TongSoTien
    FROM [dbo].[DATA_FOGiaoDichDienThoai] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichDienThoai_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, Phong, MayLe1, MayLe2, TrungKe, SoDuocGoi, BatDau, KetThuc, Duration, MaDonGia, DonGia, ThanhTien, TyleGiamTru, SoTienGiamTru, TongSoTien
    FROM [dbo].[DATA_FOGiaoDichDienThoai] WHERE Parent = @mvarParent ORDER BY BatDau, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichDienThoai_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarPhong int, @mvarMayLe1 nvarchar(50), @mvarMayLe2 nvarchar(50),
    @mvarTrungKe int, @mvarSoDuocGoi nvarchar(50), @mvarBatDau datetime, @mvarKetThuc datetime, @mvarDuration float, @mvarMaDonGia int, @mvarDonGia float,
    @mvarThanhTien float, @mvarTyleGiamTru int, @mvarSoTienGiamTru int, @mvarTongSoTien float AS
BEGIN
    INSERT INTO [dbo].[DATA_FOGiaoDichDienThoai] (Parent, Phong, MayLe1, MayLe2, TrungKe, SoDuocGoi, BatDau, KetThuc, Duration, MaDonGia, DonGia, ThanhTien, TyleGiamTru, SoTienGiamTru, TongSoTien)
    VALUES (@mvarParent, @mvarPhong, @mvarMayLe1, @mvarMayLe2, @mvarTrungKe, @mvarSoDuocGoi, @mvarBatDau, @mvarKetThuc, @mvarDuration, @mvarMaDonGia, @mvarDonGia, @mvarThanhTien, @mvarTyleGiamTru, @mvarSoTienGiamTru, @mvarTongSoTien)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichDienThoai_Update] @mvarID int, @mvarParent int, @mvarPhong int, @mvarMayLe1 nvarchar(50), @mvarMayLe2 nvarchar(50),
    @mvarTrungKe int, @mvarSoDuocGoi nvarchar(50), @mvarBatDau datetime, @mvarKetThuc datetime, @mvarDuration float, @mvarMaDonGia int, @mvarDonGia float,
    @mvarThanhTien float, @mvarTyleGiamTru int, @mvarSoTienGiamTru int, @mvarTongSoTien float AS
    UPDATE [dbo].[DATA_FOGiaoDichDienThoai] SET Parent = @mvarParent, Phong = @mvarPhong, MayLe1 = @mvarMayLe1, MayLe2 = @mvarMayLe2, TrungKe = @mvarTrungKe,
        SoDuocGoi = @mvarSoDuocGoi, BatDau = @mvarBatDau, KetThuc = @mvarKetThuc, Duration = @mvarDuration, MaDonGia = @mvarMaDonGia, DonGia = @mvarDonGia,
        ThanhTien = @mvarThanhTien, TyleGiamTru = @mvarTyleGiamTru, SoTienGiamTru = @mvarSoTienGiamTru, TongSoTien = @mvarTongSoTien
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichDienThoai_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOGiaoDichDienThoai] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichDienThoai_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_FOGiaoDichDienThoai] WHERE Parent = @mvarParent
GO
