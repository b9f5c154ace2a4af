-- SMS queue; ResponseID 0 = waiting to be sent, 1 = sent.
CREATE TABLE dbo.prp_bulksms (
    smsid       int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    smsRef      nvarchar(50) NULL,
    smsType     int NOT NULL DEFAULT 1,
    smsContent  nvarchar(1000) NULL,
    smsDest     nvarchar(50) NULL,
    Responsemsg nvarchar(500) NULL,
    ResponseID  int NOT NULL DEFAULT 0,
    DateQueued  datetime NULL,
    DateSent    datetime NULL,
    ContactName nvarchar(200) NULL,
    ContactID   nvarchar(50) NULL
)
