-- Writes one line of the audit trail (ModConnect.LogActivity). Values the program has not set
-- arrive as NULL. Returns one row: a message the caller ignores.
CREATE PROCEDURE dbo.LogActivityDetails
    @Username       nvarchar(50) = NULL,
    @ActivityLog    nvarchar(200) = NULL,
    @DescriptionLog nvarchar(1000) = NULL,
    @TimeLog        time = NULL,
    @DateLog        date = NULL,
    @LogRefID       nvarchar(50) = NULL
AS
BEGIN
    SET NOCOUNT ON

    INSERT INTO dbo.prp_ActivityLog (Username, ActivityLog, DescriptionLog, TimeLog, DateLog, LogRefID)
    VALUES (@Username, @ActivityLog, @DescriptionLog, CONVERT(datetime, ISNULL(@TimeLog, GETDATE())),
        CONVERT(datetime, ISNULL(@DateLog, GETDATE())), @LogRefID)

    SELECT 'Activity Logged' AS Msg
END
