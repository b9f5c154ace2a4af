-- Administrative units (job groups); the program uses unit 1.
CREATE TABLE dbo.prp_AdminUnits (
    UnitID        int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    AdminUnitName nvarchar(100) NOT NULL
)
