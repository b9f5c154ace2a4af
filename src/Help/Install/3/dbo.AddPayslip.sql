-- Creates an employee's payslip for a month (frmProcessPayroll, Save on a new payslip) and returns
-- the new PaySlipID as the first column. @EMPNO is prp_employees.Id. The payroll period is found
-- from @PayMonth/@PayYear. @OverTime carries other income plus allowances, so it is also stored as
-- OtherIncome. @PaySlipDaysAbsent comes as the text of the days box ('' counts as 0).
CREATE PROCEDURE dbo.AddPayslip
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

    INSERT INTO dbo.prp_Emp_PaySlips (EMPNO, PayrollPeriod, PayMonth, PayYear, PayDate, PayFreq, PayMode, BranchID, AccountNo,
                                      BasicPay, OtherIncome, Pension, PersonalRelief, TaxablePay, PAYE, OverTime,
                                      PaySlipDaysAbsent, IsClosed)
    VALUES (@EMPNO, ISNULL(@PeriodNo, 0), @PayMonth, @PayYear, ISNULL(@PayDate, GETDATE()), @PayFreq, @PayMode, @BranchID, ISNULL(@AccountNo, ''),
            @BasicPay, @OverTime, @Pension, @PersonalRelief, @TaxablePay, @PAYE, @OverTime,
            @DaysAbsent, @IsClosed)

    SELECT CAST(SCOPE_IDENTITY() AS int) AS PaySlipID
END
