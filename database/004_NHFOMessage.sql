-- 004_NHFOMessage: the traces (DATA_FOTracerMessage) and the guest messages of a stay (DATA_FOMessage).
-- Every trace reader returns the columns in the order below (0 ID ... 22 RoomNo); a NULL date is read
-- as an unset date. Status: 0 new, 1 received, 2 dealt with; FlagType: 0 task, 1 message.
CREATE TABLE [dbo].[DATA_FOTracerMessage] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Parent] int NOT NULL DEFAULT 0,
    [ParentMe] int NOT NULL DEFAULT 0,
    [NgayThang] datetime NULL,
    [IDFrom] int NOT NULL DEFAULT 0,
    [IDTo] int NOT NULL DEFAULT 0,
    [InHouse] int NOT NULL DEFAULT 0,
    [Guest] int NOT NULL DEFAULT 0,
    [Reservation] int NOT NULL DEFAULT 0,
    [MessageSubject] nvarchar(255) NOT NULL DEFAULT N'',
    [Message] nvarchar(4000) NOT NULL DEFAULT N'',
    [Comment] nvarchar(4000) NOT NULL DEFAULT N'',
    [Status] int NOT NULL DEFAULT 0,
    [FlagType] int NOT NULL DEFAULT 0,
    [DateFrom] datetime NULL,
    [DateTo] datetime NULL,
    [Department] nvarchar(100) NOT NULL DEFAULT N'',
    [NguoiGui] nvarchar(100) NOT NULL DEFAULT N'',
    [NgayNhan] datetime NULL,
    [NguoiNhan] nvarchar(100) NOT NULL DEFAULT N'',
    [GuestName] nvarchar(100) NOT NULL DEFAULT N'',
    [FistName] nvarchar(100) NOT NULL DEFAULT N'',
    [RoomNo] nvarchar(20) NOT NULL DEFAULT N''
)
GO
CREATE PROCEDURE [dbo].[DATA_FOTracerMessage_Load_All] AS
    SELECT ID, Parent, ParentMe, NgayThang, IDFrom, IDTo, InHouse, Guest, Reservation, MessageSubject, Message, Comment, Status, FlagType, DateFrom, DateTo, Department, NguoiGui, NgayNhan, NguoiNhan, GuestName, FistName, RoomNo
    FROM [dbo].[DATA_FOTracerMessage] ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTracerMessage_Load_ByParent] @mvarParent int AS
    SELECT ID, Parent, ParentMe, NgayThang, IDFrom, IDTo, InHouse, Guest, Reservation, MessageSubject, Message, Comment, Status, FlagType, DateFrom, DateTo, Department, NguoiGui, NgayNhan, NguoiNhan, GuestName, FistName, RoomNo
    FROM [dbo].[DATA_FOTracerMessage] WHERE Parent = @mvarParent ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTracerMessage_Load_ByNgayThang] @mvarNgayDau datetime, @mvarNgayCuoi datetime AS
    SELECT ID, Parent, ParentMe, NgayThang, IDFrom, IDTo, InHouse, Guest, Reservation, MessageSubject, Message, Comment, Status, FlagType, DateFrom, DateTo, Department, NguoiGui, NgayNhan, NguoiNhan, GuestName, FistName, RoomNo
    FROM [dbo].[DATA_FOTracerMessage] WHERE NgayThang >= @mvarNgayDau AND NgayThang < DATEADD(day, 1, @mvarNgayCuoi) ORDER BY NgayThang, ID
GO
-- The traces of one status dated on the day of @mvarNgayThang.
CREATE PROCEDURE [dbo].[DATA_FOTracerMessage_Load_ByStatusNgayThanng] @mvarStatus int, @mvarNgayThang datetime AS
    SELECT ID, Parent, ParentMe, NgayThang, IDFrom, IDTo, InHouse, Guest, Reservation, MessageSubject, Message, Comment, Status, FlagType, DateFrom, DateTo, Department, NguoiGui, NgayNhan, NguoiNhan, GuestName, FistName, RoomNo
    FROM [dbo].[DATA_FOTracerMessage] WHERE Status = @mvarStatus AND YEAR(NgayThang) = YEAR(@mvarNgayThang) AND MONTH(NgayThang) = MONTH(@mvarNgayThang) AND DAY(NgayThang) = DAY(@mvarNgayThang) ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTracerMessage_Load_ByInHouse] @mvarInHouse int AS
    SELECT ID, Parent, ParentMe, NgayThang, IDFrom, IDTo, InHouse, Guest, Reservation, MessageSubject, Message, Comment, Status, FlagType, DateFrom, DateTo, Department, NguoiGui, NgayNhan, NguoiNhan, GuestName, FistName, RoomNo
    FROM [dbo].[DATA_FOTracerMessage] WHERE InHouse = @mvarInHouse ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTracerMessage_Load_ByGuest] @mvarGuest int AS
    SELECT ID, Parent, ParentMe, NgayThang, IDFrom, IDTo, InHouse, Guest, Reservation, MessageSubject, Message, Comment, Status, FlagType, DateFrom, DateTo, Department, NguoiGui, NgayNhan, NguoiNhan, GuestName, FistName, RoomNo
    FROM [dbo].[DATA_FOTracerMessage] WHERE Guest = @mvarGuest ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTracerMessage_Load_ByReservation] @mvarReservation int AS
    SELECT ID, Parent, ParentMe, NgayThang, IDFrom, IDTo, InHouse, Guest, Reservation, MessageSubject, Message, Comment, Status, FlagType, DateFrom, DateTo, Department, NguoiGui, NgayNhan, NguoiNhan, GuestName, FistName, RoomNo
    FROM [dbo].[DATA_FOTracerMessage] WHERE Reservation = @mvarReservation ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTracerMessage_Load_ByStatus] @mvarStatus int AS
    SELECT ID, Parent, ParentMe, NgayThang, IDFrom, IDTo, InHouse, Guest, Reservation, MessageSubject, Message, Comment, Status, FlagType, DateFrom, DateTo, Department, NguoiGui, NgayNhan, NguoiNhan, GuestName, FistName, RoomNo
    FROM [dbo].[DATA_FOTracerMessage] WHERE Status = @mvarStatus ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTracerMessage_Load_ByFlagType] @mvarFlagType int AS
    SELECT ID, Parent, ParentMe, NgayThang, IDFrom, IDTo, InHouse, Guest, Reservation, MessageSubject, Message, Comment, Status, FlagType, DateFrom, DateTo, Department, NguoiGui, NgayNhan, NguoiNhan, GuestName, FistName, RoomNo
    FROM [dbo].[DATA_FOTracerMessage] WHERE FlagType = @mvarFlagType ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTracerMessage_Load_ByFlagType_InHouse] @mvarFlagType int, @mvarInHouse int AS
    SELECT ID, Parent, ParentMe, NgayThang, IDFrom, IDTo, InHouse, Guest, Reservation, MessageSubject, Message, Comment, Status, FlagType, DateFrom, DateTo, Department, NguoiGui, NgayNhan, NguoiNhan, GuestName, FistName, RoomNo
    FROM [dbo].[DATA_FOTracerMessage] WHERE FlagType = @mvarFlagType AND InHouse = @mvarInHouse ORDER BY NgayThang, ID
GO
CREATE PROCEDURE [dbo].[DATA_FOTracerMessage_Insert] @mvarID int OUTPUT, @mvarParent int, @mvarParentMe int, @mvarNgayThang datetime, @mvarIDFrom int, @mvarIDTo int, @mvarInHouse int, @mvarGuest int, @mvarReservation int, @mvarMessageSubject nvarchar(255), @mvarMessage nvarchar(4000), @mvarComment nvarchar(4000), @mvarStatus int, @mvarFlagType int, @mvarDateFrom datetime, @mvarDateTo datetime, @mvarDepartment nvarchar(100), @mvarNguoiGui nvarchar(100), @mvarNgayNhan datetime, @mvarNguoiNhan nvarchar(100), @mvarGuestName nvarchar(100), @mvarFistName nvarchar(100), @mvarRoomNo nvarchar(20) AS
BEGIN
    INSERT INTO [dbo].[DATA_FOTracerMessage] (Parent, ParentMe, NgayThang, IDFrom, IDTo, InHouse, Guest, Reservation, MessageSubject, Message, Comment, Status, FlagType, DateFrom, DateTo, Department, NguoiGui, NgayNhan, NguoiNhan, GuestName, FistName, RoomNo)
    VALUES (@mvarParent, @mvarParentMe, @mvarNgayThang, @mvarIDFrom, @mvarIDTo, @mvarInHouse, @mvarGuest, @mvarReservation, @mvarMessageSubject, @mvarMessage, @mvarComment, @mvarStatus, @mvarFlagType, @mvarDateFrom, @mvarDateTo, @mvarDepartment, @mvarNguoiGui, @mvarNgayNhan, @mvarNguoiNhan, @mvarGuestName, @mvarFistName, @mvarRoomNo)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOTracerMessage_Update] @mvarID int, @mvarParent int, @mvarParentMe int, @mvarNgayThang datetime, @mvarIDFrom int, @mvarIDTo int, @mvarInHouse int, @mvarGuest int, @mvarReservation int, @mvarMessageSubject nvarchar(255), @mvarMessage nvarchar(4000), @mvarComment nvarchar(4000), @mvarStatus int, @mvarFlagType int, @mvarDateFrom datetime, @mvarDateTo datetime, @mvarDepartment nvarchar(100), @mvarNguoiGui nvarchar(100), @mvarNgayNhan datetime, @mvarNguoiNhan nvarchar(100), @mvarGuestName nvarchar(100), @mvarFistName nvarchar(100), @mvarRoomNo nvarchar(20) AS
    UPDATE [dbo].[DATA_FOTracerMessage] SET Parent = @mvarParent, ParentMe = @mvarParentMe, NgayThang = @mvarNgayThang, IDFrom = @mvarIDFrom, IDTo = @mvarIDTo, InHouse = @mvarInHouse, Guest = @mvarGuest, Reservation = @mvarReservation, MessageSubject = @mvarMessageSubject, Message = @mvarMessage, Comment = @mvarComment, Status = @mvarStatus, FlagType = @mvarFlagType, DateFrom = @mvarDateFrom, DateTo = @mvarDateTo, Department = @mvarDepartment, NguoiGui = @mvarNguoiGui, NgayNhan = @mvarNgayNhan, NguoiNhan = @mvarNguoiNhan, GuestName = @mvarGuestName, FistName = @mvarFistName, RoomNo = @mvarRoomNo
    WHERE ID = @mvarID
GO
CREATE PROCEDURE [dbo].[DATA_FOTracerMessage_Delete] @mvarID int AS
    DELETE FROM [dbo].[DATA_FOTracerMessage] WHERE ID = @mvarID
GO
CREATE TABLE [dbo].[DATA_FOMessage] (
    [ID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [InHouse] int NOT NULL DEFAULT 0
)
GO
CREATE PROCEDURE [dbo].[DATA_FOMessage_Insert] @mvarID int OUTPUT, @mvarInHouse int AS
BEGIN
    INSERT INTO [dbo].[DATA_FOMessage] (InHouse) VALUES (@mvarInHouse)
    SET @mvarID = SCOPE_IDENTITY()
END
GO
CREATE PROCEDURE [dbo].[DATA_FOMessage_Update] @mvarID int, @mvarInHouse int AS
    UPDATE [dbo].[DATA_FOMessage] SET InHouse = @mvarInHouse WHERE ID = @mvarID
GO
