-- Adds an employee loan (@LoanScheduleNo = 0) or changes one (frmLoanDetails, OK). A new loan is
-- not posted and dated today. Changing a loan keeps what has been paid and its posted state.
-- @EmployeeNo is prp_employees.Id, @LoanItemNo the loan's prp_CompanyDeducts id; the amounts and
-- the year come as the text of their boxes. A start month or year left unset (or 0) is the
-- active period's.
CREATE PROCEDURE dbo.UpdateLoanSchedule
    @LoanScheduleNo int = 0,
    @EmployeeNo int,
    @LoanAmt decimal(18,2) = 0,
    @AmtPaid decimal(18,2) = 0,
    @MonthlyAmt decimal(18,2) = 0,
    @StartMonth int = NULL,
    @StartYear int = NULL,
    @TotalPeriods int = 0,
    @LoanItemNo int = 0,
    @IsPreTax int = 0
AS
BEGIN
    SET NOCOUNT ON

    IF ISNULL(@StartMonth, 0) = 0
        SELECT @StartMonth = Pmonth FROM dbo.prp_PayRollPeriod WHERE IsActive = 1
    IF ISNULL(@StartYear, 0) = 0
        SELECT @StartYear = PYear FROM dbo.prp_PayRollPeriod WHERE IsActive = 1

    IF EXISTS (SELECT 1 FROM dbo.prp_LoanSchedules WHERE LoanScheduleID = @LoanScheduleNo)
        UPDATE dbo.prp_LoanSchedules
        SET EmployeeNo = @EmployeeNo,
            LoanItemNo = ISNULL(@LoanItemNo, 0),
            LoanAmt = ISNULL(@LoanAmt, 0),
            MonthlyAmt = ISNULL(@MonthlyAmt, 0),
            StartMonth = ISNULL(@StartMonth, 1),
            StartYear = ISNULL(@StartYear, YEAR(GETDATE())),
            TotalPeriods = ISNULL(@TotalPeriods, 0),
            IsPreTax = ISNULL(@IsPreTax, 0)
        WHERE LoanScheduleID = @LoanScheduleNo
    ELSE
        INSERT INTO dbo.prp_LoanSchedules (EmployeeNo, LoanItemNo, LoanAmt, MonthlyAmt, AmtPaid, StartMonth, StartYear,
                                           TotalPeriods, IsPreTax, LoanIsPosted, LoanDate)
        VALUES (@EmployeeNo, ISNULL(@LoanItemNo, 0), ISNULL(@LoanAmt, 0), ISNULL(@MonthlyAmt, 0), ISNULL(@AmtPaid, 0),
                ISNULL(@StartMonth, 1), ISNULL(@StartYear, YEAR(GETDATE())), ISNULL(@TotalPeriods, 0), ISNULL(@IsPreTax, 0), 0, GETDATE())
END
