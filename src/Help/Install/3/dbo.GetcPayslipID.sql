-- The employee's payslip for a month with the given closed state (no row when there is none).
-- @EmpID is prp_employees.Id.
CREATE PROCEDURE dbo.GetcPayslipID
    @EmpID int,
    @PayMonth int,
    @PayYear int,
    @IsClosed int = 0
AS
BEGIN
    SET NOCOUNT ON

    SELECT TOP 1 PaySlipsID
    FROM dbo.prp_Emp_PaySlips
    WHERE EMPNO = @EmpID AND PayMonth = @PayMonth AND PayYear = @PayYear AND IsClosed = @IsClosed
    ORDER BY PaySlipsID DESC
END
