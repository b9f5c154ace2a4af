-- Amount of the loan item already deducted on the employee's payslip for @Month/@Year; 0 when
-- there is no such payslip line. @EMPNO is prp_employees.Id and @LoanItemNo the loan's
-- prp_CompanyDeducts id. @LoanNo (the loan schedule) and @DeductAmts (the planned instalment) are
-- sent by the loan screen but the payslip line is found without them.
CREATE FUNCTION dbo.GetPayslipMonthlyLoanPaidAmount (@LoanNo int, @EMPNO int, @Month int, @Year int, @LoanItemNo int, @DeductAmts decimal(18,2))
RETURNS decimal(18,2)
AS
BEGIN
    DECLARE @Paid decimal(18,2)

    SELECT @Paid = SUM(d.DeductAmt)
    FROM dbo.prp_Emp_PaySlipsDeduct d
    INNER JOIN dbo.prp_Emp_PaySlips p ON p.PaySlipsID = d.PaySlipsID
    WHERE p.EMPNO = @EMPNO AND p.PayMonth = @Month AND p.PayYear = @Year
      AND d.CompanyDeductID = @LoanItemNo

    RETURN ISNULL(@Paid, 0)
END
