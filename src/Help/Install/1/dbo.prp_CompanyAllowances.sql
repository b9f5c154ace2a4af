-- Master list of allowances; flags are 0/1.
CREATE TABLE dbo.prp_CompanyAllowances (
    CompanyAllowancesID  int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    CompanyAllowanceName nvarchar(100) NOT NULL,
    IsPreTax             int NOT NULL DEFAULT 0,
    IsPension            int NOT NULL DEFAULT 0,
    IsActive             int NOT NULL DEFAULT 1
)
