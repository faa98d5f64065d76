-- The reporting site (025): the report server is the stand-in on this machine (stubs/ReportServer).
UPDATE dbo.TBL_Settings SET [Value] = 'http://127.0.0.1:11082/ReportServer' WHERE [Name] = 'ReportServerUrl';
GO
