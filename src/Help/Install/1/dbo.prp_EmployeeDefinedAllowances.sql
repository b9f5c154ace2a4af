-- Allowances given to an employee every month (EmployeeNo is prp_employees.Id).
CREATE TABLE dbo.prp_EmployeeDefinedAllowances (
    DefinedAllowanceID     int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    AllowanceNo            int NOT NULL,
    EmployeeNo             int NOT NULL,
    DefinedAllowanceAmount decimal(18,2) NOT NULL DEFAULT 0,
    DefinedIsActive        int NOT NULL DEFAULT 1
)
