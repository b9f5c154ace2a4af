-- Employee list of frmEmployees, read by position: Id, Employee No., Surname (FirstName),
-- First name (MiddleName), Last name, Mobile, Email, ID No., Date of Birth.
CREATE PROCEDURE dbo.GetAllEmployees
AS
BEGIN
    SET NOCOUNT ON

    SELECT Id,
           EmployeeNo,
           FirstName,
           MiddleName,
           LastName,
           Mobile,
           Email,
           IDNo,
           CONVERT(varchar(11), BirthDate, 106) AS BirthDate
    FROM dbo.prp_employees
    ORDER BY EmployeeNo
END
