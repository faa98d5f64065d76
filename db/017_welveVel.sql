-- 017 welveVel: the remote-execution module (executor, type 10) on this machine (port 11006).
INSERT INTO dbo.Modules (Mtype, Mname, Mdescp, Mip, Mport, Enabled, Monitored, Notactive, Deleted)
SELECT 10, 'Executor', 'brilaVik Execute Server', CAST(MAX(Hnumber) AS nvarchar(20)), '11006', 1, 0, 0, 0
FROM dbo.Hosts WHERE Hname = 'localhost';
GO
