-- One employee for frmEmployeeDetails and frmLoanDetails. @EmpID is prp_employees.Id.
-- FirstName holds the surname and MiddleName the first name (as frmEmployeeDetails saves them).
-- Bank and branch names are empty while BankID/BranchID are 0.
CREATE PROCEDURE dbo.GetEmployeeDetails
    @EmpID int
AS
BEGIN
    SET NOCOUNT ON

    SELECT e.Id,
           e.EmployeeNo,
           e.FirstName,
           e.MiddleName,
           e.LastName,
           e.Mobile,
           e.Email,
           e.IDNo,
           e.BirthDate,
           e.Status,
           e.Gender,
           e.Job_Title,
           e.Job_Group,
           e.BasicPay,
           e.PayFreq,
           e.PayMode,
           e.BankID,
           e.BranchID,
           e.AccountNo,
           e.PIN,
           e.VoluntaryNSSF,
           e.NSSFNO,
           e.NHIFNO,
           e.OtherIncome,
           ISNULL(b.BankName, '') AS BankName,
           ISNULL(br.BranchName, '') AS BranchName
    FROM dbo.prp_employees e
    LEFT JOIN dbo.prp_Banks b ON b.Id = e.BankID
    LEFT JOIN dbo.prp_BankBranches br ON br.BranchID = e.BranchID
    WHERE e.Id = @EmpID
END
