-- The employee's posted loans due in a month, for the loan lines of frmProcessPayroll: one row per
-- loan that has started by then and still has a balance (counting every repayment except this
-- month's own). MonthlyAmt is the month's planned instalment (prp_LoanScheduleBreakdown) or else
-- the loan's monthly amount, never more than the balance. @EmployeeNo is prp_employees.Id.
CREATE PROCEDURE dbo.GetLoanRepaymentDetails
    @PayMonth int,
    @PayYear int,
    @EmployeeNo int
AS
BEGIN
    SET NOCOUNT ON

    SELECT LoanScheduleID,
           LoanItemNo,
           LoanItemName,
           CASE WHEN Instalment > Balance THEN Balance ELSE Instalment END AS MonthlyAmt,
           LoanAmt,
           AmtPaid,
           IsPreTax
    FROM (SELECT l.LoanScheduleID,
                 l.LoanItemNo,
                 ISNULL(c.CompanyDeductName, '') AS LoanItemName,
                 ISNULL((SELECT SUM(b.AmtRequired) FROM dbo.prp_LoanScheduleBreakdown b
                         WHERE b.LoanNo = l.LoanScheduleID AND b.PayMonth = @PayMonth AND b.PayYear = @PayYear), l.MonthlyAmt) AS Instalment,
                 l.LoanAmt,
                 dbo.TotalLoanAmtPaidWithNotPosted(l.LoanScheduleID, 0, 0) AS AmtPaid,
                 l.LoanAmt - dbo.TotalLoanAmtPaidWithNotPosted(l.LoanScheduleID, 0, 0)
                           + dbo.TotalLoanAmtPaidWithNotPosted(l.LoanScheduleID, @PayMonth, @PayYear) AS Balance,
                 ISNULL(c.IsPreTax, 0) AS IsPreTax
          FROM dbo.prp_LoanSchedules l
          LEFT JOIN dbo.prp_CompanyDeducts c ON c.CompanyDeductsID = l.LoanItemNo
          WHERE l.EmployeeNo = @EmployeeNo
            AND l.LoanIsPosted = 1
            AND l.StartYear * 12 + l.StartMonth <= @PayYear * 12 + @PayMonth) AS Loans
    WHERE Balance > 0
    ORDER BY LoanScheduleID
END
