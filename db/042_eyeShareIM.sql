-- 042 eyeShareIM: the IM client on this machine (port 11008), type 4 as the console's Assign To names the IM
-- channel; the engine sends it what the console's "brilaVik IM" messages (999994).
INSERT INTO dbo.Modules (Mtype, Mname, Mdescp, Mip, Mport, Enabled, Monitored, Notactive, Deleted)
SELECT 4, 'IM', 'eyeShare IM', CAST(MAX(Hnumber) AS nvarchar(20)), '11008', 1, 0, 0, 0
FROM dbo.Hosts WHERE Hname = 'localhost';
GO
