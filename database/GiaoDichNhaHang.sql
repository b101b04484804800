-- GiaoDichNhaHang: the hotel's restaurants (DMUC_NHNhaHang) and the restaurant bills charged to a
-- guest transaction (DATA_FOGiaoDichNhaHang, Parent = the transaction's ID, NhaHang = the
-- restaurant's ID; the table and its line table DATA_FOChiTietDinhMucNhaHang are created in
-- 027_NHTransferAccount.sql). The bill readers take ID, Parent, NgayThang, NhaHang, the restaurant's
-- name, DonGia, TongSoTien, GUID, ParentGUID, So, KhachHang, DienGiai, TyGia, NguoiDung,
-- TongSoThucThu, TongSoThucThu_VND.

CREATE TABLE [dbo].[DMUC_NHNhaHang] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Ten] nvarchar(255) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DMUC_NHNhaHang_Load_All] AS
    SELECT ID, Ten FROM [dbo].[DMUC_NHNhaHang] ORDER BY Ten, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichNhaHang_Load_ByParent] @mvarParent int AS
    SELECT G.ID, G.Parent, G.NgayThang, G.NhaHang, N.Ten, G.DonGia, G.TongSoTien, G.GUID, G.ParentGUID, G.So, G.KhachHang, G.DienGiai, G.TyGia, G.NguoiDung, G.TongSoThucThu, G.TongSoThucThu_VND
    FROM [dbo].[DATA_FOGiaoDichNhaHang] AS G LEFT JOIN [dbo].[DMUC_NHNhaHang] AS N ON N.ID = G.NhaHang
    WHERE G.Parent = @mvarParent ORDER BY G.NgayThang, G.ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichNhaHang_Load] @mvarID int AS
    SELECT G.ID, G.Parent, G.NgayThang, G.NhaHang, N.Ten, G.DonGia, G.TongSoTien, G.GUID, G.ParentGUID, G.So, G.KhachHang, G.DienGiai, G.TyGia, G.NguoiDung, G.TongSoThucThu, G.TongSoThucThu_VND
    FROM [dbo].[DATA_FOGiaoDichNhaHang] AS G LEFT JOIN [dbo].[DMUC_NHNhaHang] AS N ON N.ID = G.NhaHang
    WHERE G.ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichNhaHang_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarNgayThang datetime, @mvarNhaHang int, @mvarDonGia float, @mvarTongSoTien float, @mvarGUID uniqueidentifier, @mvarParentGUID uniqueidentifier, @mvarSo nvarchar(50), @mvarKhachHang nvarchar(255), @mvarDienGiai nvarchar(255), @mvarTyGia float, @mvarNguoiDung int, @mvarTongSoThucThu float, @mvarTongSoThucThu_VND float AS
BEGIN
    INSERT INTO [dbo].[DATA_FOGiaoDichNhaHang] (Parent, NgayThang, NhaHang, DonGia, TongSoTien, GUID, ParentGUID, So, KhachHang, DienGiai, TyGia, NguoiDung, TongSoThucThu, TongSoThucThu_VND)
    VALUES (@mvarParent, @mvarNgayThang, @mvarNhaHang, @mvarDonGia, @mvarTongSoTien, @mvarGUID, @mvarParentGUID, @mvarSo, @mvarKhachHang, @mvarDienGiai, @mvarTyGia, @mvarNguoiDung, @mvarTongSoThucThu, @mvarTongSoThucThu_VND)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichNhaHang_Update] @mvarID int, @mvarParent int, @mvarNgayThang datetime, @mvarNhaHang int, @mvarDonGia float, @mvarTongSoTien float, @mvarGUID uniqueidentifier, @mvarParentGUID uniqueidentifier, @mvarSo nvarchar(50), @mvarKhachHang nvarchar(255), @mvarDienGiai nvarchar(255), @mvarTyGia float, @mvarNguoiDung int, @mvarTongSoThucThu float, @mvarTongSoThucThu_VND float AS
    UPDATE [dbo].[DATA_FOGiaoDichNhaHang] SET Parent = @mvarParent, NgayThang = @mvarNgayThang, NhaHang = @mvarNhaHang, DonGia = @mvarDonGia, TongSoTien = @mvarTongSoTien,
        GUID = @mvarGUID, ParentGUID = @mvarParentGUID, So = @mvarSo, KhachHang = @mvarKhachHang, DienGiai = @mvarDienGiai, TyGia = @mvarTyGia, NguoiDung = @mvarNguoiDung, TongSoThucThu = @mvarTongSoThucThu, TongSoThucThu_VND = @mvarTongSoThucThu_VND
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichNhaHang_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOGiaoDichNhaHang] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGiaoDichNhaHang_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_FOGiaoDichNhaHang] WHERE Parent = @mvarParent
GO
-- A bill's lines (BFOChiTietGiaoDichNhaHang.Save): the goods item, quantity, price, amount, the bill's ID and GUID.
CREATE PROCEDURE [dbo].[DATA_FOChiTietDinhMucNhaHang_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarParentGUID uniqueidentifier, @mvarHangHoa int, @mvarSeri nvarchar(255), @mvarPos nvarchar(255), @mvarSoLuong float, @mvarDonGia float, @mvarThanhTien float AS
BEGIN
    INSERT INTO [dbo].[DATA_FOChiTietDinhMucNhaHang] (Parent, ParentGUID, HangHoa, MaVT, MaMonAn, SoLuong, DonGia, ThanhTien)
    VALUES (@mvarParent, @mvarParentGUID, @mvarHangHoa, @mvarSeri, @mvarPos, @mvarSoLuong, @mvarDonGia, @mvarThanhTien)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOChiTietDinhMucNhaHang_Update] @mvarID int, @mvarParent int, @mvarParentGUID uniqueidentifier, @mvarHangHoa int, @mvarSeri nvarchar(255), @mvarPos nvarchar(255), @mvarSoLuong float, @mvarDonGia float, @mvarThanhTien float AS
    UPDATE [dbo].[DATA_FOChiTietDinhMucNhaHang] SET Parent = @mvarParent, ParentGUID = @mvarParentGUID, HangHoa = @mvarHangHoa, MaVT = @mvarSeri, MaMonAn = @mvarPos, SoLuong = @mvarSoLuong, DonGia = @mvarDonGia, ThanhTien = @mvarThanhTien
    WHERE ID = @mvarID
GO
