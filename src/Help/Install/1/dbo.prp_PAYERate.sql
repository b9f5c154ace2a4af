-- PAYE bands A-E (monthly taxable pay); TaxRate is a fraction (0.10 = 10%).
CREATE TABLE dbo.prp_PAYERate (
    PAYERateID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    PAYEGroup  varchar(5) NOT NULL,
    LowerLimit decimal(18,2) NOT NULL DEFAULT 0,
    UpperLimit decimal(18,2) NOT NULL DEFAULT 0,
    TaxRate    decimal(9,4) NOT NULL DEFAULT 0
)
