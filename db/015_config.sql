-- The console's resources and configuration (015): the primary administrator works on the default site 0, as the
-- console's first login on a fresh install leaves it (the Sites screen is shown only to such a user; a retired
-- site's duties, users and devices move to site 0).
UPDATE dbo.Accounts SET Site = 0 WHERE Unumber = 1;
