-- 015 miviro, the dashboard (issue 9): the severities' two colours that GetInfo.LoadDashboardSeverites reads with their
-- names (Scolor1 the row's text, Scolor2 its second colour); severities are numbered from 0, as the dashboard's charts
-- count them (DashboardPage builds one bucket a severity for the keys 0 to Count - 1, and incidents open with severity 0).
ALTER TABLE dbo.severity ADD Scolor1 nvarchar(50) NULL, Scolor2 nvarchar(50) NULL;
GO
UPDATE dbo.severity SET snumber = snumber - 1;
GO
UPDATE dbo.severity SET Scolor1 = CASE snumber WHEN 0 THEN 'Black' WHEN 1 THEN 'DarkOrange' ELSE 'Red' END, Scolor2 = 'White';
GO
