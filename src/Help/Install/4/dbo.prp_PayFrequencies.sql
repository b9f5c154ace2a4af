-- Pay frequencies; FreqID 1 = Monthly.
INSERT INTO dbo.prp_PayFrequencies (FreqName, IsActive) VALUES ('Monthly', 1)
