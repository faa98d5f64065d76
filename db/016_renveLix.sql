-- 016 renveLix: the e-mail module on this machine (port 11001), reading and sending through the mail
-- server of stubs/MailServer (POP3 user brilavik, its password in plain text: the engine stand-in hands it on as it is when it does not decode).
INSERT INTO dbo.Hosts (Hname, Hdescription, Deleted, DeviceType, IPAddress) VALUES ('localhost', 'This machine', 0, 0, '127.0.0.1');
GO
INSERT INTO dbo.Modules (Mtype, Mname, Mdescp, Mip, Mport, Enabled, Monitored, Popserver, Popuser, Poppass, Smtpserver, Smtpout, Notactive, Deleted)
SELECT 1, 'Email Server', 'brilaVik Email Server', CAST(MAX(Hnumber) AS nvarchar(20)), '11001', 1, 1, '127.0.0.1', 'brilavik', 'brilavik', '127.0.0.1', 'brilavik@localhost', 0, 0
FROM dbo.Hosts WHERE Hname = 'localhost';
GO
