-- Currencies; prp_Companies.CurrencyID holds an Entry_id.
CREATE TABLE dbo.prp_Currencies (
    Entry_id int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    LongName nvarchar(100) NOT NULL,
    Prefix   nvarchar(10) NOT NULL
)
