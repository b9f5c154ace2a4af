-- Days absent of an employee in a month and the amount deducted for them.
CREATE TABLE dbo.prp_Absenteeism (
    AbsenteeismID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    EmpNo         int NOT NULL,
    PayMonth      int NOT NULL,
    PayYear       int NOT NULL,
    DeductNum     int NOT NULL,
    TotalDays     decimal(18,2) NOT NULL DEFAULT 0,
    AbsentAmt     decimal(18,2) NOT NULL DEFAULT 0,
    DailyAmount   decimal(18,2) NOT NULL DEFAULT 0,
    AbsentNotes   nvarchar(500) NOT NULL DEFAULT '',
    IsPosted      int NOT NULL DEFAULT 0
)
