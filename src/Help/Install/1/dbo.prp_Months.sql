-- Calendar months 1-12.
CREATE TABLE dbo.prp_Months (
    MonthID   int NOT NULL PRIMARY KEY,
    ShortName nvarchar(10) NOT NULL,
    LongName  nvarchar(20) NOT NULL
)
