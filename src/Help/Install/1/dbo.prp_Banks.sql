-- Banks. BankName and BankCode are compared with varchar parameters and joined with ' - ', so they are not text. A bank lists in the branch editor while TotalBranches > 0.
CREATE TABLE dbo.prp_Banks (
    Id            int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    BankName      nvarchar(100) NOT NULL,
    Branch        nvarchar(100) NULL,
    BankCode      nvarchar(10) NOT NULL DEFAULT '',
    ShortName     nvarchar(50) NULL,
    IsDefault     int NOT NULL DEFAULT 0,
    IsActive      int NOT NULL DEFAULT 1,
    TotalBranches int NOT NULL DEFAULT 1
)
