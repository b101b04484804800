-- 002_BLFOPhong05: the rooms (DMUC_FOPhong), the room types (DMUC_FOLoaiPhong) and the connecting-room
-- records (DMUC_FOPhong2). DMUC_FOPhong holds the room's states: TrangThai (1 has a guest / key handed out),
-- Nhom (0 clean, 1 dirty), TinhTrang (an ID of DMUC_CHTinhTrang: 1 in order, 3 out of order, 4 out of
-- service), Inspected (1 inspected); Parent 0 is a real room. Every room reader returns the columns
-- 0 ID, 1 So, 2 Loai, 3 TinhTrang, 4 TrangThai, 5 Nhom, 6 Inspected, 7 Parent, 8 Floor, 9 GUID,
-- 10 DonViTienTe, 11 LoaiMa, 12 LoaiTen, 13 LoaiDonGia, 14 LoaiGUID, 15 TinhTrangTen, 16 DonViTienTeTen.
CREATE TABLE [dbo].[DMUC_FOLoaiPhong] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Ma] nvarchar(20) NOT NULL DEFAULT N'',
    [Ten] nvarchar(100) NOT NULL DEFAULT N'',
    [DonGia] float NOT NULL DEFAULT 0,
    [GUID] uniqueidentifier NOT NULL DEFAULT NEWID()
)
GO
CREATE PROCEDURE [dbo].[DMUC_FOLoaiPhong_Load] @mvarID int AS
    SELECT ID, Ma, Ten, DonGia FROM [dbo].[DMUC_FOLoaiPhong] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FOLoaiPhong_Load_All] AS
    SELECT ID, Ma, Ten, DonGia FROM [dbo].[DMUC_FOLoaiPhong] ORDER BY Ma
GO
CREATE PROCEDURE [dbo].[DMUC_FOLoaiPhong_Insert] @mvarID int OUTPUT, @mvarMa nvarchar(20), @mvarTen nvarchar(100), @mvarDonGia float AS
BEGIN
    INSERT INTO [dbo].[DMUC_FOLoaiPhong] (Ma, Ten, DonGia) VALUES (@mvarMa, @mvarTen, @mvarDonGia)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOLoaiPhong_Update] @mvarID int, @mvarMa nvarchar(20), @mvarTen nvarchar(100), @mvarDonGia float AS
    UPDATE [dbo].[DMUC_FOLoaiPhong] SET Ma = @mvarMa, Ten = @mvarTen, DonGia = @mvarDonGia WHERE ID = @mvarID
GO
CREATE TABLE [dbo].[DMUC_FOPhong] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [So] nvarchar(20) NOT NULL DEFAULT N'',
    [Loai] int NOT NULL DEFAULT 0,
    [TinhTrang] int NOT NULL DEFAULT 1,
    [TrangThai] int NOT NULL DEFAULT 0,
    [Nhom] int NOT NULL DEFAULT 0,
    [Inspected] int NOT NULL DEFAULT 0,
    [CleanDirty] int NOT NULL DEFAULT 0,
    [Parent] int NOT NULL DEFAULT 0,
    [IsDeleted] bit NOT NULL DEFAULT 0,
    [Floor] nvarchar(10) NOT NULL DEFAULT N'0',
    [GUID] uniqueidentifier NOT NULL DEFAULT NEWID(),
    [DonViTienTe] int NOT NULL DEFAULT 0,
    [NguoiDung] int NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DMUC_FOPhong_Load] @mvarID int AS
    SELECT P.ID, P.So, P.Loai, P.TinhTrang, P.TrangThai, P.Nhom, P.Inspected, P.Parent, P.Floor, P.GUID, P.DonViTienTe,
        L.Ma AS LoaiMa, L.Ten AS LoaiTen, L.DonGia AS LoaiDonGia, L.GUID AS LoaiGUID, T.Ten AS TinhTrangTen, D.Ten AS DonViTienTeTen
    FROM [dbo].[DMUC_FOPhong] AS P LEFT JOIN [dbo].[DMUC_FOLoaiPhong] AS L ON P.Loai = L.ID
        LEFT JOIN [dbo].[DMUC_CHTinhTrang] AS T ON P.TinhTrang = T.ID LEFT JOIN [dbo].[DMUC_CHDonViTienTe] AS D ON P.DonViTienTe = D.ID
    WHERE P.ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FOPhong_Load_BySo] @mvarSo nvarchar(20) AS
    SELECT P.ID, P.So, P.Loai, P.TinhTrang, P.TrangThai, P.Nhom, P.Inspected, P.Parent, P.Floor, P.GUID, P.DonViTienTe,
        L.Ma AS LoaiMa, L.Ten AS LoaiTen, L.DonGia AS LoaiDonGia, L.GUID AS LoaiGUID, T.Ten AS TinhTrangTen, D.Ten AS DonViTienTeTen
    FROM [dbo].[DMUC_FOPhong] AS P LEFT JOIN [dbo].[DMUC_FOLoaiPhong] AS L ON P.Loai = L.ID
        LEFT JOIN [dbo].[DMUC_CHTinhTrang] AS T ON P.TinhTrang = T.ID LEFT JOIN [dbo].[DMUC_CHDonViTienTe] AS D ON P.DonViTienTe = D.ID
    WHERE P.So = @mvarSo AND P.IsDeleted = 0
GO
CREATE PROCEDURE [dbo].[DMUC_FOPhong_Load_All] AS
    SELECT P.ID, P.So, P.Loai, P.TinhTrang, P.TrangThai, P.Nhom, P.Inspected, P.Parent, P.Floor, P.GUID, P.DonViTienTe,
        L.Ma AS LoaiMa, L.Ten AS LoaiTen, L.DonGia AS LoaiDonGia, L.GUID AS LoaiGUID, T.Ten AS TinhTrangTen, D.Ten AS DonViTienTeTen
    FROM [dbo].[DMUC_FOPhong] AS P LEFT JOIN [dbo].[DMUC_FOLoaiPhong] AS L ON P.Loai = L.ID
        LEFT JOIN [dbo].[DMUC_CHTinhTrang] AS T ON P.TinhTrang = T.ID LEFT JOIN [dbo].[DMUC_CHDonViTienTe] AS D ON P.DonViTienTe = D.ID
    WHERE P.IsDeleted = 0 ORDER BY P.So
GO
CREATE PROCEDURE [dbo].[DMUC_FOPhong_Load_ByParent] @mvarParent int AS
    SELECT P.ID, P.So, P.Loai, P.TinhTrang, P.TrangThai, P.Nhom, P.Inspected, P.Parent, P.Floor, P.GUID, P.DonViTienTe,
        L.Ma AS LoaiMa, L.Ten AS LoaiTen, L.DonGia AS LoaiDonGia, L.GUID AS LoaiGUID, T.Ten AS TinhTrangTen, D.Ten AS DonViTienTeTen
    FROM [dbo].[DMUC_FOPhong] AS P LEFT JOIN [dbo].[DMUC_FOLoaiPhong] AS L ON P.Loai = L.ID
        LEFT JOIN [dbo].[DMUC_CHTinhTrang] AS T ON P.TinhTrang = T.ID LEFT JOIN [dbo].[DMUC_CHDonViTienTe] AS D ON P.DonViTienTe = D.ID
    WHERE P.Parent = @mvarParent AND P.IsDeleted = 0 ORDER BY P.So
GO
CREATE PROCEDURE [dbo].[DMUC_FOPhong_Load_By_VC_VD] @mvarNhom int AS
    SELECT P.ID, P.So, P.Loai, P.TinhTrang, P.TrangThai, P.Nhom, P.Inspected, P.Parent, P.Floor, P.GUID, P.DonViTienTe,
        L.Ma AS LoaiMa, L.Ten AS LoaiTen, L.DonGia AS LoaiDonGia, L.GUID AS LoaiGUID, T.Ten AS TinhTrangTen, D.Ten AS DonViTienTeTen
    FROM [dbo].[DMUC_FOPhong] AS P LEFT JOIN [dbo].[DMUC_FOLoaiPhong] AS L ON P.Loai = L.ID
        LEFT JOIN [dbo].[DMUC_CHTinhTrang] AS T ON P.TinhTrang = T.ID LEFT JOIN [dbo].[DMUC_CHDonViTienTe] AS D ON P.DonViTienTe = D.ID
    WHERE P.Nhom = @mvarNhom AND P.Parent = 0 AND P.IsDeleted = 0 ORDER BY P.So
GO
-- Free: no reservation (Status 0) or checked-in stay (1) of the room arrives by @mvarNgayCuoi and leaves
-- after the day of @mvarNgayDau; @mvarLoai 0 is every type.
CREATE PROCEDURE [dbo].[DMUC_FOPhong_Load_AllVacant] @mvarNgayDau datetime, @mvarNgayCuoi datetime, @mvarLoai int AS
    SELECT P.ID, P.So, P.Loai, P.TinhTrang, P.TrangThai, P.Nhom, P.Inspected, P.Parent, P.Floor, P.GUID, P.DonViTienTe,
        L.Ma AS LoaiMa, L.Ten AS LoaiTen, L.DonGia AS LoaiDonGia, L.GUID AS LoaiGUID, T.Ten AS TinhTrangTen, D.Ten AS DonViTienTeTen
    FROM [dbo].[DMUC_FOPhong] AS P LEFT JOIN [dbo].[DMUC_FOLoaiPhong] AS L ON P.Loai = L.ID
        LEFT JOIN [dbo].[DMUC_CHTinhTrang] AS T ON P.TinhTrang = T.ID LEFT JOIN [dbo].[DMUC_CHDonViTienTe] AS D ON P.DonViTienTe = D.ID
    WHERE P.Parent = 0 AND P.IsDeleted = 0 AND (@mvarLoai = 0 OR P.Loai = @mvarLoai)
      AND NOT EXISTS (SELECT TS.ID FROM [dbo].[DATA_FOTransactRooms] AS TS WHERE TS.Room = P.ID AND TS.Status IN (0, 1)
          AND TS.ArrivalDate <= @mvarNgayCuoi AND TS.DepartureDate > DATEADD(day, 1, @mvarNgayDau)) ORDER BY P.So
GO
CREATE PROCEDURE [dbo].[DMUC_FOPhong_UpdateTrangThai] @mvarID int, @mvarTrangThai int AS
    UPDATE [dbo].[DMUC_FOPhong] SET TrangThai = @mvarTrangThai WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FOPhong_UpdateTrangThaiTheoSo] @mvarSoPhong nvarchar(20), @mvarTrangThai int AS
    UPDATE [dbo].[DMUC_FOPhong] SET TrangThai = @mvarTrangThai WHERE So = @mvarSoPhong
GO
CREATE PROCEDURE [dbo].[DMUC_FOPhong_UpdateTrangThaiPhongSachBan] @mvarID int, @mvarTrangThai int AS
    UPDATE [dbo].[DMUC_FOPhong] SET Nhom = @mvarTrangThai WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FOPhong_UpdateTrangThaiPhongSachBanTheoSo] @mvarSoPhong nvarchar(20), @mvarTrangThai int AS
    UPDATE [dbo].[DMUC_FOPhong] SET Nhom = @mvarTrangThai WHERE So = @mvarSoPhong
GO
CREATE PROCEDURE [dbo].[DMUC_FOPhong_UpdateTrangThaiVaPhongSachBan] @mvarID int, @mvarTrangThai int, @mvarNhom int AS
    UPDATE [dbo].[DMUC_FOPhong] SET TrangThai = @mvarTrangThai, Nhom = @mvarNhom WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FOPhong_UpdateTinhTrang] @mvarID int, @mvarTinhTrang int, @mvarNguoiDung int AS
    UPDATE [dbo].[DMUC_FOPhong] SET TinhTrang = @mvarTinhTrang, NguoiDung = @mvarNguoiDung WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FOPhong_UpdateTinhTrangTheoSo] @mvarSoPhong nvarchar(20), @mvarTinhTrang int, @mvarNguoiDung int AS
    UPDATE [dbo].[DMUC_FOPhong] SET TinhTrang = @mvarTinhTrang, NguoiDung = @mvarNguoiDung WHERE So = @mvarSoPhong
GO
CREATE PROCEDURE [dbo].[DMUC_FOPhong_GetTrangThai] @mvarSo nvarchar(20) AS
    SELECT TrangThai FROM [dbo].[DMUC_FOPhong] WHERE So = @mvarSo AND IsDeleted = 0
GO
-- The inspection marks of the real rooms: 0 So, 1 Status (the Inspected column).
CREATE PROCEDURE [dbo].[DMUC_FOPhongInspected_Load_All] AS
    SELECT So, Inspected FROM [dbo].[DMUC_FOPhong] WHERE Parent = 0 AND IsDeleted = 0
GO
-- The number of checked-in stays (Status 1) in the room of number @mvarSo.
CREATE PROCEDURE [dbo].[DATA_FOTransactRooms_CheckStatusCurrent] @mvarSo nvarchar(20) AS
    SELECT COUNT(TS.ID) FROM [dbo].[DATA_FOTransactRooms] AS TS INNER JOIN [dbo].[DMUC_FOPhong] AS P ON TS.Room = P.ID
    WHERE P.So = @mvarSo AND TS.Status = 1
GO
CREATE TABLE [dbo].[DMUC_FOPhong2] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [ConnectRType] nvarchar(50) NOT NULL DEFAULT N'',
    [ConnectRTypeName] nvarchar(50) NOT NULL DEFAULT N'',
    [ConnectRoomNo] nvarchar(50) NOT NULL DEFAULT N'',
    [RT1] nvarchar(50) NOT NULL DEFAULT N'',
    [RN1] nvarchar(50) NOT NULL DEFAULT N'',
    [RT2] nvarchar(50) NOT NULL DEFAULT N'',
    [RN2] nvarchar(50) NOT NULL DEFAULT N'',
    [RT3] nvarchar(50) NOT NULL DEFAULT N'',
    [RN3] nvarchar(50) NOT NULL DEFAULT N'',
    [RT4] nvarchar(50) NOT NULL DEFAULT N'',
    [RN4] nvarchar(50) NOT NULL DEFAULT N'',
    [RT5] nvarchar(50) NOT NULL DEFAULT N'',
    [RN5] nvarchar(50) NOT NULL DEFAULT N'',
    [RT6] nvarchar(50) NOT NULL DEFAULT N'',
    [RN6] nvarchar(50) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_FOPhong2_Insert] @mvarID int OUTPUT, @mvarConnectRType nvarchar(50), @mvarConnectRTypeName nvarchar(50), @mvarConnectRoomNo nvarchar(50), @mvarRT1 nvarchar(50), @mvarRN1 nvarchar(50), @mvarRT2 nvarchar(50), @mvarRN2 nvarchar(50), @mvarRT3 nvarchar(50), @mvarRN3 nvarchar(50), @mvarRT4 nvarchar(50), @mvarRN4 nvarchar(50), @mvarRT5 nvarchar(50), @mvarRN5 nvarchar(50), @mvarRT6 nvarchar(50), @mvarRN6 nvarchar(50) AS
BEGIN
    INSERT INTO [dbo].[DMUC_FOPhong2] (ConnectRType, ConnectRTypeName, ConnectRoomNo, RT1, RN1, RT2, RN2, RT3, RN3, RT4, RN4, RT5, RN5, RT6, RN6)
    VALUES (@mvarConnectRType, @mvarConnectRTypeName, @mvarConnectRoomNo, @mvarRT1, @mvarRN1, @mvarRT2, @mvarRN2, @mvarRT3, @mvarRN3, @mvarRT4, @mvarRN4, @mvarRT5, @mvarRN5, @mvarRT6, @mvarRN6)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DMUC_FOPhong2_Update] @mvarID int, @mvarConnectRType nvarchar(50), @mvarConnectRTypeName nvarchar(50), @mvarConnectRoomNo nvarchar(50), @mvarRT1 nvarchar(50), @mvarRN1 nvarchar(50), @mvarRT2 nvarchar(50), @mvarRN2 nvarchar(50), @mvarRT3 nvarchar(50), @mvarRN3 nvarchar(50), @mvarRT4 nvarchar(50), @mvarRN4 nvarchar(50), @mvarRT5 nvarchar(50), @mvarRN5 nvarchar(50), @mvarRT6 nvarchar(50), @mvarRN6 nvarchar(50) AS
    UPDATE [dbo].[DMUC_FOPhong2] SET ConnectRType = @mvarConnectRType, ConnectRTypeName = @mvarConnectRTypeName, ConnectRoomNo = @mvarConnectRoomNo, RT1 = @mvarRT1, RN1 = @mvarRN1, RT2 = @mvarRT2, RN2 = @mvarRN2, RT3 = @mvarRT3, RN3 = @mvarRN3, RT4 = @mvarRT4, RN4 = @mvarRN4, RT5 = @mvarRT5, RN5 = @mvarRN5, RT6 = @mvarRT6, RN6 = @mvarRN6
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DMUC_FOPhong2_Load_All] AS
    SELECT ID, ConnectRType, ConnectRTypeName, ConnectRoomNo, RT1, RN1, RT2, RN2, RT3, RN3, RT4, RN4, RT5, RN5, RT6, RN6 FROM [dbo].[DMUC_FOPhong2] ORDER BY ID
GO
