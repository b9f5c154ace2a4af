-- On/off switches for optional tasks; TaskStatus 1 = on.
CREATE TABLE dbo.prp_CustomSettings (
    SettingID       int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Task            nvarchar(100) NOT NULL,
    TaskDescription nvarchar(255) NULL,
    TaskStatus      int NOT NULL DEFAULT 0
)
