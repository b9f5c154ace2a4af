-- The employee's active defined deductions (prp_EmployeeDefinedDeductions) of the given kind, for
-- the payroll run's reset of monthly deductions. CompanyDeductAmt is the employee's own amount.
-- @IsStatutory/@OnDemand are the prp_CompanyDeducts flags (0/1), @EmployeeNo is prp_employees.Id.
CREATE PROCEDURE dbo.GetEmployeeDefinedDeductsForPaySlip
    @IsStatutory int = 0,
    @OnDemand int = 0,
    @EmployeeNo int
AS
BEGIN
    SET NOCOUNT ON

    SELECT c.CompanyDeductsID,
           c.IsStatutory,
           c.CompanyDeductName,
           d.DefinedAmount AS CompanyDeductAmt,
           c.IsPreTax,
           c.IsActive
    FROM dbo.prp_EmployeeDefinedDeductions d
    INNER JOIN dbo.prp_CompanyDeducts c ON c.CompanyDeductsID = d.DeductNo
    WHERE d.EmployeeNo = @EmployeeNo
      AND d.DefinedIsActive = 1
      AND c.IsActive = 1
      AND c.IsLoan = 0
      AND c.IsStatutory = @IsStatutory
      AND c.OnDemand = @OnDemand
    ORDER BY c.DeductOrdering, c.CompanyDeductsID
END
