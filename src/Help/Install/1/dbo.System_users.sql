-- Program users. Password holds the MD5 hash (32 lower-case hex characters) of the password.
CREATE TABLE dbo.System_users (
    UserID        int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    UserName      nvarchar(50) NOT NULL,
    Password      nvarchar(100) NOT NULL DEFAULT '',
    FirstName     nvarchar(100) NOT NULL DEFAULT '',
    OtherNames    nvarchar(100) NOT NULL DEFAULT '',
    UserGroup     nvarchar(100) NOT NULL DEFAULT '',
    UserGroupID   int NOT NULL DEFAULT 0,
    Enabled       int NOT NULL DEFAULT 1,
    CompanyID     int NOT NULL DEFAULT 1,
    LoggedIn      int NOT NULL DEFAULT 0,
    LoggedStation nvarchar(100) NOT NULL DEFAULT '',
    DateAdded     datetime NOT NULL DEFAULT GETDATE()
)
