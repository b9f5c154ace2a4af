-- Payslip headers. PayMonth/PayYear are always filled (payslips are looked up by them); PayrollPeriod is prp_PayRollPeriod.PeriodNo.
CREATE TABLE dbo.prp_Emp_PaySlips (
    PaySlipsID                   int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    EMPNO                        int NOT NULL,
    PayrollPeriod                int NOT NULL DEFAULT 0,
    PayMonth                     int NOT NULL,
    PayYear                      int NOT NULL,
    PayDate                      datetime NULL,
    PayFreq                      int NOT NULL DEFAULT 1,
    PayMode                      int NOT NULL DEFAULT 1,
    BranchID                     int NOT NULL DEFAULT 0,
    AccountNo                    nvarchar(50) NOT NULL DEFAULT '',
    BasicPay                     decimal(18,2) NOT NULL DEFAULT 0,
    OtherIncome                  decimal(18,2) NOT NULL DEFAULT 0,
    Pension                      decimal(18,2) NOT NULL DEFAULT 0,
    PersonalRelief               decimal(18,2) NOT NULL DEFAULT 0,
    TaxablePay                   decimal(18,2) NOT NULL DEFAULT 0,
    PAYE                         decimal(18,2) NOT NULL DEFAULT 0,
    OverTime                     decimal(18,2) NOT NULL DEFAULT 0,
    PaySlipDaysAbsent            int NOT NULL DEFAULT 0,
    EmployerContributionsPension decimal(18,2) NOT NULL DEFAULT 0,
    IsClosed                     int NOT NULL DEFAULT 0,
    DateAdded                    datetime NOT NULL DEFAULT GETDATE()
)
