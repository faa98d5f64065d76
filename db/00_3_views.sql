-- The product database: the views the console's grids and 038 read.
CREATE VIEW dbo.IncidentsView AS
SELECT i.Number, i.DateOpen, i.Eventnumber, i.Theevent, i.Severity, i.State1, i.Last_update_date, i.IsProblem, i.TTRAVG,
       i.Object_Name, i.Class_Name, i.Object_Type, i.Site, i.CurrentHistoryID,
       (SELECT MAX(r.Number) FROM dbo.TBL_Remarks r WHERE r.HistoryID = i.CurrentHistoryID) AS RemarkNumber
FROM dbo.Incidents i
GO
CREATE VIEW dbo.LogsView AS
SELECT e.ID, e.EventNumber, e.[Date], e.SourceModule, e.[Source], e.Destination, e.Subject, e.Body, e.EventOrigin, e.DeviceName,
       e.ShowLog, e.Site, e.WorkflowName, le.EventNumber AS LogEventNumber, le.LogsCategoryID, le.WorkflowEventNumber,
       (SELECT MAX(w.workflowstate) FROM dbo.workflowmanager w WHERE w.EventNumber = le.WorkflowEventNumber) AS WorkFlowState
FROM dbo.TBL_EventLog e LEFT OUTER JOIN dbo.TBL_LogEvents le ON le.EventNumber = e.EventNumber
GO
CREATE VIEW dbo.LogResultsView AS
SELECT l.Number, l.Eventnumber, l.Linenumber, l.Date1, l.Time1, l.Eventtype, l.Sourcemodule, l.Emailfrom, l.Emailto, l.Emailsubject,
       l.Emailbody, l.Status, l.Targetmodule, l.Remark1, l.Rulenumber, l.Unumber, l.Ugnumber, l.Mnumber, l.Mgnumber, l.Dnumber,
       l.Showlog, l.Tmanswer, l.Waitforrespondtime, l.Object_Number, l.Incident_Number, l.Object_Type, l.Object_Name, l.WorkflowID,
       l.WorkflowName, l.BranchName, l.ActivityName, l.Site, l.ResultType, l.TagName, l.LastModify, l.RecordOrder, l.ActivityGuid,
       CAST(NULL AS varbinary(max)) AS Result, a.FName, a.LName, d.Dname, m.Mname, g.Ugname, l.Number AS Expr1
FROM dbo.[log] l
     LEFT OUTER JOIN dbo.Accounts a ON a.Unumber = l.Unumber
     LEFT OUTER JOIN dbo.Duty d ON d.Dnumber = l.Dnumber
     LEFT OUTER JOIN dbo.Modules m ON m.Mnumber = l.Targetmodule
     LEFT OUTER JOIN dbo.Users_Groups g ON g.Ugnumber = l.Ugnumber
GO
CREATE VIEW dbo.SchedulerView AS
SELECT s.Number, s.Name, s.Description, p.Name AS PName, s.State, s.Status, s.NextRun, s.ValidityStartDateTime, s.ValidityEndDateTime,
       s.PerformType, s.StartActionDateTime, s.Daily, s.Weeks, s.Weekdays, s.Months, s.MonthDay, s.MonthType, s.MonthDayName,
       s.DeleteSchedule, s.StopSchedule, s.StopScheduleHours, s.StopScheduleMinutes, s.MonthRadio, s.Hourly, s.Eventnumber,
       s.ExpiredTime, s.TimeZone, s.[Log], s.Enabled,
       (SELECT MAX(w.workflowstate) FROM dbo.workflowmanager w WHERE w.EventNumber = s.Eventnumber) AS WorkFlowState
FROM dbo.SchedulePlans s LEFT OUTER JOIN dbo.Plans p ON p.Pnumber = s.PNumber
GO
