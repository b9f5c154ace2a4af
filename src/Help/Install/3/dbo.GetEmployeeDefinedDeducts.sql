-- Employees who pay one company deduction every month (frmDefinedDeductions), with their amount
-- and active flag. @CompanyDeductsID is prp_CompanyDeducts.CompanyDeductsID.
CREATE PROCEDURE dbo.GetEmployeeDefinedDeducts
    @CompanyDeductsID int
AS
BEGIN
    SET NOCOUNT ON

    SELECT d.DefinedAmount,
           d.DefinedID,
           e.Id,
           dbo.ProperCase(e.FirstName + ' ' + e.MiddleName + ' ' + e.LastName) AS Names,
           d.DefinedIsActive
    FROM dbo.prp_EmployeeDefinedDeductions d
    INNER JOIN dbo.prp_employees e ON e.Id = d.EmployeeNo
    WHERE d.DeductNo = @CompanyDeductsID
    ORDER BY e.FirstName, e.MiddleName, e.LastName
END
