-- Adds or updates a program user (frmListUsers), keyed on UserName. @Password is stored as sent
-- (the login compares it); an empty or missing one keeps the stored password on update.
-- @UserGroup is the group name as shown; the name of @UserGroupID is stored when the group exists.
-- Returns one row: the message shown to the user.
CREATE PROCEDURE dbo.AddUpdateSystemUsers
    @UserName    nvarchar(50),
    @Password    nvarchar(100) = NULL,
    @FirstName   nvarchar(100) = '',
    @OtherNames  nvarchar(100) = '',
    @UserGroup   nvarchar(100) = '',
    @Enabled     int = 0,
    @UserGroupID int = 0,
    @CompanyID   int = 1
AS
BEGIN
    SET NOCOUNT ON

    DECLARE @GroupName nvarchar(100)

    SET @UserName = LTRIM(RTRIM(@UserName))
    SET @GroupName = ISNULL(@UserGroup, '')
    SELECT @GroupName = GroupName FROM dbo.prp_UserGroups WHERE UserGroupID = @UserGroupID

    IF EXISTS (SELECT 1 FROM dbo.System_users WHERE UserName = @UserName)
    BEGIN
        UPDATE dbo.System_users
        SET Password = CASE WHEN ISNULL(@Password, '') = '' THEN Password ELSE @Password END,
            FirstName = ISNULL(@FirstName, ''),
            OtherNames = ISNULL(@OtherNames, ''),
            UserGroup = @GroupName,
            UserGroupID = ISNULL(@UserGroupID, 0),
            Enabled = CASE WHEN ISNULL(@Enabled, 0) <> 0 THEN 1 ELSE 0 END,
            CompanyID = ISNULL(@CompanyID, 1)
        WHERE UserName = @UserName

        SELECT 'User Details Updated Successfully' AS Msg
    END
    ELSE
    BEGIN
        INSERT INTO dbo.System_users (UserName, Password, FirstName, OtherNames, UserGroup, UserGroupID,
            Enabled, CompanyID)
        VALUES (@UserName, ISNULL(@Password, ''), ISNULL(@FirstName, ''), ISNULL(@OtherNames, ''),
            @GroupName, ISNULL(@UserGroupID, 0), CASE WHEN ISNULL(@Enabled, 0) <> 0 THEN 1 ELSE 0 END,
            ISNULL(@CompanyID, 1))

        SELECT 'User Details Saved Successfully' AS Msg
    END
END
