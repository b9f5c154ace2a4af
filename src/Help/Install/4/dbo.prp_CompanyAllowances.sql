-- Allowances (IsPreTax 0: added to basic pay before tax).
INSERT INTO dbo.prp_CompanyAllowances (CompanyAllowanceName, IsPreTax, IsPension, IsActive) VALUES ('House Allowance', 0, 0, 1)
INSERT INTO dbo.prp_CompanyAllowances (CompanyAllowanceName, IsPreTax, IsPension, IsActive) VALUES ('Transport Allowance', 0, 0, 1)
