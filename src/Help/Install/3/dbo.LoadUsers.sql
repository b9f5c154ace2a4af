-- Program users for frmListUsers, read by position: user name, surname (FirstName), other names,
-- enabled ('Yes'/'No'), group name, group id.
CREATE PROCEDURE dbo.LoadUsers
AS
BEGIN
    SET NOCOUNT ON

    SELECT u.UserName,
           u.FirstName AS SurName,
           u.OtherNames,
           CASE WHEN u.Enabled = 1 THEN 'Yes' ELSE 'No' END AS Enabled,
           ISNULL(g.GroupName, u.UserGroup) AS UserGroup,
           u.UserGroupID
    FROM dbo.System_users u
    LEFT JOIN dbo.prp_UserGroups g ON g.UserGroupID = u.UserGroupID
    ORDER BY u.UserName
END
