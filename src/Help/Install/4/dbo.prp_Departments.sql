-- Departments.
INSERT INTO dbo.prp_Departments (DeptName) VALUES ('Administration')
INSERT INTO dbo.prp_Departments (DeptName) VALUES ('Finance')
INSERT INTO dbo.prp_Departments (DeptName) VALUES ('Human Resources')
INSERT INTO dbo.prp_Departments (DeptName) VALUES ('Operations')
