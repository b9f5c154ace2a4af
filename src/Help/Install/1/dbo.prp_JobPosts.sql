-- Job titles within an administrative unit.
CREATE TABLE dbo.prp_JobPosts (
    JobPostID   int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    JobPostName nvarchar(100) NOT NULL,
    AdminUnit   int NOT NULL DEFAULT 1
)
