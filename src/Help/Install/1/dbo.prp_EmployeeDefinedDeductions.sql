-- Deductions taken from an employee every month (EmployeeNo is prp_employees.Id).
CREATE TABLE dbo.prp_EmployeeDefinedDeductions (
    DefinedID       int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    DeductNo        int NOT NULL,
    EmployeeNo      int NOT NULL,
    DefinedAmount   decimal(18,2) NOT NULL DEFAULT 0,
    DefinedIsActive int NOT NULL DEFAULT 1
)
