-- 008_LibWFXDemoVB: the passport images a scan stores for a stay's guest (BFOGuest05.DATA_FOGuestPassport).
CREATE TABLE [dbo].[DATA_FOGuestPassport] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0, [ParentGuest] int NOT NULL DEFAULT 0,
    [ParentGUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [PathOfImage] nvarchar(500) NOT NULL DEFAULT N'', [PassImage] varbinary(max) NULL,
    [NguoiDung] int NOT NULL DEFAULT 0, [NguoiDung2] int NOT NULL DEFAULT 0, [TGTN] datetime NOT NULL DEFAULT GETDATE()
)
GO
CREATE PROCEDURE [dbo].[DATA_FOGuestPassport_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarParentGuest int, @mvarParentGUID uniqueidentifier,
    @mvarPathOfImage nvarchar(500), @mvarPassImage varbinary(max), @mvarNguoiDung int, @mvarNguoiDung2 int AS
BEGIN
    INSERT INTO [dbo].[DATA_FOGuestPassport] (Parent, ParentGuest, ParentGUID, PathOfImage, PassImage, NguoiDung, NguoiDung2, TGTN)
    VALUES (@mvarParent, @mvarParentGuest, @mvarParentGUID, @mvarPathOfImage, @mvarPassImage, @mvarNguoiDung, @mvarNguoiDung2, GETDATE())
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOGuestPassport_Update] @mvarID int, @mvarParent int, @mvarParentGuest int, @mvarParentGUID uniqueidentifier,
    @mvarPathOfImage nvarchar(500), @mvarPassImage varbinary(max), @mvarNguoiDung int, @mvarNguoiDung2 int AS
    UPDATE [dbo].[DATA_FOGuestPassport] SET Parent = @mvarParent, ParentGuest = @mvarParentGuest, ParentGUID = @mvarParentGUID,
        PathOfImage = @mvarPathOfImage, PassImage = @mvarPassImage, NguoiDung = @mvarNguoiDung, NguoiDung2 = @mvarNguoiDung2, TGTN = GETDATE()
    WHERE ID = @mvarID
GO
