-- SMS template 1, loaded by Send SMS; {CONTACTNAMES} is replaced by the employee's name.
INSERT INTO dbo.prp_smsTemplates (TemplateTitle, msgBody) VALUES ('Payslip Notice', 'Dear {CONTACTNAMES}, your payslip for this month is ready. Thank you.')
