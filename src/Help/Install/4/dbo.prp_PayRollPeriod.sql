-- The current payroll period, December 2026, active and open.
INSERT INTO dbo.prp_PayRollPeriod (PeriodDesc, Pmonth, PYear, PeriodDate, IsActive, IsClosed, IsDefault) VALUES ('December 2026', 12, 2026, CONVERT(datetime, '2026-12-31 00:00:00', 120), 1, 0, 1)
