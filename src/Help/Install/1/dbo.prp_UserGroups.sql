-- User groups; new groups are active.
CREATE TABLE dbo.prp_UserGroups (
    UserGroupID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    GroupName   varchar(500) NOT NULL,
    IsActive    int NOT NULL DEFAULT 1
)
