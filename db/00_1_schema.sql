-- The product database: the tables of the console and its data layer (038 maps them; columns in the order the code reads them).

CREATE TABLE dbo.Classifications_type (
    Cnumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    cname nvarchar(max) NULL,
    [Description] nvarchar(max) NULL,
    Severity int NULL,
    Deleted int NULL,
    IsEventNumber int NULL,
    IncidentNumber int NULL
);
GO

CREATE TABLE dbo.TBL_Dashboard_Settings (
    number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    UserNumber int NULL,
    [Name] nvarchar(max) NULL,
    [Value] nvarchar(max) NULL
);
GO

CREATE TABLE dbo.TBL_TableColumns (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    UserNumber int NULL,
    DisplayName nvarchar(max) NULL,
    [Position] int NULL,
    [Size] int NULL,
    [Filter] int NULL,
    Hidden int NULL,
    DBField nvarchar(max) NULL,
    [Sort] int NULL,
    CustomFieldRecordNumber int NULL
);
GO

CREATE TABLE dbo.Duty (
    Dnumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Dname nvarchar(max) NULL,
    Ddescp nvarchar(max) NULL,
    [Site] int NULL,
    DutyTimeFramesNumber int NULL,
    FollowTheSun int NULL,
    DefaultUserType int NULL,
    ObjectNumber int NULL,
    UseWhenShiftMissing int NULL,
    AlwaysUseThisContact int NULL
);
GO

CREATE TABLE dbo.Duty_Users (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    DutyId int NULL,
    UserId int NULL,
    PermissionId int NULL,
    Deleted int NOT NULL
);
GO

CREATE TABLE dbo.[log] (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Eventnumber nvarchar(32) NULL,
    Linenumber int NULL,
    Date1 datetime NULL,
    Time1 datetime NULL,
    Eventtype int NULL,
    Sourcemodule int NULL,
    Emailfrom nvarchar(max) NULL,
    Emailto nvarchar(max) NULL,
    Emailsubject nvarchar(max) NULL,
    Emailbody nvarchar(max) NULL,
    [Status] int NULL,
    Targetmodule int NULL,
    Remark1 nvarchar(max) NULL,
    Rulenumber nvarchar(max) NULL,
    Unumber int NULL,
    Ugnumber int NULL,
    Mnumber int NULL,
    Mgnumber int NULL,
    Dnumber int NULL,
    Showlog int NULL,
    Tmanswer nvarchar(max) NULL,
    Waitforrespondtime nvarchar(max) NULL,
    Object_Number int NULL,
    Incident_Number int NULL,
    Object_Type int NULL,
    Object_Name nvarchar(max) NULL,
    WorkflowID int NULL,
    WorkflowName nvarchar(max) NULL,
    BranchName nvarchar(max) NULL,
    ActivityName nvarchar(max) NULL,
    [Site] int NULL,
    ResultType int NULL,
    TagName nvarchar(max) NULL,
    LastModify datetime NULL,
    RecordOrder int NULL,
    ActivityGuid nvarchar(100) NULL
);
GO

CREATE TABLE dbo.TBL_Parameters_Sources (
    number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Pnumber int NULL,
    Snumber int NULL,
    Otype int NULL,
    Part int NULL
);
GO

CREATE TABLE dbo.TBL_ScheduleCategories_Relation (
    ScheduleNumber int NOT NULL,
    CategoryID int NOT NULL,
    PRIMARY KEY (ScheduleNumber, CategoryID)
);
GO

CREATE TABLE dbo.Accounts (
    Unumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Uname nvarchar(max) NULL,
    FName nvarchar(max) NULL,
    LName nvarchar(max) NULL,
    Email nvarchar(max) NULL,
    Pnumber1 nvarchar(max) NULL,
    Pnumber2 nvarchar(max) NULL,
    Descp nvarchar(max) NULL,
    [Role] int NULL,
    Password1 nvarchar(max) NULL,
    Deleted int NULL,
    Allowsmsgw int NULL,
    Skypeuser nvarchar(max) NULL,
    Msnuser nvarchar(max) NULL,
    Icquser nvarchar(max) NULL,
    Aoluser nvarchar(max) NULL,
    Modulenumber int NULL,
    Getalerts int NULL,
    CurrentTAG int NULL,
    TagReset int NULL,
    SMSLength int NULL,
    [Site] int NULL,
    DashboardMode int NULL,
    UserColor nvarchar(max) NULL,
    SitesInCycleRotation int NULL,
    SecondsPauseCycle int NULL,
    TableRowsMultiSitePage int NULL,
    TableRowsDefaultPage int NULL,
    ActiveDirectoryID nvarchar(max) NULL,
    HomePhoneNumber nvarchar(max) NULL,
    WorkPhoneNumber nvarchar(max) NULL,
    MobilePhoneNumber nvarchar(max) NULL,
    Office nvarchar(max) NULL,
    ListenerClientIP nvarchar(max) NULL,
    EmployeeNumber nvarchar(max) NULL,
    ActiveDirectoryUpdate nvarchar(max) NULL
);
GO

CREATE TABLE dbo.Rules (
    Rnumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Ronumber int NULL,
    Rname nvarchar(max) NULL,
    Rdescp nvarchar(max) NULL,
    Enabled int NULL,
    Lastrule int NULL,
    Sdate datetime NULL,
    Edate datetime NULL,
    Stime datetime NULL,
    Etime datetime NULL,
    [Days] nvarchar(max) NULL,
    Drop1 int NULL,
    Scheduled int NULL,
    Logs int NULL,
    Sdtime datetime NULL,
    Edtime datetime NULL,
    Templ int NULL,
    Severity int NULL,
    DateCreated datetime NULL,
    DateModified datetime NULL,
    DateCreatedUser int NULL,
    DateModifiedUser int NULL
);
GO

CREATE TABLE dbo.DutyDetails (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    DutyId int NOT NULL,
    UserId int NOT NULL,
    UserLevel int NULL,
    StartTime datetime NULL,
    EndTime datetime NULL
);
GO

CREATE TABLE dbo.DutyTimeFrames (
    ID int IDENTITY(1,1) NOT NULL,
    DutyId int NOT NULL,
    TimeFrameIndex int NOT NULL,
    StartTime datetime NOT NULL,
    EndTime datetime NOT NULL,
    PRIMARY KEY (DutyId, TimeFrameIndex)
);
GO

CREATE TABLE dbo.TBL_RulesConditionsCategories_Relation (
    RuleConditionNumber int NOT NULL,
    CategoryID int NOT NULL,
    PRIMARY KEY (RuleConditionNumber, CategoryID)
);
GO

CREATE TABLE dbo.Plans (
    Pnumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Name] nvarchar(max) NULL,
    [Description] nvarchar(max) NULL,
    Xoml nvarchar(max) NULL,
    XomlStatus int NULL,
    Details nvarchar(max) NULL,
    DateCreated datetime NULL,
    DateModified datetime NULL,
    DateCreatedUser int NULL,
    DateModifiedUser int NULL,
    DateLic nvarchar(max) NULL,
    WorkflowType int NULL,
    WorkflowFolderID int NULL
);
GO

CREATE TABLE dbo.Solutions (
    Snumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Sname nvarchar(max) NULL,
    Date_Open datetime NULL,
    Date_Modify datetime NULL,
    Unumber_Author int NULL,
    Unumber_Modify int NULL,
    Shortdesc nvarchar(max) NULL,
    Longdesc nvarchar(max) NULL,
    [State] int NULL
);
GO

CREATE TABLE dbo.TBL_Incidents_Solutions (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    SolutionNumber int NULL,
    [Type] int NULL,
    ObjectNumber int NULL,
    [Rank] int NULL
);
GO

CREATE TABLE dbo.Hosts (
    Hnumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Hname nvarchar(max) NULL,
    Hdescription nvarchar(max) NULL,
    Adminu nvarchar(max) NULL,
    Adminp nvarchar(max) NULL,
    Deleted int NULL,
    DeviceType int NULL,
    [Site] int NULL,
    IPAddress nvarchar(max) NULL,
    Platform nvarchar(max) NULL
);
GO

CREATE TABLE dbo.TBL_WebServices (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Name] nvarchar(128) NOT NULL,
    [Description] nvarchar(1024) NULL,
    Url nvarchar(128) NOT NULL,
    Username nvarchar(128) NULL,
    Password nvarchar(500) NULL,
    ProtocolName nvarchar(32) NOT NULL,
    ServiceClassName nvarchar(100) NOT NULL,
    ServiceMethodName nvarchar(100) NOT NULL,
    ParamsString nvarchar(4000) NULL,
    OutputType nvarchar(50) NULL,
    CompiledAssemblyAsString nvarchar(max) NOT NULL
);
GO

CREATE TABLE dbo.TimeFrames (
    tnumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Name] nvarchar(max) NULL,
    [Description] nvarchar(max) NULL,
    Sdate datetime NULL,
    Edate datetime NULL,
    [Days] nvarchar(max) NULL,
    Stime datetime NULL,
    Etime datetime NULL,
    TimeZone nvarchar(100) NULL
);
GO

CREATE TABLE dbo.TBL_Problems (
    pnumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    IncidentNumber int NULL,
    [Name] nvarchar(max) NULL,
    [Description] nvarchar(max) NULL,
    CriticalMessage nvarchar(max) NULL,
    WarningMessage nvarchar(max) NULL,
    RecoveryMessage nvarchar(max) NULL,
    TimeFrame int NULL,
    CriticalMin int NULL,
    CriticalPer int NULL,
    RecoveryPer int NULL
);
GO

CREATE TABLE dbo.Parameters (
    pnumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Name] nvarchar(max) NULL,
    [Description] nvarchar(max) NULL,
    Onumber int NULL,
    PDownValue nvarchar(max) NULL,
    PWarningValue nvarchar(max) NULL,
    PUpValue nvarchar(max) NULL,
    Indicator nvarchar(max) NULL,
    Template nvarchar(max) NULL,
    CreateIncident int NULL,
    TestSubject nvarchar(max) NULL,
    TestMessage nvarchar(max) NULL,
    [Status] int NULL,
    [Language] nvarchar(max) NULL,
    Enabled int NULL
);
GO

CREATE TABLE dbo.SchedulePlans (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Name] nvarchar(max) NULL,
    [Description] nvarchar(max) NULL,
    PNumber int NULL,
    [State] int NULL,
    [Status] int NULL,
    NextRun datetime NULL,
    ValidityStartDateTime datetime NULL,
    ValidityEndDateTime datetime NULL,
    PerformType int NULL,
    StartActionDateTime datetime NULL,
    Daily int NULL,
    Weeks int NULL,
    Weekdays nvarchar(max) NULL,
    Months nvarchar(max) NULL,
    MonthDay int NULL,
    MonthType int NULL,
    MonthDayName int NULL,
    DeleteSchedule int NULL,
    StopSchedule int NULL,
    StopScheduleHours int NULL,
    StopScheduleMinutes int NULL,
    MonthRadio int NULL,
    Hourly int NULL,
    Eventnumber nvarchar(max) NULL,
    ExpiredTime datetime NULL,
    TimeZone nvarchar(100) NULL,
    [Log] int NULL,
    Enabled int NULL,
    WeeklyType int NULL,
    WeeklyEndTime datetime NULL,
    WeeklyMinutes int NULL
);
GO

CREATE TABLE dbo.Sites (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Name] nvarchar(max) NULL,
    [Description] nvarchar(max) NULL,
    [Status] int NULL,
    TimeZone nvarchar(100) NULL
);
GO

CREATE TABLE dbo.SitePrefix (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    SiteNumber int NULL,
    PrefixType int NULL,
    Prefix nvarchar(max) NULL
);
GO

CREATE TABLE dbo.SitesOrder (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    SiteNumber int NULL,
    UserNumber int NULL
);
GO

CREATE TABLE dbo.TBL_EventLog (
    ID int IDENTITY(1,1) NOT NULL,
    EventNumber nvarchar(32) NOT NULL,
    [Date] datetime NULL,
    SourceModule int NULL,
    [Source] nvarchar(100) NULL,
    Destination nvarchar(100) NULL,
    Subject nvarchar(max) NULL,
    Body nvarchar(max) NULL,
    EventOrigin int NULL,
    DeviceName nvarchar(100) NULL,
    ShowLog int NULL,
    [Site] int NULL,
    WorkflowName nvarchar(100) NULL,
    PRIMARY KEY (EventNumber)
);
GO

CREATE TABLE dbo.TBL_IncidentAssign (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    IncidentNumber int NULL,
    WorkflowNumber int NULL,
    EventNumber nvarchar(max) NULL,
    UserNumber int NULL,
    GroupNumber int NULL,
    [Status] int NULL
);
GO

CREATE TABLE dbo.Conditions (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Name] nvarchar(max) NULL,
    [Description] nvarchar(max) NULL,
    [Type] int NULL,
    AssignedToIncident int NULL,
    TimeFrame int NULL,
    Critical int NULL
);
GO

CREATE TABLE dbo.Conditions_Array (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    CCNumber int NULL,
    [Type] int NULL,
    [Object] int NULL,
    [Operator] int NULL,
    [Value] nvarchar(max) NULL
);
GO

CREATE TABLE dbo.Users_Groups (
    Ugnumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Ugname nvarchar(max) NULL,
    Ugdescp nvarchar(max) NULL,
    [Site] int NULL
);
GO

CREATE TABLE dbo.Users_Groups_Array (
    Uganumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Ugnumber int NULL,
    Unumber int NULL
);
GO

CREATE TABLE dbo.TBL_Problems_Array (
    pcnumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Pnumber int NULL,
    Incident_Number int NULL,
    [State] int NULL,
    EventNumber nvarchar(30) NULL,
    IncidentStatus int NULL,
    ReleaseTime datetime NULL
);
GO

CREATE TABLE dbo.Incidents (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    DateOpen datetime NULL,
    Eventnumber nvarchar(30) NULL,
    Host_number int NULL,
    Class_number int NULL,
    Theevent nvarchar(max) NULL,
    Severity int NULL,
    State1 int NULL,
    Status1 int NULL,
    AlertMethod int NULL,
    AlertTimes int NULL,
    AlertMinutes int NULL,
    AlertSuccess int NULL,
    AlertMax int NULL,
    AlertInitiated int NULL,
    AlertInCount int NULL,
    Last_update_date datetime NULL,
    SolutionRequest int NULL,
    Update_Dashboard int NULL,
    AlertIfResponded int NULL,
    Alert_eventnumber nvarchar(30) NULL,
    IsProblem int NULL,
    AlertAllReceptions int NULL,
    TTRAVG int NULL,
    CurrentAssignObject int NULL,
    CurrentAssignStatus int NULL,
    Object_Name nvarchar(max) NULL,
    Class_Name nvarchar(max) NULL,
    Object_Type int NULL,
    AlertInitiatedTime datetime NULL,
    Last_Template int NULL,
    GroupNumber int NULL,
    ResetAfter int NULL,
    ResetAfterMinutes int NULL,
    StatusMessage nvarchar(max) NULL,
    TagUsed int NULL,
    [Site] int NULL,
    Hash nvarchar(max) NULL,
    ConditionNumber int NULL,
    CurrentHistoryID int NULL,
    SourceModule int NULL,
    ExternalID nvarchar(100) NULL
);
GO

CREATE TABLE dbo.TBL_Commands (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Name] nvarchar(max) NULL,
    [Description] nvarchar(max) NULL,
    Commandrun nvarchar(max) NULL,
    CommandParameters nvarchar(max) NULL,
    Administrator nvarchar(max) NULL,
    Password nvarchar(max) NULL,
    DeviceNumber int NULL,
    OutputMode int NULL,
    UNC int NULL,
    CMD int NULL
);
GO

CREATE TABLE dbo.Templates (
    Tnumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Tname nvarchar(max) NULL,
    Tdescription nvarchar(max) NULL,
    TemplEmailDown nvarchar(max) NULL,
    TemplSubjectDown nvarchar(max) NULL,
    TemplSMSDown nvarchar(max) NULL,
    Onumber int NULL,
    Transparent int NULL,
    TemplVoiceDown nvarchar(max) NULL,
    TemplSubjectWarning nvarchar(max) NULL,
    TemplEmailWarning nvarchar(max) NULL,
    TemplSMSWarning nvarchar(max) NULL,
    TemplVoiceWarning nvarchar(max) NULL,
    TemplSubjectRecovery nvarchar(max) NULL,
    TemplEmailRecovery nvarchar(max) NULL,
    TemplSMSRecovery nvarchar(max) NULL,
    TemplVoiceRecovery nvarchar(max) NULL
);
GO

CREATE TABLE dbo.TBL_Wavfile (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Name] nvarchar(max) NULL,
    FileName nvarchar(max) NULL,
    [Description] nvarchar(max) NULL,
    [Binary] image NULL,
    WaveDate nvarchar(max) NULL
);
GO

CREATE TABLE dbo.Objects (
    onumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Otype int NULL,
    Tobject nvarchar(max) NULL,
    Odescp nvarchar(max) NULL,
    Enabled int NULL,
    Monitored int NULL,
    Monitort int NULL,
    Corlt int NULL,
    Mtype int NULL,
    Ctype int NULL,
    Robject nvarchar(max) NULL,
    Objecttime datetime NULL,
    Reportt int NULL,
    ObjectCount nvarchar(max) NULL,
    Olevel int NULL,
    Tname nvarchar(max) NULL
);
GO

CREATE TABLE dbo.TBL_CompiledAssemblies (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    CodeName nvarchar(max) NULL,
    CodeDescription nvarchar(max) NULL,
    ReferencedAssemblies nvarchar(max) NULL,
    Code nvarchar(max) NULL,
    [Type] nvarchar(max) NULL,
    CompiledCodeAsString nvarchar(max) NULL
);
GO

CREATE TABLE dbo.Rulesc (
    Rcnumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Rnumber int NULL,
    CNumber int NULL,
    Condition int NULL,
    Workflow int NULL,
    TimeFrame int NULL,
    Terminate int NULL
);
GO

CREATE TABLE dbo.Modules (
    Mnumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Mtype int NULL,
    Mname nvarchar(max) NULL,
    Mdescp nvarchar(max) NULL,
    Mip nvarchar(max) NULL,
    Mport nvarchar(max) NULL,
    Enabled int NULL,
    Monitored int NULL,
    Popserver nvarchar(max) NULL,
    Popuser nvarchar(max) NULL,
    Poppass nvarchar(max) NULL,
    Smtpserver nvarchar(max) NULL,
    Smtpout nvarchar(max) NULL,
    Isavailable int NULL,
    Incom nvarchar(max) NULL,
    Outcom nvarchar(max) NULL,
    Voicerepeat int NULL,
    Voicespeed int NULL,
    Voicetype nvarchar(max) NULL,
    Voicetypes nvarchar(max) NULL,
    Voicevolume int NULL,
    Smscom nvarchar(max) NULL,
    Lastupdate datetime NULL,
    Reportt int NULL,
    Notactive int NULL,
    Lic1 nvarchar(max) NULL,
    Lic2 nvarchar(max) NULL,
    Keypress nvarchar(max) NULL,
    Alerttype int NULL,
    moduledevices nvarchar(max) NULL,
    reporttf int NULL,
    Deleted int NULL,
    PhoneLines int NULL
);
GO

CREATE TABLE dbo.Speller (
    Snumber int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Source] nvarchar(max) NULL,
    [Target] nvarchar(max) NULL
);
GO

CREATE TABLE dbo.TBL_Global_Parameters (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    [Name] nvarchar(100) NULL,
    [Type] int NULL
);
GO
