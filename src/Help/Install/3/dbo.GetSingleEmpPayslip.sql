-- The employee's payslip in a payroll period, for the payroll run grid (frmGeneratePayroll); no
-- row when the employee has none yet. BasicPay and OtherIncome are the employee's current figures
-- (the run recalculates from them; the program adds the allowances to OtherIncome itself).
-- @PayrollID is prp_PayRollPeriod.PeriodNo, @EmpNos prp_employees.Id.
CREATE PROCEDURE dbo.GetSingleEmpPayslip
    @PayrollID int,
    @EmpNos int
AS
BEGIN
    SET NOCOUNT ON

    SELECT TOP 1 p.PaySlipsID,
           p.EMPNO,
           e.EmployeeNo,
           dbo.ProperCase(e.FirstName + ' ' + e.MiddleName + ' ' + e.LastName) AS Names,
           e.BasicPay,
           e.OtherIncome
    FROM dbo.prp_Emp_PaySlips p
    INNER JOIN dbo.prp_employees e ON e.Id = p.EMPNO
    WHERE p.PayrollPeriod = @PayrollID AND p.EMPNO = @EmpNos
    ORDER BY p.PaySlipsID DESC
END
