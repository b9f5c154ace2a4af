-- Updates the company's details (frmCompany). @DateAdded (today) is accepted but the date the
-- company was added is kept; the currency and logo are saved elsewhere.
-- Returns one row: the message, then the Company_Id.
CREATE PROCEDURE dbo.UpdateCompanyDetails
    @CompanyID   bigint,
    @CompanyName nvarchar(200),
    @Mobile      nvarchar(50) = NULL,
    @Email       nvarchar(100) = NULL,
    @Description nvarchar(500) = NULL,
    @DateAdded   date = NULL,
    @Address     nvarchar(200) = NULL,
    @Tel         nvarchar(50) = NULL,
    @Box         nvarchar(50) = NULL,
    @Code        nvarchar(20) = NULL,
    @County      nvarchar(100) = NULL,
    @PINNO       nvarchar(50) = NULL,
    @VATNO       nvarchar(50) = NULL,
    @Website     nvarchar(100) = NULL,
    @Country     nvarchar(100) = NULL
AS
BEGIN
    SET NOCOUNT ON

    UPDATE dbo.prp_Companies
    SET CompanyName = @CompanyName,
        Description = @Description,
        Address = @Address,
        Tel = @Tel,
        Mobile = @Mobile,
        Email = @Email,
        Box = @Box,
        Code = @Code,
        County = @County,
        PINNO = @PINNO,
        VATNO = @VATNO,
        Website = @Website,
        Country = @Country
    WHERE Company_Id = @CompanyID

    SELECT 'Company Details Updated Successfully' AS Msg, @CompanyID AS CompanyID
END
