-- SMS message templates; fields such as {FIRSTNAME} are replaced when sending.
CREATE TABLE dbo.prp_smsTemplates (
    TemplateID    int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    TemplateTitle nvarchar(100) NOT NULL DEFAULT '',
    msgBody       nvarchar(1000) NOT NULL DEFAULT ''
)
