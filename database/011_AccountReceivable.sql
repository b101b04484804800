-- 011 AccountReceivable: AR accounts (BARAcountName), their ledger lines (BARDetails) and the summary searches.
CREATE TABLE [dbo].[DATA_ARAcountName] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [ParentMe] int NOT NULL DEFAULT 0,
    [AccountName] nvarchar(255) NOT NULL DEFAULT N'',
    [AccountNumber] nvarchar(50) NOT NULL DEFAULT N'',
    [AccountType] int NOT NULL DEFAULT 0,
    [CreditLimit] float NOT NULL DEFAULT 0,
    [AccountCurrentcy] int NOT NULL DEFAULT 0,
    [Contact] nvarchar(255) NOT NULL DEFAULT N'',
    [Phone] nvarchar(50) NOT NULL DEFAULT N'',
    [Fax] nvarchar(50) NOT NULL DEFAULT N'',
    [ARAdress1] nvarchar(255) NOT NULL DEFAULT N'',
    [ARTax] nvarchar(50) NOT NULL DEFAULT N'',
    [IncludeBactch] bit NOT NULL DEFAULT 0,
    [PermanentAccount] bit NOT NULL DEFAULT 0,
    [LastRemiderSent] datetime NOT NULL DEFAULT '1900-01-01',
    [LastReminderText] nvarchar(255) NOT NULL DEFAULT N'',
    [NguoiDung] int NOT NULL DEFAULT 0,
    [CapDo] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT GETDATE(),
    [Status] int NOT NULL DEFAULT 0,
    [FlagType] int NOT NULL DEFAULT 0,
    [NguoiDung2] int NOT NULL DEFAULT 0,
    [TGTN2] datetime NOT NULL DEFAULT GETDATE(),
    [Code] nvarchar(50) NOT NULL DEFAULT N'',
    [Code1] nvarchar(50) NOT NULL DEFAULT N'',
    [Store] float NOT NULL DEFAULT 0,
    [Store2] float NOT NULL DEFAULT 0,
    [Store3] int NOT NULL DEFAULT 0,
    [VIPCode] nvarchar(50) NOT NULL DEFAULT N'',
    [Email] nvarchar(255) NOT NULL DEFAULT N'',
    [Balance] float NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DATA_ARAcountName_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarParentMe int, @mvarAccountName nvarchar(255), @mvarAccountNumber nvarchar(50), @mvarAccountType int, @mvarCreditLimit float, @mvarAccountCurrentcy int, @mvarContact nvarchar(255), @mvarPhone nvarchar(50), @mvarFax nvarchar(50), @mvarARAdress1 nvarchar(255), @mvarARTax nvarchar(50), @mvarIncludeBactch bit, @mvarPermanentAccount bit, @mvarLastRemiderSent datetime, @mvarLastReminderText nvarchar(255), @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime, @mvarStatus int, @mvarFlagType int, @mvarNguoiDung2 int, @mvarTGTN2 datetime, @mvarCode nvarchar(50), @mvarCode1 nvarchar(50), @mvarStore float, @mvarStore2 float, @mvarStore3 int, @mvarVIPCode nvarchar(50), @mvarEmail nvarchar(255), @mvarBalance float AS
BEGIN
    INSERT INTO [dbo].[DATA_ARAcountName] (Parent, ParentMe, AccountName, AccountNumber, AccountType, CreditLimit, AccountCurrentcy, Contact, Phone, Fax, ARAdress1, ARTax, IncludeBactch, PermanentAccount, LastRemiderSent, LastReminderText, NguoiDung, CapDo, TGTN, Status, FlagType, NguoiDung2, TGTN2, Code, Code1, Store, Store2, Store3, VIPCode, Email, Balance)
    VALUES (@mvarParent, @mvarParentMe, @mvarAccountName, @mvarAccountNumber, @mvarAccountType, @mvarCreditLimit, @mvarAccountCurrentcy, @mvarContact, @mvarPhone, @mvarFax, @mvarARAdress1, @mvarARTax, @mvarIncludeBactch, @mvarPermanentAccount, @mvarLastRemiderSent, @mvarLastReminderText, @mvarNguoiDung, @mvarCapDo, @mvarTGTN, @mvarStatus, @mvarFlagType, @mvarNguoiDung2, @mvarTGTN2, @mvarCode, @mvarCode1, @mvarStore, @mvarStore2, @mvarStore3, @mvarVIPCode, @mvarEmail, @mvarBalance)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_ARAcountName_Update] @mvarID int, @mvarParent int, @mvarParentMe int, @mvarAccountName nvarchar(255), @mvarAccountNumber nvarchar(50), @mvarAccountType int, @mvarCreditLimit float, @mvarAccountCurrentcy int, @mvarContact nvarchar(255), @mvarPhone nvarchar(50), @mvarFax nvarchar(50), @mvarARAdress1 nvarchar(255), @mvarARTax nvarchar(50), @mvarIncludeBactch bit, @mvarPermanentAccount bit, @mvarLastRemiderSent datetime, @mvarLastReminderText nvarchar(255), @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime, @mvarStatus int, @mvarFlagType int, @mvarNguoiDung2 int, @mvarTGTN2 datetime, @mvarCode nvarchar(50), @mvarCode1 nvarchar(50), @mvarStore float, @mvarStore2 float, @mvarStore3 int, @mvarVIPCode nvarchar(50), @mvarEmail nvarchar(255), @mvarBalance float AS
BEGIN
    UPDATE [dbo].[DATA_ARAcountName] SET Parent = @mvarParent, ParentMe = @mvarParentMe, AccountName = @mvarAccountName, AccountNumber = @mvarAccountNumber, AccountType = @mvarAccountType, CreditLimit = @mvarCreditLimit, AccountCurrentcy = @mvarAccountCurrentcy, Contact = @mvarContact, Phone = @mvarPhone, Fax = @mvarFax, ARAdress1 = @mvarARAdress1, ARTax = @mvarARTax, IncludeBactch = @mvarIncludeBactch, PermanentAccount = @mvarPermanentAccount, LastRemiderSent = @mvarLastRemiderSent, LastReminderText = @mvarLastReminderText, NguoiDung = @mvarNguoiDung, CapDo = @mvarCapDo, TGTN = @mvarTGTN, Status = @mvarStatus, FlagType = @mvarFlagType, NguoiDung2 = @mvarNguoiDung2, TGTN2 = @mvarTGTN2, Code = @mvarCode, Code1 = @mvarCode1, Store = @mvarStore, Store2 = @mvarStore2, Store3 = @mvarStore3, VIPCode = @mvarVIPCode, Email = @mvarEmail, Balance = @mvarBalance
    WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DATA_ARAcountName_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DATA_ARAcountName] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DATA_ARAcountName_Delete_ByParent] @mvarParent int AS
BEGIN
    DELETE FROM [dbo].[DATA_ARAcountName] WHERE Parent = @mvarParent
END
GO
CREATE PROCEDURE [dbo].[DATA_ARAcountName_Load] @mvarID int AS
BEGIN
    SELECT ID, Parent, ParentMe, AccountName, AccountNumber, AccountType, CreditLimit, AccountCurrentcy, Contact, Phone, Fax, ARAdress1, ARTax, IncludeBactch, PermanentAccount, LastRemiderSent, LastReminderText, NguoiDung, CapDo, TGTN, Status, FlagType, NguoiDung2, TGTN2, Code, Code1, Store, Store2, Store3, VIPCode, Email, Balance FROM [dbo].[DATA_ARAcountName] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DATA_ARAcountName_Check_ByParentMe] @mvarParentMe int AS
BEGIN
    SELECT COUNT(*) FROM [dbo].[DATA_ARAcountName] WHERE ParentMe = @mvarParentMe
END
GO
CREATE PROCEDURE [dbo].[DATA_ARAcountName_CheckStaus_ByParentMe] @mvarParentMe int AS
BEGIN
    SELECT TOP 1 Status FROM [dbo].[DATA_ARAcountName] WHERE ParentMe = @mvarParentMe ORDER BY ID
END
GO
CREATE TABLE [dbo].[DATA_ARDetails] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [ParentMe] int NOT NULL DEFAULT 0,
    [AccountName] int NOT NULL DEFAULT 0,
    [FolioID] int NOT NULL DEFAULT 0,
    [InHouse] int NOT NULL DEFAULT 0,
    [Debitor] int NOT NULL DEFAULT 0,
    [DebitorOrigin] int NOT NULL DEFAULT 0,
    [GuestName] nvarchar(255) NOT NULL DEFAULT N'',
    [NgayThang] datetime NOT NULL DEFAULT GETDATE(),
    [Description] nvarchar(255) NOT NULL DEFAULT N'',
    [Debit] float NOT NULL DEFAULT 0,
    [Credit] float NOT NULL DEFAULT 0,
    [Compress] int NOT NULL DEFAULT 0,
    [TypeCode] int NOT NULL DEFAULT 0,
    [NguoiDung] int NOT NULL DEFAULT 0,
    [CapDo] int NOT NULL DEFAULT 0,
    [TGTN] datetime NOT NULL DEFAULT GETDATE(),
    [NguoiDung2] int NOT NULL DEFAULT 0,
    [TGTN2] datetime NOT NULL DEFAULT GETDATE(),
    [GhiChu] nvarchar(255) NOT NULL DEFAULT N'',
    [Invoice] nvarchar(50) NOT NULL DEFAULT N'',
    [Status] int NOT NULL DEFAULT 0,
    [FlagType] int NOT NULL DEFAULT 0,
    [Code1] nvarchar(50) NOT NULL DEFAULT N'',
    [Code2] nvarchar(50) NOT NULL DEFAULT N'',
    [Store1] float NOT NULL DEFAULT 0,
    [Store2] int NOT NULL DEFAULT 0,
    [Adjustment] nvarchar(50) NOT NULL DEFAULT N'',
    [StatusAccount] int NOT NULL DEFAULT 0,
    [InvoiceID] int NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DATA_ARDetails_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarParentMe int, @mvarAccountName int, @mvarFolioID int, @mvarInHouse int, @mvarDebitor int, @mvarDebitorOrigin int, @mvarGuestName nvarchar(255), @mvarNgayThang datetime, @mvarDescription nvarchar(255), @mvarDebit float, @mvarCredit float, @mvarCompress int, @mvarTypeCode int, @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime, @mvarGhiChu nvarchar(255), @mvarInvoice nvarchar(50), @mvarStatus int, @mvarFlagType int, @mvarCode1 nvarchar(50), @mvarCode2 nvarchar(50), @mvarStore1 float, @mvarStore2 int, @mvarAdjustment nvarchar(50), @mvarStatusAccount int, @mvarInvoiceID int AS
BEGIN
    INSERT INTO [dbo].[DATA_ARDetails] (Parent, ParentMe, AccountName, FolioID, InHouse, Debitor, DebitorOrigin, GuestName, NgayThang, Description, Debit, Credit, Compress, TypeCode, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2, GhiChu, Invoice, Status, FlagType, Code1, Code2, Store1, Store2, Adjustment, StatusAccount, InvoiceID)
    VALUES (@mvarParent, @mvarParentMe, @mvarAccountName, @mvarFolioID, @mvarInHouse, @mvarDebitor, @mvarDebitorOrigin, @mvarGuestName, @mvarNgayThang, @mvarDescription, @mvarDebit, @mvarCredit, @mvarCompress, @mvarTypeCode, @mvarNguoiDung, @mvarCapDo, @mvarTGTN, @mvarNguoiDung2, @mvarTGTN2, @mvarGhiChu, @mvarInvoice, @mvarStatus, @mvarFlagType, @mvarCode1, @mvarCode2, @mvarStore1, @mvarStore2, @mvarAdjustment, @mvarStatusAccount, @mvarInvoiceID)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_ARDetails_Update] @mvarID int, @mvarParent int, @mvarParentMe int, @mvarAccountName int, @mvarFolioID int, @mvarInHouse int, @mvarDebitor int, @mvarDebitorOrigin int, @mvarGuestName nvarchar(255), @mvarNgayThang datetime, @mvarDescription nvarchar(255), @mvarDebit float, @mvarCredit float, @mvarCompress int, @mvarTypeCode int, @mvarNguoiDung int, @mvarCapDo int, @mvarTGTN datetime, @mvarNguoiDung2 int, @mvarTGTN2 datetime, @mvarGhiChu nvarchar(255), @mvarInvoice nvarchar(50), @mvarStatus int, @mvarFlagType int, @mvarCode1 nvarchar(50), @mvarCode2 nvarchar(50), @mvarStore1 float, @mvarStore2 int, @mvarAdjustment nvarchar(50), @mvarStatusAccount int, @mvarInvoiceID int AS
BEGIN
    UPDATE [dbo].[DATA_ARDetails] SET Parent = @mvarParent, ParentMe = @mvarParentMe, AccountName = @mvarAccountName, FolioID = @mvarFolioID, InHouse = @mvarInHouse, Debitor = @mvarDebitor, DebitorOrigin = @mvarDebitorOrigin, GuestName = @mvarGuestName, NgayThang = @mvarNgayThang, Description = @mvarDescription, Debit = @mvarDebit, Credit = @mvarCredit, Compress = @mvarCompress, TypeCode = @mvarTypeCode, NguoiDung = @mvarNguoiDung, CapDo = @mvarCapDo, TGTN = @mvarTGTN, NguoiDung2 = @mvarNguoiDung2, TGTN2 = @mvarTGTN2, GhiChu = @mvarGhiChu, Invoice = @mvarInvoice, Status = @mvarStatus, FlagType = @mvarFlagType, Code1 = @mvarCode1, Code2 = @mvarCode2, Store1 = @mvarStore1, Store2 = @mvarStore2, Adjustment = @mvarAdjustment, StatusAccount = @mvarStatusAccount, InvoiceID = @mvarInvoiceID
    WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DATA_ARDetails_Delete] @mvarID int AS
BEGIN
    DELETE FROM [dbo].[DATA_ARDetails] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DATA_ARDetails_Delete_ByParent] @mvarParent int AS
BEGIN
    DELETE FROM [dbo].[DATA_ARDetails] WHERE Parent = @mvarParent
END
GO
CREATE PROCEDURE [dbo].[DATA_ARDetails_Load] @mvarID int AS
BEGIN
    SELECT ID, Parent, ParentMe, AccountName, FolioID, InHouse, Debitor, DebitorOrigin, GuestName, NgayThang, Description, Debit, Credit, Compress, TypeCode, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2, GhiChu, Invoice, Status, FlagType, Code1, Code2, Store1, Store2, Adjustment, StatusAccount, InvoiceID FROM [dbo].[DATA_ARDetails] WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[DATA_ARDetails_Load_All] AS
BEGIN
    SELECT ID, Parent, ParentMe, AccountName, FolioID, InHouse, Debitor, DebitorOrigin, GuestName, NgayThang, Description, Debit, Credit, Compress, TypeCode, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2, GhiChu, Invoice, Status, FlagType, Code1, Code2, Store1, Store2, Adjustment, StatusAccount, InvoiceID FROM [dbo].[DATA_ARDetails] ORDER BY NgayThang, ID
END
GO
CREATE PROCEDURE [dbo].[DATA_ARDetails_Load_ByParent] @mvarParent int AS
BEGIN
    SELECT ID, Parent, ParentMe, AccountName, FolioID, InHouse, Debitor, DebitorOrigin, GuestName, NgayThang, Description, Debit, Credit, Compress, TypeCode, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2, GhiChu, Invoice, Status, FlagType, Code1, Code2, Store1, Store2, Adjustment, StatusAccount, InvoiceID FROM [dbo].[DATA_ARDetails] WHERE Parent = @mvarParent ORDER BY NgayThang, ID
END
GO
CREATE PROCEDURE [dbo].[DATA_ARDetails_Load_ByNgayThang] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
BEGIN
    SELECT ID, Parent, ParentMe, AccountName, FolioID, InHouse, Debitor, DebitorOrigin, GuestName, NgayThang, Description, Debit, Credit, Compress, TypeCode, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2, GhiChu, Invoice, Status, FlagType, Code1, Code2, Store1, Store2, Adjustment, StatusAccount, InvoiceID FROM [dbo].[DATA_ARDetails] WHERE NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY NgayThang, ID
END
GO
CREATE PROCEDURE [dbo].[DATA_ARDetails_Load_ByAccountName] @mvarAccountName int AS
BEGIN
    SELECT ID, Parent, ParentMe, AccountName, FolioID, InHouse, Debitor, DebitorOrigin, GuestName, NgayThang, Description, Debit, Credit, Compress, TypeCode, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2, GhiChu, Invoice, Status, FlagType, Code1, Code2, Store1, Store2, Adjustment, StatusAccount, InvoiceID FROM [dbo].[DATA_ARDetails] WHERE AccountName = @mvarAccountName ORDER BY NgayThang, ID
END
GO
CREATE PROCEDURE [dbo].[DATA_ARDetails_Load_ByNgayThangAccountName] @mvarNgayDau datetime, @mvarNgayCuoi datetime, @mvarAccountName int AS
BEGIN
    SELECT ID, Parent, ParentMe, AccountName, FolioID, InHouse, Debitor, DebitorOrigin, GuestName, NgayThang, Description, Debit, Credit, Compress, TypeCode, NguoiDung, CapDo, TGTN, NguoiDung2, TGTN2, GhiChu, Invoice, Status, FlagType, Code1, Code2, Store1, Store2, Adjustment, StatusAccount, InvoiceID FROM [dbo].[DATA_ARDetails]
    WHERE AccountName = @mvarAccountName AND NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY NgayThang, ID
END
GO
-- Each line goes once, to its company's first account: the one whose status CheckStatus reads.
CREATE PROCEDURE [dbo].[AR_Details_ImportFromFO] @mvarNgayDau datetime = '1900-01-01', @mvarNgayCuoi datetime = '1900-01-01' AS
BEGIN
    SELECT a.AccountName, a.AccountNumber, f.Guest, f.ID, f.InHouse, f.Debitor, f.NgayThang, f.ThanhTien, f.Ma, a.ID
    FROM [dbo].[DATA_FOFolio] f INNER JOIN [dbo].[DATA_ARAcountName] a
        ON a.ID = (SELECT MIN(b.ID) FROM [dbo].[DATA_ARAcountName] b WHERE b.ParentMe = f.Debitor)
    WHERE f.TransferToAR = 1 AND f.NgayThang >= @mvarNgayDau AND f.NgayThang < DATEADD(day, 1, @mvarNgayCuoi)
      AND NOT EXISTS (SELECT 1 FROM [dbo].[DATA_ARDetails] d WHERE d.FolioID = f.ID)
    ORDER BY f.NgayThang, f.ID
END
GO
-- One summary row an account: 0 AccountName, 1 Balance (ledger debit - credit), 2 Currency, 3 ContactPerson,
-- 4 Address, 5 Status, 6 Type, 7 VIPCode, 8 AccountNumber, 9 ID, 10 Parent, 11 AccountType, 12 CreditLimit.
CREATE FUNCTION [dbo].[AR_AccountSummary] () RETURNS TABLE AS RETURN (
    SELECT a.AccountName, ISNULL((SELECT SUM(d.Debit - d.Credit) FROM [dbo].[DATA_ARDetails] d WHERE d.AccountName = a.ID), 0) AS Balance,
        ISNULL(c.Ten, N'') AS Currency, a.Contact AS ContactPerson, a.ARAdress1 AS Address, CAST(a.Status AS nvarchar(10)) AS Status,
        ISNULL(t.Ten, N'') AS Type, a.VIPCode, a.AccountNumber, a.ID, a.Parent, a.AccountType, a.CreditLimit
    FROM [dbo].[DATA_ARAcountName] a
        LEFT JOIN [dbo].[DMUC_CHDonViTienTe] c ON c.ID = a.AccountCurrentcy
        LEFT JOIN [dbo].[DMUC_CHPhanLoaiKhachHang] t ON t.ID = a.AccountType
)
GO
CREATE PROCEDURE [dbo].[AR_AccountSummary_ByAccountID] @mvarID int AS
BEGIN
    SELECT * FROM [dbo].[AR_AccountSummary]() WHERE ID = @mvarID
END
GO
CREATE PROCEDURE [dbo].[AR_AccountSummary_All] @mvarBalance float = NULL AS
BEGIN
    SELECT * FROM [dbo].[AR_AccountSummary]() WHERE @mvarBalance IS NULL OR Balance >= @mvarBalance ORDER BY AccountName
END
GO
CREATE PROCEDURE [dbo].[AR_AccountSummary_LikeAccountName] @mvarAccountName nvarchar(255), @mvarBalance float AS
BEGIN
    SELECT * FROM [dbo].[AR_AccountSummary]() WHERE AccountName LIKE N'%' + @mvarAccountName + N'%' AND Balance >= @mvarBalance ORDER BY AccountName
END
GO
CREATE PROCEDURE [dbo].[AR_AccountSummary_ByAccountName] @mvarAccountName nvarchar(255), @mvarBalance float AS
BEGIN
    SELECT * FROM [dbo].[AR_AccountSummary]() WHERE AccountName = @mvarAccountName AND Balance >= @mvarBalance ORDER BY AccountName
END
GO
CREATE PROCEDURE [dbo].[AR_AccountSummary_ByAccountType] @mvarAccountType int, @mvarBalance float AS
BEGIN
    SELECT * FROM [dbo].[AR_AccountSummary]() WHERE AccountType = @mvarAccountType AND Balance >= @mvarBalance ORDER BY AccountName
END
GO
CREATE PROCEDURE [dbo].[AR_AccountSummary_LikeAccountNumber] @mvarAccountNumber nvarchar(50), @mvarBalance float AS
BEGIN
    SELECT * FROM [dbo].[AR_AccountSummary]() WHERE AccountNumber LIKE N'%' + @mvarAccountNumber + N'%' AND Balance >= @mvarBalance ORDER BY AccountName
END
GO
CREATE PROCEDURE [dbo].[AR_AccountSummary_ByAccountNumber] @mvarAccountNumber nvarchar(50), @mvarBalance float AS
BEGIN
    SELECT * FROM [dbo].[AR_AccountSummary]() WHERE AccountNumber = @mvarAccountNumber AND Balance >= @mvarBalance ORDER BY AccountName
END
GO
