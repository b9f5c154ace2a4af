-- Saves one of the employee's monthly deductions (prp_Emp_MonthlyDeduct): updates the row of that
-- deduction, or adds it. @EmpID is prp_employees.Id, @CompanyDeductID prp_CompanyDeducts.CompanyDeductsID.
CREATE PROCEDURE dbo.UpdateEmpDeductions
    @EmpID int,
    @CompanyDeductID int,
    @mDeductInfo nvarchar(200) = '',
    @DeductAmt decimal(18,2) = 0
AS
BEGIN
    SET NOCOUNT ON

    IF EXISTS (SELECT 1 FROM dbo.prp_Emp_MonthlyDeduct WHERE EmpID = @EmpID AND CompanyDeductID = @CompanyDeductID)
        UPDATE dbo.prp_Emp_MonthlyDeduct
        SET mDeductInfo = ISNULL(@mDeductInfo, ''),
            DeductAmt = ISNULL(@DeductAmt, 0),
            IsActive = 1
        WHERE EmpID = @EmpID AND CompanyDeductID = @CompanyDeductID
    ELSE
        INSERT INTO dbo.prp_Emp_MonthlyDeduct (EmpID, CompanyDeductID, mDeductInfo, DeductAmt, IsActive)
        VALUES (@EmpID, @CompanyDeductID, ISNULL(@mDeductInfo, ''), ISNULL(@DeductAmt, 0), 1)
END
