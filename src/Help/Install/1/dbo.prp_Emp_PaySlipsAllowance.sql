-- Allowance lines of a payslip; Remv marks lines to drop after a re-save.
CREATE TABLE dbo.prp_Emp_PaySlipsAllowance (
    PaySlipAllowanceID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    PaySlipsID         int NOT NULL,
    EmpAllowanceNo     int NOT NULL DEFAULT 0,
    CompanyAllowanceID int NOT NULL DEFAULT 0,
    AllowanceType      nvarchar(50) NOT NULL DEFAULT 'Allowances',
    AllowanceInfo      nvarchar(200) NOT NULL DEFAULT '',
    AllowanceAmt       decimal(18,2) NOT NULL DEFAULT 0,
    VoluntaryAmt       decimal(18,2) NOT NULL DEFAULT 0,
    Remv               int NOT NULL DEFAULT 0
)
