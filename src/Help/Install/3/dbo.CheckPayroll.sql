-- Number of the employee's payslips for a month with the given closed state (frmProcessPayroll:
-- above 0 means the payslip already exists). @EmpID is prp_employees.Id.
CREATE PROCEDURE dbo.CheckPayroll
    @EmpID int,
    @PayMonth int,
    @PayYear int,
    @IsClosed int = 0
AS
BEGIN
    SET NOCOUNT ON

    SELECT COUNT(*) AS PaySlipCount
    FROM dbo.prp_Emp_PaySlips
    WHERE EMPNO = @EmpID AND PayMonth = @PayMonth AND PayYear = @PayYear AND IsClosed = @IsClosed
END
