-- NHIF return of one payroll period (frmNHIF): each employee's NHIF deduction on the period's
-- payslips. @PayrollID is prp_PayRollPeriod.PeriodNo; @NHIFText names the deduction ('NHIF').
-- LastName is the surname (stored in prp_employees.FirstName), FirstName the other names.
CREATE PROCEDURE dbo.PrintNHIFExport
    @PayrollID int,
    @NHIFText  nvarchar(100) = 'NHIF'
AS
BEGIN
    SET NOCOUNT ON

    DECLARE @PayMonth int
    DECLARE @PayYear int

    SELECT @PayMonth = Pmonth, @PayYear = PYear
    FROM dbo.prp_PayRollPeriod
    WHERE PeriodNo = @PayrollID

    SELECT SUM(d.DeductAmt) AS DeductAmt,
           e.FirstName AS LastName,
           LTRIM(RTRIM(e.MiddleName + ' ' + e.LastName)) AS FirstName,
           e.IDNo,
           e.NHIFNO
    FROM dbo.prp_Emp_PaySlips p
    INNER JOIN dbo.prp_Emp_PaySlipsDeduct d ON d.PaySlipsID = p.PaySlipsID
    LEFT JOIN dbo.prp_CompanyDeducts c ON c.CompanyDeductsID = d.CompanyDeductID
    INNER JOIN dbo.prp_employees e ON e.Id = p.EMPNO
    WHERE ((@PayrollID > 0 AND p.PayrollPeriod = @PayrollID) OR (p.PayMonth = @PayMonth AND p.PayYear = @PayYear))
      AND (c.CompanyDeductName = @NHIFText OR d.DeductInfo = @NHIFText)
    GROUP BY e.Id, e.FirstName, e.MiddleName, e.LastName, e.IDNo, e.NHIFNO
    ORDER BY e.FirstName, e.MiddleName, e.LastName
END
