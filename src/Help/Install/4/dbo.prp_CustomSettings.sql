-- Optional tasks, all off: SMS notifications are not sent until switched on (TaskStatus 1).
INSERT INTO dbo.prp_CustomSettings (Task, TaskDescription, TaskStatus) VALUES ('SendSMSNotification', 'Send SMS notifications to employees', 0)
