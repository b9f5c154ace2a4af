-- The deductions an employee has this month (one row per employee and deduction).
CREATE TABLE dbo.prp_Emp_MonthlyDeduct (
    MonthlyDeductID         int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    EmpID                   int NOT NULL,
    CompanyDeductID         int NOT NULL,
    mDeductInfo             nvarchar(200) NOT NULL DEFAULT '',
    DeductAmt               decimal(18,2) NOT NULL DEFAULT 0,
    IsActive                int NOT NULL DEFAULT 1,
    LoanScheduleBreakdownNo int NULL,
    LoanNum                 int NULL
)
