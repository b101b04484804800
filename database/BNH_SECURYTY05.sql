-- Security (BNH_SECURYTY05): users, groups, rights. BSNguoiDung loads a user and checks its rights.
CREATE TABLE BS_DMUC_Nhom (
    ID int NOT NULL PRIMARY KEY,
    Ten nvarchar(100) NOT NULL DEFAULT N''
)
GO
CREATE TABLE BS_DMUC_NguoiDung (
    ID int NOT NULL PRIMARY KEY,
    UserName nvarchar(50) NOT NULL DEFAULT N'',
    Nhom int NOT NULL DEFAULT 0
)
GO
CREATE TABLE BS_DMUC_Quyen (
    ID int NOT NULL PRIMARY KEY,
    Ten nvarchar(200) NOT NULL DEFAULT N''
)
GO
CREATE TABLE BS_DMUC_QuyenNguoiDung (
    NguoiDung int NOT NULL,
    Quyen int NOT NULL
)
GO
CREATE TABLE BS_DMUC_QuyenNhom (
    Nhom int NOT NULL,
    Quyen int NOT NULL
)
GO
CREATE PROCEDURE BS_DMUC_NguoiDung_Load
    @mvarID int
AS
BEGIN
    SELECT ID, UserName FROM BS_DMUC_NguoiDung WHERE ID = @mvarID
END
GO
-- Number of grants of right @mvarQuyen to user @mvarID, directly or through its group.
CREATE PROCEDURE BS_DMUC_NguoiDung_CheckRight
    @mvarID int,
    @mvarQuyen int
AS
BEGIN
    SELECT (SELECT COUNT(*) FROM BS_DMUC_QuyenNguoiDung WHERE NguoiDung = @mvarID AND Quyen = @mvarQuyen)
         + (SELECT COUNT(*) FROM BS_DMUC_QuyenNhom q INNER JOIN BS_DMUC_NguoiDung n ON n.Nhom = q.Nhom
            WHERE n.ID = @mvarID AND q.Quyen = @mvarQuyen)
END
GO
INSERT INTO BS_DMUC_Nhom (ID, Ten) VALUES (1, N'Quản trị')
INSERT INTO BS_DMUC_NguoiDung (ID, UserName, Nhom) VALUES (1, N'admin', 1)
INSERT INTO BS_DMUC_Quyen (ID, Ten) VALUES (49, N'Khóa tỷ giá và loại tiền khi thanh toán')
INSERT INTO BS_DMUC_Quyen (ID, Ten) VALUES (75, N'Bỏ khóa phòng')
INSERT INTO BS_DMUC_Quyen (ID, Ten) VALUES (114, N'Tạo hàng hóa từ sự kiện')
INSERT INTO BS_DMUC_Quyen (ID, Ten) VALUES (135, N'Cập nhật sự kiện')
INSERT INTO BS_DMUC_Quyen (ID, Ten) VALUES (201, N'Sửa nhóm danh mục')
INSERT INTO BS_DMUC_Quyen (ID, Ten) VALUES (202, N'Xóa nhóm danh mục')
INSERT INTO BS_DMUC_Quyen (ID, Ten) VALUES (203, N'Thêm mục danh mục')
INSERT INTO BS_DMUC_Quyen (ID, Ten) VALUES (204, N'Sửa mục danh mục')
INSERT INTO BS_DMUC_Quyen (ID, Ten) VALUES (211, N'Thêm đón xe')
INSERT INTO BS_DMUC_Quyen (ID, Ten) VALUES (221, N'Tạo hàng hóa')
INSERT INTO BS_DMUC_Quyen (ID, Ten) VALUES (222, N'Sửa giá hàng hóa')
INSERT INTO BS_DMUC_QuyenNhom (Nhom, Quyen) VALUES (1, 75)
INSERT INTO BS_DMUC_QuyenNhom (Nhom, Quyen) VALUES (1, 114)
INSERT INTO BS_DMUC_QuyenNhom (Nhom, Quyen) VALUES (1, 135)
INSERT INTO BS_DMUC_QuyenNhom (Nhom, Quyen) VALUES (1, 201)
INSERT INTO BS_DMUC_QuyenNhom (Nhom, Quyen) VALUES (1, 202)
INSERT INTO BS_DMUC_QuyenNhom (Nhom, Quyen) VALUES (1, 203)
INSERT INTO BS_DMUC_QuyenNhom (Nhom, Quyen) VALUES (1, 204)
INSERT INTO BS_DMUC_QuyenNhom (Nhom, Quyen) VALUES (1, 211)
INSERT INTO BS_DMUC_QuyenNhom (Nhom, Quyen) VALUES (1, 221)
INSERT INTO BS_DMUC_QuyenNhom (Nhom, Quyen) VALUES (1, 222)
GO
