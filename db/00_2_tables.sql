-- The product database: the tables that only the console's own SQL, the services and the web sites use.
CREATE TABLE dbo.settings (
    number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Settings_level int NULL,
    AlertWithSolution int NULL,
    EmailCurrentEscalation int NULL,
    EmailFutureEscalation int NULL,
    EmailPreviousEscalation int NULL,
    SMSCurrentEscalation int NULL,
    VoiceCurrentEscalation int NULL,
    IncidentsRefresh int NULL,
    Services int NULL,
    enable_sut_logs int NULL,
    AlertTimes int NULL,
    AlertMinutes int NULL,
    AlertSuccess int NULL,
    AlertMax int NULL,
    AlertIfResponded int NULL,
    AlertAllReceptions int NULL,
    SolutionRequest int NULL,
    ResetAfter int NULL,
    ResetAfterMinutes int NULL,
    -- the console's settings screen reads EmailRespondRequired by position (column 46)
    Setting20 int NULL,
    Setting21 int NULL,
    Setting22 int NULL,
    Setting23 int NULL,
    Setting24 int NULL,
    Setting25 int NULL,
    Setting26 int NULL,
    Setting27 int NULL,
    Setting28 int NULL,
    Setting29 int NULL,
    Setting30 int NULL,
    Setting31 int NULL,
    Setting32 int NULL,
    Setting33 int NULL,
    Setting34 int NULL,
    Setting35 int NULL,
    Setting36 int NULL,
    Setting37 int NULL,
    Setting38 int NULL,
    Setting39 int NULL,
    Setting40 int NULL,
    Setting41 int NULL,
    Setting42 int NULL,
    Setting43 int NULL,
    Setting44 int NULL,
    Setting45 int NULL,
    EmailRespondRequired int NULL
);
GO
CREATE TABLE dbo.TBL_Settings (
    [Name] nvarchar(100) NOT NULL PRIMARY KEY,
    [Value] nvarchar(max) NULL
);
GO
CREATE TABLE dbo.severity (
    snumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    sname nvarchar(100) NULL
);
GO
CREATE TABLE dbo.modules_groups (
    mgnumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    mgname nvarchar(max) NULL,
    mgdescp nvarchar(max) NULL
);
GO
CREATE TABLE dbo.workflowmanager (
    WorkflowID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    IncidentNumber int NULL,
    EventNumber nvarchar(50) NULL,
    workflowstate int NULL
);
GO
CREATE TABLE dbo.ExecutionLog (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Commandnumber int NULL,
    Eventnumber nvarchar(50) NULL,
    [Date] datetime NULL,
    Result nvarchar(max) NULL
);
GO
CREATE TABLE dbo.TBL_Incidents_History (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    IncidentNumber int NULL,
    DateOpen datetime NULL,
    DateClose datetime NULL,
    TTR int NULL
);
GO
CREATE TABLE dbo.Incidents_Logs (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    HistoryID int NULL,
    IncidentNumber int NULL,
    Eventnumber nvarchar(50) NULL,
    DateOpen datetime NULL,
    Message nvarchar(max) NULL,
    Severity int NULL,
    runworkflow int NULL
);
GO
CREATE TABLE dbo.TBL_Services_Logs (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    HistoryID int NULL,
    DateOpen datetime NULL,
    Message nvarchar(max) NULL,
    State int NULL,
    IncidentState int NULL,
    IncidentNumber int NULL,
    IncidentEvent nvarchar(max) NULL,
    EventNumber nvarchar(50) NULL
);
GO
CREATE TABLE dbo.TBL_Remarks (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    HistoryID int NULL,
    DateOpen datetime NULL,
    UserName nvarchar(max) NULL,
    Message nvarchar(max) NULL
);
GO
CREATE TABLE dbo.TBL_IncidentsData (
    InstanceID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    IncidentNumber int NULL,
    ParameterType int NULL,
    [Value] nvarchar(max) NULL
);
GO
CREATE TABLE dbo.TBL_LogEvents (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    EventNumber nvarchar(32) NULL,
    LogsCategoryID int NULL,
    WorkflowEventNumber nvarchar(50) NULL
);
GO
CREATE TABLE dbo.TBL_LogsCategories (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Name] nvarchar(max) NULL,
    KeyPath nvarchar(max) NULL
);
GO
CREATE TABLE dbo.TBL_WorkflowFolders (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Name] nvarchar(max) NULL,
    KeyPath nvarchar(max) NULL
);
GO
CREATE TABLE dbo.TBL_OperatingSystems (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    OSName nvarchar(100) NULL
);
GO
CREATE TABLE dbo.TBL_CodeActivities (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    WorkflowId int NULL,
    ActivityName nvarchar(max) NULL,
    CompiledAssemblyId int NULL
);
GO
CREATE TABLE dbo.TBL_ReportSyncInfo (
    ReportFullPath nvarchar(450) NOT NULL PRIMARY KEY,
    MetaDataDate datetime NULL,
    ScriptsDate datetime NULL,
    ReportDate datetime NULL
);
GO
