-- A user group's rights on one module (frmSetAccessLevel).
-- Read by position: AccessID, group name, module name, cView, cRead, cWrite, cEdit, cDelete
-- (each 0 or 1), ModuleID.
CREATE PROCEDURE dbo.AccessRights
    @UserGroup  int,
    @UserModule int
AS
BEGIN
    SET NOCOUNT ON

    SELECT a.AccessID,
           ISNULL(g.GroupName, '') AS UserGroup,
           m.ModuleName,
           a.cView,
           a.cRead,
           a.cWrite,
           a.cEdit,
           a.cDelete,
           a.ModuleID
    FROM dbo.prp_AccessLevels a
    INNER JOIN dbo.prp_Modules m ON m.ModuleID = a.ModuleID
    LEFT JOIN dbo.prp_UserGroups g ON g.UserGroupID = a.GroupID
    WHERE a.GroupID = @UserGroup AND a.ModuleID = @UserModule
    ORDER BY m.ModuleName
END
