-- Departments.
CREATE TABLE dbo.prp_Departments (
    Dept_id  int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    DeptName nvarchar(100) NOT NULL
)
