-- Pay modes; Pmode_id 1 Bank Transfer is the employees' default.
INSERT INTO dbo.prp_PayModes (ModeName, ModeDescription, IsActive) VALUES ('Bank Transfer', 'Paid into the employee''s bank account', 1)
INSERT INTO dbo.prp_PayModes (ModeName, ModeDescription, IsActive) VALUES ('Cash', 'Paid in cash', 1)
INSERT INTO dbo.prp_PayModes (ModeName, ModeDescription, IsActive) VALUES ('Cheque', 'Paid by cheque', 1)
INSERT INTO dbo.prp_PayModes (ModeName, ModeDescription, IsActive) VALUES ('Mobile Money', 'Paid to the employee''s mobile money account', 1)
