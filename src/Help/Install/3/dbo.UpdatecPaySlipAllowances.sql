-- Saves one allowance line of a payslip: updates the line of that employee allowance on the
-- payslip, or adds it. Either way the line is kept (Remv = 0): the payroll run first marks every
-- line Remv = 1 and afterwards deletes the lines still marked. @EmpAllowanceNo is
-- prp_EmployeeDefinedAllowances.DefinedAllowanceID.
CREATE PROCEDURE dbo.UpdatecPaySlipAllowances
    @PaySlipsID int,
    @EmpAllowanceNo int,
    @AllowanceType nvarchar(50) = 'Allowances',
    @AllowanceInfo nvarchar(200) = '',
    @AllowanceAmt decimal(18,2) = 0,
    @CompanyAllowanceID int = 0,
    @VoluntaryAmt decimal(18,2) = 0
AS
BEGIN
    SET NOCOUNT ON

    IF EXISTS (SELECT 1 FROM dbo.prp_Emp_PaySlipsAllowance WHERE PaySlipsID = @PaySlipsID AND EmpAllowanceNo = @EmpAllowanceNo)
        UPDATE dbo.prp_Emp_PaySlipsAllowance
        SET CompanyAllowanceID = @CompanyAllowanceID,
            AllowanceType = ISNULL(@AllowanceType, 'Allowances'),
            AllowanceInfo = ISNULL(@AllowanceInfo, ''),
            AllowanceAmt = ISNULL(@AllowanceAmt, 0),
            VoluntaryAmt = ISNULL(@VoluntaryAmt, 0),
            Remv = 0
        WHERE PaySlipsID = @PaySlipsID AND EmpAllowanceNo = @EmpAllowanceNo
    ELSE
        INSERT INTO dbo.prp_Emp_PaySlipsAllowance (PaySlipsID, EmpAllowanceNo, CompanyAllowanceID, AllowanceType, AllowanceInfo, AllowanceAmt, VoluntaryAmt, Remv)
        VALUES (@PaySlipsID, @EmpAllowanceNo, @CompanyAllowanceID, ISNULL(@AllowanceType, 'Allowances'), ISNULL(@AllowanceInfo, ''),
                ISNULL(@AllowanceAmt, 0), ISNULL(@VoluntaryAmt, 0), 0)
END
