-- Planned monthly instalments of a loan (LoanNo is prp_LoanSchedules.LoanScheduleID). No IsPreTax/EmployeeNo/LoanIsPosted columns here: queries join this table to prp_LoanSchedules without qualifying them.
CREATE TABLE dbo.prp_LoanScheduleBreakdown (
    ScheduleBreakdownID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    LoanNo              int NOT NULL,
    EmployeeNum         int NOT NULL,
    LoanItemNo          int NOT NULL DEFAULT 0,
    PayMonth            int NOT NULL,
    PayYear             int NOT NULL,
    AmtRequired         decimal(18,2) NOT NULL DEFAULT 0,
    AmtPaid             decimal(18,2) NOT NULL DEFAULT 0,
    TotalPaid           decimal(18,2) NOT NULL DEFAULT 0,
    IsPosted            int NOT NULL DEFAULT 0,
    PayDetailNo         int NOT NULL DEFAULT 0
)
