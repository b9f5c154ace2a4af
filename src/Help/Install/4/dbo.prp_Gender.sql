-- Gender lookup.
INSERT INTO dbo.prp_Gender (GenderDesc) VALUES ('Male')
INSERT INTO dbo.prp_Gender (GenderDesc) VALUES ('Female')
