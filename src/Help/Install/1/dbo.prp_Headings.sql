-- Named settings; HeadingName 'Reports' names the sub-folder of Reports\ that holds the report files.
CREATE TABLE dbo.prp_Headings (
    HeadingID           int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    HeadingName         nvarchar(50) NOT NULL,
    Heading_Description nvarchar(255) NOT NULL DEFAULT ''
)
