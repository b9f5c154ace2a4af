-- The employee's payslip id in a payroll period (no row when there is none).
-- @EmployeeNo is prp_employees.Id, @PayrollPeriodNo prp_PayRollPeriod.PeriodNo.
CREATE PROCEDURE dbo.GetEmployeePayslip
    @EmployeeNo int,
    @PayrollPeriodNo int
AS
BEGIN
    SET NOCOUNT ON

    SELECT PaySlipsID
    FROM dbo.prp_Emp_PaySlips
    WHERE EMPNO = @EmployeeNo AND PayrollPeriod = @PayrollPeriodNo
    ORDER BY PaySlipsID
END
