-- Adds (@EmpID = 0) or updates an employee from frmEmployeeDetails. @EmployeeName is the surname
-- (stored as FirstName) and @MiddleName the first name. The form always sends @BankID, @BranchID
-- and @PAYE as 0 (bank details are edited elsewhere), so 0 keeps the stored value on update.
-- Returns one row: the message shown to the user, then the employee Id (0 when refused).
CREATE PROCEDURE dbo.UpdateEmployeeDetails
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

    SET @EmpID = ISNULL(@EmpID, 0)
    SET @EmployeeNo = LTRIM(RTRIM(ISNULL(@EmployeeNo, '')))

    IF EXISTS (SELECT 1 FROM dbo.prp_employees WHERE EmployeeNo = @EmployeeNo AND Id <> @EmpID)
    BEGIN
        SELECT 'Employee No. ' + @EmployeeNo + ' is already used by another employee' AS Msg, 0 AS EmpID
        RETURN
    END

    IF EXISTS (SELECT 1 FROM dbo.prp_employees WHERE Id = @EmpID)
    BEGIN
        UPDATE dbo.prp_employees
        SET EmployeeNo = @EmployeeNo,
            FirstName = ISNULL(@EmployeeName, ''),
            MiddleName = ISNULL(@MiddleName, ''),
            LastName = ISNULL(@LastName, ''),
            Mobile = ISNULL(@Mobile, ''),
            Email = ISNULL(@Email, ''),
            IDNo = ISNULL(@IDNo, ''),
            BirthDate = ISNULL(@BirthDate, BirthDate),
            Status = CASE WHEN ISNULL(@IsActive, 0) <> 0 THEN 1 ELSE 0 END,
            Job_Title = ISNULL(@JobTitle, Job_Title),
            Job_Group = ISNULL(@JobGroup, Job_Group),
            CompanyID = ISNULL(@CompanyID, CompanyID),
            Gender = ISNULL(@Gender, Gender),
            BasicPay = ISNULL(@BasicPay, 0),
            AccountNo = ISNULL(@AccountNo, ''),
            PIN = ISNULL(@PIN, ''),
            VoluntaryNSSF = ISNULL(@VoluntaryNSSF, 0),
            NSSFNO = ISNULL(@NSSFNO, ''),
            NHIFNO = ISNULL(@NHIFNO, ''),
            PayFreq = ISNULL(@PayFreq, PayFreq),
            PayMode = ISNULL(@PayMode, PayMode),
            BankID = CASE WHEN ISNULL(@BankID, 0) > 0 THEN @BankID ELSE BankID END,
            BranchID = CASE WHEN ISNULL(@BranchID, 0) > 0 THEN @BranchID ELSE BranchID END,
            PAYE = CASE WHEN ISNULL(@PAYE, 0) > 0 THEN @PAYE ELSE PAYE END,
            OtherIncome = ISNULL(@OtherIncome, 0)
        WHERE Id = @EmpID

        SELECT 'Employee Details Updated Successfully' AS Msg, @EmpID AS EmpID
    END
    ELSE
    BEGIN
        INSERT INTO dbo.prp_employees (EmployeeNo, FirstName, MiddleName, LastName, Mobile, Email, IDNo,
            BirthDate, Status, Job_Title, Job_Group, CompanyID, Gender, BasicPay, AccountNo, PIN,
            VoluntaryNSSF, NSSFNO, NHIFNO, PayFreq, PayMode, BankID, BranchID, PAYE, OtherIncome)
        VALUES (@EmployeeNo, ISNULL(@EmployeeName, ''), ISNULL(@MiddleName, ''), ISNULL(@LastName, ''),
            ISNULL(@Mobile, ''), ISNULL(@Email, ''), ISNULL(@IDNo, ''), ISNULL(@BirthDate, GETDATE()),
            CASE WHEN ISNULL(@IsActive, 0) <> 0 THEN 1 ELSE 0 END, ISNULL(@JobTitle, 0),
            ISNULL(@JobGroup, 1), ISNULL(@CompanyID, 1), ISNULL(@Gender, 0), ISNULL(@BasicPay, 0),
            ISNULL(@AccountNo, ''), ISNULL(@PIN, ''), ISNULL(@VoluntaryNSSF, 0), ISNULL(@NSSFNO, ''),
            ISNULL(@NHIFNO, ''), ISNULL(@PayFreq, 1), ISNULL(@PayMode, 1), ISNULL(@BankID, 0),
            ISNULL(@BranchID, 0), ISNULL(@PAYE, 0), ISNULL(@OtherIncome, 0))

        SET @ID = SCOPE_IDENTITY()

        SELECT 'Employee Details Saved Successfully' AS Msg, @ID AS EmpID
    END
END
