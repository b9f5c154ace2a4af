-- Job titles of unit 1.
INSERT INTO dbo.prp_JobPosts (JobPostName, AdminUnit) VALUES ('General Manager', 1)
INSERT INTO dbo.prp_JobPosts (JobPostName, AdminUnit) VALUES ('Accountant', 1)
INSERT INTO dbo.prp_JobPosts (JobPostName, AdminUnit) VALUES ('Human Resource Officer', 1)
INSERT INTO dbo.prp_JobPosts (JobPostName, AdminUnit) VALUES ('Administrator', 1)
INSERT INTO dbo.prp_JobPosts (JobPostName, AdminUnit) VALUES ('Clerk', 1)
INSERT INTO dbo.prp_JobPosts (JobPostName, AdminUnit) VALUES ('Driver', 1)
