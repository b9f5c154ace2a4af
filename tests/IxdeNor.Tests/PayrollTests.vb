Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Runtime.ExceptionServices

''' <summary>
''' Steps shared by the payroll and period tests.
''' </summary>
Friend Module PayrollSteps

    ''' <summary>
    ''' Logs in, runs the steps in the main window and logs off. Each modal dialog (message boxes
    ''' aside, which are answered Yes) is handed to the next of the dialog steps; a failing step
    ''' closes its dialog and its failure is raised after log off.
    ''' </summary>
    Sub InProgram(steps As Action, ParamArray dialogs() As Action(Of Form))
        Start.Database()
        Dim queue As New Queue(Of Action(Of Form))(dialogs)
        Dim failure As Exception = Nothing
        Ui.Do(Sub()
                  Start.Login()
                  Try
                      steps()
                  Finally
                      Forms.MDIPayRoll.Close()
                  End Try
              End Sub, MsgBoxResult.Yes,
              Sub(f)
                  Try
                      If queue.Count > 0 Then queue.Dequeue()(f) Else f.Close()
                  Catch ex As Exception
                      If failure Is Nothing Then failure = ex
                      f.Close()
                  End Try
              End Sub)
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>
    ''' The company's connection is known once the company has been chosen at a login.
    ''' </summary>
    Sub Connect()
        If String.IsNullOrEmpty(ModConnect.DbConnString) Then InProgram(Sub()
                                                                        End Sub)
    End Sub

    ''' <summary>
    ''' Runs one of the program's procedures; returns the last column of its first row, if any.
    ''' </summary>
    Function Proc(name As String, ParamArray namesAndValues() As Object) As Object
        Connect()
        Using db As New SqlConnection(ModConnect.DbConnString)
            db.Open()
            Dim cmd As New SqlCommand(name, db) With {.CommandType = CommandType.StoredProcedure}
            For i = 0 To namesAndValues.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(namesAndValues(i)), namesAndValues(i + 1))
            Next
            Using r = cmd.ExecuteReader()
                Return If(r.Read(), r(r.FieldCount - 1), Nothing)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Adds an active employee through the procedure Employee Details saves with; returns its Id.
    ''' </summary>
    Function AddEmployee(no As String, basicPay As Decimal, Optional voluntaryNSSF As Decimal = 0) As Integer
        Return CInt(Proc("UpdateEmployeeDetails", "@EmpID", 0, "@EmployeeNo", no, "@EmployeeName", "Pay", "@MiddleName", "Test",
                         "@LastName", no, "@JobTitle", 1, "@BasicPay", basicPay, "@VoluntaryNSSF", voluntaryNSSF))
    End Function

    ''' <summary>
    ''' Sets one of the employee's standing deductions, as Pay Heads' Update does.
    ''' </summary>
    Sub SetDeduction(id As Integer, deductId As Integer, name As String, amount As Decimal)
        Proc("UpdateEmpDeductions", "@EmpID", id, "@CompanyDeductID", deductId, "@mDeductInfo", name, "@DeductAmt", amount)
    End Sub

    ''' <summary>
    ''' The search dialog: finds the employee by number and selects the row.
    ''' </summary>
    Function PickEmployee(no As String) As Action(Of Form)
        Return Sub(f)
                   Dim search = DirectCast(f, frmSearchEmployee)
                   search.txtSearchEmp.Text = no
                   search.dgvSearchEmp.CurrentCell = search.dgvSearchEmp.Rows(0).Cells(1)
                   search.btnSelect.PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Close Month (frmSelectPeriod): opens the month and year, closing the current period or not.
    ''' </summary>
    Function OpenPeriod(month As Integer, year As Integer, closeCurrent As Boolean) As Action(Of Form)
        Return Sub(f)
                   Dim period = DirectCast(f, frmSelectPeriod)
                   period.chkClosePeriod.Checked = closeCurrent
                   period.cboMonth.SelectedValue = month
                   period.txtYear.Text = year.ToString()
                   period.btnOk.PerformClick()
               End Sub
    End Function

    Function PeriodNo(month As Integer, year As Integer) As Integer
        Return CInt(Start.Query("SELECT PeriodNo FROM prp_PayRollPeriod WHERE Pmonth=@p0 AND PYear=@p1", month, year).Rows(0)(0))
    End Function

    ''' <summary>
    ''' The named cells of a grid row, or the named columns of a query, joined by spaces.
    ''' </summary>
    Function Cells(row As DataGridViewRow, ParamArray names() As String) As String
        Return String.Join(" ", names.Select(Function(n) CStr(row.Cells(n).Value)))
    End Function

    Function Rows(sql As String, ParamArray values() As Object) As String()
        Return Start.Query(sql, values).Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)).ToArray()
    End Function

    Function Rows(grid As DataGridView, ParamArray names() As String) As String()
        Return grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) Cells(r, names)).ToArray()
    End Function

    ''' <summary>
    ''' Pay Heads: Enter in the employee number box, then the search dialog picks the employee.
    ''' </summary>
    Sub PressEnter(box As TextBox)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(box, {New KeyEventArgs(Keys.Enter)})
    End Sub

    ''' <summary>
    ''' Generate Payroll once its list has loaded: only the named employees stay ticked; the first
    ''' is selected. Returns their rows.
    ''' </summary>
    Function Tick(g As frmGeneratePayroll, ParamArray nos() As String) As DataGridViewRow()
        Assert.True(Ui.WaitUntil(Function() g.Panel1.Enabled))
        g.chkCheckAll.Checked = True
        g.chkCheckAll.Checked = False
        Dim ticked = nos.Select(Function(no) g.DataGridView1.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("EmpNos").Value) = no)).ToArray()
        For Each row In ticked
            row.Cells("GeneratePay").Value = True
        Next
        g.DataGridView1.CurrentCell = ticked(0).Cells("EmpNos")
        ticked(0).Selected = True
        Return ticked
    End Function

    ''' <summary>
    ''' Clicks Preview or Save and waits until the run has finished.
    ''' </summary>
    Sub RunPayroll(g As frmGeneratePayroll, button As Button)
        Dim caption = button.Text
        button.PerformClick()
        Assert.True(Ui.WaitUntil(Function() button.Text = caption AndAlso g.Panel1.Enabled))
    End Sub
End Module

Public Class PayrollTests

    ''' <summary>
    ''' Generate Payroll for one employee: basic pay 50,000, a house allowance of 5,000.50 (taxed), a
    ''' salary advance of 2,000 and a loan instalment of 1,000. Check Deductions sets up NHIF and
    ''' NSSF, Preview works out the pay, Save writes the payslip on the saved payroll date.
    ''' </summary>
    <Fact>
    Public Sub GeneratePayrollWorksOutThePayOfTheTickedEmployeesAndSavesTheirPayslips()
        Dim id = AddEmployee("GP100", 50000)
        ' What Defined Allowances stores for the employee.
        Start.Query("INSERT INTO prp_EmployeeDefinedAllowances (AllowanceNo, EmployeeNo, DefinedAllowanceAmount, DefinedIsActive) VALUES (1, @p0, 5000.50, 1)", id)
        SetDeduction(id, 5, "Salary Advance", 2000)
        Proc("UpdateLoanSchedule", "@EmployeeNo", id, "@LoanAmt", 6000, "@MonthlyAmt", 1000, "@LoanItemNo", 12)
        Dim loan = CInt(Start.Query("SELECT LoanScheduleID FROM prp_LoanSchedules WHERE EmployeeNo=@p0", id).Rows(0)(0))
        ModFunctions.PostEmployeeLoan(loan)
        Proc("UpdateLoanScheduleBreakdown", "@LoanNo", loan, "@EmployeeNum", id, "@PayMonth", 12, "@PayYear", 2026, "@AmtRequired", 1000, "@LoanItemNo", 12)
        InProgram(Sub() Forms.MDIPayRoll.tsbGeneratePayslips.PerformClick(),
                  Sub(f)
                      Dim g = DirectCast(f, frmGeneratePayroll)
                      Dim row = Tick(g, "GP100")(0)
                      g.btnCheckDeductions.PerformClick()
                      RunPayroll(g, g.btnGenerate)
                      ' Gross 55,000.50; NSSF 1,080 (the flat amount above 18,000) is pre-tax, so
                      ' 53,920.50 is taxed: 7,438.10 to 42,780.50, then 30% of 11,140 = 3,342, less
                      ' the relief of 1,280 = 9,500.10. NHIF on 50,000 is 1,200. Net: 55,000.50 -
                      ' 1,080 - 1,200 - 9,500.10 - 2,000 - 1,000 = 40,220.40.
                      Assert.Equal("55,000.50 2,280.00 3,000.00 53,920.50 9,500.10 1,080.00 40,220.40",
                                   Cells(row, "TotalEarnings", "Statutory", "Non_Statutory", "TaxablePay", "PAYE", "NSSF", "NetPay"))
                      g.dtpPayrollDate.Value = #12/24/2026#
                      g.btnSavePayroll.PerformClick()
                      RunPayroll(g, g.btnSave)
                      Assert.Equal("40,220.40", CStr(row.Cells("NetPay").Value))
                      g.btnPreviewPayslip.PerformClick()
                      Dim report = Forms.FrmReportViewer.CrystalReportViewer1.ReportSource
                      Assert.Equal($"{id} 1", $"{report.ParameterValues("@EmpID")} {report.ParameterValues("@PayrollID")}")
                      Assert.EndsWith("PayRoll\Payslips.rpt", report.FileName)
                      Forms.FrmReportViewer.Close()
                      g.dtpPayrollDate.Value = #12/31/2026#
                      g.btnSavePayroll.PerformClick()
                      g.Close()
                  End Sub)
        Assert.Equal({"12/24/2026 00:00:00 50000.00 5000.50 1080.00 53920.50 9500.10"},
                     Rows("SELECT PayDate, BasicPay, OtherIncome, Pension, TaxablePay, PAYE FROM prp_Emp_PaySlips WHERE EMPNO=@p0 AND PayrollPeriod=1", id))
        Assert.Equal({"PAYE 9500.10", "NHIF 1200.00", "NSSF 1080.00", "Salary Advance 2000.00", "Company Loan 1000.00"},
                     Rows("SELECT DeductInfo, DeductAmt FROM prp_Emp_PaySlipsDeduct d JOIN prp_Emp_PaySlips p ON p.PaySlipsID=d.PaySlipsID WHERE EMPNO=@p0 ORDER BY CompanyDeductID", id))
        Assert.Equal({"House Allowance 5000.50"},
                     Rows("SELECT AllowanceInfo, AllowanceAmt FROM prp_Emp_PaySlipsAllowance a JOIN prp_Emp_PaySlips p ON p.PaySlipsID=a.PaySlipsID WHERE EMPNO=@p0", id))
        Assert.Equal({"12/31/2026 00:00:00"}, Rows("SELECT PeriodDate FROM prp_PayRollPeriod WHERE PeriodNo=1"))
    End Sub

    ''' <summary>
    ''' Check Deductions keeps a one-off deduction the company list does not hold; Reset clears the
    ''' employee's deductions first, so it is gone.
    ''' </summary>
    <Fact>
    Public Sub CheckDeductionsKeepsAOneOffDeductionAndResetRemovesIt()
        Dim id = AddEmployee("GP200", 30000)
        SetDeduction(id, 5, "Salary Advance", 1500)
        InProgram(Sub() Forms.MDIPayRoll.GeneratePayrollToolStripMenuItem.PerformClick(),
                  Sub(f)
                      Dim g = DirectCast(f, frmGeneratePayroll)
                      Dim row = Tick(g, "GP200")(0)
                      g.btnCheckDeductions.PerformClick()
                      RunPayroll(g, g.btnGenerate)
                      Assert.Equal("1,500.00", CStr(row.Cells("Non_Statutory").Value))
                      g.btnResetDeductions.PerformClick()
                      RunPayroll(g, g.btnGenerate)
                      Assert.Equal("0.00", CStr(row.Cells("Non_Statutory").Value))
                      g.Close()
                  End Sub)
        Assert.Contains("Are you sure you want to Reset Employee Deductions?", Ui.Messages)
        Assert.Empty(Rows("SELECT DeductAmt FROM prp_Emp_MonthlyDeduct WHERE EmpID=@p0 AND CompanyDeductID=5", id))
    End Sub

    ''' <summary>
    ''' An employee whose deductions were never set up pays PAYE on the whole basic pay and nothing
    ''' else; one without pay pays nothing, not even NHIF.
    ''' </summary>
    <Fact>
    Public Sub AnEmployeeWithoutDeductionsPaysOnlyPayeAndOneWithoutPayPaysNothing()
        AddEmployee("GP300", 50000)
        AddEmployee("GP301", 0)
        InProgram(Sub() Forms.MDIPayRoll.GeneratePayrollToolStripMenuItem.PerformClick(),
                  Sub(f)
                      Dim g = DirectCast(f, frmGeneratePayroll)
                      Dim ticked = Tick(g, "GP301", "GP300")
                      ticked(1).Cells("GeneratePay").Value = False
                      g.btnCheckDeductions.PerformClick()
                      ticked(1).Cells("GeneratePay").Value = True
                      RunPayroll(g, g.btnGenerate)
                      ' 50,000 taxed whole: 7,438.10 + 30% of 7,219.50 = 9,603.95, less 1,280.
                      Assert.Equal({"0.00 0.00 0.00 0.00", "0.00 8,323.95 8,323.95 41,676.05"},
                                   ticked.Select(Function(r) Cells(r, "Statutory", "PAYE", "T_Deduct", "NetPay")))
                      g.Close()
                  End Sub)
    End Sub

    ''' <summary>
    ''' Check In-Active Employees lists the employees taken off the payroll and removes their
    ''' payslips of the current period.
    ''' </summary>
    <Fact>
    Public Sub CheckInActiveEmployeesRemovesTheirPayslips()
        Dim id = AddEmployee("GP400", 20000)
        Proc("SaveEmpPayslips", "@PayrollID", 1, "@EMPNO", id, "@BasicPay", 20000)
        Proc("UpdateEmployeeDetails", "@EmpID", id, "@EmployeeNo", "GP400", "@EmployeeName", "Pay", "@MiddleName", "Test", "@LastName", "GP400", "@IsActive", 0, "@BasicPay", 20000)
        InProgram(Sub() Forms.MDIPayRoll.GeneratePayrollToolStripMenuItem.PerformClick(),
                  Sub(f)
                      Dim g = DirectCast(f, frmGeneratePayroll)
                      Assert.True(Ui.WaitUntil(Function() g.Panel1.Enabled))
                      Assert.DoesNotContain(g.DataGridView1.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("EmpNos").Value) = "GP400")
                      g.btnCheckEmployees.PerformClick()
                      Assert.Contains(g.lbInActiveEmployees.Items.Cast(Of String), Function(s) s.EndsWith(". Pay Test Gp400"))
                      g.Close()
                  End Sub)
        Assert.Contains(Ui.Messages, Function(m) m.EndsWith(" In-Active Employees have been removed from the Current payroll"))
        Assert.Empty(Rows("SELECT PaySlipsID FROM prp_Emp_PaySlips WHERE EMPNO=@p0", id))
    End Sub

    ''' <summary>
    ''' Pay Heads: Enter in the number box finds the employee; PAYE, NHIF and NSSF are worked out
    ''' from the basic pay and voluntary NSSF; a deduction and days absent are added and the payslip
    ''' is saved with its lines and the employee's standing deductions.
    ''' </summary>
    <Fact>
    Public Sub PayHeadsWorkOutTheStatutoryDeductionsAndSaveThePayslip()
        Dim id = AddEmployee("PH100", 50000, 200)
        InProgram(Sub() Forms.MDIPayRoll.PayHeadsToolStripMenuItem.PerformClick(),
                  Sub(f)
                      Dim p = DirectCast(f, frmProcessPayroll)
                      p.txtEmpNo.Text = "PH100"
                      PressEnter(p.txtEmpNo)
                      ' NSSF 1,080 and voluntary NSSF 200 are pre-tax, leaving 48,720: 7,438.10 to
                      ' 42,780.50, 30% of 5,939.50 = 1,781.85, less the relief of 1,280.
                      Assert.Equal("Pay Test PH100", p.txtEmpName.Text)
                      Assert.Equal({"PAYE 7939.95 0", "NHIF 1,200.00 0", "NSSF 1,080.00 200"}, Rows(p.dgvDeductions, "DeductName", "DeductAmt", "VoluntaryAmt"))
                      Assert.Equal({"48720", "7,939.95"}, {p.txtTaxablePay.Text, p.txtTotalPAYE.Text})
                      ' A letter typed into the basic pay box changes nothing until it is a number again.
                      p.txtBasicPay.Text = "50000x"
                      Assert.Equal({"48720", "7,939.95"}, {p.txtTaxablePay.Text, p.txtTotalPAYE.Text})
                      p.txtBasicPay.Text = "50000"
                      p.btnAddDeduction.PerformClick()
                      p.dgvNonStatutoryDeducts.Rows(0).Cells("DeductAmount").Value = "2000"
                      ' Two days absent: 50,000 / 31 x 2 = 3,225.81, pre-tax, so PAYE falls by 30%.
                      p.btnDays.PerformClick()
                      Assert.Equal({"Sacco Contribution 2000", "Absentism 3225.81"}, Rows(p.dgvNonStatutoryDeducts, "DeductionName", "DeductAmount"))
                      Assert.Equal("6,972.21", p.txtTotalPAYE.Text)
                      p.btnSave.PerformClick()
                      p.btnClose.PerformClick()
                  End Sub,
                  PickEmployee("PH100"),
                  Sub(f)
                      Dim add = DirectCast(f, frmAddNonStatutoryDeduction)
                      add.dgvNonStatutoryDeducts.CurrentCell = add.dgvNonStatutoryDeducts.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(2).Value) = "Sacco Contribution").Cells(2)
                      add.btnSelect.PerformClick()
                  End Sub,
                  Sub(f)
                      Dim days = DirectCast(f, frmDays)
                      days.txtDaysAbsent.Text = "2"
                      days.btnSelect.PerformClick()
                  End Sub)
        Assert.Contains("Record Saved Successfully", Ui.Messages)
        ' Working out the pay shows no box of its own figures.
        Assert.DoesNotContain(Ui.Messages, Function(m) m.StartsWith("BasicPay:"))
        Dim slip = Start.Query("SELECT PaySlipsID FROM prp_Emp_PaySlips WHERE EMPNO=@p0", id).Rows(0)(0)
        Assert.Equal({"12 2026 50000.00 4505.81 45494.19 6972.21 2"},
                     Rows("SELECT PayMonth, PayYear, BasicPay, Pension, TaxablePay, PAYE, PaySlipDaysAbsent FROM prp_Emp_PaySlips WHERE PaySlipsID=@p0", slip))
        Assert.Equal({"PAYE 6972.21 0.00", "NHIF 1200.00 0.00", "NSSF 1080.00 200.00", "Absentism 3225.81 0.00", "Sacco Contribution 2000.00 0.00"},
                     Rows("SELECT DeductInfo, DeductAmt, VoluntaryAmt FROM prp_Emp_PaySlipsDeduct WHERE PaySlipsID=@p0 ORDER BY CompanyDeductID", slip))
        Assert.Equal({"Absentism 3225.81", "Sacco Contribution 2000.00"},
                     Rows("SELECT mDeductInfo, DeductAmt FROM prp_Emp_MonthlyDeduct WHERE EmpID=@p0 ORDER BY CompanyDeductID", id))
    End Sub

    ''' <summary>
    ''' Pay Heads loading one employee after another shows each one's own earnings: basic pay plus
    ''' that employee's allowances, not the allowances of the one loaded before.
    ''' </summary>
    <Fact>
    Public Sub PayHeadsShowTheEarningsOfEachEmployeeLoadedInTurn()
        For Each e In {("PH300", 150000D, 30000D), ("PH301", 80000D, 12500.5D)}
            Start.Query("INSERT INTO prp_EmployeeDefinedAllowances (AllowanceNo, EmployeeNo, DefinedAllowanceAmount, DefinedIsActive) VALUES (1, @p0, @p1, 1)", AddEmployee(e.Item1, e.Item2), e.Item3)
        Next
        Dim earnings As New List(Of String)
        InProgram(Sub() Forms.MDIPayRoll.PayHeadsToolStripMenuItem.PerformClick(),
                  Sub(f)
                      Dim p = DirectCast(f, frmProcessPayroll)
                      For Each no In {"PH300", "PH301"}
                          p.txtEmpNo.Text = no
                          PressEnter(p.txtEmpNo)
                          earnings.Add(p.txtTotalEarnings.Text)
                      Next
                      p.btnClose.PerformClick()
                  End Sub,
                  PickEmployee("PH300"), PickEmployee("PH301"))
        ' 150,000 + 30,000, then 80,000 + 12,500.50.
        Assert.Equal({"180000.00", "92500.50"}, earnings)
    End Sub

    ''' <summary>
    ''' Pay Heads' Update and Delete change the employee's standing deductions, Load Loans adds the
    ''' month's instalment of a posted loan, Export to CSV writes the statutory grid and Print shows
    ''' the payslip.
    ''' </summary>
    <Fact>
    Public Sub PayHeadsUpdateAndDeleteStandingDeductionsLoadLoansExportAndPrint()
        Dim id = AddEmployee("PH200", 30000)
        SetDeduction(id, 7, "Sacco Contribution", 500)
        SetDeduction(id, 9, "Union Dues", 100)
        Proc("UpdateLoanSchedule", "@EmployeeNo", id, "@LoanAmt", 3000, "@MonthlyAmt", 750, "@LoanItemNo", 12)
        ModFunctions.PostEmployeeLoan(CInt(Start.Query("SELECT LoanScheduleID FROM prp_LoanSchedules WHERE EmployeeNo=@p0", id).Rows(0)(0)))
        IO.File.Delete("OverrideViewer2.csv")
        InProgram(Sub() Forms.MDIPayRoll.ProcessPayrollToolStripMenuItem.PerformClick(),
                  Sub(f)
                      Dim p = DirectCast(f, frmProcessPayroll)
                      p.btnSearch.PerformClick()
                      Dim grid = p.dgvNonStatutoryDeducts
                      Assert.Equal({"Sacco Contribution 500.00", "Union Dues 100.00"}, Rows(grid, "DeductionName", "DeductAmount"))
                      grid.Rows(0).Cells("DeductAmount").Value = "750"
                      p.btnUpdate.PerformClick()
                      grid.ClearSelection()
                      grid.Rows(1).Selected = True
                      p.btnDelete.PerformClick()
                      p.txtLoadLoan.PerformClick()
                      Assert.Equal({"Sacco Contribution 750.00", "Company Loan 750"}, Rows(grid, "DeductionName", "DeductAmount"))
                      p.btnExportToCsv.PerformClick()
                      p.btnPrint.PerformClick()
                      Dim report = Forms.FrmReportViewer.CrystalReportViewer1.ReportSource
                      Assert.Equal($"{id} 12 2026", $"{report.ParameterValues("@EmpID")} {report.ParameterValues("@Month")} {report.ParameterValues("@Year")}")
                      Assert.EndsWith("PayRoll\Payslip.rpt", report.FileName)
                      Forms.FrmReportViewer.Close()
                      p.btnClose.PerformClick()
                  End Sub,
                  PickEmployee("PH200"))
        Assert.Contains("Deductions Updated Successfully", Ui.Messages)
        Assert.Equal({"Sacco Contribution 750.00"}, Rows("SELECT mDeductInfo, DeductAmt FROM prp_Emp_MonthlyDeduct WHERE EmpID=@p0", id))
        ' NHIF on 30,000 is 900; the grid is written as it shows, commas taken out of the amounts.
        Assert.Contains("2,Statutory,NHIF,900.00,0,False", IO.File.ReadAllLines("OverrideViewer2.csv"))
    End Sub

    ''' <summary>
    ''' Reset Deductions lists the newest employees' statutory deductions. The statutory Reset saves
    ''' them as the employees' monthly deductions; the non-statutory Reset loads those again as the
    ''' payroll's reset does, dropping a one-off deduction and a changed amount.
    ''' </summary>
    <Fact>
    Public Sub ResetDeductionsSavesTheListedStatutoryDeductionsAndReloadsTheOthers()
        Dim id = AddEmployee("RD100", 20000)
        SetDeduction(id, 5, "Salary Advance", 1500)
        SetDeduction(id, 7, "Sacco Contribution", 400)
        InProgram(Sub() Forms.MDIPayRoll.ResetDeductionsToolStripMenuItem.PerformClick(),
                  Sub(f)
                      Dim r = DirectCast(f, frmResetDeductions)
                      Dim mine = r.dgvDeductions.Rows.Cast(Of DataGridViewRow).Where(Function(row) CInt(row.Cells("EmployeeID").Value) = id)
                      Assert.Equal({"NSSF 1,080.00", "PAYE 0.00", "NHIF 750.00"}, mine.Select(Function(row) Cells(row, "DeductName", "DeductAmt")))
                      Assert.Contains($"Non-Statutory ({id}) Salary Advance 1,500.00", Rows(r.dgvNonStatutoryDeducts, "DeductTypeName", "DeductionName", "DeductAmount"))
                      r.Button1.PerformClick()
                      r.TabControl1.SelectedTab = r.TabPage2
                      r.Button2.PerformClick()
                      Assert.DoesNotContain($"Non-Statutory ({id}) Salary Advance 1,500.00", Rows(r.dgvNonStatutoryDeducts, "DeductTypeName", "DeductionName", "DeductAmount"))
                      Assert.Contains($"Non-Statutory ({id}) Sacco Contribution 0.00", Rows(r.dgvNonStatutoryDeducts, "DeductTypeName", "DeductionName", "DeductAmount"))
                      r.btnCancel.PerformClick()
                  End Sub)
        Assert.Equal({"PAYE 0.00", "NHIF 750.00", "NSSF 1080.00", "Sacco Contribution 0.00"},
                     Rows("SELECT mDeductInfo, DeductAmt FROM prp_Emp_MonthlyDeduct WHERE EmpID=@p0 AND CompanyDeductID IN (1, 2, 3, 5, 7) ORDER BY CompanyDeductID", id))
    End Sub

    ''' <summary>
    ''' The bands every figure rests on, as Reset Deductions lists them: NHIF steps from 150 to 300
    ''' at 6,000 and from 1,600 to 1,700 at 100,000; NSSF is 6% of pay up to 18,000, 1,080 above.
    ''' </summary>
    <Fact>
    Public Sub NhifBandsAndNssfTiersAtTheirEdges()
        Dim pays = {5999.99D, 6000D, 12000D, 99999.99D, 100000D}
        Dim ids = pays.Select(Function(pay, i) AddEmployee("BE10" & i, pay)).ToArray()
        InProgram(Sub() Forms.MDIPayRoll.ResetDeductionsToolStripMenuItem.PerformClick(),
                  Sub(f)
                      Dim r = DirectCast(f, frmResetDeductions)
                      Assert.Equal({"150.00 360.00", "300.00 360.00", "500.00 720.00", "1,600.00 1,080.00", "1,700.00 1,080.00"},
                                   ids.Select(Function(id) String.Join(" ", r.dgvDeductions.Rows.Cast(Of DataGridViewRow).
                                       Where(Function(row) CInt(row.Cells("EmployeeID").Value) = id AndAlso CStr(row.Cells("DeductName").Value) <> "PAYE").
                                       OrderBy(Function(row) CStr(row.Cells("DeductName").Value)).Select(Function(row) CStr(row.Cells("DeductAmt").Value)))))
                      r.btnCancel.PerformClick()
                  End Sub)
    End Sub

End Class
