-- Ways of paying employees; 'Bank Transfer' is named by the bank transfer report.
CREATE TABLE dbo.prp_PayModes (
    Pmode_id        int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ModeName        nvarchar(50) NOT NULL,
    ModeDescription nvarchar(200) NULL,
    IsActive        int NOT NULL DEFAULT 1
)
