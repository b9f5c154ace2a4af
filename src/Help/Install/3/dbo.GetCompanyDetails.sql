-- Company details for frmCompany, read by position: name, description, address, phone, mobile,
-- e-mail, box, postal code, county, PIN, VAT number, website, country, currency (Entry_id).
CREATE PROCEDURE dbo.GetCompanyDetails
    @CompanyID bigint
AS
BEGIN
    SET NOCOUNT ON

    SELECT CompanyName,
           Description,
           Address,
           Tel,
           Mobile,
           Email,
           Box,
           Code,
           County,
           PINNO,
           VATNO,
           Website,
           Country,
           CurrencyID
    FROM dbo.prp_Companies
    WHERE Company_Id = @CompanyID
END
