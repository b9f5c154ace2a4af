' Writes a range of DataGridView columns to an Excel workbook (XLSX or XLS) or a CSV file through
' Excel automation, with the sheet layout driven by per-report options stored in the database.
' ExportToExcel first calls GetExportReportOptions, which overwrites the module-level option
' fields from the report's prp_ExportOptions row; those fields then decide which header blocks,
' column titles and footer total are drawn and from which column. Because the options are module
' state, a report with no stored row uses whatever an earlier export loaded, or the defaults.
' After saving, Excel is shut down and the file is opened.
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Data.SqlClient
Imports System.IO

Module ModExport
    Dim TotalAmt As Decimal = Nothing
    Dim Count As Integer = Nothing
    Public TypeofReport As String = ""
    Dim ComDset As New DataSet
#Region "Loadvariables"
    ''' <summary>
    ''' Layout defaults; GetExportReportOptions replaces only the fields it reads, so the label
    ''' texts, EmployerNameValue and FooterDisplayText always keep the values set here.
    ''' </summary>
    Dim SaveAsType As String = "Excel 97-2003 Workbook (*.xls)|*.xls"
    ''' <summary>
    ''' ExportToExcel replaces these placeholders with the two-digit month and the year.
    ''' </summary>
    Dim PeriodFormat As String = "{PeriodMonth}-{PeriodYear}"
    Dim ShowEmployerCode As Boolean = True
    Dim ShowEmployerName As Boolean = True
    Dim ShowPeriod As Boolean = True
    Dim ShowColumnHeaders As Boolean = True
    Dim ShowFooter As Boolean = True
    Dim ShowReportTitle As Boolean = False
    Dim EmployerCodeText As String = "EMPLOYER CODE"
    Dim EmployerNameText As String = "EMPLOYER NAME"
    Dim PeriodText As String = "MONTH OF CONTRIBUTION"
    Dim EmployerCodeValue As String = ""
    Dim EmployerNameValue As String = "SAMPLE EMPLOYER LTD"
    Dim PeriodValue As String = ""
    Dim ReportTitleText As String = ""
    Dim HeaderRowStart As Integer = 1
    Dim HeaderStartColumn As Integer = 1
    Dim DataStartRow As Integer = 1
    Dim DataStartColumn As Integer = 1
    Dim TotalAmount As Decimal = 0
    Dim FooterDisplayText As String = "TOTAL"

#End Region
    ''' <summary>
    ''' Exports Data in a Datagrid to excel
    ''' </summary>
    ''' <param name="ReportsName">nameof the Report this is used to create sheet name</param>
    ''' <param name="dgv">this is a reference to the datagridview holding the data to export</param>
    ''' <param name="SaveFileDialog1">this is a reference to the savefiledialog object</param>
    ''' <param name="ReportMonth">this indicates for which month report is to be generated</param>
    ''' <param name="ReportYear">this indicates for which year report is to be generated</param>
    ''' <param name="ExportColStart">column to start exporting from</param>
    ''' <param name="ExportColEnd">column to end exporting</param>
    ''' <remarks></remarks>
    Public Sub ExportToExcel(ByVal ReportsName As String, ByRef dgv As DataGridView, ByRef SaveFileDialog1 As SaveFileDialog,
                             ByVal ReportMonth As Integer, ByVal ReportYear As Integer, ByVal ExportColStart As Integer, ByVal ExportColEnd As Integer)

        Dim xlApp As Excel.Application = Nothing
        Try
            Dim ActualFilepath As String = ""
            Dim xlWorkBook As Excel.Workbook
            Dim ReportMonthString As String = ReportMonth.ToString.PadLeft(2, "0")
            Dim ReportSheetTitle As String = ReportsName & "_" & ReportMonth & "_" & ReportYear
            'Load Export Options into Global Things
            GetExportReportOptions(ReportsName)
            'Assign Values to needed variables
            PeriodValue = PeriodFormat
            ' ReportMonth 3 becomes "03", so with the default PeriodFormat the period cell reads
            ' 03- followed by the year.
            PeriodValue = PeriodValue.Replace("{PeriodMonth}", ReportMonthString)
            PeriodValue = PeriodValue.Replace("{PeriodYear}", ReportYear)
            ' ReportSheetTitle, which uses the unpadded month, doubles as the suggested file name
            ' and later the sheet name.
            SaveFileDialog1.FileName = ReportSheetTitle
            SaveFileDialog1.Title = "Save Excel File"
            SaveFileDialog1.Filter = SaveAsType
            ' Cancelling returns before Excel is started, so nothing is left to clean up.
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            ActualFilepath = SaveFileDialog1.FileName
            Dim FileExtension As String = Path.GetExtension(SaveFileDialog1.FileName)
            ' Any extension other than the three checked below keeps this CSV format.
            Dim TypeofSave As String = Excel.XlFileFormat.xlCSV

            If FileExtension = ".csv" Then
                TypeofSave = Excel.XlFileFormat.xlCSV
            ElseIf FileExtension = ".xls" Then
                TypeofSave = Excel.XlFileFormat.xlExcel8
            ElseIf FileExtension = ".xlsx" Then
                TypeofSave = Excel.XlFileFormat.xlOpenXMLWorkbook
            Else

            End If

            If SaveFileDialog1.FileName = "" Then
                Exit Sub
            End If

            xlApp = New Excel.Application
            Dim xlWorkSheet1 As Excel.Worksheet = New Excel.Worksheet

            'Here starts the offsets for Making Headers and Footers
            Dim ExportColumnStart As Integer = 1
            Dim ExportRowStart As Integer = 1

            'Here Starts the offsets for Making Data Export
            Dim DataExportRowStart As Integer = 2
            Dim DataExportColumnStart As Integer = 1

            Dim ftrDisplayTextColumn As Integer = 1
            Dim ftrAmountColumn As Integer = 1

            xlApp.Workbooks.Add()
            xlWorkBook = xlApp.ActiveWorkbook
            ' The new workbook must hold at least three sheets; the second and third are deleted
            ' so the saved file contains only the renamed report sheet.
            xlWorkSheet1 = xlWorkBook.Sheets(1)
            Dim xlWorkSheet2 = xlWorkBook.Sheets(2)
            Dim xlWorkSheet3 = xlWorkBook.Sheets(3)

            xlWorkSheet1.Name = ReportSheetTitle
            xlWorkSheet2.Delete()
            xlWorkSheet3.Delete()

            'Draw The Headers For the Excel Sheet

            ExportColumnStart = 1
            ExportRowStart = 1

            'Lets make the Header part of the Report
            DataExportColumnStart = DataStartColumn

            ' Each header block puts its label in DataStartColumn and its value in the next
            ' column, formatted as text ("@") so Excel keeps the value as written, for example
            ' with leading zeros, instead of converting it.
            If ShowEmployerCode = True Then
                xlWorkSheet1.Cells(ExportRowStart, DataExportColumnStart) = EmployerCodeText
                DataExportColumnStart = DataExportColumnStart + 1
                xlWorkSheet1.Cells(ExportRowStart, DataExportColumnStart).NumberFormat = "@"
                xlWorkSheet1.Cells(ExportRowStart, DataExportColumnStart) = EmployerCodeValue
                ExportRowStart = ExportRowStart + 1
            End If

            DataExportColumnStart = DataStartColumn

            ' This block writes only the value, without a label.
            If ShowEmployerName = True Then
                xlWorkSheet1.Cells(ExportRowStart, DataExportColumnStart) = EmployerNameValue
                DataExportColumnStart = DataExportColumnStart + 1
                ExportRowStart = ExportRowStart + 1
            End If

            DataExportColumnStart = DataStartColumn
            ' The period block moves down two rows, leaving a blank row before what follows; the
            ' report title block does the same.
            If ShowPeriod = True Then
                xlWorkSheet1.Cells(ExportRowStart, DataExportColumnStart) = PeriodText
                DataExportColumnStart = DataExportColumnStart + 1
                xlWorkSheet1.Cells(ExportRowStart, DataExportColumnStart).NumberFormat = "@"
                xlWorkSheet1.Cells(ExportRowStart, DataExportColumnStart) = PeriodValue
                ExportRowStart = ExportRowStart + 2
            End If

            If ShowColumnHeaders = True Then

            End If

            DataExportColumnStart = DataStartColumn
            If ShowReportTitle = True Then
                xlWorkSheet1.Cells(ExportRowStart, DataExportColumnStart) = ReportTitleText
                ExportRowStart = ExportRowStart + 2
            End If

            DataExportColumnStart = DataStartColumn

            'Now Lets Create the Data Header For Every Report
            If ShowColumnHeaders Then
                'Lets Set Column Width
                xlWorkSheet1.Range("A1", "Z1").Columns.ColumnWidth = 15
                ' Headers for grid columns ExportColStart through ExportColEnd, both inclusive, go
                ' into consecutive sheet columns from DataStartColumn; the second font size
                ' assignment wins, so they end at size 11.
                For i As Integer = ExportColStart To ExportColEnd
                    xlWorkSheet1.Cells(ExportRowStart, DataExportColumnStart).Font.Size = 18
                    xlWorkSheet1.Cells(ExportRowStart, DataExportColumnStart).Font.Bold = True
                    xlWorkSheet1.Cells(ExportRowStart, DataExportColumnStart).Font.Color = RGB(0, 0, 0)
                    xlWorkSheet1.Cells(ExportRowStart, DataExportColumnStart).font.size = 11
                    xlWorkSheet1.Cells(ExportRowStart, DataExportColumnStart) = dgv.Columns(i).HeaderText
                    DataExportColumnStart = DataExportColumnStart + 1
                Next
                ExportRowStart = ExportRowStart + 1
            End If

            'Finally Loop through the Starting of the Data Rows

            DataExportColumnStart = DataStartColumn
            TotalAmount = 0
            ' Each qualifying grid row becomes one sheet row starting at the row after the
            ' headers, and the column cursor is reset to DataStartColumn after every row.
            For Each row As Windows.Forms.DataGridViewRow In dgv.Rows
                ' Rows whose first cell is empty, null or Nothing are skipped, which includes the grid's
                ' new-row placeholder.
                If Convert.ToString(row.Cells(0).Value) <> "" Then
                    For i As Integer = ExportColStart To ExportColEnd
                        xlWorkSheet1.Cells(ExportRowStart, DataExportColumnStart) = row.Cells(i).Value
                        ' ftrAmountColumn ends as the sheet column of the last exported grid
                        ' column. With ExportColStart 2, ExportColEnd 5 and DataStartColumn 1,
                        ' grid columns 2 to 5 fill sheet columns 1 to 4 and the total later lands
                        ' in column 4.
                        ftrAmountColumn = DataExportColumnStart
                        DataExportColumnStart = DataExportColumnStart + 1

                    Next
                    ' Only the last exported column is totalled; blank or non-numeric cells add
                    ' nothing.
                    If IsNumeric(row.Cells(ExportColEnd).Value) Then TotalAmount += CDec(row.Cells(ExportColEnd).Value)
                    ExportRowStart = ExportRowStart + 1
                    DataExportColumnStart = DataStartColumn
                End If
            Next

            'Band Thy Footers Here

            If ShowFooter Then
                'The Footer Code goes here,to allow more control, rather than capture it on my loop as loop will pick row ancestors
                xlWorkSheet1.Cells(ExportRowStart, ExportColumnStart) = FooterDisplayText
                ' With no exported rows ftrAmountColumn stays 1, the column of the footer text, so
                ' the total takes that cell's place.
                xlWorkSheet1.Cells(ExportRowStart, ftrAmountColumn) = TotalAmount
            End If

            ' With alerts off, SaveAs replaces an existing file the user already chose in the
            ' dialog without Excel asking again.
            xlApp.DisplayAlerts = False
            xlWorkBook.SaveAs(ActualFilepath, TypeofSave)

            xlApp.Workbooks.Close()

            xlApp.Quit()

            xlApp.DisplayAlerts = True

            ' After this message the saved file is opened with whatever program is associated with
            ' its extension.
            MsgBox("File has been Exported Successfully", MsgBoxStyle.Information, "File Export")

            'Open this up So that One may see something good
            System.Diagnostics.Process.Start(ActualFilepath)

        Catch ex As Exception
            MsgBox(ex.Message)
            ' Failures are shown, then the Excel instance is closed and its COM reference released
            ' to avoid leaving Excel running in the background; errors during this cleanup are
            ' ignored.
            If xlApp IsNot Nothing Then
                Try
                    xlApp.DisplayAlerts = False
                    xlApp.Workbooks.Close()
                    xlApp.Quit()
                    System.Runtime.InteropServices.Marshal.FinalReleaseComObject(xlApp)
                Catch
                End Try
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the prp_ExportOptions row for ReportName into the module fields through a
    ''' parameterized query. If several rows match, the last one read wins; if none match, the
    ''' fields keep what they held, the defaults or an earlier report's options.
    ''' </summary>
    Public Sub GetExportReportOptions(ByVal ReportName As String)
        Dim cmdGetOptions As New SqlCommand
        Dim DRGetOptions As SqlDataReader = Nothing
        cmdGetOptions.CommandText = "SELECT SaveAsType, PeriodFormat,ShowEmployerCode,ShowEmployerName,ShowPeriod,ShowColumnHeaders, " & _
                                    "EmployerCode, HeaderRowStart, HeaderStartColumn, DataStartRow, DataStartColumn, ShowFooter, " & _
                                    "ShowReportTitle, ReportTitle FROM prp_ExportOptions WHERE ReportName=@ReportName"
        cmdGetOptions.CommandType = CommandType.Text
        cmdGetOptions.Connection = Conn()
        cmdGetOptions.Parameters.AddWithValue("@ReportName", ReportName)
        Try
            DRGetOptions = cmdGetOptions.ExecuteReader
            If (DRGetOptions.HasRows) Then
                While DRGetOptions.Read
                    SaveAsType = DRGetOptions("SaveAsType").ToString
                    PeriodFormat = DRGetOptions("PeriodFormat").ToString
                    ' Bit columns come back as the text True or False and are converted to Boolean
                    ' implicitly; the layout numbers below are converted from text to Integer the
                    ' same way. A value that cannot convert throws, is shown in a message box and
                    ' leaves the later fields unchanged.
                    ShowEmployerCode = (DRGetOptions("ShowEmployerCode").ToString)
                    ShowEmployerName = (DRGetOptions("ShowEmployerName").ToString)
                    ShowPeriod = (DRGetOptions("ShowPeriod").ToString)
                    ShowColumnHeaders = (DRGetOptions("ShowColumnHeaders").ToString)
                    ShowFooter = (DRGetOptions("ShowFooter").ToString)
                    EmployerCodeValue = DRGetOptions("EmployerCode").ToString
                    HeaderRowStart = DRGetOptions("HeaderRowStart").ToString
                    HeaderStartColumn = DRGetOptions("HeaderStartColumn").ToString
                    DataStartRow = DRGetOptions("DataStartRow").ToString
                    DataStartColumn = DRGetOptions("DataStartColumn").ToString
                    ShowReportTitle = (DRGetOptions("ShowReportTitle").ToString)
                    ReportTitleText = DRGetOptions("ReportTitle").ToString
                End While
            Else
                'No Options have been defined for this report
            End If
            Conn.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

End Module
