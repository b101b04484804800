-- 003 BSHotelSercurity: the in-house change trace (BSTraceInHouse) and the activity log (BSTheoDoiHanhDong).
CREATE TABLE DATA_FOTraceInHouse (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Parent int NOT NULL DEFAULT 0,
    ObjectID int NOT NULL DEFAULT 0,
    ActionCode int NOT NULL DEFAULT 0,
    ActionName nvarchar(255) NOT NULL DEFAULT N'',
    OldInteger int NOT NULL DEFAULT 0,
    NewInteger int NOT NULL DEFAULT 0,
    OldDouble float NOT NULL DEFAULT 0,
    NewDouble float NOT NULL DEFAULT 0,
    OldDate datetime NULL,
    NewDate datetime NULL,
    OldString nvarchar(1000) NOT NULL DEFAULT N'',
    NewString nvarchar(1000) NOT NULL DEFAULT N'',
    UserName nvarchar(50) NOT NULL DEFAULT N'',
    TGTN datetime NULL
)
GO
CREATE PROCEDURE DATA_FOTraceInHouse_Load
    @mvarID int
AS
BEGIN
    SELECT ID, Parent, ObjectID, ActionCode, ActionName, OldInteger, NewInteger, OldDouble, NewDouble,
           OldDate, NewDate, OldString, NewString, UserName, TGTN
    FROM DATA_FOTraceInHouse WHERE ID = @mvarID
END
GO
CREATE PROCEDURE DATA_FOTraceInHouse_Insert
    @mvarID int OUTPUT,
    @mvarParent int, @mvarObjectID int, @mvarActionCode int, @mvarActionName nvarchar(255),
    @mvarOldInteger int, @mvarNewInteger int, @mvarOldDouble float, @mvarNewDouble float,
    @mvarOldDate datetime, @mvarNewDate datetime, @mvarOldString nvarchar(1000), @mvarNewString nvarchar(1000),
    @mvarUserName nvarchar(50), @mvarTGTN datetime
AS
BEGIN
    INSERT INTO DATA_FOTraceInHouse (Parent, ObjectID, ActionCode, ActionName, OldInteger, NewInteger, OldDouble,
        NewDouble, OldDate, NewDate, OldString, NewString, UserName, TGTN)
    VALUES (@mvarParent, @mvarObjectID, @mvarActionCode, @mvarActionName, @mvarOldInteger, @mvarNewInteger, @mvarOldDouble,
        @mvarNewDouble, @mvarOldDate, @mvarNewDate, @mvarOldString, @mvarNewString, @mvarUserName, @mvarTGTN)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE DATA_FOTraceInHouse_Update
    @mvarID int,
    @mvarParent int, @mvarObjectID int, @mvarActionCode int, @mvarActionName nvarchar(255),
    @mvarOldInteger int, @mvarNewInteger int, @mvarOldDouble float, @mvarNewDouble float,
    @mvarOldDate datetime, @mvarNewDate datetime, @mvarOldString nvarchar(1000), @mvarNewString nvarchar(1000),
    @mvarUserName nvarchar(50), @mvarTGTN datetime
AS
BEGIN
    UPDATE DATA_FOTraceInHouse SET Parent = @mvarParent, ObjectID = @mvarObjectID, ActionCode = @mvarActionCode,
        ActionName = @mvarActionName, OldInteger = @mvarOldInteger, NewInteger = @mvarNewInteger,
        OldDouble = @mvarOldDouble, NewDouble = @mvarNewDouble, OldDate = @mvarOldDate, NewDate = @mvarNewDate,
        OldString = @mvarOldString, NewString = @mvarNewString, UserName = @mvarUserName, TGTN = @mvarTGTN
    WHERE ID = @mvarID
END
GO
CREATE PROCEDURE DATA_FOTraceInHouse_Delete
    @mvarID int
AS
BEGIN
    DELETE FROM DATA_FOTraceInHouse WHERE ID = @mvarID
END
GO
CREATE PROCEDURE DATA_FOTraceInHouse_Delete_ByParent
    @mvarParent int
AS
BEGIN
    DELETE FROM DATA_FOTraceInHouse WHERE Parent = @mvarParent
END
GO
CREATE TABLE BS_DATA_TheoDoiHoatDong (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    NguoiDung int NOT NULL DEFAULT 0,
    TableID int NOT NULL DEFAULT 0,
    ActionID int NOT NULL DEFAULT 0,
    ObjectID int NOT NULL DEFAULT 0,
    NgayThang datetime NOT NULL DEFAULT GETDATE()
)
GO
CREATE PROCEDURE BS_DATA_TheoDoiHoatDong_Insert
    @mvarID int OUTPUT,
    @mvarParent int, @mvarTableID int, @mvarActionID int, @mvarObjectID int, @mvarNgayThang datetime
AS
BEGIN
    INSERT INTO BS_DATA_TheoDoiHoatDong (NguoiDung, TableID, ActionID, ObjectID, NgayThang)
    VALUES (@mvarParent, @mvarTableID, @mvarActionID, @mvarObjectID, @mvarNgayThang)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE BS_DATA_TheoDoiHoatDong_Update
    @mvarID int,
    @mvarParent int, @mvarTableID int, @mvarActionID int, @mvarObjectID int, @mvarNgayThang datetime
AS
BEGIN
    UPDATE BS_DATA_TheoDoiHoatDong SET NguoiDung = @mvarParent, TableID = @mvarTableID, ActionID = @mvarActionID,
        ObjectID = @mvarObjectID, NgayThang = @mvarNgayThang
    WHERE ID = @mvarID
END
GO
