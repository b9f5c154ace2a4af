-- Employee list of frmManageEmployees, active and inactive (Status 1 = active).
-- @JobID: a job title to filter on, 0 for all. @SearchText: 'JobTitle' means no text filter;
-- otherwise a LIKE pattern such as '%Joh%' matched against the employee number, the names and
-- the ID number.
CREATE PROCEDURE dbo.ListEmployee
    @JobID      int = 0,
    @SearchText nvarchar(200) = 'JobTitle'
AS
BEGIN
    SET NOCOUNT ON

    SET @JobID = ISNULL(@JobID, 0)
    SET @SearchText = ISNULL(@SearchText, 'JobTitle')

    SELECT e.Id,
           e.EmployeeNo,
           dbo.ProperCase(e.FirstName + ' ' + e.MiddleName + ' ' + e.LastName) AS Names,
           CASE WHEN e.Status = 1 THEN 'Active' ELSE 'Inactive' END AS StatusName,
           e.Status,
           ISNULL(g.GenderDesc, '') AS Gender,
           e.Mobile,
           e.IDNo,
           e.NHIFNO,
           e.NSSFNO,
           ISNULL(j.JobPostName, '') AS JobPostName,
           ISNULL(b.BankName, '') AS BankName,
           ISNULL(br.BranchName, '') AS BranchNameByBank,
           e.PIN,
           e.AccountNo,
           ISNULL(m.ModeName, '') AS PaymentMode
    FROM dbo.prp_employees e
    LEFT JOIN dbo.prp_Gender g ON g.GenderID = e.Gender
    LEFT JOIN dbo.prp_JobPosts j ON j.JobPostID = e.Job_Title
    LEFT JOIN dbo.prp_Banks b ON b.Id = e.BankID
    LEFT JOIN dbo.prp_BankBranches br ON br.BranchID = e.BranchID
    LEFT JOIN dbo.prp_PayModes m ON m.Pmode_id = e.PayMode
    WHERE (@JobID = 0 OR e.Job_Title = @JobID)
      AND (@SearchText = 'JobTitle'
           OR e.EmployeeNo LIKE @SearchText
           OR e.IDNo LIKE @SearchText
           OR (e.FirstName + ' ' + e.MiddleName + ' ' + e.LastName) LIKE @SearchText
           OR (e.MiddleName + ' ' + e.FirstName + ' ' + e.LastName) LIKE @SearchText)
    ORDER BY e.Id
END
