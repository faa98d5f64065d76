-- The tables that only the activity library (001) reads: skills, external services, the WMI browser's
-- lists, incident statuses, and lineoutgoing, the queue of messages a workflow sends and the replies to them.
CREATE TABLE dbo.TBL_Skills (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Name nvarchar(100) NULL
);
GO
CREATE TABLE dbo.TBL_ExternalServices (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Name nvarchar(100) NULL
);
GO
CREATE TABLE dbo.TBL_WMINamespaces (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Name nvarchar(200) NULL
);
GO
CREATE TABLE dbo.TBL_WMIClasses (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    NamespaceID int NULL,
    Name nvarchar(200) NULL
);
GO
CREATE TABLE dbo.TBL_WMIProperties (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ClassID int NULL,
    Name nvarchar(200) NULL
);
GO
CREATE TABLE dbo.TBL_IncidentStatus (
    Number int NOT NULL PRIMARY KEY,
    Name nvarchar(100) NULL
);
GO
CREATE TABLE dbo.lineoutgoing (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Mnumber int NULL,
    Subject nvarchar(max) NULL,
    Body nvarchar(max) NULL,
    Status int NULL,
    WorkflowID int NULL,
    Unumber int NULL,
    Reply nvarchar(max) NULL,
    Date datetime NULL
);
GO
