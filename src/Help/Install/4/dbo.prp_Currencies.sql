-- Currencies; Entry_id 1 (Kenya Shilling) is the company's currency.
INSERT INTO dbo.prp_Currencies (LongName, Prefix) VALUES ('Kenya Shilling', 'KES')
INSERT INTO dbo.prp_Currencies (LongName, Prefix) VALUES ('US Dollar', 'USD')
INSERT INTO dbo.prp_Currencies (LongName, Prefix) VALUES ('Euro', 'EUR')
INSERT INTO dbo.prp_Currencies (LongName, Prefix) VALUES ('Pound Sterling', 'GBP')
