-- What the engine server's stand-in (stubs/Engine) records besides the product's own tables:
-- the messages it took in (module callbacks, alerts the tools sent) or passed on to a module,
-- and which workflow each run it recorded in workflowmanager stands for.
CREATE TABLE engine_messages (
    Number int IDENTITY(1,1) PRIMARY KEY,
    Direction nvarchar(10),
    ModuleNumber int,
    ReplayMode nvarchar(50),
    MsgFrom nvarchar(255),
    MsgTo nvarchar(255),
    Subject nvarchar(1000),
    Body nvarchar(max),
    Params nvarchar(max),
    Received datetime
);

CREATE TABLE engine_workflow_runs (
    WorkflowID int PRIMARY KEY,
    WorkflowNumber int,
    UserNumber int,
    Started datetime
);
