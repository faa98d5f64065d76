-- The product database: the stored procedures of the web service stack (names from 027, parameters from 028)
-- and the insert/update/delete procedure definitions that 004 reads through Stp_StoredProcedure_Select.
CREATE TABLE dbo.TBL_StoredProcedures (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    GroupCode int NOT NULL,
    StoredProcedureName nvarchar(128) NOT NULL,
    StoredProcedureType int NOT NULL,
    ParameterName nvarchar(128) NOT NULL,
    ParameterType nvarchar(50) NOT NULL,
    SourceColumn nvarchar(128) NOT NULL
);
GO
CREATE PROCEDURE dbo.Stp_StoredProcedure_Select @GroupCode int AS
BEGIN
    SELECT StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn
    FROM dbo.TBL_StoredProcedures WHERE GroupCode = @GroupCode ORDER BY ID
END
GO
CREATE PROCEDURE dbo.stp_GetUserForLogin @userName nvarchar(256) AS
BEGIN
    SELECT a.*, s.Name AS SiteName, s.Status AS SiteStatus, s.TimeZone AS ZoneName, s.TimeZone AS ZoneTime, a.FName + ' ' + a.LName AS FullName
    FROM dbo.Accounts a LEFT OUTER JOIN dbo.Sites s ON s.Number = a.Site
    WHERE a.Uname = @userName AND ISNULL(a.Deleted, 0) = 0
END
GO
CREATE PROCEDURE dbo.stp_GetSupervisorUsers @userId nvarchar(20) AS
BEGIN
    SELECT a.*, s.Name AS SiteName, s.Status AS SiteStatus, s.TimeZone AS ZoneName, s.TimeZone AS ZoneTime, a.FName + ' ' + a.LName AS FullName
    FROM dbo.Accounts a LEFT OUTER JOIN dbo.Sites s ON s.Number = a.Site
    WHERE a.Role = 1 AND ISNULL(a.Deleted, 0) = 0 AND a.Unumber <> CAST(@userId AS int)
END
GO
CREATE PROCEDURE dbo.stp_GetUsersMatchingPhoneNumbers @UserId int, @Pnumber1 nvarchar(50), @Pnumber2 nvarchar(50) AS
BEGIN
    SELECT Unumber, Uname, FName, LName, Pnumber1, Pnumber2 FROM dbo.Accounts
    WHERE Unumber <> @UserId AND ISNULL(Deleted, 0) = 0
      AND ((ISNULL(@Pnumber1, '') <> '' AND (Pnumber1 = @Pnumber1 OR Pnumber2 = @Pnumber1))
        OR (ISNULL(@Pnumber2, '') <> '' AND (Pnumber1 = @Pnumber2 OR Pnumber2 = @Pnumber2)))
END
GO
CREATE PROCEDURE dbo.stp_Duty_SelectAll AS
BEGIN
    SELECT * FROM dbo.Duty ORDER BY Dname
END
GO
CREATE PROCEDURE dbo.stp_FillDutyDataByDutyId @dutyId int AS
BEGIN
    SELECT a.*, s.Name AS SiteName, s.Status AS SiteStatus, s.TimeZone AS ZoneName, s.TimeZone AS ZoneTime, a.FName + ' ' + a.LName AS FullName
    FROM dbo.Accounts a LEFT OUTER JOIN dbo.Sites s ON s.Number = a.Site
    WHERE a.Unumber IN (SELECT UserId FROM dbo.Duty_Users WHERE DutyId = @dutyId AND Deleted = 0);
    SELECT * FROM dbo.Duty WHERE Dnumber = @dutyId;
    SELECT * FROM dbo.DutyDetails WHERE DutyId = @dutyId ORDER BY StartTime;
    SELECT * FROM dbo.Duty_Users WHERE DutyId = @dutyId AND Deleted = 0;
    SELECT * FROM dbo.DutyTimeFrames WHERE DutyId = @dutyId ORDER BY TimeFrameIndex;
END
GO
CREATE PROCEDURE dbo.stp_FillDutyDataByUserId @userId int AS
BEGIN
    SELECT * FROM dbo.Duty_Users WHERE UserId = @userId AND Deleted = 0
END
GO
CREATE PROCEDURE dbo.stp_FillUserDetails AS
BEGIN
    SELECT Unumber, Uname, FName, LName, FName + ' ' + LName AS FullName, Email, Pnumber1, Pnumber2, Site, UserColor, EmployeeNumber
    FROM dbo.Accounts WHERE ISNULL(Deleted, 0) = 0 ORDER BY FName, LName
END
GO
CREATE PROCEDURE dbo.stp_DutyDetails_PartialSelectByDutyId @dutyId int, @userLevel int, @fromDate datetime, @toDate datetime AS
BEGIN
    SELECT * FROM dbo.DutyDetails
    WHERE DutyId = @dutyId AND UserLevel = @userLevel AND EndTime >= @fromDate AND StartTime <= @toDate
    ORDER BY StartTime
END
GO
CREATE PROCEDURE dbo.stp_DutyDetails_GetDutyDataByTimeFrame @startTime datetime, @endTime datetime AS
BEGIN
    SELECT d.Dname AS DutyName, dd.StartTime, dd.EndTime, a.FName + ' ' + a.LName AS UserFullName, dd.UserLevel,
           a.EmployeeNumber, a.MobilePhoneNumber, a.HomePhoneNumber, a.Email
    FROM dbo.DutyDetails dd INNER JOIN dbo.Duty d ON d.Dnumber = dd.DutyId INNER JOIN dbo.Accounts a ON a.Unumber = dd.UserId
    WHERE dd.EndTime >= @startTime AND dd.StartTime <= @endTime
    ORDER BY d.Dname, dd.StartTime
END
GO
CREATE PROCEDURE dbo.stp_DutyDetails_DeleteFutureAssignmentsOfUserId @dutyId int, @userId int, @fromDate datetime AS
BEGIN
    DELETE FROM dbo.DutyDetails WHERE DutyId = @dutyId AND UserId = @userId AND StartTime >= @fromDate
END
GO
CREATE PROCEDURE dbo.stp_GetUsersListByName @name nvarchar(256), @dutyId int AS
BEGIN
    SELECT a.*, a.FName + ' ' + a.LName AS FullName FROM dbo.Accounts a
    WHERE ISNULL(a.Deleted, 0) = 0
      AND (a.FName LIKE '%' + @name + '%' OR a.LName LIKE '%' + @name + '%' OR a.Uname LIKE '%' + @name + '%')
      AND a.Unumber NOT IN (SELECT UserId FROM dbo.Duty_Users WHERE DutyId = @dutyId AND Deleted = 0)
    ORDER BY a.FName, a.LName
END
GO
CREATE PROCEDURE dbo.stp_Sites_SelectAll AS
BEGIN
    SELECT * FROM dbo.Sites ORDER BY Name
END
GO
CREATE PROCEDURE dbo.stp_TBL_Settings_SelectAll AS
BEGIN
    SELECT Name, Value FROM dbo.TBL_Settings
END
GO
CREATE PROCEDURE dbo.stp_Settings_GetLicenseKey AS
BEGIN
    SELECT Value FROM dbo.TBL_Settings WHERE Name = 'LicenseKey'
END
GO
-- Group 1: DutyDetails
CREATE PROCEDURE dbo.stp_DutyDetails_Insert @DutyId int, @UserId int, @UserLevel int, @StartTime datetime, @EndTime datetime AS
BEGIN
    INSERT INTO dbo.DutyDetails (DutyId, UserId, UserLevel, StartTime, EndTime) VALUES (@DutyId, @UserId, @UserLevel, @StartTime, @EndTime)
END
GO
CREATE PROCEDURE dbo.stp_DutyDetails_Update @ID int, @DutyId int, @UserId int, @UserLevel int, @StartTime datetime, @EndTime datetime AS
BEGIN
    UPDATE dbo.DutyDetails SET DutyId = @DutyId, UserId = @UserId, UserLevel = @UserLevel, StartTime = @StartTime, EndTime = @EndTime WHERE ID = @ID
END
GO
CREATE PROCEDURE dbo.stp_DutyDetails_Delete @ID int AS
BEGIN
    DELETE FROM dbo.DutyDetails WHERE ID = @ID
END
GO
-- Group 2: AccountDetails
CREATE PROCEDURE dbo.stp_Accounts_Insert @Uname nvarchar(256), @FName nvarchar(256), @LName nvarchar(256), @Email nvarchar(256), @Pnumber1 nvarchar(50), @Pnumber2 nvarchar(50),
    @Descp nvarchar(max), @Site int, @UserColor nvarchar(50), @HomePhoneNumber nvarchar(50), @WorkPhoneNumber nvarchar(50), @MobilePhoneNumber nvarchar(50), @Office nvarchar(256), @EmployeeNumber nvarchar(50) AS
BEGIN
    INSERT INTO dbo.Accounts (Uname, FName, LName, Email, Pnumber1, Pnumber2, Descp, Role, Deleted, Site, UserColor, HomePhoneNumber, WorkPhoneNumber, MobilePhoneNumber, Office, EmployeeNumber)
    VALUES (@Uname, @FName, @LName, @Email, @Pnumber1, @Pnumber2, @Descp, 0, 0, @Site, @UserColor, @HomePhoneNumber, @WorkPhoneNumber, @MobilePhoneNumber, @Office, @EmployeeNumber)
END
GO
CREATE PROCEDURE dbo.stp_Accounts_Update @Unumber int, @FName nvarchar(256), @LName nvarchar(256), @Email nvarchar(256), @Pnumber1 nvarchar(50), @Pnumber2 nvarchar(50),
    @Descp nvarchar(max), @Site int, @UserColor nvarchar(50), @HomePhoneNumber nvarchar(50), @WorkPhoneNumber nvarchar(50), @MobilePhoneNumber nvarchar(50), @Office nvarchar(256), @EmployeeNumber nvarchar(50) AS
BEGIN
    UPDATE dbo.Accounts SET FName = @FName, LName = @LName, Email = @Email, Pnumber1 = @Pnumber1, Pnumber2 = @Pnumber2, Descp = @Descp, Site = @Site, UserColor = @UserColor,
        HomePhoneNumber = @HomePhoneNumber, WorkPhoneNumber = @WorkPhoneNumber, MobilePhoneNumber = @MobilePhoneNumber, Office = @Office, EmployeeNumber = @EmployeeNumber
    WHERE Unumber = @Unumber
END
GO
CREATE PROCEDURE dbo.stp_Accounts_Delete @Unumber int AS
BEGIN
    UPDATE dbo.Accounts SET Deleted = 1 WHERE Unumber = @Unumber
END
GO
-- Group 3: Duty
CREATE PROCEDURE dbo.stp_Duty_Insert @Dname nvarchar(256), @Ddescp nvarchar(max), @Site int, @FollowTheSun int, @DutyTimeFramesNumber int AS
BEGIN
    INSERT INTO dbo.Duty (Dname, Ddescp, Site, FollowTheSun, DutyTimeFramesNumber) VALUES (@Dname, @Ddescp, @Site, @FollowTheSun, @DutyTimeFramesNumber)
END
GO
CREATE PROCEDURE dbo.stp_Duty_Update @Dnumber int, @Dname nvarchar(256), @Ddescp nvarchar(max), @Site int, @FollowTheSun int, @DutyTimeFramesNumber int AS
BEGIN
    UPDATE dbo.Duty SET Dname = @Dname, Ddescp = @Ddescp, Site = @Site, FollowTheSun = @FollowTheSun, DutyTimeFramesNumber = @DutyTimeFramesNumber WHERE Dnumber = @Dnumber
END
GO
CREATE PROCEDURE dbo.stp_Duty_Delete @Dnumber int AS
BEGIN
    DELETE FROM dbo.DutyDetails WHERE DutyId = @Dnumber;
    DELETE FROM dbo.Duty_Users WHERE DutyId = @Dnumber;
    DELETE FROM dbo.DutyTimeFrames WHERE DutyId = @Dnumber;
    DELETE FROM dbo.Duty WHERE Dnumber = @Dnumber;
END
GO
-- Group 4: DutyUsers
CREATE PROCEDURE dbo.stp_Duty_Users_Insert @DutyId int, @UserId int, @PermissionId int AS
BEGIN
    INSERT INTO dbo.Duty_Users (DutyId, UserId, PermissionId, Deleted) VALUES (@DutyId, @UserId, @PermissionId, 0)
END
GO
CREATE PROCEDURE dbo.stp_Duty_Users_Update @DutyId int, @UserId int, @PermissionId int, @Deleted int AS
BEGIN
    UPDATE dbo.Duty_Users SET PermissionId = @PermissionId, Deleted = @Deleted WHERE DutyId = @DutyId AND UserId = @UserId
END
GO
CREATE PROCEDURE dbo.stp_Duty_Users_Delete @DutyId int, @UserId int AS
BEGIN
    UPDATE dbo.Duty_Users SET Deleted = 1 WHERE DutyId = @DutyId AND UserId = @UserId
END
GO
-- Group 5: DutyTimeFrames
CREATE PROCEDURE dbo.stp_DutyTimeFrames_Insert @DutyId int, @TimeFrameIndex int, @StartTime datetime, @EndTime datetime AS
BEGIN
    INSERT INTO dbo.DutyTimeFrames (DutyId, TimeFrameIndex, StartTime, EndTime) VALUES (@DutyId, @TimeFrameIndex, @StartTime, @EndTime)
END
GO
CREATE PROCEDURE dbo.stp_DutyTimeFrames_Update @DutyId int, @TimeFrameIndex int, @StartTime datetime, @EndTime datetime AS
BEGIN
    UPDATE dbo.DutyTimeFrames SET StartTime = @StartTime, EndTime = @EndTime WHERE DutyId = @DutyId AND TimeFrameIndex = @TimeFrameIndex
END
GO
CREATE PROCEDURE dbo.stp_DutyTimeFrames_Delete @DutyId int, @TimeFrameIndex int AS
BEGIN
    DELETE FROM dbo.DutyTimeFrames WHERE DutyId = @DutyId AND TimeFrameIndex = @TimeFrameIndex
END
GO
-- The insert (1), update (2) and delete (3) procedures of each group and their parameters, in the order they are added.
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (1, 'dbo.stp_DutyDetails_Insert', 1, '@DutyId', 'Int32', 'DutyId');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (1, 'dbo.stp_DutyDetails_Insert', 1, '@UserId', 'Int32', 'UserId');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (1, 'dbo.stp_DutyDetails_Insert', 1, '@UserLevel', 'Int32', 'UserLevel');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (1, 'dbo.stp_DutyDetails_Insert', 1, '@StartTime', 'DateTime', 'StartTime');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (1, 'dbo.stp_DutyDetails_Insert', 1, '@EndTime', 'DateTime', 'EndTime');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (1, 'dbo.stp_DutyDetails_Update', 2, '@ID', 'Int32', 'ID');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (1, 'dbo.stp_DutyDetails_Update', 2, '@DutyId', 'Int32', 'DutyId');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (1, 'dbo.stp_DutyDetails_Update', 2, '@UserId', 'Int32', 'UserId');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (1, 'dbo.stp_DutyDetails_Update', 2, '@UserLevel', 'Int32', 'UserLevel');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (1, 'dbo.stp_DutyDetails_Update', 2, '@StartTime', 'DateTime', 'StartTime');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (1, 'dbo.stp_DutyDetails_Update', 2, '@EndTime', 'DateTime', 'EndTime');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (1, 'dbo.stp_DutyDetails_Delete', 3, '@ID', 'Int32', 'ID');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Insert', 1, '@Uname', 'String', 'Uname');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Insert', 1, '@FName', 'String', 'FName');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Insert', 1, '@LName', 'String', 'LName');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Insert', 1, '@Email', 'String', 'Email');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Insert', 1, '@Pnumber1', 'String', 'Pnumber1');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Insert', 1, '@Pnumber2', 'String', 'Pnumber2');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Insert', 1, '@Descp', 'String', 'Descp');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Insert', 1, '@Site', 'Int32', 'Site');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Insert', 1, '@UserColor', 'String', 'UserColor');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Insert', 1, '@HomePhoneNumber', 'String', 'HomePhoneNumber');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Insert', 1, '@WorkPhoneNumber', 'String', 'WorkPhoneNumber');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Insert', 1, '@MobilePhoneNumber', 'String', 'MobilePhoneNumber');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Insert', 1, '@Office', 'String', 'Office');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Insert', 1, '@EmployeeNumber', 'String', 'EmployeeNumber');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Update', 2, '@Unumber', 'Int32', 'Unumber');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Update', 2, '@FName', 'String', 'FName');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Update', 2, '@LName', 'String', 'LName');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Update', 2, '@Email', 'String', 'Email');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Update', 2, '@Pnumber1', 'String', 'Pnumber1');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Update', 2, '@Pnumber2', 'String', 'Pnumber2');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Update', 2, '@Descp', 'String', 'Descp');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Update', 2, '@Site', 'Int32', 'Site');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Update', 2, '@UserColor', 'String', 'UserColor');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Update', 2, '@HomePhoneNumber', 'String', 'HomePhoneNumber');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Update', 2, '@WorkPhoneNumber', 'String', 'WorkPhoneNumber');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Update', 2, '@MobilePhoneNumber', 'String', 'MobilePhoneNumber');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Update', 2, '@Office', 'String', 'Office');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Update', 2, '@EmployeeNumber', 'String', 'EmployeeNumber');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (2, 'dbo.stp_Accounts_Delete', 3, '@Unumber', 'Int32', 'Unumber');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (3, 'dbo.stp_Duty_Insert', 1, '@Dname', 'String', 'Dname');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (3, 'dbo.stp_Duty_Insert', 1, '@Ddescp', 'String', 'Ddescp');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (3, 'dbo.stp_Duty_Insert', 1, '@Site', 'Int32', 'Site');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (3, 'dbo.stp_Duty_Insert', 1, '@FollowTheSun', 'Int32', 'FollowTheSun');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (3, 'dbo.stp_Duty_Insert', 1, '@DutyTimeFramesNumber', 'Int32', 'DutyTimeFramesNumber');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (3, 'dbo.stp_Duty_Update', 2, '@Dnumber', 'Int32', 'Dnumber');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (3, 'dbo.stp_Duty_Update', 2, '@Dname', 'String', 'Dname');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (3, 'dbo.stp_Duty_Update', 2, '@Ddescp', 'String', 'Ddescp');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (3, 'dbo.stp_Duty_Update', 2, '@Site', 'Int32', 'Site');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (3, 'dbo.stp_Duty_Update', 2, '@FollowTheSun', 'Int32', 'FollowTheSun');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (3, 'dbo.stp_Duty_Update', 2, '@DutyTimeFramesNumber', 'Int32', 'DutyTimeFramesNumber');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (3, 'dbo.stp_Duty_Delete', 3, '@Dnumber', 'Int32', 'Dnumber');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (4, 'dbo.stp_Duty_Users_Insert', 1, '@DutyId', 'Int32', 'DutyId');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (4, 'dbo.stp_Duty_Users_Insert', 1, '@UserId', 'Int32', 'UserId');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (4, 'dbo.stp_Duty_Users_Insert', 1, '@PermissionId', 'Int32', 'PermissionId');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (4, 'dbo.stp_Duty_Users_Update', 2, '@DutyId', 'Int32', 'DutyId');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (4, 'dbo.stp_Duty_Users_Update', 2, '@UserId', 'Int32', 'UserId');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (4, 'dbo.stp_Duty_Users_Update', 2, '@PermissionId', 'Int32', 'PermissionId');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (4, 'dbo.stp_Duty_Users_Update', 2, '@Deleted', 'Int32', 'Deleted');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (4, 'dbo.stp_Duty_Users_Delete', 3, '@DutyId', 'Int32', 'DutyId');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (4, 'dbo.stp_Duty_Users_Delete', 3, '@UserId', 'Int32', 'UserId');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (5, 'dbo.stp_DutyTimeFrames_Insert', 1, '@DutyId', 'Int32', 'DutyId');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (5, 'dbo.stp_DutyTimeFrames_Insert', 1, '@TimeFrameIndex', 'Int32', 'TimeFrameIndex');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (5, 'dbo.stp_DutyTimeFrames_Insert', 1, '@StartTime', 'DateTime', 'StartTime');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (5, 'dbo.stp_DutyTimeFrames_Insert', 1, '@EndTime', 'DateTime', 'EndTime');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (5, 'dbo.stp_DutyTimeFrames_Update', 2, '@DutyId', 'Int32', 'DutyId');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (5, 'dbo.stp_DutyTimeFrames_Update', 2, '@TimeFrameIndex', 'Int32', 'TimeFrameIndex');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (5, 'dbo.stp_DutyTimeFrames_Update', 2, '@StartTime', 'DateTime', 'StartTime');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (5, 'dbo.stp_DutyTimeFrames_Update', 2, '@EndTime', 'DateTime', 'EndTime');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (5, 'dbo.stp_DutyTimeFrames_Delete', 3, '@DutyId', 'Int32', 'DutyId');
INSERT INTO dbo.TBL_StoredProcedures (GroupCode, StoredProcedureName, StoredProcedureType, ParameterName, ParameterType, SourceColumn) VALUES (5, 'dbo.stp_DutyTimeFrames_Delete', 3, '@TimeFrameIndex', 'Int32', 'TimeFrameIndex');
GO
