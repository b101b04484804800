-- 019_LorreVia: the base catalogues (product groups, chart of accounts, quality classes, reserve
-- times, customers, warehouses, stock in/out reasons, payment / shipping / dispatch / packing
-- methods). Every procedure is TableName & suffix, as the classes build it; the columns come back in
-- the order the readers read them, and no column is NULL, since the collections assign them
-- straight to String and Integer properties.

-- product and material groups: a tree through Parent (0 = top level)
CREATE TABLE [dbo].[DMUC_CHNhomHang] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHNhomHang_Load] @mvarID int AS
    SELECT ID, Parent, Ma, Ten, GhiChu FROM [dbo].[DMUC_CHNhomHang] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHNhomHang_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarGhiChu nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHNhomHang] (Parent, Ma, Ten, GhiChu) VALUES (@mvarParent, @mvarMa, @mvarTen, @mvarGhiChu)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHNhomHang_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarGhiChu nvarchar(255) AS
    UPDATE [dbo].[DMUC_CHNhomHang] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen, GhiChu = @mvarGhiChu WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHNhomHang_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_CHNhomHang] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHNhomHang_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DMUC_CHNhomHang] WHERE Parent = @mvarParent
GO
CREATE PROCEDURE [dbo].[DMUC_CHNhomHang_Load_All] AS
    SELECT ID, Parent, Ma, Ten, GhiChu FROM [dbo].[DMUC_CHNhomHang] ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHNhomHang_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, Ma, Ten, GhiChu FROM [dbo].[DMUC_CHNhomHang] WHERE Parent = @mvarParent ORDER BY ID
GO
-- the descendants of @mvarID, down to the third level below it
CREATE PROCEDURE [dbo].[DMUC_CHNhomHang_Load_AllChildrent] @mvarID int AS
    SELECT ID, Parent, Ma, Ten, GhiChu FROM [dbo].[DMUC_CHNhomHang]
    WHERE Parent = @mvarID
       OR Parent IN (SELECT ID FROM [dbo].[DMUC_CHNhomHang] WHERE Parent = @mvarID)
       OR Parent IN (SELECT ID FROM [dbo].[DMUC_CHNhomHang] WHERE Parent IN (SELECT ID FROM [dbo].[DMUC_CHNhomHang] WHERE Parent = @mvarID))
    ORDER BY ID
GO

-- chart of accounts: a tree through Parent (0 = top level)
CREATE TABLE [dbo].[DMUC_CHHeThongTaiKhoan] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHHeThongTaiKhoan_Load] @mvarID int AS
    SELECT ID, Parent, Ma, Ten, GhiChu FROM [dbo].[DMUC_CHHeThongTaiKhoan] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHHeThongTaiKhoan_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarGhiChu nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHHeThongTaiKhoan] (Parent, Ma, Ten, GhiChu) VALUES (@mvarParent, @mvarMa, @mvarTen, @mvarGhiChu)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHHeThongTaiKhoan_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarGhiChu nvarchar(255) AS
    UPDATE [dbo].[DMUC_CHHeThongTaiKhoan] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen, GhiChu = @mvarGhiChu WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHHeThongTaiKhoan_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_CHHeThongTaiKhoan] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHHeThongTaiKhoan_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DMUC_CHHeThongTaiKhoan] WHERE Parent = @mvarParent
GO
CREATE PROCEDURE [dbo].[DMUC_CHHeThongTaiKhoan_Load_All] AS
    SELECT ID, Parent, Ma, Ten, GhiChu FROM [dbo].[DMUC_CHHeThongTaiKhoan] ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHHeThongTaiKhoan_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, Ma, Ten, GhiChu FROM [dbo].[DMUC_CHHeThongTaiKhoan] WHERE Parent = @mvarParent ORDER BY ID
GO
-- the descendants of @mvarID, down to the third level below it
CREATE PROCEDURE [dbo].[DMUC_CHHeThongTaiKhoan_Load_AllChildrent] @mvarID int AS
    SELECT ID, Parent, Ma, Ten, GhiChu FROM [dbo].[DMUC_CHHeThongTaiKhoan]
    WHERE Parent = @mvarID
       OR Parent IN (SELECT ID FROM [dbo].[DMUC_CHHeThongTaiKhoan] WHERE Parent = @mvarID)
       OR Parent IN (SELECT ID FROM [dbo].[DMUC_CHHeThongTaiKhoan] WHERE Parent IN (SELECT ID FROM [dbo].[DMUC_CHHeThongTaiKhoan] WHERE Parent = @mvarID))
    ORDER BY ID
GO

-- product quality classes: a tree through Parent (0 = top level)
CREATE TABLE [dbo].[DMUC_CHPhanLoaiThanhPham] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhanLoaiThanhPham_Load] @mvarID int AS
    SELECT ID, Parent, Ma, Ten, GhiChu FROM [dbo].[DMUC_CHPhanLoaiThanhPham] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhanLoaiThanhPham_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarGhiChu nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHPhanLoaiThanhPham] (Parent, Ma, Ten, GhiChu) VALUES (@mvarParent, @mvarMa, @mvarTen, @mvarGhiChu)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhanLoaiThanhPham_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarGhiChu nvarchar(255) AS
    UPDATE [dbo].[DMUC_CHPhanLoaiThanhPham] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen, GhiChu = @mvarGhiChu WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhanLoaiThanhPham_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_CHPhanLoaiThanhPham] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhanLoaiThanhPham_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DMUC_CHPhanLoaiThanhPham] WHERE Parent = @mvarParent
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhanLoaiThanhPham_Load_All] AS
    SELECT ID, Parent, Ma, Ten, GhiChu FROM [dbo].[DMUC_CHPhanLoaiThanhPham] ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhanLoaiThanhPham_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, Ma, Ten, GhiChu FROM [dbo].[DMUC_CHPhanLoaiThanhPham] WHERE Parent = @mvarParent ORDER BY ID
GO
-- the descendants of @mvarID, down to the third level below it
CREATE PROCEDURE [dbo].[DMUC_CHPhanLoaiThanhPham_Load_AllChildrent] @mvarID int AS
    SELECT ID, Parent, Ma, Ten, GhiChu FROM [dbo].[DMUC_CHPhanLoaiThanhPham]
    WHERE Parent = @mvarID
       OR Parent IN (SELECT ID FROM [dbo].[DMUC_CHPhanLoaiThanhPham] WHERE Parent = @mvarID)
       OR Parent IN (SELECT ID FROM [dbo].[DMUC_CHPhanLoaiThanhPham] WHERE Parent IN (SELECT ID FROM [dbo].[DMUC_CHPhanLoaiThanhPham] WHERE Parent = @mvarID))
    ORDER BY ID
GO

-- material reserve times: a tree through Parent (0 = top level)
CREATE TABLE [dbo].[DMUC_CHThoiGianDuTru] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHThoiGianDuTru_Load] @mvarID int AS
    SELECT ID, Parent, Ma, Ten, GhiChu FROM [dbo].[DMUC_CHThoiGianDuTru] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHThoiGianDuTru_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarGhiChu nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHThoiGianDuTru] (Parent, Ma, Ten, GhiChu) VALUES (@mvarParent, @mvarMa, @mvarTen, @mvarGhiChu)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHThoiGianDuTru_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarGhiChu nvarchar(255) AS
    UPDATE [dbo].[DMUC_CHThoiGianDuTru] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen, GhiChu = @mvarGhiChu WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHThoiGianDuTru_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_CHThoiGianDuTru] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHThoiGianDuTru_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DMUC_CHThoiGianDuTru] WHERE Parent = @mvarParent
GO
CREATE PROCEDURE [dbo].[DMUC_CHThoiGianDuTru_Load_All] AS
    SELECT ID, Parent, Ma, Ten, GhiChu FROM [dbo].[DMUC_CHThoiGianDuTru] ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHThoiGianDuTru_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, Ma, Ten, GhiChu FROM [dbo].[DMUC_CHThoiGianDuTru] WHERE Parent = @mvarParent ORDER BY ID
GO
-- the descendants of @mvarID, down to the third level below it
CREATE PROCEDURE [dbo].[DMUC_CHThoiGianDuTru_Load_AllChildrent] @mvarID int AS
    SELECT ID, Parent, Ma, Ten, GhiChu FROM [dbo].[DMUC_CHThoiGianDuTru]
    WHERE Parent = @mvarID
       OR Parent IN (SELECT ID FROM [dbo].[DMUC_CHThoiGianDuTru] WHERE Parent = @mvarID)
       OR Parent IN (SELECT ID FROM [dbo].[DMUC_CHThoiGianDuTru] WHERE Parent IN (SELECT ID FROM [dbo].[DMUC_CHThoiGianDuTru] WHERE Parent = @mvarID))
    ORDER BY ID
GO

-- customers; DiaChi is the ID of the address row (BLData60.BLDiaChi), GeoCode the area they belong to
CREATE TABLE [dbo].[DMUC_CHKhachHang] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [GeoCode] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [DiaChi] int NOT NULL DEFAULT 0,
    [DiaChiText] nvarchar(255) NOT NULL DEFAULT N'',
    [GiamDoc] nvarchar(100) NOT NULL DEFAULT N'',
    [DienThoai] nvarchar(50) NOT NULL DEFAULT N'',
    [Fax] nvarchar(50) NOT NULL DEFAULT N'',
    [TaiKhoan] nvarchar(100) NOT NULL DEFAULT N'',
    [MaSoThue] nvarchar(50) NOT NULL DEFAULT N'',
    [KeToanTruong] nvarchar(100) NOT NULL DEFAULT N'',
    [NguoiGiaoDich] nvarchar(100) NOT NULL DEFAULT N'',
    [WebSite] nvarchar(100) NOT NULL DEFAULT N'',
    [Email] nvarchar(100) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N'',
    [Store1] nvarchar(255) NOT NULL DEFAULT N'',
    [Store2] nvarchar(255) NOT NULL DEFAULT N'',
    [Store3] int NOT NULL DEFAULT 0,
    [Store4] float NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHKhachHang_Load] @mvarID int AS
    SELECT ID, GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue, KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4
    FROM [dbo].[DMUC_CHKhachHang] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHKhachHang_Load_ByMa] @mvarMa nvarchar(50) AS
    SELECT ID, GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue, KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4
    FROM [dbo].[DMUC_CHKhachHang] WHERE Ma = @mvarMa
GO
CREATE PROCEDURE [dbo].[DMUC_CHKhachHang_Insert] @mvarID int OUTPUT, @mvarGeoCode int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarDiaChi int, @mvarDiaChiText nvarchar(255), @mvarGiamDoc nvarchar(100), @mvarDienThoai nvarchar(50), @mvarFax nvarchar(50), @mvarTaiKhoan nvarchar(100), @mvarMaSoThue nvarchar(50), @mvarKeToanTruong nvarchar(100), @mvarNguoiGiaoDich nvarchar(100), @mvarWebSite nvarchar(100), @mvarEmail nvarchar(100), @mvarGhiChu nvarchar(255), @mvarStore1 nvarchar(255), @mvarStore2 nvarchar(255), @mvarStore3 int, @mvarStore4 float AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHKhachHang] (GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue, KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4)
    VALUES (@mvarGeoCode, @mvarMa, @mvarTen, @mvarDiaChi, @mvarDiaChiText, @mvarGiamDoc, @mvarDienThoai, @mvarFax, @mvarTaiKhoan, @mvarMaSoThue, @mvarKeToanTruong, @mvarNguoiGiaoDich, @mvarWebSite, @mvarEmail, @mvarGhiChu, @mvarStore1, @mvarStore2, @mvarStore3, @mvarStore4)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHKhachHang_Update] @mvarID int, @mvarGeoCode int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarDiaChi int, @mvarDiaChiText nvarchar(255), @mvarGiamDoc nvarchar(100), @mvarDienThoai nvarchar(50), @mvarFax nvarchar(50), @mvarTaiKhoan nvarchar(100), @mvarMaSoThue nvarchar(50), @mvarKeToanTruong nvarchar(100), @mvarNguoiGiaoDich nvarchar(100), @mvarWebSite nvarchar(100), @mvarEmail nvarchar(100), @mvarGhiChu nvarchar(255), @mvarStore1 nvarchar(255), @mvarStore2 nvarchar(255), @mvarStore3 int, @mvarStore4 float AS
    UPDATE [dbo].[DMUC_CHKhachHang] SET GeoCode = @mvarGeoCode, Ma = @mvarMa, Ten = @mvarTen, DiaChi = @mvarDiaChi, DiaChiText = @mvarDiaChiText, GiamDoc = @mvarGiamDoc, DienThoai = @mvarDienThoai, Fax = @mvarFax, TaiKhoan = @mvarTaiKhoan, MaSoThue = @mvarMaSoThue, KeToanTruong = @mvarKeToanTruong, NguoiGiaoDich = @mvarNguoiGiaoDich, WebSite = @mvarWebSite, Email = @mvarEmail, GhiChu = @mvarGhiChu, Store1 = @mvarStore1, Store2 = @mvarStore2, Store3 = @mvarStore3, Store4 = @mvarStore4
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHKhachHang_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_CHKhachHang] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHKhachHang_Delete_ByParent] @mvarGeoCode int AS
    DELETE FROM [dbo].[DMUC_CHKhachHang] WHERE GeoCode = @mvarGeoCode
GO
CREATE PROCEDURE [dbo].[DMUC_CHKhachHang_Load_All] AS
    SELECT ID, GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue, KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4
    FROM [dbo].[DMUC_CHKhachHang] ORDER BY ID
GO
-- the rows whose code begins with @mvarMa
CREATE PROCEDURE [dbo].[DMUC_CHKhachHang_Load_LikeMa] @mvarMa nvarchar(50) AS
    SELECT ID, GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue, KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4
    FROM [dbo].[DMUC_CHKhachHang] WHERE SUBSTRING(Ma, 1, LEN(@mvarMa)) = @mvarMa ORDER BY Ma
GO

-- warehouses; DiaChi is the ID of the address row (BLData60.BLDiaChi), GeoCode the area they belong to
CREATE TABLE [dbo].[DMUC_KHKhoHang] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [GeoCode] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(50) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [DiaChi] int NOT NULL DEFAULT 0,
    [DiaChiText] nvarchar(255) NOT NULL DEFAULT N'',
    [GiamDoc] nvarchar(100) NOT NULL DEFAULT N'',
    [DienThoai] nvarchar(50) NOT NULL DEFAULT N'',
    [Fax] nvarchar(50) NOT NULL DEFAULT N'',
    [TaiKhoan] nvarchar(100) NOT NULL DEFAULT N'',
    [MaSoThue] nvarchar(50) NOT NULL DEFAULT N'',
    [KeToanTruong] nvarchar(100) NOT NULL DEFAULT N'',
    [NguoiGiaoDich] nvarchar(100) NOT NULL DEFAULT N'',
    [WebSite] nvarchar(100) NOT NULL DEFAULT N'',
    [Email] nvarchar(100) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N'',
    [Store1] nvarchar(255) NOT NULL DEFAULT N'',
    [Store2] nvarchar(255) NOT NULL DEFAULT N'',
    [Store3] int NOT NULL DEFAULT 0,
    [Store4] float NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DMUC_KHKhoHang_Load] @mvarID int AS
    SELECT ID, GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue, KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4
    FROM [dbo].[DMUC_KHKhoHang] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_KHKhoHang_Load_ByMa] @mvarMa nvarchar(50) AS
    SELECT ID, GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue, KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4
    FROM [dbo].[DMUC_KHKhoHang] WHERE Ma = @mvarMa
GO
CREATE PROCEDURE [dbo].[DMUC_KHKhoHang_Insert] @mvarID int OUTPUT, @mvarGeoCode int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarDiaChi int, @mvarDiaChiText nvarchar(255), @mvarGiamDoc nvarchar(100), @mvarDienThoai nvarchar(50), @mvarFax nvarchar(50), @mvarTaiKhoan nvarchar(100), @mvarMaSoThue nvarchar(50), @mvarKeToanTruong nvarchar(100), @mvarNguoiGiaoDich nvarchar(100), @mvarWebSite nvarchar(100), @mvarEmail nvarchar(100), @mvarGhiChu nvarchar(255), @mvarStore1 nvarchar(255), @mvarStore2 nvarchar(255), @mvarStore3 int, @mvarStore4 float AS
BEGIN
    INSERT INTO [dbo].[DMUC_KHKhoHang] (GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue, KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4)
    VALUES (@mvarGeoCode, @mvarMa, @mvarTen, @mvarDiaChi, @mvarDiaChiText, @mvarGiamDoc, @mvarDienThoai, @mvarFax, @mvarTaiKhoan, @mvarMaSoThue, @mvarKeToanTruong, @mvarNguoiGiaoDich, @mvarWebSite, @mvarEmail, @mvarGhiChu, @mvarStore1, @mvarStore2, @mvarStore3, @mvarStore4)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_KHKhoHang_Update] @mvarID int, @mvarGeoCode int, @mvarMa nvarchar(50), @mvarTen nvarchar(255), @mvarDiaChi int, @mvarDiaChiText nvarchar(255), @mvarGiamDoc nvarchar(100), @mvarDienThoai nvarchar(50), @mvarFax nvarchar(50), @mvarTaiKhoan nvarchar(100), @mvarMaSoThue nvarchar(50), @mvarKeToanTruong nvarchar(100), @mvarNguoiGiaoDich nvarchar(100), @mvarWebSite nvarchar(100), @mvarEmail nvarchar(100), @mvarGhiChu nvarchar(255), @mvarStore1 nvarchar(255), @mvarStore2 nvarchar(255), @mvarStore3 int, @mvarStore4 float AS
    UPDATE [dbo].[DMUC_KHKhoHang] SET GeoCode = @mvarGeoCode, Ma = @mvarMa, Ten = @mvarTen, DiaChi = @mvarDiaChi, DiaChiText = @mvarDiaChiText, GiamDoc = @mvarGiamDoc, DienThoai = @mvarDienThoai, Fax = @mvarFax, TaiKhoan = @mvarTaiKhoan, MaSoThue = @mvarMaSoThue, KeToanTruong = @mvarKeToanTruong, NguoiGiaoDich = @mvarNguoiGiaoDich, WebSite = @mvarWebSite, Email = @mvarEmail, GhiChu = @mvarGhiChu, Store1 = @mvarStore1, Store2 = @mvarStore2, Store3 = @mvarStore3, Store4 = @mvarStore4
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_KHKhoHang_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_KHKhoHang] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_KHKhoHang_Delete_ByParent] @mvarGeoCode int AS
    DELETE FROM [dbo].[DMUC_KHKhoHang] WHERE GeoCode = @mvarGeoCode
GO
CREATE PROCEDURE [dbo].[DMUC_KHKhoHang_Load_All] AS
    SELECT ID, GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue, KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4
    FROM [dbo].[DMUC_KHKhoHang] ORDER BY ID
GO
-- the rows whose code begins with @mvarMa
CREATE PROCEDURE [dbo].[DMUC_KHKhoHang_Load_LikeMa] @mvarMa nvarchar(50) AS
    SELECT ID, GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue, KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4
    FROM [dbo].[DMUC_KHKhoHang] WHERE SUBSTRING(Ma, 1, LEN(@mvarMa)) = @mvarMa ORDER BY Ma
GO

-- stock in/out reasons
CREATE TABLE [dbo].[DMUC_KHLyDo] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Ten] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_KHLyDo_Load] @mvarID int AS
    SELECT ID, Ten FROM [dbo].[DMUC_KHLyDo] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_KHLyDo_Insert] @mvarID int OUTPUT, @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_KHLyDo] (Ten) VALUES (@mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_KHLyDo_Update] @mvarID int, @mvarTen nvarchar(255) AS
    UPDATE [dbo].[DMUC_KHLyDo] SET Ten = @mvarTen WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_KHLyDo_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_KHLyDo] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_KHLyDo_Load_All] AS
    SELECT ID, Ten FROM [dbo].[DMUC_KHLyDo] ORDER BY ID
GO

-- payment methods
CREATE TABLE [dbo].[DMUC_CHPhuongThucThanhToan] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Ten] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucThanhToan_Load] @mvarID int AS
    SELECT ID, Ten FROM [dbo].[DMUC_CHPhuongThucThanhToan] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucThanhToan_Insert] @mvarID int OUTPUT, @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHPhuongThucThanhToan] (Ten) VALUES (@mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucThanhToan_Update] @mvarID int, @mvarTen nvarchar(255) AS
    UPDATE [dbo].[DMUC_CHPhuongThucThanhToan] SET Ten = @mvarTen WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucThanhToan_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_CHPhuongThucThanhToan] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucThanhToan_Load_All] AS
    SELECT ID, Ten FROM [dbo].[DMUC_CHPhuongThucThanhToan] ORDER BY ID
GO

-- shipping methods
CREATE TABLE [dbo].[DMUC_CHPhuongThucVanChuyen] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Ten] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucVanChuyen_Load] @mvarID int AS
    SELECT ID, Ten FROM [dbo].[DMUC_CHPhuongThucVanChuyen] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucVanChuyen_Insert] @mvarID int OUTPUT, @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHPhuongThucVanChuyen] (Ten) VALUES (@mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucVanChuyen_Update] @mvarID int, @mvarTen nvarchar(255) AS
    UPDATE [dbo].[DMUC_CHPhuongThucVanChuyen] SET Ten = @mvarTen WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucVanChuyen_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_CHPhuongThucVanChuyen] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucVanChuyen_Load_All] AS
    SELECT ID, Ten FROM [dbo].[DMUC_CHPhuongThucVanChuyen] ORDER BY ID
GO

-- dispatch methods
CREATE TABLE [dbo].[DMUC_CHPhuongThucXuatHang] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Ten] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucXuatHang_Load] @mvarID int AS
    SELECT ID, Ten FROM [dbo].[DMUC_CHPhuongThucXuatHang] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucXuatHang_Insert] @mvarID int OUTPUT, @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHPhuongThucXuatHang] (Ten) VALUES (@mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucXuatHang_Update] @mvarID int, @mvarTen nvarchar(255) AS
    UPDATE [dbo].[DMUC_CHPhuongThucXuatHang] SET Ten = @mvarTen WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucXuatHang_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_CHPhuongThucXuatHang] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucXuatHang_Load_All] AS
    SELECT ID, Ten FROM [dbo].[DMUC_CHPhuongThucXuatHang] ORDER BY ID
GO

-- packing methods
CREATE TABLE [dbo].[DMUC_CHPhuongThucDongGoi] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Ten] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucDongGoi_Load] @mvarID int AS
    SELECT ID, Ten FROM [dbo].[DMUC_CHPhuongThucDongGoi] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucDongGoi_Insert] @mvarID int OUTPUT, @mvarTen nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHPhuongThucDongGoi] (Ten) VALUES (@mvarTen)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucDongGoi_Update] @mvarID int, @mvarTen nvarchar(255) AS
    UPDATE [dbo].[DMUC_CHPhuongThucDongGoi] SET Ten = @mvarTen WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucDongGoi_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_CHPhuongThucDongGoi] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHPhuongThucDongGoi_Load_All] AS
    SELECT ID, Ten FROM [dbo].[DMUC_CHPhuongThucDongGoi] ORDER BY ID
GO
