-- GiaoDichNhaHang: the hotel's restaurants (DMUC_NHNhaHang) and the restaurant bills charged to a
-- guest transaction (DATA_NHGiaoDichNhaHang, Parent = the transaction's ID, NhaHang = the
-- restaurant's ID). The bill readers take ID, Parent, NgayThang, NhaHang, the restaurant's name,
-- DonGia, TongSoTien.

CREATE TABLE [dbo].[DMUC_NHNhaHang] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Ten] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_NHNhaHang_Load_All] AS
    SELECT ID, Ten FROM [dbo].[DMUC_NHNhaHang] ORDER BY Ten, ID
GO
CREATE TABLE [dbo].[DATA_NHGiaoDichNhaHang] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [NhaHang] int NOT NULL DEFAULT 0,
    [DonGia] float NOT NULL DEFAULT 0,
    [TongSoTien] float NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DATA_NHGiaoDichNhaHang_Load_ByParent] @mvarParent int AS
    SELECT G.ID, G.Parent, G.NgayThang, G.NhaHang, N.Ten, G.DonGia, G.TongSoTien
    FROM [dbo].[DATA_NHGiaoDichNhaHang] AS G LEFT JOIN [dbo].[DMUC_NHNhaHang] AS N ON N.ID = G.NhaHang
    WHERE G.Parent = @mvarParent ORDER BY G.NgayThang, G.ID
GO
CREATE PROCEDURE [dbo].[DATA_NHGiaoDichNhaHang_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarNgayThang datetime, @mvarNhaHang int, @mvarDonGia float, @mvarTongSoTien float AS
BEGIN
    INSERT INTO [dbo].[DATA_NHGiaoDichNhaHang] (Parent, NgayThang, NhaHang, DonGia, TongSoTien)
    VALUES (@mvarParent, @mvarNgayThang, @mvarNhaHang, @mvarDonGia, @mvarTongSoTien)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_NHGiaoDichNhaHang_Update] @mvarID int, @mvarParent int, @mvarNgayThang datetime, @mvarNhaHang int, @mvarDonGia float, @mvarTongSoTien float AS
    UPDATE [dbo].[DATA_NHGiaoDichNhaHang] SET Parent = @mvarParent, NgayThang = @mvarNgayThang, NhaHang = @mvarNhaHang, DonGia = @mvarDonGia, TongSoTien = @mvarTongSoTien
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_NHGiaoDichNhaHang_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_NHGiaoDichNhaHang] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_NHGiaoDichNhaHang_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_NHGiaoDichNhaHang] WHERE Parent = @mvarParent
GO
