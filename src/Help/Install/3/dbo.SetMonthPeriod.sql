-- Makes one payroll period the active one (frmManagePayrolls, Set as Active): that period gets
-- IsActive = 1 and every other period 0. An unknown @PeriodNo changes nothing.
CREATE PROCEDURE dbo.SetMonthPeriod
    @PeriodNo int
AS
BEGIN
    SET NOCOUNT ON

    IF EXISTS (SELECT 1 FROM dbo.prp_PayRollPeriod WHERE PeriodNo = @PeriodNo)
    BEGIN
        UPDATE dbo.prp_PayRollPeriod SET IsActive = 0 WHERE PeriodNo <> @PeriodNo
        UPDATE dbo.prp_PayRollPeriod SET IsActive = 1 WHERE PeriodNo = @PeriodNo
    END
END
