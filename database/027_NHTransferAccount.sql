-- 027 NHTransferAccount: the transfer to the MELREMEX accounting system.
-- Hotel side: the statistic accounts (DMUC_CHTaiKhoanThongKe), the MELREMEX materials as the hotel sees them
-- (MELREMEX_VIEW_DM_NVL: ma_vt, ten_vt, dvt, tk_vt), the dish recipes against them
-- (DMUC_CHDinhMucSanPhamMELREMEX), the room consumables (DMUC_CHDoTieuHaoPhong), the revenue and
-- amounts-collected lists (View_DOANH_THU, View_TIEN_THU_DUOC), and the POS bills (DATA_FOGiaoDichNhaHang:
-- outlet account MaTK, RecID_PH11 / RecID_PH15 = the receipt / stock-issue voucher they were posted in)
-- with the materials their dishes used (DATA_FOChiTietDinhMucNhaHang, DaDinhLuong 1 once issued).
-- Accounting side (the MELREMEX catalog; the file is loaded into every catalog): receipt vouchers
-- ph1100/ph1101, VAT invoices ph1300/ph1301, stock vouchers ph1500/ph1501, a header's lines share its RecID.
-- Account readers: 0 ID, then Parent, Ma, Ten, GhiChu, MaTK1, MaTK2, MaTK3, MaTk4, SoTK1, SoTK2, FlagType, Status, TinhChat, MaTK5, MaTK6, MaTK7, MaTK8, MaTK9, MaTK10, MaTK11, MaTK12, SoTK3, SoTK4, SoTK5, SoTK6, SoTK7, SoTK8, SoTK9, SoTK10, MaVuViec, MaKhoanMuc.
CREATE TABLE [dbo].[DMUC_CHTaiKhoanThongKe] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Ma] nvarchar(255) NOT NULL DEFAULT N'',
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N'',
    [MaTK1] nvarchar(255) NOT NULL DEFAULT N'',
    [MaTK2] nvarchar(255) NOT NULL DEFAULT N'',
    [MaTK3] nvarchar(255) NOT NULL DEFAULT N'',
    [MaTk4] nvarchar(255) NOT NULL DEFAULT N'',
    [SoTK1] int NOT NULL DEFAULT 0,
    [SoTK2] int NOT NULL DEFAULT 0,
    [FlagType] int NOT NULL DEFAULT 0,
    [Status] int NOT NULL DEFAULT 0,
    [TinhChat] nvarchar(255) NOT NULL DEFAULT N'',
    [MaTK5] nvarchar(255) NOT NULL DEFAULT N'',
    [MaTK6] nvarchar(255) NOT NULL DEFAULT N'',
    [MaTK7] nvarchar(255) NOT NULL DEFAULT N'',
    [MaTK8] nvarchar(255) NOT NULL DEFAULT N'',
    [MaTK9] nvarchar(255) NOT NULL DEFAULT N'',
    [MaTK10] nvarchar(255) NOT NULL DEFAULT N'',
    [MaTK11] nvarchar(255) NOT NULL DEFAULT N'',
    [MaTK12] nvarchar(255) NOT NULL DEFAULT N'',
    [SoTK3] int NOT NULL DEFAULT 0,
    [SoTK4] int NOT NULL DEFAULT 0,
    [SoTK5] int NOT NULL DEFAULT 0,
    [SoTK6] int NOT NULL DEFAULT 0,
    [SoTK7] float NOT NULL DEFAULT 0,
    [SoTK8] float NOT NULL DEFAULT 0,
    [SoTK9] float NOT NULL DEFAULT 0,
    [SoTK10] float NOT NULL DEFAULT 0,
    [MaVuViec] nvarchar(255) NOT NULL DEFAULT N'',
    [MaKhoanMuc] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHTaiKhoanThongKe_Load] @mvarID int AS
    SELECT ID, Parent, Ma, Ten, GhiChu, MaTK1, MaTK2, MaTK3, MaTk4, SoTK1, SoTK2, FlagType, Status, TinhChat, MaTK5, MaTK6, MaTK7, MaTK8, MaTK9, MaTK10, MaTK11, MaTK12, SoTK3, SoTK4, SoTK5, SoTK6, SoTK7, SoTK8, SoTK9, SoTK10, MaVuViec, MaKhoanMuc FROM [dbo].[DMUC_CHTaiKhoanThongKe] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHTaiKhoanThongKe_Load_ByMa] @mvarMa nvarchar(255) AS
    SELECT TOP 1 ID, Parent, Ma, Ten, GhiChu, MaTK1, MaTK2, MaTK3, MaTk4, SoTK1, SoTK2, FlagType, Status, TinhChat, MaTK5, MaTK6, MaTK7, MaTK8, MaTK9, MaTK10, MaTK11, MaTK12, SoTK3, SoTK4, SoTK5, SoTK6, SoTK7, SoTK8, SoTK9, SoTK10, MaVuViec, MaKhoanMuc FROM [dbo].[DMUC_CHTaiKhoanThongKe] WHERE Ma = @mvarMa ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHTaiKhoanThongKe_Load_All] AS
    SELECT ID, Parent, Ma, Ten, GhiChu, MaTK1, MaTK2, MaTK3, MaTk4, SoTK1, SoTK2, FlagType, Status, TinhChat, MaTK5, MaTK6, MaTK7, MaTK8, MaTK9, MaTK10, MaTK11, MaTK12, SoTK3, SoTK4, SoTK5, SoTK6, SoTK7, SoTK8, SoTK9, SoTK10, MaVuViec, MaKhoanMuc FROM [dbo].[DMUC_CHTaiKhoanThongKe] ORDER BY Ma, ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHTaiKhoanThongKe_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarMa nvarchar(255), @mvarTen nvarchar(255), @mvarGhiChu nvarchar(255), @mvarMaTK1 nvarchar(255), @mvarMaTK2 nvarchar(255), @mvarMaTK3 nvarchar(255), @mvarMaTk4 nvarchar(255), @mvarSoTK1 int, @mvarSoTK2 int, @mvarFlagType int, @mvarStatus int, @mvarTinhChat nvarchar(255), @mvarMaTK5 nvarchar(255), @mvarMaTK6 nvarchar(255), @mvarMaTK7 nvarchar(255), @mvarMaTK8 nvarchar(255), @mvarMaTK9 nvarchar(255), @mvarMaTK10 nvarchar(255), @mvarMaTK11 nvarchar(255), @mvarMaTK12 nvarchar(255), @mvarSoTK3 int, @mvarSoTK4 int, @mvarSoTK5 int, @mvarSoTK6 int, @mvarSoTK7 float, @mvarSoTK8 float, @mvarSoTK9 float, @mvarSoTK10 float, @mvarMaVuViec nvarchar(255), @mvarMaKhoanMuc nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHTaiKhoanThongKe] (Parent, Ma, Ten, GhiChu, MaTK1, MaTK2, MaTK3, MaTk4, SoTK1, SoTK2, FlagType, Status, TinhChat, MaTK5, MaTK6, MaTK7, MaTK8, MaTK9, MaTK10, MaTK11, MaTK12, SoTK3, SoTK4, SoTK5, SoTK6, SoTK7, SoTK8, SoTK9, SoTK10, MaVuViec, MaKhoanMuc)
    VALUES (@mvarParent, @mvarMa, @mvarTen, @mvarGhiChu, @mvarMaTK1, @mvarMaTK2, @mvarMaTK3, @mvarMaTk4, @mvarSoTK1, @mvarSoTK2, @mvarFlagType, @mvarStatus, @mvarTinhChat, @mvarMaTK5, @mvarMaTK6, @mvarMaTK7, @mvarMaTK8, @mvarMaTK9, @mvarMaTK10, @mvarMaTK11, @mvarMaTK12, @mvarSoTK3, @mvarSoTK4, @mvarSoTK5, @mvarSoTK6, @mvarSoTK7, @mvarSoTK8, @mvarSoTK9, @mvarSoTK10, @mvarMaVuViec, @mvarMaKhoanMuc)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHTaiKhoanThongKe_Update] @mvarID int, @mvarParent int, @mvarMa nvarchar(255), @mvarTen nvarchar(255), @mvarGhiChu nvarchar(255), @mvarMaTK1 nvarchar(255), @mvarMaTK2 nvarchar(255), @mvarMaTK3 nvarchar(255), @mvarMaTk4 nvarchar(255), @mvarSoTK1 int, @mvarSoTK2 int, @mvarFlagType int, @mvarStatus int, @mvarTinhChat nvarchar(255), @mvarMaTK5 nvarchar(255), @mvarMaTK6 nvarchar(255), @mvarMaTK7 nvarchar(255), @mvarMaTK8 nvarchar(255), @mvarMaTK9 nvarchar(255), @mvarMaTK10 nvarchar(255), @mvarMaTK11 nvarchar(255), @mvarMaTK12 nvarchar(255), @mvarSoTK3 int, @mvarSoTK4 int, @mvarSoTK5 int, @mvarSoTK6 int, @mvarSoTK7 float, @mvarSoTK8 float, @mvarSoTK9 float, @mvarSoTK10 float, @mvarMaVuViec nvarchar(255), @mvarMaKhoanMuc nvarchar(255) AS
    UPDATE [dbo].[DMUC_CHTaiKhoanThongKe] SET Parent = @mvarParent, Ma = @mvarMa, Ten = @mvarTen, GhiChu = @mvarGhiChu, MaTK1 = @mvarMaTK1, MaTK2 = @mvarMaTK2, MaTK3 = @mvarMaTK3, MaTk4 = @mvarMaTk4, SoTK1 = @mvarSoTK1, SoTK2 = @mvarSoTK2, FlagType = @mvarFlagType, Status = @mvarStatus, TinhChat = @mvarTinhChat, MaTK5 = @mvarMaTK5, MaTK6 = @mvarMaTK6, MaTK7 = @mvarMaTK7, MaTK8 = @mvarMaTK8, MaTK9 = @mvarMaTK9, MaTK10 = @mvarMaTK10, MaTK11 = @mvarMaTK11, MaTK12 = @mvarMaTK12, SoTK3 = @mvarSoTK3, SoTK4 = @mvarSoTK4, SoTK5 = @mvarSoTK5, SoTK6 = @mvarSoTK6, SoTK7 = @mvarSoTK7, SoTK8 = @mvarSoTK8, SoTK9 = @mvarSoTK9, SoTK10 = @mvarSoTK10, MaVuViec = @mvarMaVuViec, MaKhoanMuc = @mvarMaKhoanMuc
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHTaiKhoanThongKe_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_CHTaiKhoanThongKe] WHERE ID = @mvarID
GO
-- MELREMEX_VIEW_DM_NVL readers: 0 ID, 1 GUID, 2 ma_vt, 3 ten_vt, 4 dvt, 5 tk_vt.
CREATE TABLE [dbo].[MELREMEX_VIEW_DM_NVL] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [GUID] uniqueidentifier NOT NULL DEFAULT NEWID(),
    [ma_vt] nvarchar(255) NOT NULL DEFAULT N'',
    [ten_vt] nvarchar(255) NOT NULL DEFAULT N'',
    [dvt] nvarchar(255) NOT NULL DEFAULT N'',
    [tk_vt] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[MELREMEX_VIEW_DM_NVL_Load_All] AS
    SELECT ID, GUID, ma_vt, ten_vt, dvt, tk_vt FROM [dbo].[MELREMEX_VIEW_DM_NVL] ORDER BY ma_vt, ID
GO
-- Recipe lines readers: 0 ID, 1 Parent, 2 ParentGUID, 3 HangHoa, 4 MaVT, 5 DonViTinh, 6 DonGia, 7 SoLuong,
-- 8 ThanhTien, 9 GhiChu, 10 NguoiDung, 11 TGTN, 12 NguoiDung2, 13 TGTN2, 14 the material's name.
CREATE TABLE [dbo].[DMUC_CHDinhMucSanPhamMELREMEX] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [ParentGUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [HangHoa] int NOT NULL DEFAULT 0,
    [MaVT] nvarchar(255) NOT NULL DEFAULT N'',
    [DonViTinh] nvarchar(255) NOT NULL DEFAULT N'',
    [DonGia] float NOT NULL DEFAULT 0,
    [SoLuong] float NOT NULL DEFAULT 0,
    [ThanhTien] float NOT NULL DEFAULT 0,
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N'',
    [NguoiDung] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT GETDATE(),
    [NguoiDung2] int NOT NULL DEFAULT 0,
    [TGTN2] datetime NOT NULL DEFAULT GETDATE()
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHDinhMucSanPhamMELREMEX_Load_ByParent] @mvarParent int AS
    SELECT D.ID, D.Parent, D.ParentGUID, D.HangHoa, D.MaVT, D.DonViTinh, D.DonGia, D.SoLuong, D.ThanhTien, D.GhiChu,
        D.NguoiDung, D.TGTN, D.NguoiDung2, D.TGTN2, V.ten_vt
    FROM [dbo].[DMUC_CHDinhMucSanPhamMELREMEX] AS D LEFT JOIN [dbo].[MELREMEX_VIEW_DM_NVL] AS V ON V.ma_vt = D.MaVT
    WHERE D.Parent = @mvarParent ORDER BY D.ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHDinhMucSanPhamMELREMEX_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarParentGUID uniqueidentifier, @mvarHangHoa int, @mvarMaVT nvarchar(255), @mvarDonViTinh nvarchar(255), @mvarDonGia float, @mvarSoLuong float, @mvarThanhTien float, @mvarGhiChu nvarchar(255), @mvarNguoiDung int, @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHDinhMucSanPhamMELREMEX] (Parent, ParentGUID, HangHoa, MaVT, DonViTinh, DonGia, SoLuong, ThanhTien, GhiChu, NguoiDung, TGTN, NguoiDung2, TGTN2)
    VALUES (@mvarParent, @mvarParentGUID, @mvarHangHoa, @mvarMaVT, @mvarDonViTinh, @mvarDonGia, @mvarSoLuong, @mvarThanhTien, @mvarGhiChu, @mvarNguoiDung, @mvarTGTN, @mvarNguoiDung2, @mvarTGTN2)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHDinhMucSanPhamMELREMEX_Update] @mvarID int, @mvarParent int, @mvarParentGUID uniqueidentifier, @mvarHangHoa int, @mvarMaVT nvarchar(255), @mvarDonViTinh nvarchar(255), @mvarDonGia float, @mvarSoLuong float, @mvarThanhTien float, @mvarGhiChu nvarchar(255), @mvarNguoiDung int, @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime AS
    UPDATE [dbo].[DMUC_CHDinhMucSanPhamMELREMEX] SET Parent = @mvarParent, ParentGUID = @mvarParentGUID, HangHoa = @mvarHangHoa, MaVT = @mvarMaVT, DonViTinh = @mvarDonViTinh, DonGia = @mvarDonGia, SoLuong = @mvarSoLuong, ThanhTien = @mvarThanhTien, GhiChu = @mvarGhiChu, NguoiDung = @mvarNguoiDung, TGTN = @mvarTGTN, NguoiDung2 = @mvarNguoiDung2, TGTN2 = @mvarTGTN2
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHDinhMucSanPhamMELREMEX_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_CHDinhMucSanPhamMELREMEX] WHERE ID = @mvarID
GO
-- Room consumables readers: 0 ID, 1 Parent, 2 Room, 3 RoomNo, 4 Ma_VT_MELREMEX, 5 Ten_VT_MELREMEX, 6 SoLuong,
-- 7 NguoiDung, 8 TGTN, 9 NguoiDung2, 10 TGTN2.
CREATE TABLE [dbo].[DMUC_CHDoTieuHaoPhong] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [Room] int NOT NULL DEFAULT 0,
    [RoomNo] nvarchar(255) NOT NULL DEFAULT N'',
    [Ma_VT_MELREMEX] nvarchar(255) NOT NULL DEFAULT N'',
    [Ten_VT_MELREMEX] nvarchar(255) NOT NULL DEFAULT N'',
    [SoLuong] float NOT NULL DEFAULT 0,
    [NguoiDung] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT GETDATE(),
    [NguoiDung2] int NOT NULL DEFAULT 0,
    [TGTN2] datetime NOT NULL DEFAULT GETDATE()
)
GO
CREATE PROCEDURE [dbo].[DMUC_CHDoTieuHaoPhong_Load_ByRoom] @mvarRoom int AS
    SELECT ID, Parent, Room, RoomNo, Ma_VT_MELREMEX, Ten_VT_MELREMEX, SoLuong, NguoiDung, TGTN, NguoiDung2, TGTN2 FROM [dbo].[DMUC_CHDoTieuHaoPhong] WHERE Room = @mvarRoom ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DMUC_CHDoTieuHaoPhong_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarRoom int, @mvarRoomNo nvarchar(255), @mvarMa_VT_MELREMEX nvarchar(255), @mvarTen_VT_MELREMEX nvarchar(255), @mvarSoLuong float, @mvarNguoiDung int, @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime AS
BEGIN
    INSERT INTO [dbo].[DMUC_CHDoTieuHaoPhong] (Parent, Room, RoomNo, Ma_VT_MELREMEX, Ten_VT_MELREMEX, SoLuong, NguoiDung, TGTN, NguoiDung2, TGTN2)
    VALUES (@mvarParent, @mvarRoom, @mvarRoomNo, @mvarMa_VT_MELREMEX, @mvarTen_VT_MELREMEX, @mvarSoLuong, @mvarNguoiDung, @mvarTGTN, @mvarNguoiDung2, @mvarTGTN2)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_CHDoTieuHaoPhong_Update] @mvarID int, @mvarParent int, @mvarRoom int, @mvarRoomNo nvarchar(255), @mvarMa_VT_MELREMEX nvarchar(255), @mvarTen_VT_MELREMEX nvarchar(255), @mvarSoLuong float, @mvarNguoiDung int, @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime AS
    UPDATE [dbo].[DMUC_CHDoTieuHaoPhong] SET Parent = @mvarParent, Room = @mvarRoom, RoomNo = @mvarRoomNo, Ma_VT_MELREMEX = @mvarMa_VT_MELREMEX, Ten_VT_MELREMEX = @mvarTen_VT_MELREMEX, SoLuong = @mvarSoLuong, NguoiDung = @mvarNguoiDung, TGTN = @mvarTGTN, NguoiDung2 = @mvarNguoiDung2, TGTN2 = @mvarTGTN2
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_CHDoTieuHaoPhong_Delete] @mvarID int AS
    DELETE FROM [dbo].[DMUC_CHDoTieuHaoPhong] WHERE ID = @mvarID
GO
-- View_DOANH_THU readers: ID, SoPhong, MaTK3, GhiChu, TongSo.
CREATE TABLE [dbo].[View_DOANH_THU] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [SoPhong] nvarchar(255) NOT NULL DEFAULT N'',
    [MaTK3] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N'',
    [TongSo] float NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[View_DOANH_THU_Load] @mvarID int AS
    SELECT ID, SoPhong, MaTK3, GhiChu, TongSo FROM [dbo].[View_DOANH_THU] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[View_DOANH_THU_Load_All] AS
    SELECT ID, SoPhong, MaTK3, GhiChu, TongSo FROM [dbo].[View_DOANH_THU] ORDER BY SoPhong, ID
GO
CREATE PROCEDURE [dbo].[View_DOANH_THU_Insert] @mvarID int OUTPUT, @mvarSoPhong nvarchar(255), @mvarMaTK3 nvarchar(255), @mvarGhiChu nvarchar(255), @mvarTongSo float AS
BEGIN
    INSERT INTO [dbo].[View_DOANH_THU] (SoPhong, MaTK3, GhiChu, TongSo)
    VALUES (@mvarSoPhong, @mvarMaTK3, @mvarGhiChu, @mvarTongSo)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[View_DOANH_THU_Update] @mvarID int, @mvarSoPhong nvarchar(255), @mvarMaTK3 nvarchar(255), @mvarGhiChu nvarchar(255), @mvarTongSo float AS
    UPDATE [dbo].[View_DOANH_THU] SET SoPhong = @mvarSoPhong, MaTK3 = @mvarMaTK3, GhiChu = @mvarGhiChu, TongSo = @mvarTongSo
    WHERE ID = @mvarID
GO
-- View_TIEN_THU_DUOC readers: ID, SoPhong, FullName, MaTK3, GhiChu, TongSo, UserName.
CREATE TABLE [dbo].[View_TIEN_THU_DUOC] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [SoPhong] nvarchar(255) NOT NULL DEFAULT N'',
    [FullName] nvarchar(255) NOT NULL DEFAULT N'',
    [MaTK3] nvarchar(255) NOT NULL DEFAULT N'',
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N'',
    [TongSo] float NOT NULL DEFAULT 0,
    [UserName] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[View_TIEN_THU_DUOC_Load] @mvarID int AS
    SELECT ID, SoPhong, FullName, MaTK3, GhiChu, TongSo, UserName FROM [dbo].[View_TIEN_THU_DUOC] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[View_TIEN_THU_DUOC_Load_All] AS
    SELECT ID, SoPhong, FullName, MaTK3, GhiChu, TongSo, UserName FROM [dbo].[View_TIEN_THU_DUOC] ORDER BY SoPhong, ID
GO
CREATE PROCEDURE [dbo].[View_TIEN_THU_DUOC_Insert] @mvarID int OUTPUT, @mvarSoPhong nvarchar(255), @mvarFullName nvarchar(255), @mvarMaTK3 nvarchar(255), @mvarGhiChu nvarchar(255), @mvarTongSo float, @mvarUserName nvarchar(255) AS
BEGIN
    INSERT INTO [dbo].[View_TIEN_THU_DUOC] (SoPhong, FullName, MaTK3, GhiChu, TongSo, UserName)
    VALUES (@mvarSoPhong, @mvarFullName, @mvarMaTK3, @mvarGhiChu, @mvarTongSo, @mvarUserName)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[View_TIEN_THU_DUOC_Update] @mvarID int, @mvarSoPhong nvarchar(255), @mvarFullName nvarchar(255), @mvarMaTK3 nvarchar(255), @mvarGhiChu nvarchar(255), @mvarTongSo float, @mvarUserName nvarchar(255) AS
    UPDATE [dbo].[View_TIEN_THU_DUOC] SET SoPhong = @mvarSoPhong, FullName = @mvarFullName, MaTK3 = @mvarMaTK3, GhiChu = @mvarGhiChu, TongSo = @mvarTongSo, UserName = @mvarUserName
    WHERE ID = @mvarID
GO
-- POS bills and the materials their dishes used. The material readers return 0 the bill ID, 1 the quantity,
-- 2 the line ID, 3 the material code, 4 the bill number, 5 the dish code, for the lines not yet issued.
CREATE TABLE [dbo].[DATA_FOGiaoDichNhaHang] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [So] nvarchar(50) NOT NULL DEFAULT N'',
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [MaTK] nvarchar(255) NOT NULL DEFAULT N'',
    [TongSoThucThu_VND] float NOT NULL DEFAULT 0,
    [RecID_PH11] float NOT NULL DEFAULT 0,
    [RecID_PH15] float NOT NULL DEFAULT 0,
    [Parent] int NOT NULL DEFAULT 0,
    [NhaHang] int NOT NULL DEFAULT 0,
    [DonGia] float NOT NULL DEFAULT 0,
    [TongSoTien] float NOT NULL DEFAULT 0,
    [GUID] uniqueidentifier NULL,
    [ParentGUID] uniqueidentifier NULL,
    [KhachHang] nvarchar(255) NOT NULL DEFAULT N'',
    [DienGiai] nvarchar(255) NOT NULL DEFAULT N'',
    [TyGia] float NOT NULL DEFAULT 0,
    [NguoiDung] int NOT NULL DEFAULT 0,
    [TongSoThucThu] float NOT NULL DEFAULT 0
)
GO
CREATE TABLE [dbo].[DATA_FOChiTietDinhMucNhaHang] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [MaVT] nvarchar(255) NOT NULL DEFAULT N'',
    [SoLuong] float NOT NULL DEFAULT 0,
    [MaMonAn] nvarchar(255) NOT NULL DEFAULT N'',
    [DaDinhLuong] int NOT NULL DEFAULT 0,
    [HangHoa] int NOT NULL DEFAULT 0,
    [DonGia] float NOT NULL DEFAULT 0,
    [ThanhTien] float NOT NULL DEFAULT 0,
    [ParentGUID] uniqueidentifier NULL
)
GO
CREATE PROCEDURE [dbo].[PRIRELOR_MELREMEX_GetMaterialsFromPOS] @mvarNgayDau datetime, @mvarNgayCuoi datetime, @mvarMaTK nvarchar(255) AS
    SELECT G.ID, C.SoLuong, C.ID, C.MaVT, G.So, C.MaMonAn
    FROM [dbo].[DATA_FOChiTietDinhMucNhaHang] AS C INNER JOIN [dbo].[DATA_FOGiaoDichNhaHang] AS G ON G.ID = C.Parent
    WHERE G.MaTK = @mvarMaTK AND G.NgayThang >= @mvarNgayDau AND G.NgayThang <= @mvarNgayCuoi AND C.DaDinhLuong = 0
    ORDER BY G.ID, C.ID
GO
CREATE PROCEDURE [dbo].[PRIRELOR_MELREMEX_GetMaterialsFromPOS_GetID] @mvarNgayDau datetime, @mvarNgayCuoi datetime, @mvarMaTK nvarchar(255) AS
    SELECT G.ID
    FROM [dbo].[DATA_FOChiTietDinhMucNhaHang] AS C INNER JOIN [dbo].[DATA_FOGiaoDichNhaHang] AS G ON G.ID = C.Parent
    WHERE G.MaTK = @mvarMaTK AND G.NgayThang >= @mvarNgayDau AND G.NgayThang <= @mvarNgayCuoi AND C.DaDinhLuong = 0
    GROUP BY G.ID ORDER BY G.ID
GO
CREATE PROCEDURE [dbo].[PRIRELOR_MELREMEX_GetMaterialsFromPOS_ByID] @mvarID int AS
    SELECT G.ID, C.SoLuong, C.ID, C.MaVT, G.So, C.MaMonAn
    FROM [dbo].[DATA_FOChiTietDinhMucNhaHang] AS C INNER JOIN [dbo].[DATA_FOGiaoDichNhaHang] AS G ON G.ID = C.Parent
    WHERE G.ID = @mvarID AND C.DaDinhLuong = 0 ORDER BY C.ID
GO
CREATE PROCEDURE [dbo].[PRIRELOR_MELREMEX_UpdateDaDinhLuongPOS] @mvarNgayDau datetime, @mvarNgayCuoi datetime, @mvarMaTK nvarchar(255) AS
    UPDATE [dbo].[DATA_FOChiTietDinhMucNhaHang] SET DaDinhLuong = 1
    WHERE Parent IN (SELECT ID FROM [dbo].[DATA_FOGiaoDichNhaHang]
        WHERE MaTK = @mvarMaTK AND NgayThang >= @mvarNgayDau AND NgayThang <= @mvarNgayCuoi)
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichNhaHang_Update_RecID_PH15] @mvarNgayDau datetime, @mvarNgayCuoi datetime, @mvarMaTK nvarchar(255), @RecID_PH15 float AS
    UPDATE [dbo].[DATA_FOGiaoDichNhaHang] SET RecID_PH15 = @RecID_PH15
    WHERE MaTK = @mvarMaTK AND NgayThang >= @mvarNgayDau AND NgayThang <= @mvarNgayCuoi
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichNhaHang_Update_RecID_PH15_byID] @mvarID int, @RecID_PH15 float AS
    UPDATE [dbo].[DATA_FOGiaoDichNhaHang] SET RecID_PH15 = @RecID_PH15 WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichNhaHang_Update_RecID] @mvarID int, @RecID_PH11 float, @RecID_PH15 float AS
    UPDATE [dbo].[DATA_FOGiaoDichNhaHang]
    SET RecID_PH11 = CASE WHEN @RecID_PH11 = -1 THEN RecID_PH11 ELSE @RecID_PH11 END,
        RecID_PH15 = CASE WHEN @RecID_PH15 = -1 THEN RecID_PH15 ELSE @RecID_PH15 END
    WHERE ID = @mvarID
GO
-- A bill's material lines (GiaoDichNhaHang.BFOColChiTietGiaoDichNhaHang): 0 ID, 1 Parent, 2 material, 3 dish, 4 quantity.
CREATE PROCEDURE [dbo].[DATA_FOChiTietDinhMucNhaHang_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, MaVT, MaMonAn, SoLuong FROM [dbo].[DATA_FOChiTietDinhMucNhaHang] WHERE Parent = @mvarParent ORDER BY ID
GO
-- The first row of any table by ID (DatabaseHelper.GetRowById_SP); the ID goes in as a parameter.
CREATE PROCEDURE [dbo].[GetRowByIdDynamic] @TableName nvarchar(128), @ID int AS
BEGIN
    DECLARE @sql nvarchar(500)
    SET @sql = N'SELECT TOP 1 * FROM [dbo].[' + @TableName + N'] WHERE ID = @ID'
    EXEC sp_executesql @sql, N'@ID int', @ID
END
GO
-- MELREMEX accounting tables (the columns the voucher builders write; AutoGenVoucherID reads so_ct).
CREATE TABLE [dbo].[ph1100] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [so_ct] nvarchar(255) NOT NULL DEFAULT N'',
    [ngay_ct] datetime NULL,
    [ngay_ht] datetime NULL,
    [ma_bo_phan] nvarchar(255) NOT NULL DEFAULT N'',
    [nguoi_tt] nvarchar(255) NOT NULL DEFAULT N'',
    [ma_nt] nvarchar(255) NOT NULL DEFAULT N'',
    [ty_gia] float NOT NULL DEFAULT 0,
    [dien_giai] nvarchar(255) NOT NULL DEFAULT N'',
    [Release] int NOT NULL DEFAULT 0,
    [ma_ct] nvarchar(255) NOT NULL DEFAULT N'',
    [han_tt] datetime NULL,
    [info] nvarchar(500) NOT NULL DEFAULT N'',
    [madvcs] nvarchar(255) NOT NULL DEFAULT N'',
    [RecID] float NOT NULL DEFAULT 0
)
GO
CREATE TABLE [dbo].[ph1101] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [tk_no] nvarchar(255) NOT NULL DEFAULT N'',
    [tk_co] nvarchar(255) NOT NULL DEFAULT N'',
    [tien_nt] float NOT NULL DEFAULT 0,
    [ty_gia_hach_toan] float NOT NULL DEFAULT 0,
    [tk_chenh_lech_ty_gia] nvarchar(255) NOT NULL DEFAULT N'',
    [tien] float NOT NULL DEFAULT 0,
    [dien_giai] nvarchar(255) NOT NULL DEFAULT N'',
    [ma_kh] nvarchar(255) NOT NULL DEFAULT N'',
    [ma_km] nvarchar(255) NOT NULL DEFAULT N'',
    [ma_vv] nvarchar(255) NOT NULL DEFAULT N'',
    [RecID] float NOT NULL DEFAULT 0
)
GO
CREATE TABLE [dbo].[ph1300] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [ten_hh_dv] nvarchar(255) NOT NULL DEFAULT N'',
    [tien_dt] float NOT NULL DEFAULT 0,
    [pt_thue] nvarchar(255) NOT NULL DEFAULT N'',
    [tien] float NOT NULL DEFAULT 0,
    [dien_giai] nvarchar(255) NOT NULL DEFAULT N'',
    [mau_so] nvarchar(255) NOT NULL DEFAULT N'',
    [so_serial] nvarchar(255) NOT NULL DEFAULT N'',
    [so_hd] nvarchar(255) NOT NULL DEFAULT N'',
    [ngay_hd] datetime NULL,
    [ma_kh] nvarchar(255) NOT NULL DEFAULT N'',
    [don_gia] float NOT NULL DEFAULT 0,
    [so_luong] float NOT NULL DEFAULT 0,
    [dvt1] nvarchar(255) NOT NULL DEFAULT N'',
    [hinh_thuc_thanh_toan] nvarchar(255) NOT NULL DEFAULT N'',
    [tai_khoan_thanh_toan] nvarchar(255) NOT NULL DEFAULT N'',
    [KyHieuMauHoaDon] nvarchar(255) NOT NULL DEFAULT N'',
    [ten_kh1] nvarchar(255) NOT NULL DEFAULT N'',
    [ms_thue1] nvarchar(255) NOT NULL DEFAULT N'',
    [dia_chi1] nvarchar(255) NOT NULL DEFAULT N'',
    [tk_no] nvarchar(255) NOT NULL DEFAULT N'',
    [tk_co] nvarchar(255) NOT NULL DEFAULT N'',
    [RecID] float NOT NULL DEFAULT 0
)
GO
CREATE TABLE [dbo].[ph1301] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [ma_vt] nvarchar(255) NOT NULL DEFAULT N'',
    [ten_vt] nvarchar(255) NOT NULL DEFAULT N'',
    [dvt] nvarchar(255) NOT NULL DEFAULT N'',
    [ten_vt1] nvarchar(255) NOT NULL DEFAULT N'',
    [dvt1] nvarchar(255) NOT NULL DEFAULT N'',
    [don_gia] float NOT NULL DEFAULT 0,
    [so_luong] float NOT NULL DEFAULT 0,
    [tien_dt] float NOT NULL DEFAULT 0,
    [ma_thue] nvarchar(255) NOT NULL DEFAULT N'',
    [phan_tram_thue] float NOT NULL DEFAULT 0,
    [phan_tram_phi_dich_vu] float NOT NULL DEFAULT 0,
    [phan_tram_thue_nhap_khau] float NOT NULL DEFAULT 0,
    [phan_tram_thue_TTDB] float NOT NULL DEFAULT 0,
    [tien_phi_dich_vu] float NOT NULL DEFAULT 0,
    [tien_thue_nhap_khau] float NOT NULL DEFAULT 0,
    [tien_thue_TTDB] float NOT NULL DEFAULT 0,
    [tong_tien_truoc_thue] float NOT NULL DEFAULT 0,
    [tien_thue] float NOT NULL DEFAULT 0,
    [note] nvarchar(255) NOT NULL DEFAULT N'',
    [RecID] float NOT NULL DEFAULT 0
)
GO
CREATE TABLE [dbo].[ph1500] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [so_hd] nvarchar(255) NOT NULL DEFAULT N'',
    [so_seri] nvarchar(255) NOT NULL DEFAULT N'',
    [ngay_hoa_don] datetime NULL,
    [so_ct] nvarchar(255) NOT NULL DEFAULT N'',
    [ngay_ct] datetime NULL,
    [ma_nt] nvarchar(255) NOT NULL DEFAULT N'',
    [ty_gia] float NOT NULL DEFAULT 0,
    [dien_giai] nvarchar(255) NOT NULL DEFAULT N'',
    [Release] int NOT NULL DEFAULT 0,
    [ma_kh] nvarchar(255) NOT NULL DEFAULT N'',
    [nguoi_tt] nvarchar(255) NOT NULL DEFAULT N'',
    [han_tt] datetime NULL,
    [ma_bo_phan] nvarchar(255) NOT NULL DEFAULT N'',
    [ma_lo_hang] nvarchar(255) NOT NULL DEFAULT N'',
    [nv_bh] nvarchar(255) NOT NULL DEFAULT N'',
    [ma_ct] nvarchar(255) NOT NULL DEFAULT N'',
    [info] nvarchar(500) NOT NULL DEFAULT N'',
    [madvcs] nvarchar(255) NOT NULL DEFAULT N'',
    [RecID] float NOT NULL DEFAULT 0
)
GO
CREATE TABLE [dbo].[ph1501] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [ma_vt] nvarchar(255) NOT NULL DEFAULT N'',
    [ma_mon_an] nvarchar(255) NOT NULL DEFAULT N'',
    [ma_kho] nvarchar(255) NOT NULL DEFAULT N'',
    [so_luong] float NOT NULL DEFAULT 0,
    [gia_ban] float NOT NULL DEFAULT 0,
    [tien_ban] float NOT NULL DEFAULT 0,
    [gia_ban_nt] float NOT NULL DEFAULT 0,
    [tien_ban_nt] float NOT NULL DEFAULT 0,
    [dien_giai] nvarchar(255) NOT NULL DEFAULT N'',
    [tk_no] nvarchar(255) NOT NULL DEFAULT N'',
    [tk_co] nvarchar(255) NOT NULL DEFAULT N'',
    [so_hopdong] nvarchar(255) NOT NULL DEFAULT N'',
    [ma_vv] nvarchar(255) NOT NULL DEFAULT N'',
    [ma_km] nvarchar(255) NOT NULL DEFAULT N'',
    [RecID] float NOT NULL DEFAULT 0
)
GO
