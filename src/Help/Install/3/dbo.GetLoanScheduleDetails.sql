-- One employee loan with its employee, for frmLoanDetails and frmViewLoan. AmtPaid counts every
-- repayment taken on payslips, posted or not; ListCount is the number of planned instalments
-- (prp_LoanScheduleBreakdown). @LoanScheduleNo is prp_LoanSchedules.LoanScheduleID.
CREATE PROCEDURE dbo.GetLoanScheduleDetails
    @LoanScheduleNo int
AS
BEGIN
    SET NOCOUNT ON

    SELECT l.EmployeeNo AS Id,
           ISNULL(e.EmployeeNo, '') AS EmployeeNo,
           ISNULL(dbo.ProperCase(e.FirstName + ' ' + e.MiddleName + ' ' + e.LastName), '') AS Names,
           l.LoanAmt,
           l.MonthlyAmt,
           dbo.TotalLoanAmtPaidWithNotPosted(l.LoanScheduleID, 0, 0) AS AmtPaid,
           l.LoanAmt - dbo.TotalLoanAmtPaidWithNotPosted(l.LoanScheduleID, 0, 0) AS LoanBalance,
           l.StartMonth,
           l.StartYear,
           l.LoanItemNo,
           l.LoanIsPosted,
           (SELECT COUNT(*) FROM dbo.prp_LoanScheduleBreakdown b WHERE b.LoanNo = l.LoanScheduleID) AS ListCount,
           CONVERT(varchar(11), l.LoanDate, 106) AS LoanDate
    FROM dbo.prp_LoanSchedules l
    LEFT JOIN dbo.prp_employees e ON e.Id = l.EmployeeNo
    WHERE l.LoanScheduleID = @LoanScheduleNo
END
