-- 018 BLDinhMucMonAn: the recipe (norm) lines of a dish (BLDinhMucSanPham). Parent and HangHoa are items of
-- DMUC_CHHangHoaDichVu (the dish and its ingredient); NguoiDung/TGTN the last editor, NguoiDung2/TGTN2 the creator.
-- Columns in order: 0 ID, 1 Parent, 2 HangHoa, 3 SoLuong, 4 DonGia, 5 ThanhTien, 6 Status, 7 FlagType,
-- 8 NguoiDung, 9 TGTN, 10 NguoiDung2, 11 TGTN2, 12 CapDo, 13 GhiChu.
CREATE TABLE [dbo].[DMUC_CHDinhMucSanPham] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [HangHoa] int NOT NULL DEFAULT 0,
    [SoLuong] float NOT NULL DEFAULT 0,
    [DonGia] float NOT NULL DEFAULT 0,
    [ThanhTien] float NOT NULL DEFAULT 0,
    [Status] int NOT NULL DEFAULT 0,
    [FlagType] int NOT NULL DEFAULT 0,
    [NguoiDung] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT GETDATE(),
    [NguoiDung2] int NOT NULL DEFAULT 0,
    [TGTN2] datetime NOT NULL DEFAULT GETDATE(),
    [CapDo] int NOT NULL DEFAULT 0,
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHDinhMucSanPham_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, HangHoa, SoLuong, DonGia, ThanhTien, Status, FlagType, NguoiDung, TGTN, NguoiDung2, TGTN2, CapDo, GhiChu
    FROM [dbo].[DMUC_CHDinhMucSanPham] WHERE Parent = @mvarParent ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHDinhMucSanPham_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarHangHoa int,
    @mvarSoLuong float, @mvarDonGia float, @mvarThanhTien float, @mvarStatus int, @mvarFlagType int, @mvarNguoiDung int,
    @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime, @mvarCapDo int, @mvarGhiChu nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHDinhMucSanPham] (Parent, HangHoa, SoLuong, DonGia, ThanhTien, Status, FlagType, NguoiDung,
        TGTN, NguoiDung2, TGTN2, CapDo, GhiChu)
    VALUES (@mvarParent, @mvarHangHoa, @mvarSoLuong, @mvarDonGia, @mvarThanhTien, @mvarStatus, @mvarFlagType, @mvarNguoiDung,
        @mvarTGTN, @mvarNguoiDung2, @mvarTGTN2, @mvarCapDo, @mvarGhiChu)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHDinhMucSanPham_Update] @mvarID int, @mvarParent int, @mvarHangHoa int,
    @mvarSoLuong float, @mvarDonGia float, @mvarThanhTien float, @mvarStatus int, @mvarFlagType int, @mvarNguoiDung int,
    @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime, @mvarCapDo int, @mvarGhiChu nvarchar(255) AS
    UPDATE [dbo].[DMUC_CHDinhMucSanPham] SET Parent = @mvarParent, HangHoa = @mvarHangHoa, SoLuong = @mvarSoLuong,
        DonGia = @mvarDonGia, ThanhTien = @mvarThanhTien, Status = @mvarStatus, FlagType = @mvarFlagType,
        NguoiDung = @mvarNguoiDung, TGTN = @mvarTGTN, NguoiDung2 = @mvarNguoiDung2, TGTN2 = @mvarTGTN2, CapDo = @mvarCapDo,
        GhiChu = @mvarGhiChu WHERE ID = @mvarID
GO
