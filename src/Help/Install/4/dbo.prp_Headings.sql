-- Report files are read from Reports\<Heading_Description>\PayRoll\.
INSERT INTO dbo.prp_Headings (HeadingName, Heading_Description) VALUES ('Reports', 'Default')
