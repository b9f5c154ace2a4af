-- PAYE bands as ModPayRoll.Tax1-Tax5 and Percentage1-5: 10% to 11,180, then 15%, 20%, 25% on bands of 10,533.50, 30% above 42,780.50.
INSERT INTO dbo.prp_PAYERate (PAYEGroup, LowerLimit, UpperLimit, TaxRate) VALUES ('A', 0, 11180, 0.1)
INSERT INTO dbo.prp_PAYERate (PAYEGroup, LowerLimit, UpperLimit, TaxRate) VALUES ('B', 11180, 21713.5, 0.15)
INSERT INTO dbo.prp_PAYERate (PAYEGroup, LowerLimit, UpperLimit, TaxRate) VALUES ('C', 21713.5, 32247, 0.2)
INSERT INTO dbo.prp_PAYERate (PAYEGroup, LowerLimit, UpperLimit, TaxRate) VALUES ('D', 32247, 42780.5, 0.25)
INSERT INTO dbo.prp_PAYERate (PAYEGroup, LowerLimit, UpperLimit, TaxRate) VALUES ('E', 42780.5, 9999999999.99, 0.3)
