-- Deletes a program user (frmListUsers).
CREATE PROCEDURE dbo.DELETE_User
    @UserName nvarchar(50)
AS
BEGIN
    SET NOCOUNT ON

    DELETE FROM dbo.System_users
    WHERE UserName = @UserName
END
