-- Rights of a user group on a module; each right is 0 or 1.
CREATE TABLE dbo.prp_AccessLevels (
    AccessID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    GroupID  int NOT NULL,
    ModuleID int NOT NULL,
    cView    int NOT NULL DEFAULT 0,
    cRead    int NOT NULL DEFAULT 0,
    cWrite   int NOT NULL DEFAULT 0,
    cEdit    int NOT NULL DEFAULT 0,
    cDelete  int NOT NULL DEFAULT 0
)
