-- Saves an employee's payslip for a payroll period (frmGeneratePayroll, Save) and returns its
-- PaySlipID as the first column. @PaySlipID is 0 for a new payslip; an employee who already has a
-- payslip in the period gets it updated instead of a second one. The program sends @PayMonth and
-- @PayYear as 0: they are taken from the period (@PayrollID is prp_PayRollPeriod.PeriodNo), since
-- payslips are looked up by month and year. @EMPNO is prp_employees.Id.
CREATE PROCEDURE dbo.SaveEmpPayslips
    @PaySlipID int = 0,
    @PayrollID int,
    @EMPNO int,
    @PayMonth int = 0,
    @PayYear int = 0,
    @PayDate datetime = NULL,
    @PayFreq int = 1,
    @PayMode int = 1,
    @BranchID int = 1,
    @AccountNo nvarchar(50) = '',
    @BasicPay decimal(18,2) = 0,
    @OtherIncome decimal(18,2) = 0,
    @Pension decimal(18,2) = 0,
    @PersonalRelief decimal(18,2) = 0,
    @TaxablePay decimal(18,2) = 0,
    @PAYE decimal(18,2) = 0,
    @OverTime decimal(18,2) = 0,
    @IsClosed int = 0,
    @EmployerContributionsPension decimal(18,2) = 0
AS
BEGIN
    SET NOCOUNT ON

    IF ISNULL(@PayMonth, 0) = 0 OR ISNULL(@PayYear, 0) = 0
        SELECT @PayMonth = Pmonth, @PayYear = PYear
        FROM dbo.prp_PayRollPeriod
        WHERE PeriodNo = @PayrollID

    IF NOT EXISTS (SELECT 1 FROM dbo.prp_Emp_PaySlips WHERE PaySlipsID = @PaySlipID)
        SELECT @PaySlipID = ISNULL(MAX(PaySlipsID), 0)
        FROM dbo.prp_Emp_PaySlips
        WHERE EMPNO = @EMPNO AND PayrollPeriod = @PayrollID

    IF @PaySlipID > 0
        UPDATE dbo.prp_Emp_PaySlips
        SET EMPNO = @EMPNO,
            PayrollPeriod = @PayrollID,
            PayMonth = ISNULL(@PayMonth, 0),
            PayYear = ISNULL(@PayYear, 0),
            PayDate = ISNULL(@PayDate, GETDATE()),
            PayFreq = @PayFreq,
            PayMode = @PayMode,
            BranchID = @BranchID,
            AccountNo = ISNULL(@AccountNo, ''),
            BasicPay = @BasicPay,
            OtherIncome = @OtherIncome,
            Pension = @Pension,
            PersonalRelief = @PersonalRelief,
            TaxablePay = @TaxablePay,
            PAYE = @PAYE,
            OverTime = @OverTime,
            IsClosed = @IsClosed,
            EmployerContributionsPension = ISNULL(@EmployerContributionsPension, 0)
        WHERE PaySlipsID = @PaySlipID
    ELSE
    BEGIN
        INSERT INTO dbo.prp_Emp_PaySlips (EMPNO, PayrollPeriod, PayMonth, PayYear, PayDate, PayFreq, PayMode, BranchID, AccountNo,
                                          BasicPay, OtherIncome, Pension, PersonalRelief, TaxablePay, PAYE, OverTime,
                                          IsClosed, EmployerContributionsPension)
        VALUES (@EMPNO, @PayrollID, ISNULL(@PayMonth, 0), ISNULL(@PayYear, 0), ISNULL(@PayDate, GETDATE()), @PayFreq, @PayMode, @BranchID, ISNULL(@AccountNo, ''),
                @BasicPay, @OtherIncome, @Pension, @PersonalRelief, @TaxablePay, @PAYE, @OverTime,
                @IsClosed, ISNULL(@EmployerContributionsPension, 0))

        SET @PaySlipID = CAST(SCOPE_IDENTITY() AS int)
    END

    SELECT @PaySlipID AS PaySlipID
END
