-- Adds (@EmpID = 0) or updates an employee from an imported Excel row (frmImports). Same
-- parameters as UpdateEmployeeDetails; cells may arrive as NULL. On update only the values the
-- sheet carries are written (names, contacts, numbers, basic pay, bank and branch), and a lookup
-- that found nothing (0) keeps the stored job title, gender, pay mode, bank or branch.
-- Returns one row: the message, then the employee Id.
CREATE PROCEDURE dbo.ImportEmployeeDetails
    @EmpID         int = 0,
    @EmployeeNo    nvarchar(50),
    @EmployeeName  nvarchar(100),
    @MiddleName    nvarchar(100) = '',
    @LastName      nvarchar(100) = '',
    @Mobile        nvarchar(50) = '',
    @Email         nvarchar(100) = '',
    @IDNo          nvarchar(50) = '',
    @BirthDate     datetime = NULL,
    @IsActive      int = 1,
    @JobTitle      int = 0,
    @JobGroup      int = 1,
    @CompanyID     int = 1,
    @Gender        int = 0,
    @BasicPay      decimal(18,2) = 0,
    @AccountNo     nvarchar(50) = '',
    @PIN           nvarchar(50) = '',
    @VoluntaryNSSF decimal(18,2) = 0,
    @NSSFNO        nvarchar(50) = '',
    @NHIFNO        nvarchar(50) = '',
    @PayFreq       int = 1,
    @PayMode       int = 1,
    @BankID        int = 0,
    @BranchID      int = 0,
    @PAYE          decimal(18,2) = 0,
    @OtherIncome   decimal(18,2) = 0
AS
BEGIN
    SET NOCOUNT ON

    DECLARE @ID int

    SET @EmployeeNo = LTRIM(RTRIM(ISNULL(@EmployeeNo, '')))
    SET @ID = ISNULL(@EmpID, 0)
    IF @ID < 1
        SELECT @ID = Id FROM dbo.prp_employees WHERE EmployeeNo = @EmployeeNo

    IF EXISTS (SELECT 1 FROM dbo.prp_employees WHERE Id = @ID)
    BEGIN
        UPDATE dbo.prp_employees
        SET FirstName = ISNULL(@EmployeeName, ''),
            MiddleName = ISNULL(@MiddleName, ''),
            LastName = ISNULL(@LastName, ''),
            Mobile = ISNULL(@Mobile, ''),
            Email = ISNULL(@Email, ''),
            IDNo = ISNULL(@IDNo, ''),
            Job_Title = CASE WHEN ISNULL(@JobTitle, 0) > 0 THEN @JobTitle ELSE Job_Title END,
            Gender = CASE WHEN ISNULL(@Gender, 0) > 0 THEN @Gender ELSE Gender END,
            BasicPay = ISNULL(@BasicPay, BasicPay),
            AccountNo = ISNULL(@AccountNo, ''),
            PIN = ISNULL(@PIN, ''),
            NSSFNO = ISNULL(@NSSFNO, ''),
            NHIFNO = ISNULL(@NHIFNO, ''),
            PayMode = CASE WHEN ISNULL(@PayMode, 0) > 0 THEN @PayMode ELSE PayMode END,
            BankID = CASE WHEN ISNULL(@BankID, 0) > 0 THEN @BankID ELSE BankID END,
            BranchID = CASE WHEN ISNULL(@BranchID, 0) > 0 THEN @BranchID ELSE BranchID END
        WHERE Id = @ID

        SELECT 'Employee Details Updated Successfully' AS Msg, @ID AS EmpID
    END
    ELSE
    BEGIN
        INSERT INTO dbo.prp_employees (EmployeeNo, FirstName, MiddleName, LastName, Mobile, Email, IDNo,
            BirthDate, Status, Job_Title, Job_Group, CompanyID, Gender, BasicPay, AccountNo, PIN,
            VoluntaryNSSF, NSSFNO, NHIFNO, PayFreq, PayMode, BankID, BranchID, PAYE, OtherIncome)
        VALUES (@EmployeeNo, ISNULL(@EmployeeName, ''), ISNULL(@MiddleName, ''), ISNULL(@LastName, ''),
            ISNULL(@Mobile, ''), ISNULL(@Email, ''), ISNULL(@IDNo, ''), ISNULL(@BirthDate, GETDATE()),
            CASE WHEN ISNULL(@IsActive, 1) <> 0 THEN 1 ELSE 0 END, ISNULL(@JobTitle, 0),
            ISNULL(@JobGroup, 1), ISNULL(@CompanyID, 1), ISNULL(@Gender, 0), ISNULL(@BasicPay, 0),
            ISNULL(@AccountNo, ''), ISNULL(@PIN, ''), ISNULL(@VoluntaryNSSF, 0), ISNULL(@NSSFNO, ''),
            ISNULL(@NHIFNO, ''), ISNULL(@PayFreq, 1), ISNULL(@PayMode, 1), ISNULL(@BankID, 0),
            ISNULL(@BranchID, 0), ISNULL(@PAYE, 0), ISNULL(@OtherIncome, 0))

        SET @ID = SCOPE_IDENTITY()

        SELECT 'Employee Details Imported Successfully' AS Msg, @ID AS EmpID
    END
END
