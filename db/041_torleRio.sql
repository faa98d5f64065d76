-- 041 torleRio: the SMS module on this machine (port 11041), its modem on port "3" (stubs/Modem).
INSERT INTO dbo.Modules (Mtype, Mname, Mdescp, Mip, Mport, Enabled, Monitored, Smscom, Notactive, Deleted)
SELECT 2, 'SMS Server', 'brilaVik SMS Server', CAST(MAX(Hnumber) AS nvarchar(20)), '11041', 1, 1, '3,9600,8,None,1', 0, 0
FROM dbo.Hosts WHERE Hname = 'localhost';
GO
