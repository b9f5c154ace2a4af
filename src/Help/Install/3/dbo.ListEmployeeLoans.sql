-- Employee loans for frmManageLoans, newest first. @LoanScheduleID 0 lists every loan, otherwise
-- that one; @EmployeeName '' lists every employee, otherwise those whose name or employee number
-- contains it (@FilterBy only tells whether the user is typing). AmtPaid counts every repayment
-- taken on payslips, posted or not.
CREATE PROCEDURE dbo.ListEmployeeLoans
    @LoanScheduleID int = 0,
    @EmployeeName nvarchar(100) = '',
    @FilterBy int = 0
AS
BEGIN
    SET NOCOUNT ON

    SET @EmployeeName = LTRIM(RTRIM(ISNULL(@EmployeeName, '')))

    SELECT l.LoanScheduleID,
           l.LoanAmt - dbo.TotalLoanAmtPaidWithNotPosted(l.LoanScheduleID, 0, 0) AS LoanBalance,
           dbo.ProperCase(e.FirstName + ' ' + e.MiddleName + ' ' + e.LastName) AS Names,
           ISNULL(c.CompanyDeductName, '') AS CompanyDeductName,
           ISNULL(m.ShortName, CONVERT(nvarchar(10), l.StartMonth)) AS StartMonth,
           l.StartYear,
           l.LoanAmt,
           dbo.TotalLoanAmtPaidWithNotPosted(l.LoanScheduleID, 0, 0) AS AmtPaid,
           l.MonthlyAmt,
           CONVERT(varchar(11), l.LoanDate, 106) AS LoanDate,
           CASE WHEN l.LoanIsPosted = 1 THEN 'Yes' ELSE 'No' END AS LoanIsPosted
    FROM dbo.prp_LoanSchedules l
    INNER JOIN dbo.prp_employees e ON e.Id = l.EmployeeNo
    LEFT JOIN dbo.prp_CompanyDeducts c ON c.CompanyDeductsID = l.LoanItemNo
    LEFT JOIN dbo.prp_Months m ON m.MonthID = l.StartMonth
    WHERE (@LoanScheduleID = 0 OR l.LoanScheduleID = @LoanScheduleID)
      AND (@EmployeeName = ''
           OR e.FirstName + ' ' + e.MiddleName + ' ' + e.LastName LIKE '%' + @EmployeeName + '%'
           OR e.EmployeeNo LIKE '%' + @EmployeeName + '%')
    ORDER BY l.LoanScheduleID DESC
END
