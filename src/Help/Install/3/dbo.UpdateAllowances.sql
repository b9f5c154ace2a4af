-- Adds (@AllowanceNo = 0) or updates a company allowance (frmAllowances). The flags arrive as
-- CInt(Boolean): -1 for a ticked box, 0 otherwise; any non-zero value is stored as 1.
-- Returns one row: the message shown to the user.
CREATE PROCEDURE dbo.UpdateAllowances
    @AllowanceNo   int = 0,
    @AllowanceName nvarchar(100),
    @IsPreTax      int = 0,
    @IsPension     int = 0,
    @IsActive      int = 0
AS
BEGIN
    SET NOCOUNT ON

    DECLARE @PreTax int
    DECLARE @Pension int
    DECLARE @Active int

    SET @PreTax = CASE WHEN ISNULL(@IsPreTax, 0) <> 0 THEN 1 ELSE 0 END
    SET @Pension = CASE WHEN ISNULL(@IsPension, 0) <> 0 THEN 1 ELSE 0 END
    SET @Active = CASE WHEN ISNULL(@IsActive, 0) <> 0 THEN 1 ELSE 0 END
    SET @AllowanceName = LTRIM(RTRIM(@AllowanceName))

    IF EXISTS (SELECT 1 FROM dbo.prp_CompanyAllowances WHERE CompanyAllowancesID = ISNULL(@AllowanceNo, 0))
    BEGIN
        UPDATE dbo.prp_CompanyAllowances
        SET CompanyAllowanceName = @AllowanceName,
            IsPreTax = @PreTax,
            IsPension = @Pension,
            IsActive = @Active
        WHERE CompanyAllowancesID = @AllowanceNo

        SELECT 'Allowance Details Updated Successfully' AS Msg
    END
    ELSE IF EXISTS (SELECT 1 FROM dbo.prp_CompanyAllowances WHERE CompanyAllowanceName = @AllowanceName)
    BEGIN
        SELECT 'Allowance ' + @AllowanceName + ' already exists' AS Msg
    END
    ELSE
    BEGIN
        INSERT INTO dbo.prp_CompanyAllowances (CompanyAllowanceName, IsPreTax, IsPension, IsActive)
        VALUES (@AllowanceName, @PreTax, @Pension, @Active)

        SELECT 'Allowance Details Saved Successfully' AS Msg
    END
END
