-- Rewrites the header of an existing payslip (frmProcessPayroll, Save on an existing payslip).
-- Same values as AddPayslip; the payroll period is found again from @PayMonth/@PayYear.
CREATE PROCEDURE dbo.UpdatePayslip
    @PaySlipID int,
    @EMPNO int,
    @PayMonth int,
    @PayYear int,
    @PayDate datetime = NULL,
    @PayFreq int = 1,
    @PayMode int = 1,
    @BranchID int = 1,
    @AccountNo nvarchar(50) = '',
    @BasicPay decimal(18,2) = 0,
    @Pension decimal(18,2) = 0,
    @PersonalRelief decimal(18,2) = 0,
    @TaxablePay decimal(18,2) = 0,
    @PAYE decimal(18,2) = 0,
    @OverTime decimal(18,2) = 0,
    @PaySlipDaysAbsent nvarchar(20) = '0',
    @IsClosed int = 0
AS
BEGIN
    SET NOCOUNT ON

    DECLARE @PeriodNo int
    DECLARE @DaysAbsent int

    SELECT @PeriodNo = MAX(PeriodNo)
    FROM dbo.prp_PayRollPeriod
    WHERE Pmonth = @PayMonth AND PYear = @PayYear

    IF LTRIM(RTRIM(ISNULL(@PaySlipDaysAbsent, ''))) = ''
        SET @DaysAbsent = 0
    ELSE
        SET @DaysAbsent = CONVERT(int, @PaySlipDaysAbsent)

    UPDATE dbo.prp_Emp_PaySlips
    SET EMPNO = @EMPNO,
        PayrollPeriod = ISNULL(@PeriodNo, 0),
        PayMonth = @PayMonth,
        PayYear = @PayYear,
        PayDate = ISNULL(@PayDate, GETDATE()),
        PayFreq = @PayFreq,
        PayMode = @PayMode,
        BranchID = @BranchID,
        AccountNo = ISNULL(@AccountNo, ''),
        BasicPay = @BasicPay,
        OtherIncome = @OverTime,
        Pension = @Pension,
        PersonalRelief = @PersonalRelief,
        TaxablePay = @TaxablePay,
        PAYE = @PAYE,
        OverTime = @OverTime,
        PaySlipDaysAbsent = @DaysAbsent,
        IsClosed = @IsClosed
    WHERE PaySlipsID = @PaySlipID
END
