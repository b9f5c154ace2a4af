-- Master list of deductions. PAYE must be CompanyDeductsID 1 and NHIF 2 (hard-coded in frmProcessPayroll); names PAYE/NHIF/NSSF/Absentism are matched by the code. Flags are numeric 0/1.
CREATE TABLE dbo.prp_CompanyDeducts (
    CompanyDeductsID    int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    CompanyDeductTypeID int NULL,
    CompanyDeductName   nvarchar(100) NOT NULL,
    DeductCode          nvarchar(20) NULL,
    CompanyDeductAmt    decimal(18,2) NOT NULL DEFAULT 0,
    IsStatutory         int NOT NULL DEFAULT 0,
    IsPreTax            int NOT NULL DEFAULT 0,
    IsRecurring         int NOT NULL DEFAULT 0,
    IsLoan              int NOT NULL DEFAULT 0,
    IsActive            int NOT NULL DEFAULT 1,
    OnDemand            int NOT NULL DEFAULT 0,
    IsPension           int NOT NULL DEFAULT 0,
    DeductOrdering      int NOT NULL DEFAULT 0
)
