-- Employee loans (EmployeeNo is prp_employees.Id, LoanItemNo a prp_CompanyDeducts id). No PayMonth/PayYear/AmtRequired/EmployeeNum columns here: queries join this table to prp_LoanScheduleBreakdown without qualifying them.
CREATE TABLE dbo.prp_LoanSchedules (
    LoanScheduleID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    EmployeeNo     int NOT NULL,
    LoanItemNo     int NOT NULL,
    LoanAmt        decimal(18,2) NOT NULL DEFAULT 0,
    MonthlyAmt     decimal(18,2) NOT NULL DEFAULT 0,
    AmtPaid        decimal(18,2) NOT NULL DEFAULT 0,
    StartMonth     int NOT NULL,
    StartYear      int NOT NULL,
    TotalPeriods   int NOT NULL DEFAULT 0,
    IsPreTax       int NOT NULL DEFAULT 0,
    LoanIsPosted   int NOT NULL DEFAULT 0,
    LoanDate       datetime NOT NULL DEFAULT GETDATE()
)
