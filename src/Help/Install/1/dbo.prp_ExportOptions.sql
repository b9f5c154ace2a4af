-- Layout of the Excel/CSV exports, one row per report (PAYE, NHIF, NSSF, EMPLOYEES, LOANS).
CREATE TABLE dbo.prp_ExportOptions (
    OptionID          int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ReportName        nvarchar(50) NOT NULL,
    SaveAsType        nvarchar(200) NOT NULL DEFAULT 'Excel 97-2003 Workbook (*.xls)|*.xls',
    PeriodFormat      nvarchar(100) NOT NULL DEFAULT '{PeriodMonth}-{PeriodYear}',
    ShowEmployerCode  int NOT NULL DEFAULT 1,
    ShowEmployerName  int NOT NULL DEFAULT 1,
    ShowPeriod        int NOT NULL DEFAULT 1,
    ShowColumnHeaders int NOT NULL DEFAULT 1,
    ShowFooter        int NOT NULL DEFAULT 1,
    EmployerCode      nvarchar(50) NOT NULL DEFAULT '',
    HeaderRowStart    int NOT NULL DEFAULT 1,
    HeaderStartColumn int NOT NULL DEFAULT 1,
    DataStartRow      int NOT NULL DEFAULT 1,
    DataStartColumn   int NOT NULL DEFAULT 1,
    ShowReportTitle   int NOT NULL DEFAULT 0,
    ReportTitle       nvarchar(200) NOT NULL DEFAULT ''
)
