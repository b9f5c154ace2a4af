-- Removes one deduction from the employee's monthly deductions.
CREATE PROCEDURE dbo.DeleteEmpDeductions
    @EmpID int,
    @CompanyDeductID int
AS
BEGIN
    SET NOCOUNT ON

    DELETE FROM dbo.prp_Emp_MonthlyDeduct
    WHERE EmpID = @EmpID AND CompanyDeductID = @CompanyDeductID
END
