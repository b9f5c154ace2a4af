-- Records the month's repayment of a loan taken on a payslip (prp_LoanScheduleDetails, one row per
-- loan and month, not posted until the period is closed). @PayrollID is the payslip id, @ScheduleNo
-- the loan (prp_LoanSchedules.LoanScheduleID) and @AmtRequired the amount deducted. The month's
-- planned instalment and the loan's paid total are kept in step.
CREATE PROCEDURE dbo.UpdateMonthlyLoanAmt
    @PayrollID int = 0,
    @PayMonth int,
    @PayYear int,
    @IsPosted int = 0,
    @ScheduleNo int,
    @AmtRequired decimal(18,2) = 0
AS
BEGIN
    SET NOCOUNT ON

    DECLARE @Planned decimal(18,2)

    SELECT @Planned = SUM(AmtRequired)
    FROM dbo.prp_LoanScheduleBreakdown
    WHERE LoanNo = @ScheduleNo AND PayMonth = @PayMonth AND PayYear = @PayYear

    SET @Planned = ISNULL(@Planned, @AmtRequired)

    IF EXISTS (SELECT 1 FROM dbo.prp_LoanScheduleDetails WHERE ScheduleNo = @ScheduleNo AND PayMonth = @PayMonth AND PayYear = @PayYear)
        UPDATE dbo.prp_LoanScheduleDetails
        SET PaySlipID = ISNULL(@PayrollID, 0),
            AmtRequired = @Planned,
            AmtPaid = @AmtRequired,
            IsPosted = @IsPosted
        WHERE ScheduleNo = @ScheduleNo AND PayMonth = @PayMonth AND PayYear = @PayYear
    ELSE
        INSERT INTO dbo.prp_LoanScheduleDetails (ScheduleNo, PaySlipID, PayMonth, PayYear, AmtRequired, AmtPaid, IsPosted)
        VALUES (@ScheduleNo, ISNULL(@PayrollID, 0), @PayMonth, @PayYear, @Planned, @AmtRequired, @IsPosted)

    UPDATE dbo.prp_LoanScheduleBreakdown
    SET AmtPaid = @AmtRequired,
        TotalPaid = @AmtRequired
    WHERE LoanNo = @ScheduleNo AND PayMonth = @PayMonth AND PayYear = @PayYear

    UPDATE dbo.prp_LoanSchedules
    SET AmtPaid = dbo.TotalLoanAmtPaidWithNotPosted(@ScheduleNo, 0, 0)
    WHERE LoanScheduleID = @ScheduleNo
END
