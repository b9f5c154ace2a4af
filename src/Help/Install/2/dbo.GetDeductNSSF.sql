-- 1 when NSSF is deducted from the employee, 0 when it is not (prp_employees.DeductNSSF).
-- @EmpID is prp_employees.Id; an unknown employee gives 1, the payroll's own default.
CREATE FUNCTION dbo.GetDeductNSSF (@EmpID int)
RETURNS int
AS
BEGIN
    DECLARE @Deduct int

    SELECT @Deduct = DeductNSSF
    FROM dbo.prp_employees
    WHERE Id = @EmpID

    RETURN ISNULL(@Deduct, 1)
END
