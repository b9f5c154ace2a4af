-- The company record; CompanyCode equals the Id of the company in companies.xml.
CREATE TABLE dbo.prp_Companies (
    Company_Id  int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    CompanyCode varchar(20) NOT NULL,
    CompanyName nvarchar(200) NOT NULL,
    Description nvarchar(500) NULL,
    Address     nvarchar(200) NULL,
    Tel         nvarchar(50) NULL,
    Mobile      nvarchar(50) NULL,
    Email       nvarchar(100) NULL,
    Box         nvarchar(50) NULL,
    Code        nvarchar(20) NULL,
    County      nvarchar(100) NULL,
    PINNO       nvarchar(50) NULL,
    VATNO       nvarchar(50) NULL,
    Website     nvarchar(100) NULL,
    Country     nvarchar(100) NULL,
    CurrencyID  int NOT NULL DEFAULT 1,
    PrinterName nvarchar(200) NULL,
    ComLink     int NOT NULL DEFAULT 0,
    Logo        varbinary(max) NULL,
    DateAdded   datetime NOT NULL DEFAULT GETDATE(),
    IsActive    int NOT NULL DEFAULT 1
)
