-- NHIF contribution for a gross pay: the amount of the highest band (prp_NHIFRates) whose lower
-- limit the pay reaches, 0 below the first band and for no pay. The second column is the NHIF
-- deduction's prp_CompanyDeducts id. Always one row.
CREATE PROCEDURE dbo.GetNHIFRates
    @BasicPay decimal(18,2)
AS
BEGIN
    SET NOCOUNT ON

    DECLARE @Amount decimal(18,2)
    DECLARE @DeductID int

    SELECT @Amount = MAX(NHIFAmount)
    FROM dbo.prp_NHIFRates
    WHERE LowerLimit = (SELECT MAX(LowerLimit) FROM dbo.prp_NHIFRates WHERE LowerLimit <= @BasicPay) AND @BasicPay > 0

    SELECT @DeductID = MIN(CompanyDeductsID)
    FROM dbo.prp_CompanyDeducts
    WHERE CompanyDeductName = 'NHIF' AND IsStatutory = 1

    SELECT ISNULL(@Amount, 0) AS NHIFAmount,
           ISNULL(@DeductID, 2) AS DeductionID
END
