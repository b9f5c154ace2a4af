Imports System.Data.SqlClient

''' <summary>
''' Payroll reports, statutory returns and PDF payslips, on payslips of this class's own employees:
''' R11-1 and R11-2 paid in June 2025, R11-3 in July 2024. July 2025 has a period and no payslips;
''' June 2024 has no period.
''' </summary>
Public Class ReportsTests

    ''' <summary>
    ''' Builds the data once per database: periods with the INSERT of frmSelectPeriod, employees with
    ''' UpdateEmployeeDetails as frmEmployeeDetails saves them, payslips with SaveEmpPayslips and
    ''' their statutory lines as frmGeneratePayroll saves them.
    ''' </summary>
    Private Shared Sub Payslips()
        ' Every test calls Payslips, but the database is built only on the first call of the run.
        Start.Database()
        ' The company's settings, as its screen reads them, give the connection before any login.
        GetCompanySettings("company", 1, "companies.xml")
        ' The R11-1 check makes the inserts run only once per database, so later tests do not add
        ' duplicate periods or payslips. The company settings above are still read on every call.
        If Start.Query("SELECT Id FROM prp_employees WHERE EmployeeNo='R11-1'").Rows.Count > 0 Then Return
        ' Each period is dated on the last day of its month, and its description is built as month
        ' name plus year, for example "June 2025". All three are inserted inactive, not closed and
        ' not default, so the active December 2026 period is left as it is.
        For Each p In {New Date(2025, 6, 30), New Date(2024, 7, 31), New Date(2025, 7, 31)}
            Start.Query("INSERT INTO prp_PayRollPeriod (PeriodDesc, Pmonth, PYear, PeriodDate, IsActive, IsClosed, IsDefault) VALUES (@p0, @p1, @p2, @p3, 0, 0, 0)",
                        MonthName(p.Month) & " " & p.Year, p.Month, p.Year, p)
        Next
        ' Pay creates a frmGeneratePayroll, so all three payments run inside Ui.Do.
        Ui.Do(Sub()
                  Pay("R11-1", "Otieno", "Jane", 50000, 6, 2025)
                  Pay("R11-2", "Kamau", "Peter", 30000, 6, 2025)
                  Pay("R11-3", "Wanjiru", "Mary", 20000, 7, 2024)
              End Sub)
    End Sub

    ''' <summary>
    ''' Pay saves the employee, computes PAYE, saves the payslip and then its statutory lines for
    ''' the new payslip id. Each identity number is the employee number with a prefix, so R11-2 gets
    ''' PINR11-2, NSR11-2 and NHR11-2, which the return rows later show.
    ''' </summary>
    Private Shared Sub Pay(no As String, surname As String, name As String, basic As Decimal, month As Integer, year As Integer)
        Dim empId As Integer
        Using r = Proc("UpdateEmployeeDetails", "@EmpID", 0, "@EmployeeNo", no, "@EmployeeName", surname, "@MiddleName", name, "@IDNo", "ID" & no,
                       "@BasicPay", basic, "@PIN", "PIN" & no, "@NSSFNO", "NS" & no, "@NHIFNO", "NH" & no, "@PayMode", 1).ExecuteReader()
            r.Read()
            ' The new employee's Id is taken from the second column of the reader's first row.
            empId = r(1)
        End Using
        ' PAYE comes from the program's own function with the personal relief, and taxable pay is
        ' set equal to basic. The PAYE return later shows 3075.33 for the 30000 slip and 8323.95
        ' for the 50000 slip.
        Dim paye = CalculatePAYE(basic, PersonalRelief)
        ' GetPayrollID looks up the period inserted above. The command is only built here and runs
        ' on the next lines, where ExecuteScalar returns the new payslip id.
        Dim slip = Proc("SaveEmpPayslips", "@PaySlipID", 0, "@PayrollID", GetPayrollID(month, year), "@EMPNO", empId, "@PayMode", 1, "@BasicPay", basic,
                        "@PersonalRelief", PersonalRelief, "@TaxablePay", basic, "@PAYE", paye, "@EmployerContributionsPension", CalculateEmployerNSSF(basic, 2))
        Using generate As New frmGeneratePayroll
            generate.SaveEmpStatutoryDeducts(CInt(slip.ExecuteScalar()), basic, 0, paye)
        End Using
    End Sub

    ''' <summary>
    ''' The arguments alternate parameter name and value. An odd count makes namesAndValues(i + 1)
    ''' throw. The command is returned unexecuted so each caller can choose ExecuteReader or
    ''' ExecuteScalar.
    ''' </summary>
    Private Shared Function Proc(name As String, ParamArray namesAndValues() As Object) As SqlCommand
        Dim cmd As New SqlCommand(name, Conn()) With {.CommandType = CommandType.StoredProcedure}
        For i = 0 To namesAndValues.Length - 1 Step 2
            cmd.Parameters.AddWithValue(namesAndValues(i), namesAndValues(i + 1))
        Next
        Return cmd
    End Function

    ''' <summary>Text of the embedded viewer: report name, file and parameters.</summary>
    Private Shared Function Viewer() As String
        ' The viewer text is empty while no report has been loaded, as the refusal test checks.
        Return Forms.FrmReportViewer.CrystalReportViewer1.Text
    End Function

    Private Shared Function EmpId(no As String) As Integer
        ' Rows(0)(0) throws when no employee has the given number, so callers must run Payslips
        ' first.
        Return Start.Query("SELECT Id FROM prp_employees WHERE EmployeeNo=@p0", no).Rows(0)(0)
    End Function

    ''' <summary>Logs in and opens View > PayRoll > Payroll Reports on a month. Runs inside Ui.Do.</summary>
    Private Shared Function OpenReports(month As Integer, year As Integer) As frmPayrollReports
        Start.Login()
        Forms.MDIPayRoll.ReportsToolStripMenuItem1.PerformClick()
        Forms.frmPayrollReports.cboYear.SelectedValue = year
        Forms.frmPayrollReports.cboMonth.SelectedValue = month
        Return Forms.frmPayrollReports
    End Function

    ''' <summary>Shows the main window's report panel: View > PayRoll > Reports.</summary>
    Private Shared Sub ShowMainReportPanel()
        Forms.MDIPayRoll.ReportsToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub PayrollReportsShowEachReportInTheViewerAndCloseClearsThePanel()
        Payslips()
        Dim period = GetPayrollID(6, 2025)
        Ui.Do(Sub()
                  ' Search opens frmSearchEmployee, which the dialog handler below fills with
                  ' R11-2. Selecting the first row's second cell gives Select a current row to
                  ' take.
                  OpenReports(6, 2025).rbPayslips.Checked = True
                  Forms.frmPayrollReports.btnSearch.PerformClick()
              End Sub, dialog:=Sub(f)
                                   Dim search = DirectCast(f, frmSearchEmployee)
                                   search.txtSearchEmp.Text = "R11-2"
                                   search.dgvSearchEmp.CurrentCell = search.dgvSearchEmp.Rows(0).Cells(1)
                                   search.btnSelect.PerformClick()
                               End Sub)
        Ui.Do(Sub()
                  Dim reports = Forms.frmPayrollReports
                  Assert.Equal("R11-2", reports.cboSearchValue.Text)
                  reports.btnPreview.PerformClick()
                  Assert.StartsWith("Report: Payslips" & Environment.NewLine & "File: " & ModConnect.App_Path() & "Reports\Default\PayRoll\Payslips.rpt", Viewer())
                  ' The viewer lists each parameter on its own indented line, so EmpID and
                  ' PayrollID are matched together, newline included.
                  Assert.Contains("@EmpID = " & EmpId("R11-2") & Environment.NewLine & "  @PayrollID = " & period, Viewer())
                  Assert.Same(reports.SplitContainer1.Panel2, Forms.FrmReportViewer.Parent)
                  ' With the search box empty, Preview prints payslips with @EmpID = 0 for the
                  ' same period.
                  reports.cboSearchValue.Text = ""
                  reports.btnPreview.PerformClick()
                  Assert.Contains("@EmpID = 0" & Environment.NewLine & "  @PayrollID = " & period, Viewer())
                  ' Each tuple holds the option button, the start of the report name and the
                  ' parameter that carries the period. The allowances report names it @PayrollNo
                  ' instead of @PayrollID.
                  For Each report In {(reports.rbMusterRoll, "MusterRollb", "@PayrollID"), (reports.rbMusterRollDetailed, "MusterRollDetailed", "@PayrollID"),
                                      (reports.rbAllowances, "EmployeeDefinedAllowances", "@PayrollNo")}
                      report.Item1.Checked = True
                      reports.btnPreview.PerformClick()
                      Assert.StartsWith("Report: " & report.Item2, Viewer())
                      Assert.Contains(report.Item3 & " = " & period, Viewer())
                  Next
                  ' Payment Mode prints as soon as a pay mode is picked.
                  reports.rbBankTransfer.Checked = True
                  ' Setting the pay mode text prints at once with @PayMode = 1, the mode Pay
                  ' stored for every payslip.
                  reports.cboPayMode.Text = "Bank Transfer"
                  Assert.StartsWith("Report: BankTransferb", Viewer())
                  Assert.Contains("@PayrollID = " & period & Environment.NewLine & "  @PayMode = 1", Viewer())
                  Assert.True(Forms.FrmReportViewer.Visible)
                  ' The instance is kept before Close because reading Forms.FrmReportViewer after
                  ' disposal would give a fresh default instance instead of the one that was
                  ' shown.
                  Dim shown = Forms.FrmReportViewer
                  reports.btnClose.PerformClick()
                  Assert.True(shown.IsDisposed)
                  ' Close leaves the main window with no child forms, and no message was raised by
                  ' any preview in this test.
                  Assert.Empty(Forms.MDIPayRoll.MdiChildren)
                  Assert.Empty(Ui.Messages)
                  Forms.MDIPayRoll.Close()
              End Sub)
    End Sub

    ''' <summary>
    ''' A payroll saved since the login (December 2026, the current period) is offered by the main
    ''' window's report panel and its payslip prints there, as June 2025's do.
    ''' </summary>
    <Fact>
    Public Sub TheMainWindowReportPanelListsThePayrollJustSavedAndPrintsTheSameWay()
        Payslips()
        Dim period = GetPayrollID(6, 2025)
        Ui.Do(Sub()
                  Start.Login()
                  ' The dialog handler generates and saves R11-1's payroll for the active December
                  ' 2026 period.
                  Forms.MDIPayRoll.GeneratePayrollToolStripMenuItem.PerformClick()
              End Sub, dialog:=Sub(f)
                                   Dim generate = DirectCast(f, frmGeneratePayroll)
                                   Tick(generate, "R11-1")
                                   generate.btnCheckDeductions.PerformClick()
                                   RunPayroll(generate, generate.btnGenerate)
                                   RunPayroll(generate, generate.btnSave)
                                   generate.Close()
                               End Sub)
        Ui.Do(Sub()
                  ShowMainReportPanel()
                  Dim main = Forms.MDIPayRoll
                  Assert.True(main.SplitContainer1.Visible)
                  ' The panel opens on the current period; year and month are joined here in that
                  ' order, giving "2026 December".
                  Assert.Equal("2026 December", main.cboYear.Text & " " & main.cboMonth.Text)
                  main.rbPayslips.Checked = True
                  main.cboSearchValue.Text = "R11-1"
                  main.btnPreview.PerformClick()
                  ' The first preview uses December 2026's PayrollID, the payroll saved in this
                  ' test, before year and month are switched to June 2025.
                  Assert.Contains("@EmpID = " & EmpId("R11-1") & Environment.NewLine & "  @PayrollID = " & GetPayrollID(12, 2026), Viewer())
                  main.cboYear.SelectedValue = 2025
                  main.cboMonth.SelectedValue = 6
                  main.btnPreview.PerformClick()
                  Assert.Contains("@EmpID = " & EmpId("R11-1") & Environment.NewLine & "  @PayrollID = " & period, Viewer())
                  Assert.Same(main.SplitContainer1.Panel2, Forms.FrmReportViewer.Parent)
                  Assert.True(Forms.FrmReportViewer.Visible)
                  main.rbMusterRoll.Checked = True
                  main.btnPreview.PerformClick()
                  Assert.StartsWith("Report: MusterRollb", Viewer())
                  ' For the muster roll in this panel, the asserted parameters are display text
                  ' Head Office and unit 0.
                  Assert.Contains("@DisplayText = Head Office" & Environment.NewLine & "  @UnitId = 0", Viewer())
                  main.btnClose.PerformClick()
                  ' Close hides the report panel rather than closing the main window, which is
                  ' closed on its own afterwards.
                  Assert.False(main.SplitContainer1.Visible)
                  Assert.Empty(Ui.Messages)
                  main.Close()
              End Sub)
    End Sub

    ''' <summary>
    ''' Payslips of a period without payslips (July 2025) and of a month without a period (June
    ''' 2024) are refused by Print, on both report panels, and by Create PDF.
    ''' </summary>
    <Fact>
    Public Sub PayslipsOfAnEmptyPeriodOrOfAMonthWithoutPeriodAreRefused()
        Payslips()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "ReportsTests-empty")
        Dim periods = {New Date(2025, 7, 1), New Date(2024, 6, 1)}
        ' periods and refusals line up by index. July 2025 has a period but no payslips and gets
        ' "No Records Found". June 2024 has no period and gets the second message.
        Dim refusals = {"No Records Found", "You have not selected any Payroll Period"}
        Ui.Do(Sub()
                  Dim reports = OpenReports(7, 2025)
                  reports.rbPayslips.Checked = True
                  reports.btnPreview.PerformClick()
                  reports.cboYear.SelectedValue = 2024
                  reports.cboMonth.SelectedValue = 6
                  reports.btnPreview.PerformClick()
                  Assert.Equal(refusals, Ui.Messages)
                  ' Clearing the messages lets the main panel's two refusals be compared on their
                  ' own.
                  Ui.Messages.Clear()
                  Dim main = Forms.MDIPayRoll
                  ShowMainReportPanel()
                  main.rbPayslips.Checked = True
                  For Each period In periods
                      main.cboYear.SelectedValue = period.Year
                      main.cboMonth.SelectedValue = period.Month
                      main.btnPreview.PerformClick()
                  Next
                  Assert.Equal(refusals, Ui.Messages)
                  ' No refused print loaded a report, so the viewer text is still empty.
                  Assert.Equal("", Viewer())
                  main.btnClose.PerformClick()
              End Sub)
        For i = 0 To 1
            Dim period = periods(i)
            Ui.Do(Sub()
                      ' Only the first round opens Payroll Reports from the menu; the second round
                      ' works on the form that stays open.
                      If i = 0 Then Forms.MDIPayRoll.ReportsToolStripMenuItem1.PerformClick()
                      Forms.frmPayrollReports.rbPayslips.Checked = True
                      Forms.frmPayrollReports.cboYear.SelectedValue = period.Year
                      Forms.frmPayrollReports.cboMonth.SelectedValue = period.Month
                      Forms.frmPayrollReports.btnpdf.PerformClick()
                  End Sub, dialog:=Sub(f)
                                       Dim pdf = DirectCast(f, frmPDFPayslips)
                                       pdf.txtFilesLocation.Text = dir
                                       pdf.btnCreate.PerformClick()
                                       pdf.Close()
                                   End Sub)
            Assert.Equal({refusals(i)}, Ui.Messages)
        Next
        Assert.Empty(IO.Directory.GetFiles(dir, "*.pdf", IO.SearchOption.AllDirectories))
        Ui.Do(Sub() Forms.MDIPayRoll.Close())
    End Sub

    <Fact>
    Public Sub StatutoryReturnsListThePayslipsAndExportInTheChosenFormatWithTheTotal()
        Payslips()
        ' The folder is created and any earlier CSV is deleted, so the export is checked on a new
        ' file. File.Delete does nothing when the file is absent.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "ReportsTests-returns")
        IO.Directory.CreateDirectory(dir)
        IO.File.Delete(IO.Path.Combine(dir, "NHIF_June_2025.csv"))
        ' rows joins each grid row's cell values with commas. As a function, it rereads the grid
        ' after every export.
        Dim rows = Function() Forms.frmNHIF.dgvExport.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(",", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value)))
        Ui.Do(Sub()
                  Dim reports = OpenReports(6, 2025)
                  reports.rbPAYE.Checked = True
                  reports.btnExport.PerformClick()
                  Assert.Equal("PAYE Returns", Forms.frmNHIF.Text)
                  ' Kamau comes before Otieno. Only the PIN and the upper-case name before
                  ' ",Resident" are compared here; the last column is checked on the next line.
                  Assert.Equal({"PINR11-2,KAMAU PETER", "PINR11-1,OTIENO JANE"}, rows().Select(Function(r) r.Substring(0, r.IndexOf(",Resident"))))
                  Assert.Equal({"3075.33", "8323.95"}, rows().Select(Function(r) r.Substring(r.LastIndexOf(",") + 1)))
                  reports.rbNSSF.Checked = True
                  reports.btnExport.PerformClick()
                  ' Both the 30000 and 50000 basics give 1080 from the employee and 1080 from the
                  ' employer, 2160 in all, with payroll numbers padded to three digits.
                  Assert.Equal({"001,KAMAU,PETER,IDR11-2,PINR11-2,NSR11-2,30000,Monthly,1080,1080,2160",
                                "002,OTIENO,JANE,IDR11-1,PINR11-1,NSR11-1,50000,Monthly,1080,1080,2160"}, rows())
                  reports.rbNHIF.Checked = True
                  reports.btnExport.PerformClick()
                  ' NHIF is 900 for the 30000 basic and 1200 for the 50000 one, and the exported
                  ' file totals them as 2100.
                  Assert.Equal({"1,Kamau,Peter,IDR11-2,NHR11-2,900", "2,Otieno,Jane,IDR11-1,NHR11-1,1200"}, rows())
                  Dim link = Forms.frmNHIF.llExportOptions
                  ' A LinkLabel has no PerformClick, so its protected OnLinkClicked is invoked
                  ' through reflection with the first link. That raises LinkClicked and opens
                  ' frmExportOptions.
                  GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
              End Sub, dialog:=Sub(f)
                                   Dim options = DirectCast(f, frmExportOptions)
                                   ' Saving these options stores NHIF's save-as type in
                                   ' prp_ExportOptions, which is read back after the dialog
                                   ' closes.
                                   options.cboReportName.Text = "NHIF"
                                   options.cboSaveAsType.Text = "CSV (Comma delimited) (*.csv)|*.csv"
                                   options.btnSave.PerformClick()
                                   options.Close()
                               End Sub)
        Assert.Equal({"Details Updated"}, Ui.Messages)
        Assert.Equal("CSV (Comma delimited) (*.csv)|*.csv", Start.Query("SELECT SaveAsType FROM prp_ExportOptions WHERE ReportName='NHIF'").Rows(0)(0))
        ' The save dialog (Mono's own) opens in the folder the user would go to and offers the
        ' report's file name, which is saved as it is.
        Dim boxes As IEnumerable(Of String) = Nothing
        Ui.Do(Sub()
                  ' Starting the save dialog in dir makes the export land where the test reads it.
                  Forms.frmNHIF.SaveFileDialog1.InitialDirectory = dir
                  Forms.frmNHIF.btnExport.PerformClick()
              End Sub, dialog:=Sub(f)
                                   ' The combo box texts are captured to check the offered file
                                   ' name, and Save is clicked without changing it.
                                   boxes = f.Controls.OfType(Of ComboBox).Select(Function(c) c.Text).ToList()
                                   f.Controls.OfType(Of Button).Single(Function(b) b.Text = "Save").PerformClick()
                               End Sub)
        Assert.Contains("NHIF_June_2025", boxes)
        ' Opening the file afterwards fails here, where no program is set to open it.
        Assert.Equal("File has been Exported Successfully", Ui.Messages(0))
        Dim lines = IO.File.ReadAllLines(IO.Path.Combine(dir, "NHIF_June_2025.csv"))
        ' The third line gives the month as 06-2025, padded with empty fields to the six columns
        ' of the data rows.
        Assert.Equal("MONTH OF CONTRIBUTION,06-2025,,,,", lines(2))
        ' From the fifth line come the header, one row per payslip, and a TOTAL of 900 + 1200 =
        ' 2100.
        Assert.Equal({"PAYROLL NUMBER,Last Name,First Name,ID No,NHIF No,Amount", "1,Kamau,Peter,IDR11-2,NHR11-2,900",
                      "2,Otieno,Jane,IDR11-1,NHR11-1,1200", "TOTAL,,,,,2100"}, lines.Skip(4))
        Ui.Do(Sub() Forms.MDIPayRoll.Close())
    End Sub

    <Fact>
    Public Sub CreatePdfWritesOnePayslipForEachEmployeePaidInThePeriodOrForTheOneChosen()
        Payslips()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "ReportsTests-pdf")
        ' The folder is named by the current period's year and the chosen month.
        Dim files = Function() IO.Directory.GetFiles(IO.Path.Combine(dir, cCurrentYear & "June")).OrderBy(Function(f) f).ToList()
        Dim firstRun As List(Of String) = Nothing
        ' The first round ("") creates files for every employee paid in June 2025, and only it
        ' opens the reports form and ticks Payslips. The second round creates the file for R11-2
        ' alone.
        For Each employee In {"", "R11-2"}
            Ui.Do(Sub()
                      If employee = "" Then OpenReports(6, 2025).rbPayslips.Checked = True
                      Forms.frmPayrollReports.cboSearchValue.Text = employee
                      Forms.frmPayrollReports.btnpdf.PerformClick()
                  End Sub, dialog:=Sub(f)
                                       Dim pdf = DirectCast(f, frmPDFPayslips)
                                       pdf.txtFilesLocation.Text = dir
                                       pdf.btnCreate.PerformClick()
                                       pdf.Close()
                                   End Sub)
            Assert.Empty(Ui.Messages)
            ' Only the first round's files are kept here; the second round's files are read
            ' afterwards into one.
            If firstRun Is Nothing Then firstRun = files()
        Next
        ' All: one file per employee with a payslip, named by date, time, number and name.
        Assert.Equal(2, firstRun.Count)
        Assert.EndsWith("_R11-1 Otieno Jane.pdf", firstRun(0))
        Assert.EndsWith("_R11-2 Kamau Peter.pdf", firstRun(1))
        ' One: the folder is emptied first, and the file is named by the employee number.
        Dim one = files()
        ' The single file is the first run's R11-2 path with the name removed, so only its name
        ' part differs.
        Assert.Equal(firstRun(1).Replace(" Kamau Peter", ""), Assert.Single(one))
        ' The PDF contains the viewer's parameter line as a PDF text operator, which proves the
        ' file was printed for R11-2's id.
        Assert.Contains("(  @EmpID = " & EmpId("R11-2") & ") Tj", IO.File.ReadAllText(one(0)))
        Ui.Do(Sub() Forms.MDIPayRoll.Close())
    End Sub

    <Fact>
    Public Sub PreviewPayslipInGeneratePayrollShowsThePayslipOfTheCurrentRow()
        Payslips()
        Dim shown As String = Nothing
        Ui.Do(Sub()
                  Start.Login()
                  Forms.MDIPayRoll.GeneratePayrollToolStripMenuItem.PerformClick()
              End Sub, dialog:=Sub(f)
                                   Dim generate = DirectCast(f, frmGeneratePayroll)
                                   ' Waiting for Panel1 to be enabled makes sure the grid holds
                                   ' its rows before one is searched.
                                   Ui.WaitUntil(Function() generate.Panel1.Enabled)
                                   Dim row = generate.DataGridView1.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells("EmpNos").Value = "R11-1")
                                   generate.DataGridView1.CurrentCell = row.Cells("EmpNos")
                                   generate.btnPreviewPayslip.PerformClick()
                                   ' shown stays Nothing when the viewer never became visible, and
                                   ' the Contains check below then fails.
                                   If Forms.FrmReportViewer.Visible Then shown = Viewer()
                                   Forms.FrmReportViewer.Close()
                                   generate.Close()
                               End Sub)
        Assert.Empty(Ui.Messages)
        ' The expected PayrollID is PayrollPeriodID rather than June 2025's, where Payslips stored
        ' R11-1's slip.
        Assert.Contains("@EmpID = " & EmpId("R11-1") & Environment.NewLine & "  @PayrollID = " & PayrollPeriodID, shown)
        Ui.Do(Sub() Forms.MDIPayRoll.Close())
    End Sub

End Class
