-- 024_MiniBar05: the minibar catalogue. A record (DMUC_FOMiniBar) has a number So, pre-filled from a
-- room number, and a note; its goods quantity lines (DMUC_FOChiTietDinhMucHangHoaMiniBar, Parent =
-- the record's ID) have the shape of 017's goods lines, HangHoa being the goods item's ID in
-- DMUC_CHHangHoaDichVu. Every procedure is TableName & suffix; the readers take the columns in the
-- order below.

CREATE TABLE [dbo].[DMUC_FOMiniBar] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [So] nvarchar(10) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(150) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_FOMiniBar_Load] @mvarID int AS
    SELECT ID, Parent, So, GhiChu FROM [dbo].[DMUC_FOMiniBar] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FOMiniBar_Load_BySo] @mvarSo nvarchar(10) AS
    SELECT ID, Parent, So, GhiChu FROM [dbo].[DMUC_FOMiniBar] WHERE So = @mvarSo ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_FOMiniBar_Load_All] AS
    SELECT ID, Parent, So, GhiChu FROM [dbo].[DMUC_FOMiniBar] ORDER BY So, ID
GO
CREATE PROCEDURE [dbo].[DMUC_FOMiniBar_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, So, GhiChu FROM [dbo].[DMUC_FOMiniBar] WHERE Parent = @mvarParent ORDER BY So, ID
GO
CREATE PROCEDURE [dbo].[DMUC_FOMiniBar_Load_LikeSo] @mvarSo nvarchar(10) AS
    SELECT ID, Parent, So, GhiChu FROM [dbo].[DMUC_FOMiniBar] WHERE So LIKE N'%' + @mvarSo + N'%' ORDER BY So, ID
GO
CREATE PROCEDURE [dbo].[DMUC_FOMiniBar_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarSo nvarchar(10), @mvarGhiChu nvarchar(150) AS
BEGIN
    INSERT INTO [dbo].[DMUC_FOMiniBar] (Parent, So, GhiChu) VALUES (@mvarParent, @mvarSo, @mvarGhiChu)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOMiniBar_Update] @mvarID int, @mvarParent int, @mvarSo nvarchar(10), @mvarGhiChu nvarchar(150) AS
    UPDATE [dbo].[DMUC_FOMiniBar] SET Parent = @mvarParent, So = @mvarSo, GhiChu = @mvarGhiChu WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FOMiniBar_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_FOMiniBar] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FOMiniBar_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DMUC_FOMiniBar] WHERE Parent = @mvarParent
GO

CREATE TABLE [dbo].[DMUC_FOChiTietDinhMucHangHoaMiniBar] (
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
CREATE PROCEDURE [dbo].[DMUC_FOChiTietDinhMucHangHoaMiniBar_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, NgayThang, HangHoa, SoLuong, DonGia, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu FROM [dbo].[DMUC_FOChiTietDinhMucHangHoaMiniBar] WHERE Parent = @mvarParent ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_FOChiTietDinhMucHangHoaMiniBar_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarNgayThang datetime, @mvarHangHoa int, @mvarSoLuong nvarchar(50), @mvarDonGia float,
    @mvarThanhTien float, @mvarTyLeGiamTru float, @mvarSoTienGiamTru float, @mvarTongSoTien float, @mvarGhiChu nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_FOChiTietDinhMucHangHoaMiniBar] (Parent, NgayThang, HangHoa, SoLuong, DonGia, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien, GhiChu)
    VALUES (@mvarParent, @mvarNgayThang, @mvarHangHoa, @mvarSoLuong, @mvarDonGia, @mvarThanhTien, @mvarTyLeGiamTru, @mvarSoTienGiamTru, @mvarTongSoTien, @mvarGhiChu)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOChiTietDinhMucHangHoaMiniBar_Update] @mvarID int, @mvarParent int, @mvarNgayThang datetime, @mvarHangHoa int, @mvarSoLuong nvarchar(50), @mvarDonGia float,
    @mvarThanhTien float, @mvarTyLeGiamTru float, @mvarSoTienGiamTru float, @mvarTongSoTien float, @mvarGhiChu nvarchar(255) AS
    UPDATE [dbo].[DMUC_FOChiTietDinhMucHangHoaMiniBar] SET Parent = @mvarParent, NgayThang = @mvarNgayThang, HangHoa = @mvarHangHoa, SoLuong = @mvarSoLuong, DonGia = @mvarDonGia,
        ThanhTien = @mvarThanhTien, TyLeGiamTru = @mvarTyLeGiamTru, SoTienGiamTru = @mvarSoTienGiamTru, TongSoTien = @mvarTongSoTien, GhiChu = @mvarGhiChu
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FOChiTietDinhMucHangHoaMiniBar_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DMUC_FOChiTietDinhMucHangHoaMiniBar] WHERE Parent = @mvarParent
GO
