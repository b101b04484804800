-- 016_ThongTinGiayTo: the identity and registration papers of a guest or company (Parent), and
-- the list of paper types. Every procedure is TableName & suffix, as BLThongTinGiayTo and
-- BLColThongTinGiayTo build it; all readers take 0 ID, 1 Parent, 2 So, 3 NgayThang, 4 NoiCap,
-- 5 GhiChu, 6 PhanLoai, 7 Ten. NgayThang is never NULL, since the list loaders cannot turn a NULL
-- into a date.
CREATE TABLE [dbo].[DATA_CHThongTinGiayTo] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [So] nvarchar(50) NOT NULL DEFAULT N'',
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [NoiCap] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N'',
    [PhanLoai] int NOT NULL DEFAULT 0,
    [Ten] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DATA_CHThongTinGiayTo_Load] @mvarID int AS
    SELECT ID, Parent, So, NgayThang, NoiCap, GhiChu, PhanLoai, Ten FROM [dbo].[DATA_CHThongTinGiayTo] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_CHThongTinGiayTo_Load_BySo] @mvarSo nvarchar(50) AS
    SELECT ID, Parent, So, NgayThang, NoiCap, GhiChu, PhanLoai, Ten FROM [dbo].[DATA_CHThongTinGiayTo] WHERE So = @mvarSo ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_CHThongTinGiayTo_Load_LikeSo] @mvarSo nvarchar(50) AS
    SELECT ID, Parent, So, NgayThang, NoiCap, GhiChu, PhanLoai, Ten FROM [dbo].[DATA_CHThongTinGiayTo] WHERE So LIKE N'%' + @mvarSo + N'%' ORDER BY So, ID
GO
CREATE PROCEDURE [dbo].[DATA_CHThongTinGiayTo_Load_All] AS
    SELECT ID, Parent, So, NgayThang, NoiCap, GhiChu, PhanLoai, Ten FROM [dbo].[DATA_CHThongTinGiayTo] ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_CHThongTinGiayTo_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, So, NgayThang, NoiCap, GhiChu, PhanLoai, Ten FROM [dbo].[DATA_CHThongTinGiayTo] WHERE Parent = @mvarParent ORDER BY ID
GO
-- the papers issued from the first day through the whole last day
CREATE PROCEDURE [dbo].[DATA_CHThongTinGiayTo_Load_ByNgayThang] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, So, NgayThang, NoiCap, GhiChu, PhanLoai, Ten FROM [dbo].[DATA_CHThongTinGiayTo]
    WHERE NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_CHThongTinGiayTo_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarSo nvarchar(50), @mvarNgayThang datetime, @mvarNoiCap nvarchar(255),
    @mvarGhiChu nvarchar(255), @mvarPhanLoai int, @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DATA_CHThongTinGiayTo] (Parent, So, NgayThang, NoiCap, GhiChu, PhanLoai, Ten)
    VALUES (@mvarParent, @mvarSo, @mvarNgayThang, @mvarNoiCap, @mvarGhiChu, @mvarPhanLoai, @mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_CHThongTinGiayTo_Update] @mvarID int, @mvarParent int, @mvarSo nvarchar(50), @mvarNgayThang datetime, @mvarNoiCap nvarchar(255),
    @mvarGhiChu nvarchar(255), @mvarPhanLoai int, @mvarTen nvarchar(255) AS
    UPDATE [dbo].[DATA_CHThongTinGiayTo] SET Parent = @mvarParent, So = @mvarSo, NgayThang = @mvarNgayThang, NoiCap = @mvarNoiCap, GhiChu = @mvarGhiChu,
        PhanLoai = @mvarPhanLoai, Ten = @mvarTen
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_CHThongTinGiayTo_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_CHThongTinGiayTo] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_CHThongTinGiayTo_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_CHThongTinGiayTo] WHERE Parent = @mvarParent
GO

-- the paper types (BLIndex rows: 0 ID, 1 Ten); the IDs are the values of
-- BLThongTinGiayTo.TypePhanLoaiGiayTo, in the order the paper dialog's combo lists them
CREATE TABLE [dbo].[DMUC_CHPhanLoaiGiayTo] (
    [ID] int NOT NULL PRIMARY KEY,
    [Ten] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhanLoaiGiayTo_Load] @mvarID int AS
    SELECT ID, Ten FROM [dbo].[DMUC_CHPhanLoaiGiayTo] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhanLoaiGiayTo_Load_All] AS
    SELECT ID, Ten FROM [dbo].[DMUC_CHPhanLoaiGiayTo] ORDER BY ID
GO
INSERT INTO [dbo].[DMUC_CHPhanLoaiGiayTo] (ID, Ten) VALUES (1, N'Chứng minh thư')
INSERT INTO [dbo].[DMUC_CHPhanLoaiGiayTo] (ID, Ten) VALUES (2, N'Hộ chiếu phổ thông')
INSERT INTO [dbo].[DMUC_CHPhanLoaiGiayTo] (ID, Ten) VALUES (3, N'Hộ chiếu công vụ')
INSERT INTO [dbo].[DMUC_CHPhanLoaiGiayTo] (ID, Ten) VALUES (4, N'Đăng ký kinh doanh')
INSERT INTO [dbo].[DMUC_CHPhanLoaiGiayTo] (ID, Ten) VALUES (5, N'Đăng ký thuế')
INSERT INTO [dbo].[DMUC_CHPhanLoaiGiayTo] (ID, Ten) VALUES (6, N'Khác')
GO
