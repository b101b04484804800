-- 015 TemplateAcc: posting templates (BLDinhNghiaTK), one row per code and outlet (Parent = DMUC_CHOutlet.ID).
CREATE TABLE [dbo].[DMUC_CHDinhNghiaTK] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N'',
    [TKNo] nvarchar(50) NOT NULL DEFAULT N'',
    [TKCo] nvarchar(50) NOT NULL DEFAULT N'',
    [TKThue] nvarchar(50) NOT NULL DEFAULT N'',
    [TKSC] nvarchar(50) NOT NULL DEFAULT N'',
    [TyLeThue] float NOT NULL DEFAULT 0,
    [TyLeSC] float NOT NULL DEFAULT 0,
    [MaKH] nvarchar(50) NOT NULL DEFAULT N'',
    [KhachHang] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT GETDATE(),
    [CapDo] int NOT NULL DEFAULT 0,
    [NguoiDung] int NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHDinhNghiaTK_Load] @mvarID int AS
BEGIN
    SELECT ID, Parent, Ma, Ten, GhiChu, TKNo, TKCo, TKThue, TKSC, TyLeThue, TyLeSC, MaKH, KhachHang, TGTN, CapDo, NguoiDung
    FROM [dbo].[DMUC_CHDinhNghiaTK] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHDinhNghiaTK_Load_ByMa] @mvarMa nvarchar(50) AS
BEGIN
    SELECT TOP 1 ID, Parent, Ma, Ten, GhiChu, TKNo, TKCo, TKThue, TKSC, TyLeThue, TyLeSC, MaKH, KhachHang, TGTN, CapDo, NguoiDung
    FROM [dbo].[DMUC_CHDinhNghiaTK] WHERE Ma = @mvarMa ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHDinhNghiaTK_Load_ByParent_AND_MA] @mvarParent int, @mvarMa nvarchar(50) AS
BEGIN
    SELECT TOP 1 ID, Parent, Ma, Ten, GhiChu, TKNo, TKCo, TKThue, TKSC, TyLeThue, TyLeSC, MaKH, KhachHang, TGTN, CapDo, NguoiDung
    FROM [dbo].[DMUC_CHDinhNghiaTK] WHERE Parent = @mvarParent AND Ma = @mvarMa ORDER BY ID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHDinhNghiaTK_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255),
    @mvarGhiChu nvarchar(255), @mvarTKNo nvarchar(50), @mvarTKCo nvarchar(50), @mvarTKThue nvarchar(50), @mvarTKSC nvarchar(50),
    @mvarTyLeThue float, @mvarTyLeSC float, @mvarMaKH nvarchar(50), @mvarKhachHang int, @mvarTGTN datetime, @mvarCapDo int,
    @mvarNguoiDung int AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHDinhNghiaTK] (Parent, Ma, Ten, GhiChu, TKNo, TKCo, TKThue, TKSC, TyLeThue, TyLeSC, MaKH, KhachHang, TGTN, CapDo, NguoiDung)
    VALUES (@mvarParent, @mvarMa, @mvarTen, @mvarGhiChu, @mvarTKNo, @mvarTKCo, @mvarTKThue, @mvarTKSC, @mvarTyLeThue, @mvarTyLeSC, @mvarMaKH,
        @mvarKhachHang, @mvarTGTN, @mvarCapDo, @mvarNguoiDung)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHDinhNghiaTK_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255),
    @mvarGhiChu nvarchar(255), @mvarTKNo nvarchar(50), @mvarTKCo nvarchar(50), @mvarTKThue nvarchar(50), @mvarTKSC nvarchar(50),
    @mvarTyLeThue float, @mvarTyLeSC float, @mvarMaKH nvarchar(50), @mvarKhachHang int, @mvarTGTN datetime, @mvarCapDo int,
    @mvarNguoiDung int AS
BEGIN
    UPDATE [dbo].[DMUC_CHDinhNghiaTK] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen, GhiChu = @mvarGhiChu, TKNo = @mvarTKNo,
        TKCo = @mvarTKCo, TKThue = @mvarTKThue, TKSC = @mvarTKSC, TyLeThue = @mvarTyLeThue, TyLeSC = @mvarTyLeSC, MaKH = @mvarMaKH,
        KhachHang = @mvarKhachHang, TGTN = @mvarTGTN, CapDo = @mvarCapDo, NguoiDung = @mvarNguoiDung
    WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHDinhNghiaTK_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DMUC_CHDinhNghiaTK] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHDinhNghiaTK_Delete_ByParent] @mvarParent int AS
BEGIN
    DELETE FROM [dbo].[DMUC_CHDinhNghiaTK] WHERE Parent = @mvarParent
END
GO
