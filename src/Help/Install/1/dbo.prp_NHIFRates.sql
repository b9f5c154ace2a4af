-- NHIF contribution bands: the band of a gross pay is the row with the highest LowerLimit <= pay (UpperLimit is the band's last cent); it pays NHIFAmount.
CREATE TABLE dbo.prp_NHIFRates (
    NHIFRateID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    LowerLimit decimal(18,2) NOT NULL DEFAULT 0,
    UpperLimit decimal(18,2) NOT NULL DEFAULT 0,
    NHIFAmount decimal(18,2) NOT NULL DEFAULT 0
)
