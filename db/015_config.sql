-- The console's resources and configuration (015): the primary administrator works on the default site 0, as the
-- console's first login on a fresh install leaves it (the Sites screen is shown only to such a user; a retired
-- site's duties, users and devices move to site 0).
UPDATE dbo.Accounts SET Site = 0 WHERE Unumber = 1;
-- The internal variables every message carries (numbers 1 to 18: Variables refuses to rename them, the Variables screen
-- to delete them), in the order the Variables dialog names them.
INSERT INTO dbo.TBL_Global_Parameters ([Name], [Type]) VALUES ('EventName', 0), ('Process', 0), ('Service', 0), ('Classification', 0),
 ('State', 0), ('Information', 0), ('Severity', 0), ('Solution', 0), ('ExternalID', 0), ('Site', 0), ('System', 0), ('Source', 0),
 ('Destination', 0), ('Subject', 0), ('Body', 0), ('HTMLBody', 0), ('Return Value', 0), ('Device', 0);
-- The settings page offers 1 to 7 server-down alerts or unlimited (-1); the seeded 10 is none of them and stops its save.
UPDATE dbo.TBL_Settings SET [Value] = '-1' WHERE [Name] = 'ServerMaxAlert';
