-- 001 IxdaLio: the hotel's setting row (GetHotelGUID reads row 1's GUID; the UpdateColumn_* and
-- GetStringValueById helpers work on any table with an ID or GUID column).
CREATE TABLE [dbo].[DMUC_CHHotelSetting] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [GUID] uniqueidentifier NOT NULL DEFAULT NEWID(),
    [Ten] nvarchar(255) NOT NULL DEFAULT N'',
    [SoPhong] int NOT NULL DEFAULT 0,
    [TyGia] float NOT NULL DEFAULT 0
)
GO
INSERT INTO [dbo].[DMUC_CHHotelSetting] ([GUID], [Ten]) VALUES ('6F9619FF-8B86-D011-B42D-00C04FC964FF', N'Hotel')
GO
CREATE PROCEDURE [dbo].[DMUC_CHHotelSetting_Load] @mvarID int AS
BEGIN
    SELECT ID, [GUID], Ten, SoPhong, TyGia FROM [dbo].[DMUC_CHHotelSetting] WHERE ID = @mvarID
END
GO
