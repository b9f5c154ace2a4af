-- Adds (@DeptNo = 0) or renames a department (frmDepartments).
-- Returns one row: the message shown to the user.
CREATE PROCEDURE dbo.UpdateDepartments
    @DeptNo   int = 0,
    @DeptName nvarchar(100)
AS
BEGIN
    SET NOCOUNT ON

    SET @DeptName = LTRIM(RTRIM(@DeptName))

    IF EXISTS (SELECT 1 FROM dbo.prp_Departments WHERE Dept_id = ISNULL(@DeptNo, 0))
    BEGIN
        UPDATE dbo.prp_Departments
        SET DeptName = @DeptName
        WHERE Dept_id = @DeptNo

        SELECT 'Department Details Updated Successfully' AS Msg
    END
    ELSE IF EXISTS (SELECT 1 FROM dbo.prp_Departments WHERE DeptName = @DeptName)
    BEGIN
        SELECT 'Department ' + @DeptName + ' already exists' AS Msg
    END
    ELSE
    BEGIN
        INSERT INTO dbo.prp_Departments (DeptName)
        VALUES (@DeptName)

        SELECT 'Department Details Saved Successfully' AS Msg
    END
END
