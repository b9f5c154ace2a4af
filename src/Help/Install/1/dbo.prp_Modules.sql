-- Program modules that access rights are set for.
CREATE TABLE dbo.prp_Modules (
    ModuleID   int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ModuleName nvarchar(100) NOT NULL,
    IsActive   int NOT NULL DEFAULT 1
)
