-- 019 briraTra: the Operations Manager module (type 12) on this machine (port 11012), polling every minute
-- (voicetype 0) the server of device "localhost" (smtpserver, its device number) in domain LAB as scomuser (password "scompass", kept encrypted as the console stores it).
INSERT INTO dbo.Modules (Mtype, Mname, Mdescp, Mip, Mport, Enabled, Monitored, Popserver, Popuser, Poppass, Smtpserver, Smtpout, Voicetype, Voicetypes, Notactive, Deleted)
SELECT 12, 'Operations Manager', 'brilaVik Operations Manager Server', CAST(MAX(Hnumber) AS nvarchar(20)), '11012', 1, 1, 'LAB', 'scomuser', '4948544E7231422B64646A393247444F51756D6657413D3D', CAST(MAX(Hnumber) AS nvarchar(20)), '1', '0', '', 0, 0
FROM dbo.Hosts WHERE Hname = 'localhost';
GO
