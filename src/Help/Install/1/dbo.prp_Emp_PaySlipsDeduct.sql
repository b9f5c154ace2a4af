-- Deduction lines of a payslip (one per payslip and deduction).
CREATE TABLE dbo.prp_Emp_PaySlipsDeduct (
    PaySlipDeductID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    PaySlipsID      int NOT NULL,
    CompanyDeductID int NOT NULL,
    DeductType      nvarchar(50) NOT NULL DEFAULT 'Deductions',
    DeductInfo      nvarchar(200) NOT NULL DEFAULT '',
    DeductAmt       decimal(18,2) NOT NULL DEFAULT 0,
    VoluntaryAmt    decimal(18,2) NOT NULL DEFAULT 0
)
