-- Administrative unit 1, the one the program uses.
INSERT INTO dbo.prp_AdminUnits (AdminUnitName) VALUES ('Head Office')
