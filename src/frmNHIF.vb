' Shows one statutory payroll return (PAYE, NHIF or NSSF) for the month and year selected on
' frmPayrollReports, and exports it. On load, TypeofReport picks a LoadColumns method to build the
' grid's columns. It also picks a LoadExportList method, which runs a stored procedure and hands
' each record to the matching Populatedgv method to add a row. The Export button passes the report
' name to PrintToExcel. That method first calls GetReportOptions to load layout settings from
' prp_ExportOptions into the form's fields. It then writes a header block, headings, data rows and
' a footer total into a new Excel workbook through COM interop. The CSV writers build text files
' from the same grid, so the grid must be filled first.
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports Excel = Microsoft.Office.Interop.Excel

Public Class frmNHIF

    ''' <summary>
    ''' Running sum of the DeductAmt column, added to by the NHIF and NSSF populate methods. Each
    ''' LoadExportList method sets it to zero before reading, and ExportNHIF writes it on its TOTALS
    ''' line.
    ''' </summary>
    Dim TotalAmt As Decimal = 0
    ''' <summary>
    ''' Row counter incremented by every Populatedgv call. The NHIF grid uses it as a plain number
    ''' and the NSSF grid as a three-digit string.
    ''' </summary>
    Dim Count As Integer = 0

    ''' <summary>
    ''' Must be set by the caller before the form loads, because Load reads it once to choose the
    ''' report. Only "rbPAYE", "rbNHIF" and "rbNSSF" load or export anything; any other value leaves
    ''' the grid without columns.
    ''' </summary>
    Public TypeofReport As String = ""

    Dim ComDset As DataSet = New DataSet
    ''' <summary>
    ''' Filter string for the save dialog, replaced by the SaveAsType option when GetReportOptions
    ''' finds a row for the report.
    ''' </summary>
    Dim SaveAsType As String = "Excel 97-2003 Workbook (*.xls)|*.xls"
    ''' <summary>
    ''' Template for the period line; PrintToExcel replaces the {PeriodMonth} and {PeriodYear}
    ''' tokens with the two-digit month and the selected year.
    ''' </summary>
    Dim PeriodFormat As String = "{PeriodMonth}-{PeriodYear}"
    ''' <summary>
    ''' The five Show flags each switch one block of the Excel sheet on or off. They default to True
    ''' and are overwritten by GetReportOptions when a matching options row exists.
    ''' </summary>
    Dim ShowEmployerCode As Boolean = True
    Dim ShowEmployerName As Boolean = True
    Dim ShowPeriod As Boolean = True
    Dim ShowColumnHeaders As Boolean = True
    Dim ShowFooter As Boolean = True
    ''' <summary>
    ''' Label texts written in the first header column, with their values one column to the right.
    ''' </summary>
    Dim EmployerCodeText As String = "EMPLOYER CODE"
    Dim EmployerNameText As String = "EMPLOYER NAME"
    Dim PeriodText As String = "MONTH OF CONTRIBUTION"
    ''' <summary>
    ''' Filled from the EmployerCode option; it stays empty if no options row is found.
    ''' </summary>
    Dim EmployerCodeValue As String = ""
    ''' <summary>
    ''' Taken from CurrentCompanyName when the form instance is created; concatenating with "" turns
    ''' a Nothing name into an empty string.
    ''' </summary>
    Dim EmployerNameValue As String = "" & CurrentCompanyName
    ''' <summary>
    ''' Built in PrintToExcel from PeriodFormat on each export.
    ''' </summary>
    Dim PeriodValue As String = ""
    ''' <summary>
    ''' One-based Excel row and column where the header block begins; DataStartColumn is the column
    ''' where the heading row starts. All four are reloaded from the options table.
    ''' </summary>
    Dim HeaderRowStart As Integer = 1
    Dim HeaderStartColumn As Integer = 1
    Dim DataStartRow As Integer = 1
    Dim DataStartColumn As Integer = 1
    ''' <summary>
    ''' Sum of the last grid column over the rows written to Excel, kept separate from TotalAmt and
    ''' reset at the start of each row loop.
    ''' </summary>
    Dim TotalAmount As Decimal = 0
    ''' <summary>
    ''' Footer label written in column 1 of the row after the last data row.
    ''' </summary>
    Dim FooterDisplayText As String = "TOTAL"

    ''' <summary>
    ''' Columns are cleared first because each report type adds its own column set with different
    ''' keys; docking makes the grid fill the form.
    ''' </summary>
    Private Sub frmNHIF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dgvExport.Columns.Clear()
        dgvExport.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
        dgvExport.Dock = DockStyle.Fill
        ' Each active case sets the caption, builds columns, then loads rows. The order matters
        ' because the populate methods address cells by column name.
        Select Case TypeofReport
            Case "rbPayslips"

            Case "rbPAYE"

                Me.Text = "PAYE Returns"
                LoadColumnsPAYE(dgvExport)
                LoadExportListPAYE(dgvExport)

            Case "rbNHIF"

                Me.Text = "NHIF Returns"
                LoadColumnsNHIF(dgvExport)
                LoadExportListNHIF(dgvExport)

            Case "rbNSSF"

                Me.Text = "NSSF Returns"
                LoadColumnsNSSF(dgvExport)
                LoadExportListNSSF(dgvExport)

            Case "rbPayrollSummary"

            Case "rbMusterRoll"

            Case "rbBankTransfer"

        End Select
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click

        Dim ObjApp As Excel.Application = New Excel.Application
        dgvExport.Dock = DockStyle.Fill
        dgvExport.Visible = True

        ' Each export case passes the name used as the ReportName key in prp_ExportOptions and as
        ' the file-name prefix.
        Select Case TypeofReport
            Case "rbPayslips"

            Case "rbPAYE"

                PrintToExcel("PAYE")

            Case "rbNHIF"

                PrintToExcel("NHIF")

            Case "rbNSSF"

                PrintToExcel("NSSF")

            Case "rbPayrollSummary"

            Case "rbMusterRoll"

            Case "rbBankTransfer"

        End Select

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds an NHIF CSV as text: three label lines, a blank line, one heading line, one line per
    ''' data row, then a TOTALS line. The file goes to Export\ under the current directory and is
    ''' then opened with its associated program. Commas are removed from every heading and value
    ''' because fields are not quoted, so an embedded comma would shift the columns.
    ''' </summary>
    Public Sub ExportNHIF(ByRef dgDataView As DataGridView)

        Dim filePath As String = "Export\defaults\NHIF.csv"

        'Create a file name using some reference    
        Dim exportFile As String = "Export\NHIF_" & frmPayrollReports.cboMonth.Text & "_" & frmPayrollReports.cboYear.SelectedValue & ".csv"

        Dim Delimiter As String = ","

        Dim sb As New StringBuilder
        Dim PeriodMonth As String
        ' PadLeft makes the month two characters, so a selected value of 3 becomes "03" and 11
        ' stays "11".
        PeriodMonth = frmPayrollReports.cboMonth.SelectedValue.ToString.PadLeft(2, "0")

        sb.AppendLine("EMPLOYER CODE,00000")
        sb.AppendLine("EMPLOYER NAME,SAMPLE EMPLOYER")
        ' Produces the year, a hyphen, then the padded month; for month 3 the value is the
        ' selected year followed by "-03".
        sb.AppendLine("MONTH OF CONTRIBUTION," & frmPayrollReports.cboYear.SelectedValue & "-" & PeriodMonth)
        sb.AppendLine("")

        ' Rows.Count includes the grid's new-row placeholder when one exists; the IsNewRow checks
        ' below keep it out of the output.
        For i As Integer = 0 To dgDataView.Rows.Count - 1
            ' A fresh array per row, sized to the column count, so no values carry over from the
            ' previous row.
            Dim Fields(dgDataView.Columns.Count - 1) As String

            ' Headings are emitted only on the first pass, before that pass's data line. An empty
            ' grid therefore produces no heading line.
            If i.Equals(0) Then
                For j As Integer = 0 To dgDataView.Columns.Count - 1
                    Fields(j) = dgDataView.Columns(j).HeaderText
                    Fields(j) = Fields(j).Replace(",", "")
                Next
                sb.AppendLine(String.Join(Delimiter, Fields))
            End If

            For j As Integer = 0 To dgDataView.Columns.Count - 1

                If Not dgDataView.Rows(i).IsNewRow Then 'do not add blank row
                    Fields(j) = dgDataView(j, i).Value.ToString()
                    Fields(j) = Fields(j).Replace(",", "")
                End If
            Next

            If Not dgDataView.Rows(i).IsNewRow Then sb.AppendLine(String.Join(Delimiter, Fields))

        Next
        ' The five empty fields place TotalAmt in the sixth column, under Amount, the last of the
        ' six NHIF columns.
        sb.AppendLine("TOTALS,,,,," & TotalAmt)
        Try
            ' Any write failure, such as a missing Export folder, is shown in a message box and
            ' the file is not opened.
            File.WriteAllText(exportFile, sb.ToString())
            System.Diagnostics.Process.Start(exportFile)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Column names are the keys PopulatedgvNHIF writes to, and header texts become the exported
    ''' headings. Amount is last, which PrintToExcel relies on for its footer sum.
    ''' </summary>
    Public Sub LoadColumnsNHIF(ByVal dgv As DataGridView)
        dgv.Columns.Add("RecordNo", "PAYROLL NUMBER")
        dgv.Columns.Add("LastName", "Last Name")
        dgv.Columns.Add("FirstName", "First Name")
        dgv.Columns.Add("IDNo", "ID No")
        dgv.Columns.Add("NHIFNo", "NHIF No")
        dgv.Columns.Add("Amount", "Amount")

    End Sub

    ''' <summary>
    ''' Adds one grid row for the reader's current record. All cells hold text except RecordNo,
    ''' which holds the Integer Count; PrintToExcel reads its first cell with CStr for this reason.
    ''' </summary>
    Public Sub PopulatedgvNHIF(ByVal dgView As DataGridView, ByVal dr4 As SqlClient.SqlDataReader)
        Dim i As Integer = dgView.Rows.Add
        Count += 1
        ' The DeductAmt text is converted to Decimal when added; a value that cannot convert
        ' raises an exception, which the caller's Try block shows.
        TotalAmt += dr4.Item("DeductAmt").ToString
        dgView.Rows(i).Cells("RecordNo").Value = Count
        dgView.Rows(i).Cells("LastName").Value = dr4.Item("LastName").ToString
        dgView.Rows(i).Cells("FirstName").Value = dr4.Item("FirstName").ToString
        dgView.Rows(i).Cells("IDNo").Value = dr4.Item("IDNo").ToString
        dgView.Rows(i).Cells("NHIFNo").Value = dr4.Item("NHIFNO").ToString
        dgView.Rows(i).Cells("Amount").Value = dr4.Item("DeductAmt").ToString

    End Sub

    ''' <summary>
    ''' Runs PrintNHIFExport for the payroll of the selected month and year and adds one row per
    ''' record. CInt on the combo values runs before the Try block, so both combos must hold a
    ''' numeric selection.
    ''' </summary>
    Public Sub LoadExportListNHIF(ByRef dgView As DataGridView)
        dgView.Rows.Clear()
        Dim Comm As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim dr3 As SqlClient.SqlDataReader = Nothing
        Comm.CommandText = "PrintNHIFExport"
        Comm.CommandType = CommandType.StoredProcedure
        Comm.Connection = Conn()
        Comm.Parameters.AddWithValue("@PayrollID", GetPayrollID(CInt(frmPayrollReports.cboMonth.SelectedValue), CInt(frmPayrollReports.cboYear.SelectedValue)))
        Comm.Parameters.AddWithValue("@NHIFText", "NHIF")

        Try
            dr3 = Comm.ExecuteReader
            ' With no records, the total is reset and the grid left empty. TotalAmt is also zeroed
            ' before reading so totals from an earlier load are not carried forward.
            If dr3.HasRows Then
                TotalAmt = 0
                While dr3.Read
                    PopulatedgvNHIF(dgView, dr3)
                End While
                Conn.Close()
            Else
                TotalAmt = 0
                dgView.Rows.Clear()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the NSSF CSV. Every line starts with a comma, so its content begins in the second
    ''' spreadsheet column. A title line and three label lines come first, then three blank lines,
    ''' then the headings and data. No totals line is written.
    ''' </summary>
    Public Sub ExportNSSF(ByRef dgDataView As DataGridView)

        Dim filePath As String = "Export\defaults\NHIF.csv"

        'Create a file name using some reference    
        Dim exportFile As String = "Export\NSSF_" & frmPayrollReports.cboMonth.Text & "_" & frmPayrollReports.cboYear.SelectedValue & ".csv"

        Dim Delimiter As String = ","

        Dim sb As New StringBuilder
        Dim PeriodMonth As String
        PeriodMonth = frmPayrollReports.cboMonth.SelectedValue.ToString.PadLeft(2, "0")

        Dim PeriodMonth2 As String
        If CInt(frmPayrollReports.cboMonth.SelectedValue) < 10 Then
            PeriodMonth2 = "0" & frmPayrollReports.cboMonth.SelectedValue.ToString
        Else
            PeriodMonth2 = frmPayrollReports.cboMonth.SelectedValue
        End If

        ' This last assignment is the month text used on the period line. The "00" format pads
        ' only when SelectedValue is numeric, because a custom numeric format has no effect on a
        ' string.
        PeriodMonth = String.Format("{0:00}", frmPayrollReports.cboMonth.SelectedValue)

        sb.AppendLine("")
        sb.AppendLine(",NSSF Contributions")
        sb.AppendLine(",EMPLOYER CODE,00000000")
        sb.AppendLine(",EMPLOYER NAME,SAMPLE EMPLOYER")
        ' Month and year are joined with no separator, so month 3 gives "03" followed by the
        ' four-character year.
        sb.AppendLine(",Contributions Period," & PeriodMonth & frmPayrollReports.cboYear.SelectedValue)
        sb.AppendLine("")
        sb.AppendLine("")
        sb.AppendLine("")

        For i As Integer = 0 To dgDataView.Rows.Count - 1
            Dim Fields(dgDataView.Columns.Count - 1) As String

            If i.Equals(0) Then
                For j As Integer = 0 To dgDataView.Columns.Count - 1
                    Fields(j) = dgDataView.Columns(j).HeaderText
                    Fields(j) = Fields(j).Replace(",", "")
                Next
                ' The leading comma keeps the heading line aligned with the shifted label lines
                ' above it.
                sb.AppendLine("," & String.Join(Delimiter, Fields))
            End If

            For j As Integer = 0 To dgDataView.Columns.Count - 1

                If Not dgDataView.Rows(i).IsNewRow Then 'do not add blank row
                    Fields(j) = dgDataView(j, i).Value.ToString()
                    Fields(j) = Fields(j).Replace(",", "")
                End If
            Next

            If Not dgDataView.Rows(i).IsNewRow Then sb.AppendLine("," & String.Join(Delimiter, Fields))

        Next
        Try
            File.WriteAllText(exportFile, sb.ToString())
            System.Diagnostics.Process.Start(exportFile)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Eleven columns in export order. Total is last, so PrintToExcel's footer sums it.
    ''' </summary>
    Public Sub LoadColumnsNSSF(ByVal dgv As DataGridView)
        dgv.Columns.Add("RecordNo", "PAYROLL NUMBER")
        dgv.Columns.Add("Surname", "SURNAME")
        dgv.Columns.Add("OtherNames", "OTHER NAMES")
        dgv.Columns.Add("IDNo", "ID No")
        dgv.Columns.Add("kranpin", "KRA PIN")
        dgv.Columns.Add("nssfno", "NSSF NO")
        dgv.Columns.Add("Income", "INCOME")
        dgv.Columns.Add("IncomeType", "INCOME TYPE")
        dgv.Columns.Add("Member", "MEMBER")
        dgv.Columns.Add("Employer", "EMPLOYER")
        dgv.Columns.Add("Total", "TOTAL")

    End Sub

    ''' <summary>
    ''' Adds one NSSF row. Names, PIN and NSSF number are upper-cased. Member comes from DeductAmt,
    ''' Employer from EmployerContributionsPension, and Total from the reader's own TotalAmt column.
    ''' </summary>
    Public Sub PopulatedgvNSSF(ByVal dgView As DataGridView, ByVal dr4 As SqlClient.SqlDataReader)
        Dim i As Integer = dgView.Rows.Add
        Count += 1
        TotalAmt += dr4.Item("DeductAmt").ToString

        ' Pads the counter to three digits, so Count 7 becomes "007" and 125 stays "125".
        dgView.Rows(i).Cells("RecordNo").Value = String.Format("{0:000}", Count)
        dgView.Rows(i).Cells("Surname").Value = dr4.Item("Surname").ToString.ToUpper
        dgView.Rows(i).Cells("OtherNames").Value = dr4.Item("OtherNames").ToString.ToUpper
        dgView.Rows(i).Cells("IDNo").Value = dr4.Item("IDNo").ToString
        dgView.Rows(i).Cells("kranpin").Value = dr4.Item("PIN").ToString.ToUpper
        dgView.Rows(i).Cells("nssfno").Value = dr4.Item("NSSFNO").ToString.ToUpper
        dgView.Rows(i).Cells("Income").Value = dr4.Item("Income").ToString
        dgView.Rows(i).Cells("IncomeType").Value = dr4.Item("IncomeType").ToString
        dgView.Rows(i).Cells("Member").Value = dr4.Item("DeductAmt").ToString
        dgView.Rows(i).Cells("Employer").Value = dr4.Item("EmployerContributionsPension").ToString
        dgView.Rows(i).Cells("Total").Value = dr4.Item("TotalAmt").ToString
    End Sub

    Public Sub LoadExportListNSSF(ByRef dgView As DataGridView)
        dgView.Rows.Clear()
        Dim Comm As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim dr3 As SqlClient.SqlDataReader = Nothing
        Comm.CommandText = "PrintNSSFExport"
        Comm.CommandType = CommandType.StoredProcedure
        Comm.Connection = Conn()
        Comm.Parameters.AddWithValue("@PayrollID", GetPayrollID(CInt(frmPayrollReports.cboMonth.SelectedValue), CInt(frmPayrollReports.cboYear.SelectedValue)))
        Comm.Parameters.AddWithValue("@NSSFText", "NSSF")

        Try
            dr3 = Comm.ExecuteReader
            If dr3.HasRows Then
                TotalAmt = 0
                While dr3.Read
                    PopulatedgvNSSF(dgView, dr3)
                End While
                Conn.Close()
            Else
                TotalAmt = 0
                dgView.Rows.Clear()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the PAYE CSV by copying each record of the template Export\defaults\P10 FORMAT.csv,
    ''' then appends one line per grid data row. The template must exist, because the parser is
    ''' opened outside any Try block.
    ''' </summary>
    Public Sub ExportPAYE(ByRef dgDataView As DataGridView)

        Dim filePath As String = "Export\defaults\P10 FORMAT.csv"

        'Create a file name using some reference    
        Dim exportFile As String = "Export\PAYE_" & frmPayrollReports.cboMonth.Text & "_" & frmPayrollReports.cboYear.SelectedValue & ".csv"

        Dim Delimiter As String = ","

        Dim sb As New StringBuilder
        Dim PeriodMonth As String
        PeriodMonth = frmPayrollReports.cboMonth.SelectedValue.ToString.PadLeft(2, "0")


        Dim PeriodMonth2 As String
        If CInt(frmPayrollReports.cboMonth.SelectedValue) < 10 Then
            PeriodMonth2 = "0" & frmPayrollReports.cboMonth.SelectedValue.ToString
        Else
            PeriodMonth2 = frmPayrollReports.cboMonth.SelectedValue
        End If

        Dim csvData As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing
        Dim csvRow As String()

        csvData = New Microsoft.VisualBasic.FileIO.TextFieldParser(filePath)
        'set the properties for defining the field
        csvData.TextFieldType = FileIO.FieldType.Delimited
        csvData.Delimiters = {","}
        ' Quoted fields may contain commas. ReadFields removes the quotes and String.Join writes
        ' the fields back unquoted, so such a field becomes two columns in the output.
        csvData.HasFieldsEnclosedInQuotes = True

        While Not csvData.EndOfData
            Try
                csvRow = csvData.ReadFields()
                ' Each template record is re-joined with commas, which keeps its field order.
                sb.AppendLine(String.Join(Delimiter, csvRow))

            Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                MsgBox(ex.Message)
                Stop
            End Try
        End While

        ' The heading values placed in Fields on the first pass are replaced by that row's cell
        ' values before the line is appended, so the headings in the output come from the
        ' template.
        For i As Integer = 0 To dgDataView.Rows.Count - 1
            Dim Fields(dgDataView.Columns.Count - 1) As String

            If i.Equals(0) Then
                For j As Integer = 0 To dgDataView.Columns.Count - 1
                    Fields(j) = dgDataView.Columns(j).HeaderText
                    Fields(j) = Fields(j).Replace(",", "")
                Next
            End If

            For j As Integer = 0 To dgDataView.Columns.Count - 1

                If Not dgDataView.Rows(i).IsNewRow Then 'do not add blank row
                    Fields(j) = dgDataView(j, i).Value.ToString()
                    Fields(j) = Fields(j).Replace(",", "")
                End If
            Next

            If Not dgDataView.Rows(i).IsNewRow Then sb.AppendLine(String.Join(Delimiter, Fields))

        Next
        Try
            File.WriteAllText(exportFile, sb.ToString())
            System.Diagnostics.Process.Start(exportFile)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Thirty-five columns whose order fixes the export column order. The header texts become the
    ''' Excel headings, and the last column is the one PrintToExcel totals.
    ''' </summary>
    Public Sub LoadColumnsPAYE(ByVal dgv As DataGridView)
        dgv.Columns.Add("kranpin", "KRA_PIN")
        dgv.Columns.Add("Names", "Names")
        dgv.Columns.Add("ResidentialStatus", "Residential_Status")
        dgv.Columns.Add("EmployeeType", "Employee_Type")
        dgv.Columns.Add("BasicSalary", "Basic_Salary")
        dgv.Columns.Add("HouseAllowance", "House_Allowance")
        dgv.Columns.Add("TransportAllowance", "Transport_Allowance")
        dgv.Columns.Add("LeavePay", "Leave_Pay")
        dgv.Columns.Add("OverTimeAllowance", "Over_Time_Allowance")
        dgv.Columns.Add("DirectorsFee", "Directors_Fee")
        dgv.Columns.Add("LumpSum", "Lump_Sum")
        dgv.Columns.Add("OtherAllowance", "Other_Allowance")
        dgv.Columns.Add("TotalCashPay", "TOTAL_CASH_PAY(A)")
        dgv.Columns.Add("CarBenefitValue", "Car_Benefit_Value")
        dgv.Columns.Add("OtherNonCashBenefits", "Other_Non-Cash_Benefits")
        dgv.Columns.Add("TotalNonCashPaid", "Total_Non-Cash_Paid")
        dgv.Columns.Add("GlobalIncome", "Global_Income")
        dgv.Columns.Add("TypeofHousing", "Type_of_Housing")
        dgv.Columns.Add("RentofHouse", "Rent_of_House")
        dgv.Columns.Add("ComputedRentofHouse", "Computed_Rent_of_House")
        dgv.Columns.Add("RentRecoveredFromEmployee", "Rent_Recovered_From_Employee")
        dgv.Columns.Add("NetValueofHousing", "Net_Value_of_Housing")
        dgv.Columns.Add("TotalGrossPay", "Total_Gross_Pay")
        dgv.Columns.Add("Cash30Pay", "30%_Cash_Pay")
        dgv.Columns.Add("ActualContribution", "Actual_Contribution")
        dgv.Columns.Add("PermissibleLimit", "Permissible_Limit")
        dgv.Columns.Add("MortgageInterest", "Mortgage_Interest")
        dgv.Columns.Add("HomeOwnershipDeposit", "Home_Ownership_Deposit")
        dgv.Columns.Add("AmountofBefit", "Amount_of_Befit")
        dgv.Columns.Add("TaxablePay", "Taxable_Pay")
        dgv.Columns.Add("TaxPayable", "Tax_Payable")
        dgv.Columns.Add("PersonalRelief", "Personal_Relief")
        dgv.Columns.Add("InsuranceRelief", "Insurance_Relif")
        dgv.Columns.Add("payeTax", "PAYE Tax")
        dgv.Columns.Add("SelfAssesedpayeTax", "Self_Assesed_PAYE_Tax")

        ' Right alignment affects only on-screen display; cell values remain text.
        dgv.Columns("BasicSalary").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("HouseAllowance").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("TransportAllowance").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("TransportAllowance").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("LeavePay").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("OverTimeAllowance").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("DirectorsFee").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("LumpSum").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("OtherAllowance").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("Cash30Pay").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("ActualContribution").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("PermissibleLimit").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("MortgageInterest").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("HomeOwnershipDeposit").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("AmountofBefit").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("TaxablePay").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("TaxPayable").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("PersonalRelief").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("InsuranceRelief").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("payeTax").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("SelfAssesedpayeTax").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgv.Columns("ComputedRentofHouse").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

    ''' <summary>
    ''' Copies each reader column to the same-named cell, except kranpin, filled from PIN, and
    ''' BasicSalary, filled from BasicPay. Names is upper-cased. TotalAmt is left unchanged for
    ''' PAYE.
    ''' </summary>
    Public Sub PopulatedgvPAYE(ByVal dgView As DataGridView, ByVal dr4 As SqlClient.SqlDataReader)
        Dim i As Integer = dgView.Rows.Add
        Count += 1

        dgView.Rows(i).Cells("kranpin").Value = dr4.Item("PIN").ToString
        dgView.Rows(i).Cells("Names").Value = dr4.Item("Names").ToString.ToUpper
        dgView.Rows(i).Cells("ResidentialStatus").Value = dr4.Item("ResidentialStatus").ToString
        dgView.Rows(i).Cells("EmployeeType").Value = dr4.Item("EmployeeType").ToString
        dgView.Rows(i).Cells("BasicSalary").Value = dr4.Item("BasicPay").ToString
        dgView.Rows(i).Cells("HouseAllowance").Value = dr4.Item("HouseAllowance").ToString
        dgView.Rows(i).Cells("TransportAllowance").Value = dr4.Item("TransportAllowance").ToString
        dgView.Rows(i).Cells("LeavePay").Value = dr4.Item("LeavePay").ToString
        dgView.Rows(i).Cells("OverTimeAllowance").Value = dr4.Item("OverTimeAllowance").ToString
        dgView.Rows(i).Cells("DirectorsFee").Value = dr4.Item("DirectorsFee").ToString
        dgView.Rows(i).Cells("LumpSum").Value = dr4.Item("LumpSum").ToString
        dgView.Rows(i).Cells("OtherAllowance").Value = dr4.Item("OtherAllowance").ToString
        dgView.Rows(i).Cells("TotalCashPay").Value = dr4.Item("TotalCashPay").ToString
        dgView.Rows(i).Cells("CarBenefitValue").Value = dr4.Item("CarBenefitValue").ToString
        dgView.Rows(i).Cells("OtherNonCashBenefits").Value = dr4.Item("OtherNonCashBenefits").ToString
        dgView.Rows(i).Cells("TotalNonCashPaid").Value = dr4.Item("TotalNonCashPaid").ToString
        dgView.Rows(i).Cells("GlobalIncome").Value = dr4.Item("GlobalIncome").ToString
        dgView.Rows(i).Cells("TypeofHousing").Value = dr4.Item("TypeofHousing").ToString
        dgView.Rows(i).Cells("RentofHouse").Value = dr4.Item("RentofHouse").ToString
        dgView.Rows(i).Cells("ComputedRentofHouse").Value = dr4.Item("ComputedRentofHouse").ToString
        dgView.Rows(i).Cells("RentRecoveredFromEmployee").Value = dr4.Item("RentRecoveredFromEmployee").ToString
        dgView.Rows(i).Cells("NetValueofHousing").Value = dr4.Item("NetValueofHousing").ToString
        dgView.Rows(i).Cells("TotalGrossPay").Value = dr4.Item("TotalGrossPay").ToString
        dgView.Rows(i).Cells("Cash30Pay").Value = dr4.Item("Cash30Pay").ToString
        dgView.Rows(i).Cells("ActualContribution").Value = dr4.Item("ActualContribution").ToString
        dgView.Rows(i).Cells("PermissibleLimit").Value = dr4.Item("PermissibleLimit").ToString
        dgView.Rows(i).Cells("MortgageInterest").Value = dr4.Item("MortgageInterest").ToString
        dgView.Rows(i).Cells("HomeOwnershipDeposit").Value = dr4.Item("HomeOwnershipDeposit").ToString
        dgView.Rows(i).Cells("AmountofBefit").Value = dr4.Item("AmountofBefit").ToString
        dgView.Rows(i).Cells("TaxablePay").Value = dr4.Item("TaxablePay").ToString
        dgView.Rows(i).Cells("TaxPayable").Value = dr4.Item("TaxPayable").ToString
        dgView.Rows(i).Cells("PersonalRelief").Value = dr4.Item("PersonalRelief").ToString
        dgView.Rows(i).Cells("InsuranceRelief").Value = dr4.Item("InsuranceRelief").ToString
        dgView.Rows(i).Cells("payeTax").Value = dr4.Item("payeTax").ToString
        dgView.Rows(i).Cells("SelfAssesedpayeTax").Value = dr4.Item("SelfAssesedpayeTax").ToString

    End Sub

    ''' <summary>
    ''' Same flow as the NHIF loader, calling PrintPAYEExport with only the payroll ID parameter.
    ''' </summary>
    Public Sub LoadExportListPAYE(ByRef dgView As DataGridView)
        dgView.Rows.Clear()
        Dim Comm As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim dr3 As SqlClient.SqlDataReader = Nothing
        Comm.CommandText = "PrintPAYEExport"
        Comm.CommandType = CommandType.StoredProcedure
        Comm.Connection = Conn()
        Comm.Parameters.AddWithValue("@PayrollID", GetPayrollID(CInt(frmPayrollReports.cboMonth.SelectedValue), CInt(frmPayrollReports.cboYear.SelectedValue)))

        Try
            dr3 = Comm.ExecuteReader
            If dr3.HasRows Then
                TotalAmt = 0
                While dr3.Read
                    PopulatedgvPAYE(dgView, dr3)
                End While
                Conn.Close()
            Else
                TotalAmt = 0
                dgView.Rows.Clear()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Exports the grid to Excel in a fixed order: load options, build the period text, ask for a
    ''' path, choose the file format, fill the sheet, then save and open the file. Any exception is
    ''' reported with Excel version details.
    ''' </summary>
    Public Sub PrintToExcel(ByVal ReportsName As String)

        Dim Info As String = ""
        Dim filePath As String = ""
        Dim SaveExt As String

        Try

            Dim DataGridExcel As DataGridView = New DataGridView
            Dim PeriodMonth As String
            Dim FileNameStr As String
            Dim ExportFilePath As String = ""

            ' Two-digit month used in the period value, for example "03" for March's value 3.
            Dim PeriodMonth2 As String = frmPayrollReports.cboMonth.SelectedValue.ToString.PadLeft(2, "0")

            ' Used both as the suggested file name and as the sheet name. Excel rejects sheet
            ' names longer than 31 characters or containing certain symbols, and that exception
            ' lands in the Catch block.
            FileNameStr = ReportsName & "_" & frmPayrollReports.cboMonth.Text & "_" & frmPayrollReports.cboYear.SelectedValue

            ' Must run before PeriodFormat, the Show flags and the start positions are read below.
            ' If no options row exists, the defaults or the previous report's values remain.
            GetReportOptions(ReportsName)

            ' With the default template and month 3, PeriodValue becomes "03-" followed by the
            ' selected year.
            PeriodValue = PeriodFormat
            PeriodValue = PeriodValue.Replace("{PeriodMonth}", PeriodMonth2)
            PeriodValue = PeriodValue.Replace("{PeriodYear}", frmPayrollReports.cboYear.SelectedValue)

            SaveFileDialog1.FileName = FileNameStr
            SaveFileDialog1.Title = "Save Excel File"
            SaveFileDialog1.Filter = SaveAsType
            ' Cancelling the dialog returns before Excel is started.
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

            ExportFilePath = SaveFileDialog1.FileName
            ' The extension chooses the file-format number passed to SaveAs: ".xls" gives 56,
            ' ".xlsx" gives 51, and ".csv" or any other extension gives 6.
            SaveExt = Path.GetExtension(SaveFileDialog1.FileName)

            filePath = 6

            If SaveExt = ".csv" Then
                filePath = 6
            ElseIf SaveExt = ".xls" Then
                filePath = 56
            ElseIf SaveExt = ".xlsx" Then
                filePath = 51
            End If

            If SaveFileDialog1.FileName = "" Then Exit Sub

            ' Starts a separate Excel instance through COM, so Excel must be installed on the
            ' machine.
            Dim ObjApp As New Excel.Application
            Dim ObjSheet As Excel.Worksheet = New Excel.Worksheet

            ' Version details are gathered early so the error message can include them if a later
            ' step fails.
            Info = "Version : " & ObjApp.Version & ControlChars.NewLine & _
            "Default Save Format : " & ObjApp.DefaultSaveFormat & ControlChars.NewLine & _
            " Build: " & ObjApp.Build

            ObjApp.Workbooks.Add()
            Dim ObjBook As Excel.Workbook
            ObjBook = ObjApp.ActiveWorkbook
            ' Relies on the new workbook having at least three sheets. Sheets 2 and 3 are removed
            ' so the saved file holds one sheet; with fewer sheets, the indexing throws.
            ObjSheet = ObjBook.Sheets(1)
            Dim SheetName2 As Excel.Worksheet = ObjBook.Sheets(2)
            Dim SheetName3 As Excel.Worksheet = ObjBook.Sheets(3)
            ObjSheet.Name = FileNameStr
            SheetName2.Delete()
            SheetName3.Delete()
            Dim RowToSkip As Integer = 1
            Dim IRowNo As Integer = 1
            Dim ColumnNo As Integer = 2
            Dim IColumnNo As Integer = 1
            Dim ColumnNoTotal As Integer = 1
            Dim SColumnNo As Integer = 1

            RowToSkip = HeaderRowStart
            ColumnNo = HeaderStartColumn
            IColumnNo = DataStartColumn

            ' Each enabled header line writes its label in HeaderStartColumn and its value in the
            ' next column, then moves down a row; the period line moves down two, leaving a blank
            ' row. With start row 1 and all three lines shown, the lines fill rows 1–3, the
            ' headings go in row 5 and data starts in row 6.
            If ShowEmployerCode Then
                ObjSheet.Cells(RowToSkip, ColumnNo) = EmployerCodeText
                ColumnNo += 1
                ' Text format is applied before the value is written, so Excel keeps codes such as
                ' leading-zero numbers as typed.
                ObjSheet.Cells(RowToSkip, ColumnNo).NumberFormat = "@"
                ObjSheet.Cells(RowToSkip, ColumnNo) = EmployerCodeValue
                RowToSkip += 1
            End If

            ColumnNo = HeaderStartColumn
            If ShowEmployerName Then
                ObjSheet.Cells(RowToSkip, ColumnNo) = EmployerNameText
                ColumnNo += 1
                ObjSheet.Cells(RowToSkip, ColumnNo).NumberFormat = "@"
                ObjSheet.Cells(RowToSkip, ColumnNo) = EmployerNameValue
                RowToSkip += 1
            End If

            ColumnNo = HeaderStartColumn
            If ShowPeriod Then
                ObjSheet.Cells(RowToSkip, ColumnNo) = PeriodText
                ColumnNo += 1
                ObjSheet.Cells(RowToSkip, ColumnNo).NumberFormat = "@"
                ObjSheet.Cells(RowToSkip, ColumnNo) = PeriodValue
                RowToSkip += 2
            End If

            ' Sets columns A through Z to width 15, whatever the column count.
            ObjSheet.Range("A1", "Z1").Columns.ColumnWidth = 15

            ColumnNo = IColumnNo

            If ShowColumnHeaders Then
                For j As Integer = 0 To dgvExport.Columns.Count - 1
                    ' The size is set to 18 and then to 11, so headings end up bold, black, size
                    ' 11.
                    With ObjSheet.Cells(RowToSkip, ColumnNo).Font
                        .Size = 18
                        .Bold = True
                        .Color = RGB(0, 0, 0)
                        .size = 11
                    End With
                    ObjSheet.Cells(RowToSkip, ColumnNo) = dgvExport.Columns(j).HeaderText
                    ColumnNo += 1
                Next
                RowToSkip += 1
            End If

            ' Data rows are written from column 1, and the running total is cleared for this
            ' export.
            ColumnNo = 1
            TotalAmount = 0

            ' Rows are taken from the form's own grid, so the report shown on screen is what gets
            ' exported.
            For Each r As DataGridViewRow In dgvExport.Rows

                ' Rows whose first cell is empty or Nothing are skipped. The cell is read as text,
                ' since the NHIF grid numbers its rows with Integers, which cannot compare to "".
                If Not CStr(r.Cells(0).Value) = "" Then

                    For j As Integer = 0 To dgvExport.Columns.Count - 1

                        ObjSheet.Cells(RowToSkip, ColumnNo) = r.Cells(j).Value
                        ' After the inner loop this holds the column of the last grid column,
                        ' where the footer total is written.
                        ColumnNoTotal = ColumnNo
                        ColumnNo += 1
                    Next

                    RowToSkip += 1
                    ColumnNo = 1

                    ' Adds the last column's value (Amount for NHIF, Total for NSSF,
                    ' SelfAssesedpayeTax for PAYE), converting its text to Decimal.
                    TotalAmount += r.Cells(dgvExport.Columns.Count - 1).Value

                End If

            Next

            ' The footer goes in the row after the last data row. For an NHIF export with amounts
            ' 500 and 300, "TOTAL" lands in column A and 800 in column F.
            If ShowFooter Then
                ObjSheet.Cells(RowToSkip, SColumnNo) = FooterDisplayText
                ObjSheet.Cells(RowToSkip, ColumnNoTotal) = TotalAmount
            End If

            ' Turning alerts off lets SaveAs overwrite an existing file without a second prompt,
            ' since the save dialog has already asked.
            ObjApp.DisplayAlerts = False
            ObjBook.SaveAs(ExportFilePath, filePath)
            ObjApp.Workbooks.Close()
            ObjApp.Quit()
            ObjApp.DisplayAlerts = True

            MsgBox("File has been Exported Successfully", MsgBoxStyle.Information, "File Export")
            ' Opens the saved file with the program associated with its extension.
            System.Diagnostics.Process.Start(ExportFilePath)

        Catch ex As Exception
            ' Includes the version details and the chosen format number, if reached, to help
            ' diagnose interop failures.
            MsgBox(ex.Message & ControlChars.NewLine & Info & ControlChars.NewLine & filePath, MsgBoxStyle.Exclamation, "Export Error")
        End Try

    End Sub

    ''' <summary>
    ''' Saves a new, empty workbook to a chosen path and opens it. It goes ahead whenever FileName
    ''' is non-empty after the dialog closes.
    ''' </summary>
    Public Sub testExport()
        SaveFileDialog1.Title = "Save Excel File"
        SaveFileDialog1.Filter = "Excel files (*.xls)|*.xls|Excel Files (*.xlsx)|*.xlsx"
        SaveFileDialog1.ShowDialog()

        If SaveFileDialog1.FileName = "" Then Exit Sub

        Dim ObjApp As New Excel.Application
        ObjApp.Workbooks.Add()
        Dim ObjBook As Excel.Workbook
        ObjBook = ObjApp.ActiveWorkbook
        Dim ObjSheet As Excel.Worksheet

        ObjSheet = ObjBook.Sheets(1)

        ObjBook.SaveAs(SaveFileDialog1.FileName)
        ObjApp.Workbooks.Close()
        ObjApp.Quit()
        System.Diagnostics.Process.Start(SaveFileDialog1.FileName)
    End Sub

    ''' <summary>
    ''' Simpler export that writes headings in row 1 from column A, leaves one blank row, then
    ''' writes data rows. It has no header block or footer and uses the default save format for the
    ''' chosen name.
    ''' </summary>
    Public Sub PrintToExcelCopy(ByVal ReportsName As String)
        GetReportOptions(ReportsName)

        SaveFileDialog1.Title = "Save Excel File"
        SaveFileDialog1.Filter = "Excel files (*.xls)|*.xls|CSV (Comma Delimited) (*.csv)|*.csv"
        SaveFileDialog1.ShowDialog()

        If SaveFileDialog1.FileName = "" Then Exit Sub

        Dim ObjApp As New Excel.Application
        ObjApp.Workbooks.Add()
        Dim ObjBook As Excel.Workbook
        ObjBook = ObjApp.ActiveWorkbook
        Dim ObjSheet As Excel.Worksheet

        ObjSheet = ObjBook.Sheets(1)
        Dim RowToSkip As Integer = 1
        Dim ColumnNo As Integer = 1

        ObjSheet.Range("A1", "Z1").Columns.ColumnWidth = 15
        ' The heading loop below restyles A1 as well, so that cell ends up bold, black, size 11.
        With ObjSheet.Range("A" & RowToSkip).Font
            .Size = 18
            .Bold = True
            .Color = RGB(255, 0, 255)
        End With

        For j As Integer = 0 To dgvExport.Columns.Count - 1
            With ObjSheet.Cells(RowToSkip, ColumnNo).Font
                .Size = 18
                .Bold = True
                .Color = RGB(0, 0, 0)
                .size = 11
            End With

            ObjSheet.Cells(RowToSkip, ColumnNo) = dgvExport.Columns(j).HeaderText
            ColumnNo += 1

        Next

        RowToSkip += 2
        ColumnNo = 1

        For Each r As DataGridViewRow In dgvExport.Rows


            ' Rows whose first cell is empty are left out of the sheet.
            If Not r.Cells(0).Value = "" Then
                For j As Integer = 0 To dgvExport.Columns.Count - 1

                    ObjSheet.Cells(RowToSkip, ColumnNo) = r.Cells(j).Value
                    ColumnNo += 1

                Next

                RowToSkip += 1
                ColumnNo = 1
            End If
        Next

        ObjBook.SaveAs(SaveFileDialog1.FileName)
        ObjApp.Workbooks.Close()
        ObjApp.Quit()
        System.Diagnostics.Process.Start(SaveFileDialog1.FileName)

    End Sub

    Public Sub toexcell(ByVal str As String)

    End Sub

    ''' <summary>
    ''' Shows frmExportOptions modally. PrintToExcel rereads prp_ExportOptions on every export, so
    ''' settings stored there apply to the next export.
    ''' </summary>
    Private Sub llExportOptions_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llExportOptions.LinkClicked
        frmExportOptions.ShowDialog()
    End Sub

    ''' <summary>
    ''' Loads layout settings for one report through a parameterized query keyed on ReportName. If
    ''' several rows match, the last one read wins; if none match, every field keeps its current
    ''' value. EmployerNameValue and the label texts are not read from the table.
    ''' </summary>
    Public Sub GetReportOptions(ByVal ReportName As String)
        Dim Comm As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Dim dr4 As SqlClient.SqlDataReader = Nothing
        Comm.CommandText = "SELECT SaveAsType, PeriodFormat,ShowEmployerCode,ShowEmployerName,ShowPeriod,ShowColumnHeaders, EmployerCode, HeaderRowStart, HeaderStartColumn, DataStartRow, DataStartColumn, ShowFooter FROM prp_ExportOptions WHERE ReportName=@ReportName"
        Comm.CommandType = CommandType.Text
        Comm.Connection = Conn()
        Comm.Parameters.AddWithValue("@ReportName", ReportName)

        Try
            dr4 = Comm.ExecuteReader()

            If dr4.HasRows Then
                While dr4.Read
                    SaveAsType = dr4.Item("SaveAsType").ToString
                    PeriodFormat = dr4.Item("PeriodFormat").ToString
                    ' CBool converts the column's text, such as "True" or "False". An empty value
                    ' throws, and the exception ends the loop.
                    ShowEmployerCode = CBool(dr4.Item("ShowEmployerCode").ToString)
                    ShowEmployerName = CBool(dr4.Item("ShowEmployerName").ToString)
                    ShowPeriod = CBool(dr4.Item("ShowPeriod").ToString)
                    ShowColumnHeaders = CBool(dr4.Item("ShowColumnHeaders").ToString)
                    ShowFooter = CBool(dr4.Item("ShowFooter").ToString)
                    EmployerCodeValue = dr4.Item("EmployerCode").ToString
                    ' CInt converts the text to whole numbers; non-numeric text throws in the same
                    ' way.
                    HeaderRowStart = CInt(dr4.Item("HeaderRowStart").ToString)
                    HeaderStartColumn = CInt(dr4.Item("HeaderStartColumn").ToString)
                    DataStartRow = CInt(dr4.Item("DataStartRow").ToString)
                    DataStartColumn = CInt(dr4.Item("DataStartColumn").ToString)
                End While
            End If
            Conn.Close()
        Catch ex As Exception
            ' On failure, fields assigned before the exception keep their new values and later
            ' ones keep their old values, so the next export may mix two settings sets.
            MsgBox(ex.Message)
        End Try

    End Sub

End Class
