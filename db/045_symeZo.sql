-- 045 symeZo: the queue server module (type 13) on this machine (port 11009): IBM MQ (voicetype 0) queue
-- manager QM1 on device "localhost" (smtpserver, its device number), channel SYSTEM.DEF.SVRCONN, in queue
-- IN.Q, out queue OUT.Q.
INSERT INTO dbo.Modules (Mtype, Mname, Mdescp, Mip, Mport, Enabled, Monitored, Popserver, Popuser, Smtpserver, Smtpout, Voicetype, Voicetypes, Notactive, Deleted)
SELECT 13, 'Queue Server', 'brilaVik MQ Server', CAST(MAX(Hnumber) AS nvarchar(20)), '11009', 1, 1, 'QM1', 'IN.Q', CAST(MAX(Hnumber) AS nvarchar(20)), 'SYSTEM.DEF.SVRCONN', '0', 'OUT.Q', 0, 0
FROM dbo.Hosts WHERE Hname = 'localhost';
GO
