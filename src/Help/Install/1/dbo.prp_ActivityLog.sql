-- Audit trail written by LogActivityDetails.
CREATE TABLE dbo.prp_ActivityLog (
    LogID          int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Username       nvarchar(50) NULL,
    ActivityLog    nvarchar(200) NULL,
    DescriptionLog nvarchar(1000) NULL,
    TimeLog        datetime NULL,
    DateLog        datetime NULL,
    LogRefID       nvarchar(50) NULL
)
