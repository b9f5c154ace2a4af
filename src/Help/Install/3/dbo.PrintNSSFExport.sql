-- NSSF return of one payroll period (frmNHIF): per employee the member contribution (the NSSF
-- deduction plus any voluntary amount on it), the employer contribution stored on the payslip,
-- gross income and the total. @PayrollID is prp_PayRollPeriod.PeriodNo; @NSSFText names the
-- deduction ('NSSF'). Surname is prp_employees.FirstName, OtherNames the first and last names.
CREATE PROCEDURE dbo.PrintNSSFExport
    @PayrollID int,
    @NSSFText  nvarchar(100) = 'NSSF'
AS
BEGIN
    SET NOCOUNT ON

    DECLARE @PayMonth int
    DECLARE @PayYear int

    SELECT @PayMonth = Pmonth, @PayYear = PYear
    FROM dbo.prp_PayRollPeriod
    WHERE PeriodNo = @PayrollID

    SELECT SUM(d.DeductAmt + d.VoluntaryAmt) AS DeductAmt,
           e.FirstName AS Surname,
           LTRIM(RTRIM(e.MiddleName + ' ' + e.LastName)) AS OtherNames,
           e.IDNo,
           e.PIN,
           e.NSSFNO,
           SUM(p.BasicPay + p.OtherIncome + p.OverTime) AS Income,
           ISNULL(MAX(f.FreqName), 'Monthly') AS IncomeType,
           SUM(p.EmployerContributionsPension) AS EmployerContributionsPension,
           SUM(d.DeductAmt + d.VoluntaryAmt + p.EmployerContributionsPension) AS TotalAmt
    FROM dbo.prp_Emp_PaySlips p
    INNER JOIN dbo.prp_Emp_PaySlipsDeduct d ON d.PaySlipsID = p.PaySlipsID
    LEFT JOIN dbo.prp_CompanyDeducts c ON c.CompanyDeductsID = d.CompanyDeductID
    INNER JOIN dbo.prp_employees e ON e.Id = p.EMPNO
    LEFT JOIN dbo.prp_PayFrequencies f ON f.FreqID = p.PayFreq
    WHERE ((@PayrollID > 0 AND p.PayrollPeriod = @PayrollID) OR (p.PayMonth = @PayMonth AND p.PayYear = @PayYear))
      AND (c.CompanyDeductName = @NSSFText OR d.DeductInfo = @NSSFText)
    GROUP BY e.Id, e.FirstName, e.MiddleName, e.LastName, e.IDNo, e.PIN, e.NSSFNO
    ORDER BY e.FirstName, e.MiddleName, e.LastName
END
