-- Tables that Clean Database may empty (TRUNCATE); CleanTable 1 = ticked by default.
CREATE TABLE dbo.prp_CleanTables (
    CleanTableID    int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    TableName       nvarchar(100) NOT NULL,
    TableDescrition nvarchar(200) NOT NULL DEFAULT '',
    CleanTable      int NOT NULL DEFAULT 0,
    IsActive        int NOT NULL DEFAULT 1
)
