-- Gender lookup.
CREATE TABLE dbo.prp_Gender (
    GenderID   int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    GenderDesc nvarchar(50) NOT NULL
)
