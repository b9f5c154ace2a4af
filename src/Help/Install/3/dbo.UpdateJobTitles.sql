-- Adds (@FieldNo = 0) or renames a job title of an administrative unit (frmJobTitles).
-- Returns one row: the message shown to the user.
CREATE PROCEDURE dbo.UpdateJobTitles
    @FieldNo   int = 0,
    @FieldName nvarchar(100),
    @AdminUnit int = 1
AS
BEGIN
    SET NOCOUNT ON

    SET @FieldName = LTRIM(RTRIM(@FieldName))
    SET @AdminUnit = ISNULL(@AdminUnit, 1)

    IF EXISTS (SELECT 1 FROM dbo.prp_JobPosts WHERE JobPostID = ISNULL(@FieldNo, 0))
    BEGIN
        UPDATE dbo.prp_JobPosts
        SET JobPostName = @FieldName,
            AdminUnit = @AdminUnit
        WHERE JobPostID = @FieldNo

        SELECT 'Job Title Details Updated Successfully' AS Msg
    END
    ELSE IF EXISTS (SELECT 1 FROM dbo.prp_JobPosts WHERE JobPostName = @FieldName AND AdminUnit = @AdminUnit)
    BEGIN
        SELECT 'Job Title ' + @FieldName + ' already exists' AS Msg
    END
    ELSE
    BEGIN
        INSERT INTO dbo.prp_JobPosts (JobPostName, AdminUnit)
        VALUES (@FieldName, @AdminUnit)

        SELECT 'Job Title Details Saved Successfully' AS Msg
    END
END
