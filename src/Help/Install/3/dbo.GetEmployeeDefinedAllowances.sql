-- Employees who get one company allowance (frmDefinedAllowances), with their amount and active flag.
-- @CompanyAllowancesID is prp_CompanyAllowances.CompanyAllowancesID.
CREATE PROCEDURE dbo.GetEmployeeDefinedAllowances
    @CompanyAllowancesID int
AS
BEGIN
    SET NOCOUNT ON

    SELECT a.DefinedAllowanceAmount,
           a.DefinedAllowanceID,
           e.Id,
           dbo.ProperCase(e.FirstName + ' ' + e.MiddleName + ' ' + e.LastName) AS Names,
           a.DefinedIsActive
    FROM dbo.prp_EmployeeDefinedAllowances a
    INNER JOIN dbo.prp_employees e ON e.Id = a.EmployeeNo
    WHERE a.AllowanceNo = @CompanyAllowancesID
    ORDER BY e.FirstName, e.MiddleName, e.LastName
END
