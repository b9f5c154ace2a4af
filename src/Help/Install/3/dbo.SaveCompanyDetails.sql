-- Adds a company (frmCompany in add mode). Its CompanyCode (the Id in companies.xml) is set to
-- the new Company_Id. Returns one row: the message, then the new Company_Id.
CREATE PROCEDURE dbo.SaveCompanyDetails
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

    DECLARE @ID int

    INSERT INTO dbo.prp_Companies (CompanyCode, CompanyName, Description, Address, Tel, Mobile, Email,
        Box, Code, County, PINNO, VATNO, Website, Country, DateAdded)
    VALUES ('', @CompanyName, @Description, @Address, @Tel, @Mobile, @Email,
        @Box, @Code, @County, @PINNO, @VATNO, @Website, @Country, ISNULL(@DateAdded, GETDATE()))

    SET @ID = SCOPE_IDENTITY()

    UPDATE dbo.prp_Companies
    SET CompanyCode = CONVERT(varchar(20), @ID)
    WHERE Company_Id = @ID

    SELECT 'Company Details Saved Successfully' AS Msg, @ID AS CompanyID
END
