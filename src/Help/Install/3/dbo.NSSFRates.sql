-- The NSSF line of the statutory deductions grid (frmProcessPayroll): the NSSF deduction's id and
-- labels. The amount itself is worked out by the program from prp_NSSFRates, so @BasicPay and
-- @VoluntaryNSSF only complete the call. No row when no active statutory NSSF deduction exists.
CREATE PROCEDURE dbo.NSSFRates
    @BasicPay decimal(18,2) = 0,
    @VoluntaryNSSF decimal(18,2) = 0
AS
BEGIN
    SET NOCOUNT ON

    SELECT TOP 1 CompanyDeductsID AS ItemDeductID,
           'Statutory' AS StatutoryText,
           CompanyDeductName AS NSSFText
    FROM dbo.prp_CompanyDeducts
    WHERE CompanyDeductName = 'NSSF' AND IsStatutory = 1 AND IsActive = 1
    ORDER BY CompanyDeductsID
END
