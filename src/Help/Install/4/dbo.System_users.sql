-- The administrator: user name admin, password admin, stored as its MD5 hash in lower-case hex (ModConnect.getMd5Hash).
INSERT INTO dbo.System_users (UserName, Password, FirstName, OtherNames, UserGroup, UserGroupID, Enabled, CompanyID, LoggedIn, LoggedStation) VALUES ('admin', '21232f297a57a5a743894a0e4a801fc3', 'System', 'Administrator', 'Administrators', 1, 1, 1, 0, '')
