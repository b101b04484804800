-- 007 ChiTietSoLuongVatTu1: stock-quantity lines (BLChiTietSoLuongVatTu1), one goods item (DMUC_CHVatTu) each.
-- Columns in order: 0 ID, 1 NgayThang, 2 HangHoa, 3 SoLuong, 4 GhiChu.
CREATE TABLE [dbo].[DATA_ChiTietSoLuongVatTu1] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [HangHoa] int NOT NULL DEFAULT 0,
    [SoLuong] float NOT NULL DEFAULT 0,
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DATA_ChiTietSoLuongVatTu1_Load] @mvarID int AS
    SELECT ID, NgayThang, HangHoa, SoLuong, GhiChu FROM [dbo].[DATA_ChiTietSoLuongVatTu1] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_ChiTietSoLuongVatTu1_Load_All] AS
    SELECT ID, NgayThang, HangHoa, SoLuong, GhiChu FROM [dbo].[DATA_ChiTietSoLuongVatTu1] ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_ChiTietSoLuongVatTu1_Insert] @mvarID int OUTPUT, @mvarNgayThang datetime, @mvarHangHoa int,
    @mvarSoLuong float, @mvarGhiChu nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DATA_ChiTietSoLuongVatTu1] (NgayThang, HangHoa, SoLuong, GhiChu)
    VALUES (@mvarNgayThang, @mvarHangHoa, @mvarSoLuong, @mvarGhiChu)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_ChiTietSoLuongVatTu1_Update] @mvarID int, @mvarNgayThang datetime, @mvarHangHoa int,
    @mvarSoLuong float, @mvarGhiChu nvarchar(255) AS
    UPDATE [dbo].[DATA_ChiTietSoLuongVatTu1] SET NgayThang = @mvarNgayThang, HangHoa = @mvarHangHoa, SoLuong = @mvarSoLuong,
        GhiChu = @mvarGhiChu WHERE ID = @mvarID
GO
