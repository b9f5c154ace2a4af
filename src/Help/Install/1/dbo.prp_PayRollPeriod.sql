-- Payroll periods (one per month); exactly one row has IsActive = 1.
CREATE TABLE dbo.prp_PayRollPeriod (
    PeriodNo   int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    PeriodDesc nvarchar(100) NOT NULL DEFAULT '',
    Pmonth     int NOT NULL,
    PYear      int NOT NULL,
    PeriodDate datetime NULL,
    IsActive   int NOT NULL DEFAULT 0,
    IsClosed   int NOT NULL DEFAULT 0,
    IsDefault  int NOT NULL DEFAULT 0
)
