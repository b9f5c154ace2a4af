-- Employees who have a payslip in a payroll period (payslip printing and PDF payslips): the
-- employee id first, then EmployeeNames (employee number and name, used in the PDF file name).
-- @PayrollID is prp_PayRollPeriod.PeriodNo.
CREATE PROCEDURE dbo.GetEmpWithPaySlip2
    @PayrollID int
AS
BEGIN
    SET NOCOUNT ON

    SELECT DISTINCT e.Id AS EMPNO,
           e.EmployeeNo + ' ' + dbo.ProperCase(e.FirstName + ' ' + e.MiddleName + ' ' + e.LastName) AS EmployeeNames
    FROM dbo.prp_Emp_PaySlips p
    INNER JOIN dbo.prp_employees e ON e.Id = p.EMPNO
    WHERE p.PayrollPeriod = @PayrollID
    ORDER BY EMPNO
END
