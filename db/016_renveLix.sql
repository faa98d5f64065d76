-- 016 renveLix: the e-mail module on this machine (port 11001), reading and sending through the mail
-- server of stubs/MailServer (POP3 user brilavik, its password "brilavik" kept encrypted as the console's module dialog stores it; the engine stand-in decodes it).
INSERT INTO dbo.Hosts (Hname, Hdescription, Deleted, DeviceType, IPAddress, [Site], Platform) VALUES ('localhost', 'This machine', 0, 0, '127.0.0.1', 0, '0');
GO
INSERT INTO dbo.Modules (Mtype, Mname, Mdescp, Mip, Mport, Enabled, Monitored, Popserver, Popuser, Poppass, Smtpserver, Smtpout, Notactive, Deleted)
SELECT 1, 'Email Server', 'brilaVik Email Server', CAST(MAX(Hnumber) AS nvarchar(20)), '11001', 1, 1, '127.0.0.1', 'brilavik', '766C624764513138537972777A5456636C324F512B673D3D', '127.0.0.1', 'brilavik@localhost', 0, 0
FROM dbo.Hosts WHERE Hname = 'localhost';
GO
