-- Saves a user group's rights on one module (frmSetAccessLevel). @AccessID 0 means the row is
-- not stored yet; an existing row of the same group and module is then updated, not duplicated.
-- Each right is 1 (granted) or 0.
CREATE PROCEDURE dbo.SetAccessLevels
    @AccessID int = 0,
    @GroupID  int,
    @ModuleID int,
    @cView    int = 0,
    @cRead    int = 0,
    @cWrite   int = 0,
    @cEdit    int = 0,
    @cDelete  int = 0
AS
BEGIN
    SET NOCOUNT ON

    DECLARE @ID int

    SET @ID = 0
    IF ISNULL(@AccessID, 0) > 0
        SELECT @ID = AccessID FROM dbo.prp_AccessLevels WHERE AccessID = @AccessID
    IF @ID = 0
        SELECT @ID = AccessID FROM dbo.prp_AccessLevels WHERE GroupID = @GroupID AND ModuleID = @ModuleID

    IF @ID > 0
    BEGIN
        UPDATE dbo.prp_AccessLevels
        SET GroupID = @GroupID,
            ModuleID = @ModuleID,
            cView = CASE WHEN ISNULL(@cView, 0) <> 0 THEN 1 ELSE 0 END,
            cRead = CASE WHEN ISNULL(@cRead, 0) <> 0 THEN 1 ELSE 0 END,
            cWrite = CASE WHEN ISNULL(@cWrite, 0) <> 0 THEN 1 ELSE 0 END,
            cEdit = CASE WHEN ISNULL(@cEdit, 0) <> 0 THEN 1 ELSE 0 END,
            cDelete = CASE WHEN ISNULL(@cDelete, 0) <> 0 THEN 1 ELSE 0 END
        WHERE AccessID = @ID
    END
    ELSE
    BEGIN
        INSERT INTO dbo.prp_AccessLevels (GroupID, ModuleID, cView, cRead, cWrite, cEdit, cDelete)
        VALUES (@GroupID, @ModuleID,
            CASE WHEN ISNULL(@cView, 0) <> 0 THEN 1 ELSE 0 END,
            CASE WHEN ISNULL(@cRead, 0) <> 0 THEN 1 ELSE 0 END,
            CASE WHEN ISNULL(@cWrite, 0) <> 0 THEN 1 ELSE 0 END,
            CASE WHEN ISNULL(@cEdit, 0) <> 0 THEN 1 ELSE 0 END,
            CASE WHEN ISNULL(@cDelete, 0) <> 0 THEN 1 ELSE 0 END)
    END
END
