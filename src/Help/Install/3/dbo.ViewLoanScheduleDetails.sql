-- Repayments of a loan taken on payslips (prp_LoanScheduleDetails), for the list of frmViewLoan,
-- read by position: ScheduleDetailsNo, Month, Year, Amt Required, Amt Paid.
-- @LoanScheduleNo is prp_LoanSchedules.LoanScheduleID.
CREATE PROCEDURE dbo.ViewLoanScheduleDetails
    @LoanScheduleNo int
AS
BEGIN
    SET NOCOUNT ON

    SELECT d.ScheduleDetailsNo,
           ISNULL(m.LongName, CONVERT(nvarchar(20), d.PayMonth)) AS PayMonth,
           d.PayYear,
           d.AmtRequired,
           d.AmtPaid
    FROM dbo.prp_LoanScheduleDetails d
    LEFT JOIN dbo.prp_Months m ON m.MonthID = d.PayMonth
    WHERE d.ScheduleNo = @LoanScheduleNo
    ORDER BY d.PayYear, d.PayMonth
END
