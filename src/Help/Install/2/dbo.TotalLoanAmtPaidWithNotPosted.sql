-- Total repaid on a loan schedule, posted or not (prp_LoanScheduleDetails.AmtPaid); 0 when
-- nothing is paid. @PayMonth/@PayYear limit the sum to one month and year; 0 means every month
-- or year (the program sends 0, 0).
CREATE FUNCTION dbo.TotalLoanAmtPaidWithNotPosted (@LoanScheduleID int, @PayMonth int, @PayYear int)
RETURNS decimal(18,2)
AS
BEGIN
    DECLARE @Paid decimal(18,2)

    SELECT @Paid = SUM(AmtPaid)
    FROM dbo.prp_LoanScheduleDetails
    WHERE ScheduleNo = @LoanScheduleID
      AND (@PayMonth = 0 OR PayMonth = @PayMonth)
      AND (@PayYear = 0 OR PayYear = @PayYear)

    RETURN ISNULL(@Paid, 0)
END
