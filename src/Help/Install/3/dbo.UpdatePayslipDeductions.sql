-- Saves one deduction line of a payslip: updates the line of that deduction on the payslip, or
-- adds it. frmProcessPayroll does not send @DeductType, so it defaults to 'Deductions' (what the
-- payroll run sends). @CompanyDeductID is prp_CompanyDeducts.CompanyDeductsID.
CREATE PROCEDURE dbo.UpdatePayslipDeductions
    @PaySlipID int,
    @CompanyDeductID int,
    @DeductType nvarchar(50) = 'Deductions',
    @DeductInfo nvarchar(200) = '',
    @DeductAmt decimal(18,2) = 0,
    @VoluntaryAmt decimal(18,2) = 0
AS
BEGIN
    SET NOCOUNT ON

    SET @DeductType = ISNULL(@DeductType, 'Deductions')
    SET @DeductInfo = ISNULL(@DeductInfo, '')
    SET @DeductAmt = ISNULL(@DeductAmt, 0)
    SET @VoluntaryAmt = ISNULL(@VoluntaryAmt, 0)

    IF EXISTS (SELECT 1 FROM dbo.prp_Emp_PaySlipsDeduct WHERE PaySlipsID = @PaySlipID AND CompanyDeductID = @CompanyDeductID)
        UPDATE dbo.prp_Emp_PaySlipsDeduct
        SET DeductType = @DeductType,
            DeductInfo = @DeductInfo,
            DeductAmt = @DeductAmt,
            VoluntaryAmt = @VoluntaryAmt
        WHERE PaySlipsID = @PaySlipID AND CompanyDeductID = @CompanyDeductID
    ELSE
        INSERT INTO dbo.prp_Emp_PaySlipsDeduct (PaySlipsID, CompanyDeductID, DeductType, DeductInfo, DeductAmt, VoluntaryAmt)
        VALUES (@PaySlipID, @CompanyDeductID, @DeductType, @DeductInfo, @DeductAmt, @VoluntaryAmt)
END
