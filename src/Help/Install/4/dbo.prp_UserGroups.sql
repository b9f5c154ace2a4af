-- The administrators' group (UserGroupID 1).
INSERT INTO dbo.prp_UserGroups (GroupName, IsActive) VALUES ('Administrators', 1)
