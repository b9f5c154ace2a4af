-- Pay frequencies; FreqID 1 = Monthly.
CREATE TABLE dbo.prp_PayFrequencies (
    FreqID   int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    FreqName nvarchar(50) NOT NULL,
    IsActive int NOT NULL DEFAULT 1
)
