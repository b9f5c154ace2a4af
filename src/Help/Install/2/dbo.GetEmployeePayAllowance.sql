-- Total of the employee's active defined allowances (all of them, pre-tax or not); 0 when none.
-- @EmpID is prp_employees.Id.
CREATE FUNCTION dbo.GetEmployeePayAllowance (@EmpID int)
RETURNS decimal(18,2)
AS
BEGIN
    DECLARE @Total decimal(18,2)

    SELECT @Total = SUM(a.DefinedAllowanceAmount)
    FROM dbo.prp_EmployeeDefinedAllowances a
    INNER JOIN dbo.prp_CompanyAllowances c ON c.CompanyAllowancesID = a.AllowanceNo
    WHERE a.EmployeeNo = @EmpID AND a.DefinedIsActive = 1 AND c.IsActive = 1

    RETURN ISNULL(@Total, 0)
END
