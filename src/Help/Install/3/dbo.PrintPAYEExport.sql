-- PAYE return (P10 layout, one row per payslip) of one payroll period (frmNHIF).
-- @PayrollID is prp_PayRollPeriod.PeriodNo. Benefits the payroll does not record are 0; the
-- permissible pension limit is the program's UpperLimitPension (24000). Tax payable is the tax
-- before personal relief.
CREATE PROCEDURE dbo.PrintPAYEExport
    @PayrollID int
AS
BEGIN
    SET NOCOUNT ON

    DECLARE @PayMonth int
    DECLARE @PayYear int
    DECLARE @PensionLimit decimal(18,2)

    SET @PensionLimit = 24000

    SELECT @PayMonth = Pmonth, @PayYear = PYear
    FROM dbo.prp_PayRollPeriod
    WHERE PeriodNo = @PayrollID

    SELECT e.PIN,
           LTRIM(RTRIM(e.FirstName + ' ' + e.MiddleName + ' ' + e.LastName)) AS Names,
           'Resident' AS ResidentialStatus,
           'Primary Employee' AS EmployeeType,
           p.BasicPay,
           0.00 AS HouseAllowance,
           0.00 AS TransportAllowance,
           0.00 AS LeavePay,
           p.OverTime AS OverTimeAllowance,
           0.00 AS DirectorsFee,
           0.00 AS LumpSum,
           p.OtherIncome AS OtherAllowance,
           p.BasicPay + p.OverTime + p.OtherIncome AS TotalCashPay,
           0.00 AS CarBenefitValue,
           0.00 AS OtherNonCashBenefits,
           0.00 AS TotalNonCashPaid,
           0.00 AS GlobalIncome,
           'Benefit not given' AS TypeofHousing,
           0.00 AS RentofHouse,
           0.00 AS ComputedRentofHouse,
           0.00 AS RentRecoveredFromEmployee,
           0.00 AS NetValueofHousing,
           p.BasicPay + p.OverTime + p.OtherIncome AS TotalGrossPay,
           ROUND((p.BasicPay + p.OverTime + p.OtherIncome) * 0.3, 2) AS Cash30Pay,
           p.Pension AS ActualContribution,
           @PensionLimit AS PermissibleLimit,
           0.00 AS MortgageInterest,
           0.00 AS HomeOwnershipDeposit,
           CASE WHEN p.Pension < @PensionLimit THEN p.Pension ELSE @PensionLimit END AS AmountofBefit,
           p.TaxablePay,
           CASE WHEN p.PAYE > 0 THEN p.PAYE + p.PersonalRelief ELSE 0.00 END AS TaxPayable,
           p.PersonalRelief,
           0.00 AS InsuranceRelief,
           p.PAYE AS payeTax,
           p.PAYE AS SelfAssesedpayeTax
    FROM dbo.prp_Emp_PaySlips p
    INNER JOIN dbo.prp_employees e ON e.Id = p.EMPNO
    WHERE (@PayrollID > 0 AND p.PayrollPeriod = @PayrollID) OR (p.PayMonth = @PayMonth AND p.PayYear = @PayYear)
    ORDER BY e.FirstName, e.MiddleName, e.LastName
END
