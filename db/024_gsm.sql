-- The GSM duty site (024): a duty's members come with their permission on that duty (Duty_Users.PermissionId),
-- which the site reads from the Accounts rows to tell the duty's supervisor from its members.
ALTER PROCEDURE dbo.stp_FillDutyDataByDutyId @dutyId int AS
BEGIN
    SELECT a.*, s.Name AS SiteName, s.Status AS SiteStatus, s.TimeZone AS ZoneName, s.TimeZone AS ZoneTime, a.FName + ' ' + a.LName AS FullName, du.PermissionId
    FROM dbo.Accounts a INNER JOIN dbo.Duty_Users du ON du.UserId = a.Unumber AND du.DutyId = @dutyId AND du.Deleted = 0
         LEFT OUTER JOIN dbo.Sites s ON s.Number = a.Site;
    SELECT * FROM dbo.Duty WHERE Dnumber = @dutyId;
    SELECT * FROM dbo.DutyDetails WHERE DutyId = @dutyId ORDER BY StartTime;
    SELECT * FROM dbo.Duty_Users WHERE DutyId = @dutyId AND Deleted = 0;
    SELECT * FROM dbo.DutyTimeFrames WHERE DutyId = @dutyId ORDER BY TimeFrameIndex;
END
GO

-- A fresh install has no directory connected, and the console then sets sign-in to its own hash ("eyeShare",
-- SettingsControl's disablebuttons), one of the methods the sites' Login pages check.
UPDATE dbo.TBL_Settings SET [Value] = 'eyeShare' WHERE [Name] = 'ActiveDirectoryAuthentication';

-- The profile page lists the signed-in user and, for a duty's supervisor, the members of the duties it
-- supervises (the user's own row must be among them).
ALTER PROCEDURE dbo.stp_GetSupervisorUsers @userId nvarchar(20) AS
BEGIN
    SELECT a.*, s.Name AS SiteName, s.Status AS SiteStatus, s.TimeZone AS ZoneName, s.TimeZone AS ZoneTime, a.FName + ' ' + a.LName AS FullName
    FROM dbo.Accounts a LEFT OUTER JOIN dbo.Sites s ON s.Number = a.Site
    WHERE a.Unumber = CAST(@userId AS int)
       OR a.Unumber IN (SELECT m.UserId FROM dbo.Duty_Users m INNER JOIN dbo.Duty_Users sup ON sup.DutyId = m.DutyId
                        WHERE sup.UserId = CAST(@userId AS int) AND sup.PermissionId = 1 AND sup.Deleted = 0 AND m.Deleted = 0)
END
GO
