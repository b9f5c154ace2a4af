-- One-off deductions (pay variables) for an employee and month.
CREATE TABLE dbo.prp_OnDemandDeductions (
    OnDemandID    int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    EmpNo         int NOT NULL,
    PayMonth      int NOT NULL,
    PayYear       int NOT NULL,
    DeductNum     int NOT NULL,
    TotalAmt      decimal(18,2) NOT NULL DEFAULT 0,
    OnDemandNotes nvarchar(500) NOT NULL DEFAULT '',
    IsApproved    int NOT NULL DEFAULT 0
)
