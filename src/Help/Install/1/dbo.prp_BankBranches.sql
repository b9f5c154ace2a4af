-- Bank branches; BranchCode is zero-padded text such as '001'.
CREATE TABLE dbo.prp_BankBranches (
    BranchID   int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    BankID     int NOT NULL,
    BranchName nvarchar(100) NOT NULL,
    BranchCode nvarchar(10) NOT NULL DEFAULT ''
)
