-- NSSF: 6% of pay up to the upper limit 18,000 (lower limit 6,000), flat 1,080 above it; the same for employee (1) and employer (2).
INSERT INTO dbo.prp_NSSFRates (RateType, RateName, MandatoryPercentage, MandatoryLowerLimt, MandatoryUpperLimt, StdAmt) VALUES (1, 'Employee', 6, 6000, 18000, 1080)
INSERT INTO dbo.prp_NSSFRates (RateType, RateName, MandatoryPercentage, MandatoryLowerLimt, MandatoryUpperLimt, StdAmt) VALUES (2, 'Employer', 6, 6000, 18000, 1080)
