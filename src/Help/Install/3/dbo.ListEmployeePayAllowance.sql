-- The employee's active allowances (prp_EmployeeDefinedAllowances of active company allowances,
-- the ones dbo.GetEmployeePayAllowance adds up), for the allowance lines of a payslip. DeductAmt is
-- the allowance amount. @EmpNo is prp_employees.Id.
CREATE PROCEDURE dbo.ListEmployeePayAllowance
    @EmpNo int
AS
BEGIN
    SET NOCOUNT ON

    SELECT a.DefinedAllowanceAmount AS DeductAmt,
           a.DefinedAllowanceID,
           c.CompanyAllowanceName,
           c.CompanyAllowancesID
    FROM dbo.prp_EmployeeDefinedAllowances a
    INNER JOIN dbo.prp_CompanyAllowances c ON c.CompanyAllowancesID = a.AllowanceNo
    WHERE a.EmployeeNo = @EmpNo AND a.DefinedIsActive = 1 AND c.IsActive = 1
    ORDER BY c.CompanyAllowanceName
END
