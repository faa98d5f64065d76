-- 015 miviro (the console): the dashboard's default layout for account 1, which every user without a layout of
-- his own is shown (DashboardPage.LoadColumnsDetails): the rows Dashboard_settings writes when it resets a layout.
-- The layout's "WF" column is the incident's workflow state, which the incidents view gets here.
DROP VIEW dbo.IncidentsView;
GO
CREATE VIEW dbo.IncidentsView AS
SELECT i.Number, i.DateOpen, i.Eventnumber, i.Theevent, i.Severity, i.State1, i.Last_update_date, i.IsProblem, i.TTRAVG,
       i.Object_Name, i.Class_Name, i.Object_Type, i.Site, i.CurrentHistoryID,
       (SELECT MAX(r.Number) FROM dbo.TBL_Remarks r WHERE r.HistoryID = i.CurrentHistoryID) AS RemarkNumber,
       (SELECT MAX(w.workflowstate) FROM dbo.workflowmanager w WHERE w.IncidentNumber = i.Number) AS WorkflowState
FROM dbo.Incidents i
GO
INSERT INTO dbo.TBL_TableColumns (UserNumber, DisplayName, [Position], [Size], Hidden, [Filter], DBField, [Sort], CustomFieldRecordNumber) VALUES
 (1, 'IncidentNumber', 1, 0, 1, 0, 'Number', 1, 0),
 (1, 'EventNumber', 2, 0, 1, 0, 'Eventnumber', 1, 0),
 (1, 'State', 3, 37, 0, 1, 'State1', 1, 0),
 (1, 'Opened', 4, 160, 1, 1, 'DateOpen', 1, 0),
 (1, 'Last Update', 5, 160, 0, 1, 'Last_update_date', 1, 0),
 (1, 'Type', 6, 37, 0, 1, 'Object_Type', 1, 0),
 (1, 'Name', 7, 120, 0, 1, 'Object_Name', 1, 0),
 (1, 'Classification', 8, 120, 0, 1, 'Class_Name', 1, 0),
 (1, 'Event', 9, -1, 0, 1, 'Theevent', 1, 0),
 (1, 'WF', 10, 37, 0, 0, 'WorkflowState', 1, 0),
 (1, 'Assign', 11, 130, 0, 1, 'Assignment', 1, 0),
 (1, 'RK', 12, 37, 0, 0, 'RemarkNumber', 1, 0),
 (1, 'MTTR', 13, 120, 0, 1, 'TTRAVG', 1, 0),
 (1, 'Severity', 14, 120, 1, 1, 'Severity', 1, 0),
 (1, 'Site', 15, 120, 1, 1, 'Site', 1, 0);
GO
INSERT INTO dbo.TBL_Dashboard_Settings (UserNumber, [Name], [Value]) VALUES (1, 'DashboardSettings', ''), (1, 'ButtonPanelView', '1'), (1, 'ViewAllIncidents', '0');
GO
-- The workflow tree's two built-in folders (MainManagement.LoadWorkflowDesignerTree; the templates dialog copies
-- "Workflows\Best Practices").
INSERT INTO dbo.TBL_WorkflowFolders ([Name], KeyPath) VALUES ('Best Practices', 'Workflows\Best Practices'), ('Snippets', 'Workflows\Snippets');
GO
-- The incident window's instances (IncidentManagemenet.LoadInstancesTable): each event's state, text and parent event.
ALTER TABLE dbo.Incidents_Logs ADD State int NULL, EventText nvarchar(max) NULL, ParentEventNumber nvarchar(50) NULL;
GO
-- A logged event's row also carries the name its event origin shows (GetInfo.LoadEventNames reads ID and Name;
-- TBL_EventLog.EventOrigin is that ID).
ALTER TABLE dbo.TBL_LogEvents ADD [Name] nvarchar(max) NULL;
GO
