-- 015 miviro, the dashboard: the severities' two colours that GetInfo.LoadDashboardSeverites reads with their
-- names (Scolor1 the row's text, Scolor2 its second colour); severities are numbered from 0, as the dashboard's charts
-- count them (DashboardPage builds one bucket a severity for the keys 0 to Count - 1, and incidents open with severity 0).
ALTER TABLE dbo.severity ADD Scolor1 nvarchar(50) NULL, Scolor2 nvarchar(50) NULL;
GO
UPDATE dbo.severity SET snumber = snumber - 1;
GO
UPDATE dbo.severity SET Scolor1 = CASE snumber WHEN 0 THEN 'Black' WHEN 1 THEN 'DarkOrange' ELSE 'Red' END, Scolor2 = 'White';
GO
-- A log line's result (DetailedActiveLogsControl shows it by its ResultType: 0 text, 1 table XML, 2 a wave, base64),
-- kept as bytes, and shown through the log results view.
ALTER TABLE dbo.[log] ADD Result varbinary(max) NULL;
GO
DROP VIEW dbo.LogResultsView;
GO
CREATE VIEW dbo.LogResultsView AS
SELECT l.Number, l.Eventnumber, l.Linenumber, l.Date1, l.Time1, l.Eventtype, l.Sourcemodule, l.Emailfrom, l.Emailto, l.Emailsubject,
       l.Emailbody, l.Status, l.Targetmodule, l.Remark1, l.Rulenumber, l.Unumber, l.Ugnumber, l.Mnumber, l.Mgnumber, l.Dnumber,
       l.Showlog, l.Tmanswer, l.Waitforrespondtime, l.Object_Number, l.Incident_Number, l.Object_Type, l.Object_Name, l.WorkflowID,
       l.WorkflowName, l.BranchName, l.ActivityName, l.Site, l.ResultType, l.TagName, l.LastModify, l.RecordOrder, l.ActivityGuid,
       l.Result, a.FName, a.LName, d.Dname, m.Mname, g.Ugname, l.Number AS Expr1
FROM dbo.[log] l
     LEFT OUTER JOIN dbo.Accounts a ON a.Unumber = l.Unumber
     LEFT OUTER JOIN dbo.Duty d ON d.Dnumber = l.Dnumber
     LEFT OUTER JOIN dbo.Modules m ON m.Mnumber = l.Targetmodule
     LEFT OUTER JOIN dbo.Users_Groups g ON g.Ugnumber = l.Ugnumber
GO
