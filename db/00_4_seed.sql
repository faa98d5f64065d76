-- The product database: the rows the programs need to start.
INSERT INTO dbo.Accounts (Uname, FName, LName, Email, Pnumber1, Pnumber2, Descp, Role, Password1, Deleted, Modulenumber, Getalerts, Site, DashboardMode, Office, SMSLength)
VALUES ('Admin', 'Admin', '', '', '', '', 'Administrator', 1, '', 0, 1, 0, 0, 0, '', 0);
-- The default site is number 0, active (status 0), under the name the console accepts for site 0, in a zone
-- of UTC's time that the site dialog's list (this system's zones) holds.
SET IDENTITY_INSERT dbo.Sites ON;
INSERT INTO dbo.Sites (Number, [Name], [Description], Status, TimeZone) VALUES (0, 'Default Site', 'Default site', 0, 'Africa/Abidjan');
SET IDENTITY_INSERT dbo.Sites OFF;
-- The platforms the device dialog offers, numbered as it numbers them (Windows 0, Unix 1).
SET IDENTITY_INSERT dbo.TBL_OperatingSystems ON;
INSERT INTO dbo.TBL_OperatingSystems (ID, OSName) VALUES (0, 'Windows'), (1, 'Unix');
SET IDENTITY_INSERT dbo.TBL_OperatingSystems OFF;
INSERT INTO dbo.settings (Settings_level, AlertWithSolution, EmailCurrentEscalation, EmailFutureEscalation, EmailPreviousEscalation, SMSCurrentEscalation, VoiceCurrentEscalation,
    IncidentsRefresh, EmailRespondRequired, Services, enable_sut_logs, AlertTimes, AlertMinutes, AlertSuccess, AlertMax, AlertIfResponded, AlertAllReceptions, SolutionRequest, ResetAfter, ResetAfterMinutes)
VALUES (1, 0, 1, 0, 0, 1, 1, 0, 0, 1, 0, 3, 5, 1, 3, 0, 0, 0, 0, 60);
INSERT INTO dbo.severity (sname) VALUES ('Information');
INSERT INTO dbo.severity (sname) VALUES ('Warning');
INSERT INTO dbo.severity (sname) VALUES ('Critical');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ReloadSettings', '0');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ShowTutorialsWindow', '0');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('OnlineHelpURL', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('OnlineTutorials', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('SupportLink', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('CheckForUpdates', '0');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('Page', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('DashboardSettings', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('VoiceNumber', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('SelectVoice', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('VoiceSpeed', '0');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('VoiceVolume', '100');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ServerMaxAlert', '10');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ServerUpTime', '60');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ServerReportUpTime', '60');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ServerUpMsg', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ServerDownMsg', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ModuleUpTime', '60');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ModuleUpMsg', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ModuleDownMsg', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('UpdatePhoneNumber', '0');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('UpdatePhoneNumberType', '0');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('UpdateSMSNumber', '0');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('DefaultWExecutionDomain', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('DefaultWExecutionUserName', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('DefaultWExecutionPassword', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('DefaultUExecutionUserName', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('DefaultUExecutionPassword', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ReportServerUrl', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ReportServerInstance', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ReportServerDomain', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ReportServerUser', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ReportServerPassword', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('eyeShareReportServerBaseUrl', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ralroVikBaseUrl', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ActiveDirectoryAuthentication', '0');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ActiveDirectoryConnectionStatus', '0');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ActiveDirectoryServerIP', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ActiveDirectoryDomain', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ActiveDirectoryAdministrator', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ActiveDirectoryPassword', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ActiveDirectoryRestriction', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ActiveDirectoryGroups', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ActiveDirectoryOus', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ActiveDirectoryImport', '0');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ActiveDirectoryImportEvery', '0');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ActiveDirectoryImportTime', '');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ActiveDirectoryImportEmail', '0');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ActiveDirectoryImportDescription', '0');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ActiveDirectoryImportHomePhone', '0');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ActiveDirectoryImportMobile', '0');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ActiveDirectoryImportOffice', '0');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ActiveDirectoryImportOfficePhone', '0');
INSERT INTO dbo.TBL_Settings ([Name], [Value]) VALUES ('ActiveDirectoryEmployeeNumber', '0');
GO
