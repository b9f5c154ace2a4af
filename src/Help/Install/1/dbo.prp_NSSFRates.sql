-- NSSF rates: RateType 1 = employee, 2 = employer. MandatoryPercentage is a whole percent; above MandatoryUpperLimt the flat StdAmt applies.
CREATE TABLE dbo.prp_NSSFRates (
    RateID              int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    RateType            int NOT NULL,
    RateName            nvarchar(50) NOT NULL DEFAULT '',
    MandatoryPercentage decimal(18,2) NOT NULL DEFAULT 0,
    MandatoryLowerLimt  decimal(18,2) NOT NULL DEFAULT 0,
    MandatoryUpperLimt  decimal(18,2) NOT NULL DEFAULT 0,
    StdAmt              decimal(18,2) NOT NULL DEFAULT 0
)
