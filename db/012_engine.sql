-- What the engine server's stand-in (stubs/Engine) records besides the product's own tables:
-- the messages it took in (module callbacks, alerts the tools sent) or passed on to a module,
-- and which workflow each run it recorded in workflowmanager stands for.
CREATE TABLE dbo.engine_messages (
    Number int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Direction nvarchar(10) NULL,
    ModuleNumber int NULL,
    ReplayMode nvarchar(50) NULL,
    MsgFrom nvarchar(255) NULL,
    MsgTo nvarchar(255) NULL,
    Subject nvarchar(1000) NULL,
    Body nvarchar(max) NULL,
    Params nvarchar(max) NULL,
    Received datetime NULL
);
GO
CREATE TABLE dbo.engine_workflow_runs (
    WorkflowID int NOT NULL PRIMARY KEY,
    WorkflowNumber int NULL,
    UserNumber int NULL,
    Started datetime NULL
);
GO
