-- BFOGuest05: the guest of a stay or reservation (BFOGuest, BFOColGuest). Reader columns: 0 ID, 1 Parent, 2 GUID, 3 ParentGUID,
-- 4 GuestName, 5 FistName, 6 Titles, 7 GuestType, 8 Country, 9 City, 10 Agent, 11 Company, 12 Passport, 13 CCNo, 14 CCExpDate,
-- 15 CCMadeBy, 16 Deposit, 17 IDFix, 18 TGTN. BirthDay, PassportDate and GioiTinh are read by the stay lists and the passport scan.
CREATE TABLE [dbo].[DATA_FOGuest] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0, [GUID] uniqueidentifier NOT NULL DEFAULT NEWID(),
    [ParentGUID] uniqueidentifier NOT NULL DEFAULT '00000000-0000-0000-0000-000000000000',
    [GuestName] nvarchar(255) NOT NULL DEFAULT N'', [FistName] nvarchar(255) NOT NULL DEFAULT N'', [Titles] int NOT NULL DEFAULT 0,
    [GuestType] int NOT NULL DEFAULT 0, [Country] int NOT NULL DEFAULT 0, [City] nvarchar(255) NOT NULL DEFAULT N'',
    [Agent] int NOT NULL DEFAULT 0, [Company] int NOT NULL DEFAULT 0, [Passport] nvarchar(100) NOT NULL DEFAULT N'',
    [CCNo] nvarchar(50) NOT NULL DEFAULT N'', [CCExpDate] datetime NOT NULL DEFAULT '1900-01-01', [CCMadeBy] int NOT NULL DEFAULT 0,
    [Deposit] float NOT NULL DEFAULT 0, [IDFix] int NOT NULL DEFAULT 0, [TGTN] datetime NOT NULL DEFAULT '1900-01-01',
    [BirthDay] datetime NOT NULL DEFAULT '1900-01-01', [PassportDate] datetime NOT NULL DEFAULT '1900-01-01', [GioiTinh] int NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DATA_FOGuest_Load] @mvarID int AS
    SELECT ID, Parent, GUID, ParentGUID, GuestName, FistName, Titles, GuestType, Country, City, Agent, Company, Passport, CCNo, CCExpDate,
        CCMadeBy, Deposit, IDFix, TGTN FROM [dbo].[DATA_FOGuest] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGuest_Load_ParentGUID] @mvarParentGUID uniqueidentifier AS
    SELECT ID, Parent, GUID, ParentGUID, GuestName, FistName, Titles, GuestType, Country, City, Agent, Company, Passport, CCNo, CCExpDate,
        CCMadeBy, Deposit, IDFix, TGTN FROM [dbo].[DATA_FOGuest] WHERE ParentGUID = @mvarParentGUID
GO
CREATE PROCEDURE [dbo].[DATA_FOGuest_Load_ByParent] @mvarParent int AS
    SELECT ID FROM [dbo].[DATA_FOGuest] WHERE Parent = @mvarParent ORDER BY ID
GO
CREATE PROCEDURE [dbo].[DATA_FOGuest_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarGUID uniqueidentifier, @mvarParentGUID uniqueidentifier,
    @mvarGuestName nvarchar(255), @mvarFistName nvarchar(255), @mvarTitles int, @mvarGuestType int, @mvarCountry int, @mvarCity nvarchar(255),
    @mvarAgent int, @mvarCompany int, @mvarPassport nvarchar(100), @mvarCCNo nvarchar(50), @mvarCCExpDate datetime, @mvarCCMadeBy int,
    @mvarDeposit float, @mvarIDFix int, @mvarTGTN datetime AS
BEGIN
    INSERT INTO [dbo].[DATA_FOGuest] (Parent, GUID, ParentGUID, GuestName, FistName, Titles, GuestType, Country, City, Agent, Company, Passport,
        CCNo, CCExpDate, CCMadeBy, Deposit, IDFix, TGTN)
    VALUES (@mvarParent, @mvarGUID, @mvarParentGUID, @mvarGuestName, @mvarFistName, @mvarTitles, @mvarGuestType, @mvarCountry, @mvarCity,
        @mvarAgent, @mvarCompany, @mvarPassport, @mvarCCNo, @mvarCCExpDate, @mvarCCMadeBy, @mvarDeposit, @mvarIDFix, @mvarTGTN)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOGuest_Update] @mvarID int, @mvarParent int, @mvarGUID uniqueidentifier, @mvarParentGUID uniqueidentifier,
    @mvarGuestName nvarchar(255), @mvarFistName nvarchar(255), @mvarTitles int, @mvarGuestType int, @mvarCountry int, @mvarCity nvarchar(255),
    @mvarAgent int, @mvarCompany int, @mvarPassport nvarchar(100), @mvarCCNo nvarchar(50), @mvarCCExpDate datetime, @mvarCCMadeBy int,
    @mvarDeposit float, @mvarIDFix int, @mvarTGTN datetime AS
    UPDATE [dbo].[DATA_FOGuest] SET Parent = @mvarParent, GUID = @mvarGUID, ParentGUID = @mvarParentGUID, GuestName = @mvarGuestName,
        FistName = @mvarFistName, Titles = @mvarTitles, GuestType = @mvarGuestType, Country = @mvarCountry, City = @mvarCity, Agent = @mvarAgent,
        Company = @mvarCompany, Passport = @mvarPassport, CCNo = @mvarCCNo, CCExpDate = @mvarCCExpDate, CCMadeBy = @mvarCCMadeBy,
        Deposit = @mvarDeposit, IDFix = @mvarIDFix, TGTN = @mvarTGTN
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGuest_UpdateIDFix] @mvarID int, @mvarIDFix int AS
    UPDATE [dbo].[DATA_FOGuest] SET IDFix = @mvarIDFix WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGuest_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOGuest] WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOGuest_Delete_ByParent] @mvarParent int AS
    DELETE FROM [dbo].[DATA_FOGuest] WHERE Parent = @mvarParent
GO
