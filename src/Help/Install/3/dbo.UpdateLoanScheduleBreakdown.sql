-- Saves one planned instalment of a loan (frmLoanDetails, Save Schedule, after the loan's old
-- instalments were deleted): updates the loan's instalment for that month, or adds it.
-- @LoanNo is prp_LoanSchedules.LoanScheduleID, @EmployeeNum prp_employees.Id, @LoanItemNo the
-- loan's prp_CompanyDeducts id. @AmtPaid is what payslips already took that month.
CREATE PROCEDURE dbo.UpdateLoanScheduleBreakdown
    @LoanNo int,
    @EmployeeNum int,
    @PayMonth int,
    @PayYear int,
    @AmtRequired decimal(18,2) = 0,
    @AmtPaid decimal(18,2) = 0,
    @IsPosted int = 0,
    @PayDetailNo int = 0,
    @LoanItemNo int = 0
AS
BEGIN
    SET NOCOUNT ON

    IF EXISTS (SELECT 1 FROM dbo.prp_LoanScheduleBreakdown WHERE LoanNo = @LoanNo AND EmployeeNum = @EmployeeNum AND PayMonth = @PayMonth AND PayYear = @PayYear)
        UPDATE dbo.prp_LoanScheduleBreakdown
        SET LoanItemNo = ISNULL(@LoanItemNo, 0),
            AmtRequired = ISNULL(@AmtRequired, 0),
            AmtPaid = ISNULL(@AmtPaid, 0),
            TotalPaid = ISNULL(@AmtPaid, 0),
            IsPosted = ISNULL(@IsPosted, 0),
            PayDetailNo = ISNULL(@PayDetailNo, 0)
        WHERE LoanNo = @LoanNo AND EmployeeNum = @EmployeeNum AND PayMonth = @PayMonth AND PayYear = @PayYear
    ELSE
        INSERT INTO dbo.prp_LoanScheduleBreakdown (LoanNo, EmployeeNum, LoanItemNo, PayMonth, PayYear, AmtRequired, AmtPaid, TotalPaid, IsPosted, PayDetailNo)
        VALUES (@LoanNo, @EmployeeNum, ISNULL(@LoanItemNo, 0), @PayMonth, @PayYear, ISNULL(@AmtRequired, 0), ISNULL(@AmtPaid, 0),
                ISNULL(@AmtPaid, 0), ISNULL(@IsPosted, 0), ISNULL(@PayDetailNo, 0))
END
