Imports System.Reflection

''' <summary>
''' Loans from the Loan Manager: list and export, add, edit, post and schedule, view, and the
''' repayment taken on the payslip. The period is December 2026.
''' </summary>
Public Class LoansTests

    ''' <summary>
    ''' Set by the Guard callbacks while a modal form is shown and read by Check once Ui.Do returns.
    ''' Because it is shared, a helper that calls Guard must call Check before the next Guard resets
    ''' it.
    ''' </summary>
    Private Shared Failure As Exception

    ''' <summary>
    ''' A dialog step that records what it throws and closes its form, so that a failing step ends
    ''' the test instead of leaving the modal form open; Check rethrows it after Ui.Do.
    ''' </summary>
    Private Shared Function Guard(steps As Action(Of Form)) As Action(Of Form)
        ' Reset when the callback is built, not each time it runs. One Guard can serve several
        ' modal forms in a single Ui.Do, so a failure in an earlier form stays recorded even if a
        ' later form succeeds.
        Failure = Nothing
        Return Sub(f)
                   Try
                       steps(f)
                   Catch ex As Exception
                       Failure = ex
                       ' Closing the form ends its modal loop, so Ui.Do returns instead of waiting
                       ' on a form nobody will dismiss.
                       f.Close()
                   End Try
               End Sub
    End Function

    Private Shared Sub Check()
        ' The original exception is passed as the inner exception, so its message and stack
        ' survive the rethrow.
        If Failure IsNot Nothing Then Throw New Exception("dialog step failed", Failure)
    End Sub

    ''' <summary>
    ''' An active employee of the test's own, as the employee screens store one; returns its Id.
    ''' Runs after Start.Login, which sets the company's connection.
    ''' </summary>
    Private Shared Function Employee(no As String, surname As String, first As String) As Integer
        ' The parameters map as no to EmployeeNo, surname to FirstName and first to MiddleName.
        ' The grids later show "FirstName MiddleName", for example "Kamau John". Every employee
        ' gets the same mobile, which the SMS test expects to see with its spaces removed.
        Start.Query("INSERT INTO prp_employees (EmployeeNo, FirstName, MiddleName, Mobile, BasicPay) VALUES (@p0, @p1, @p2, '0722 000 111', 50000)", no, surname, first)
        ' Looks the row up by its code, so each test must use an EmployeeNo that no other row has.
        ' With duplicates, Rows(0) could be another employee.
        Return CInt(Start.Query("SELECT Id FROM prp_employees WHERE EmployeeNo=@p0", no).Rows(0)(0))
    End Function

    ''' <summary>
    ''' A company loan from December 2026 as Loan Manager stores it; returns its LoanScheduleID.
    ''' </summary>
    Private Shared Function Loan(empId As Integer, amount As Decimal, monthly As Decimal, posted As Integer) As Integer
        ' The loan's EmployeeNo column takes the employee's Id, not the code, as the join in the
        ' empty-amount test shows. LoanItemNo 12 is the value that cboLoanItem shows as "Company
        ' Loan". Month 12 with year 2026 is the December start every test expects.
        Start.Query("INSERT INTO prp_LoanSchedules (EmployeeNo, LoanItemNo, LoanAmt, MonthlyAmt, StartMonth, StartYear, LoanIsPosted) VALUES (@p0, 12, @p1, @p2, 12, 2026, @p3)", empId, amount, monthly, posted)
        ' Takes the largest LoanScheduleID for this employee. That is the row just inserted when
        ' each insert gets a higher id, which lets a test add two loans for one employee and tell
        ' them apart.
        Return CInt(Start.Query("SELECT MAX(LoanScheduleID) FROM prp_LoanSchedules WHERE EmployeeNo=@p0", empId).Rows(0)(0))
    End Function

    Private Shared Sub PickEmployee(f As Form, empNo As String)
        Dim search = DirectCast(f, frmSearchEmployee)
        search.txtSearchEmp.Text = empNo
        ' The typed code filters the grid, so row 0 is taken to be the wanted employee. Selecting
        ' a cell gives btnSelect a current row to return.
        search.dgvSearchEmp.CurrentCell = search.dgvSearchEmp.Rows(0).Cells(1)
        search.btnSelect.PerformClick()
    End Sub

    ''' <summary>
    ''' Add New on the Loan Manager: the employee picked through frmSearchEmployee, the company loan
    ''' from December 2026, then View and OK. Returns the previewed rows as month/year=amount.
    ''' </summary>
    Private Shared Function AddLoan(empNo As String, amount As String, monthly As String) As String()
        ' Stays Nothing only if the loan form never opens. When validation rejects the amounts,
        ' the preview is empty, so callers get an empty array, not Nothing.
        Dim rows As String() = Nothing
        Ui.Do(Sub() Forms.frmManageLoans.btnAddNew.PerformClick(),
              dialog:=Guard(Sub(f)
                                ' The same callback runs for every modal form. btnSearch on the
                                ' loan form opens frmSearchEmployee, which re-enters here and is
                                ' answered at once. Control then returns into the frmLoanDetails
                                ' branch below.
                                If TypeOf f Is frmSearchEmployee Then PickEmployee(f, empNo) : Return
                                Dim d = DirectCast(f, frmLoanDetails)
                                d.btnSearch.PerformClick()
                                ' Both combos take 12: the loan item that displays as "Company
                                ' Loan" and the month December, matching the rows the Loan helper
                                ' writes.
                                d.cboLoanItem.SelectedValue = 12
                                d.cboMonths.SelectedValue = 12
                                d.txtYear.Text = "2026"
                                d.txtTotalAmt.Text = amount
                                d.txtMonthlyAmt.Text = monthly
                                d.btnView.PerformClick()
                                ' Read after View and before OK, so the result is the previewed
                                ' schedule whether or not OK saves it. For 1200 at 400 a month it
                                ' gives "12/2026=400.00", "1/2027=400.00" and "2/2027=400.00".
                                rows = d.dgvSchedules.Rows.Cast(Of DataGridViewRow).Select(Function(r) $"{r.Cells("Month").Value}/{r.Cells("Year").Value}={r.Cells("AmountRequired").Value}").ToArray()
                                d.btnok.PerformClick()
                                ' When OK rejects the input the form stays open. Closing it here
                                ' lets Ui.Do return, leaving the rejection message in Ui.Messages.
                                If d.Visible Then d.Close()
                            End Sub))
        Check()
        Return rows
    End Function

    Private Shared Sub ClickLink(link As LinkLabel)
        ' LinkLabel has no PerformClick, so the protected OnLinkClicked is called through
        ' reflection. This raises LinkClicked with the label's first link as a user's click would.
        Dim clicked = GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic)
        clicked.Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
    End Sub

    Private Shared Sub SelectLoan(search As String)
        Forms.frmManageLoans.txtSearchEmp.Text = search
        ' Typing the search text filters the grid. Setting the current cell on row 0 then makes
        ' that loan the one that Post, Edit and View act on, so the search must match the wanted
        ' loan first.
        Dim grid = Forms.frmManageLoans.dgvLoanSchedules
        grid.CurrentCell = grid.Rows(0).Cells("EmployeeName")
    End Sub

    <Fact>
    Public Sub TheLoanManagerListsLoansWithBalancesSearchesAndExportsToExcel()
        Start.Database()
        ' A fresh name in the temp folder keeps repeated runs from meeting an older export.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), $"loans-{Guid.NewGuid():N}.xls")
        Ui.Do(Sub()
                  Start.Login()
                  ' Kamau's loan is posted and Otieno's is not, so the full list must show both
                  ' states.
                  Dim kamau = Loan(Employee("LN-101", "Kamau", "John"), 2000, 500, 1)
                  Loan(Employee("LN-102", "Otieno", "Mary"), 900, 300, 0)
                  ' One December repayment of 500 against Kamau's loan. The grid should show
                  ' AmtPaid 500.00 and a balance of 2,000 - 500 = 1,500.00.
                  Start.Query("INSERT INTO prp_LoanScheduleDetails (ScheduleNo, PayMonth, PayYear, AmtRequired, AmtPaid) VALUES (@p0, 12, 2026, 500, 500)", kamau)
                  Forms.MDIPayRoll.tsbLoanManager.PerformClick()
                  Dim grid = Forms.frmManageLoans.dgvLoanSchedules
                  Forms.frmManageLoans.txtSearchEmp.Text = "Kamau"
                  ' Typing alone narrows the grid to one row, with no Refresh click.
                  Assert.Equal(1, grid.Rows.Count)
                  Assert.Equal({"Kamau John", "Company Loan", "Dec", "2026", "2,000.00", "500.00", "500.00", "1,500.00", "Yes"},
                               {"EmployeeName", "LoanItem", "StartMonth", "StartYear", "LoanAmount", "MonthlyAmt", "AmtPaid", "LoanBalance", "LoanIsPosted"}.Select(Function(c) CStr(grid.Rows(0).Cells(c).Value)))
                  Forms.frmManageLoans.txtSearchEmp.Text = ""
                  ' After the filter is cleared, Refresh reloads every loan, so both employees
                  ' must come back.
                  Forms.frmManageLoans.btnRefresh.PerformClick()
                  Dim names = grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("EmployeeName").Value).ToList()
                  Assert.Contains("Kamau John", names)
                  Assert.Contains("Otieno Mary", names)
                  ' The user is in the temp folder (Mono refuses to save while in a missing ~/Desktop).
                  Forms.frmManageLoans.SaveFileDialog1.InitialDirectory = IO.Path.GetTempPath()
                  ' The export opens SaveFileDialog1 modally, so the file name is entered in the
                  ' dialog callback below.
                  ClickLink(Forms.frmManageLoans.llExport)
              End Sub,
              dialog:=Guard(Sub(f)
                                Dim save = Forms.frmManageLoans.SaveFileDialog1
                                ' The dialog gives no public way to fill in the name and confirm
                                ' while it is shown. Its non-public combo box and save button are
                                ' therefore reached through reflection on FileDialog.
                                Dim field = Function(n As String) GetType(FileDialog).GetField(n, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(save)
                                field("fileNameComboBox").Text = file
                                field("openSaveButton").PerformClick()
                            End Sub))
        Check()
        Assert.Contains("File has been Exported Successfully", Ui.Messages)
        ' An Excel 97-2003 workbook (an OLE2 compound file) whose cells hold the grid's text.
        Dim bytes = IO.File.ReadAllBytes(file)
        ' Checks only the first four bytes against the signature of the format named above.
        Assert.Equal({&HD0, &HCF, &H11, &HE0}, bytes.Take(4).Select(Function(b) CInt(b)))
        ' Decoding the whole file as ASCII lets plain-text cell values be found among the binary
        ' records.
        Dim content = System.Text.Encoding.ASCII.GetString(bytes)
        Assert.Contains("Kamau John", content)
        Assert.Contains("1,500.00", content)
        Assert.Contains("Loan Balance", content)
        IO.File.Delete(file)
        ' Closing the main form ends this test's application session.
        Ui.Do(Sub() Forms.MDIPayRoll.Close())
    End Sub

    <Fact>
    Public Sub AddNewEditPostAndSaveTheScheduleOfALoan()
        Start.Database()
        ' Both are filled inside the callbacks and checked only after Ui.Do returns.
        Dim id As Integer, loaded As String = Nothing
        Ui.Do(Sub()
                  Start.Login()
                  id = Employee("LN-201", "Wanjiku", "Grace")
                  Forms.MDIPayRoll.LoanManagerToolStripMenuItem.PerformClick()
              End Sub)
        ' 1200 at 400 a month spans three months, starting December 2026 and running into 2027.
        Assert.Equal({"12/2026=400.00", "1/2027=400.00", "2/2027=400.00"}, AddLoan("LN-201", "1200", "400"))
        ' Ui.Messages holds only the messages of the latest Ui.Do, as the exact-match asserts
        ' after later calls show.
        Assert.Contains("Loan Schedule Details Saved", Ui.Messages)
        Dim loanNo = Start.Query("SELECT LoanScheduleID FROM prp_LoanSchedules WHERE EmployeeNo=@p0", id).Rows(0)(0)
        Ui.Do(Sub()
                  SelectLoan("Wanjiku")
                  ' Post asks for confirmation, answered by answer:=MsgBoxResult.Yes on this
                  ' Ui.Do.
                  Forms.frmManageLoans.btnPost.PerformClick()
                  Assert.Equal("Yes", Forms.frmManageLoans.dgvLoanSchedules.Rows(0).Cells("LoanIsPosted").Value)
                  ' The loan is selected again before Edit rather than relying on the selection
                  ' surviving the post.
                  SelectLoan("Wanjiku")
                  Forms.frmManageLoans.btnEdit.PerformClick()
              End Sub, answer:=MsgBoxResult.Yes,
              dialog:=Guard(Sub(f)
                                Dim d = DirectCast(f, frmLoanDetails)
                                ' Captures what Edit loaded: the stored 1200.00 and 400.00, and
                                ' the posted flag as True.
                                loaded = String.Join(" ", d.txtEmpNo.Text, d.cboLoanItem.Text, d.cboMonths.Text, d.txtYear.Text, d.txtTotalAmt.Text, d.txtMonthlyAmt.Text, d.chkLoanIsPosted.Checked)
                                d.txtMonthlyAmt.Text = "500"
                                d.btnView.PerformClick()
                                ' With the monthly amount changed to 500, View rebuilds the
                                ' preview and Schedule writes it to prp_LoanScheduleBreakdown.
                                ' 1200 becomes 500, 500 and the remaining 200.
                                d.btnSchedule.PerformClick()
                            End Sub))
        Check()
        ' Three messages appear in order: the post confirmation, its success, then the schedule
        ' update.
        Assert.Equal({"Are you sure you want to Post the selected Loan?", "Loan has been Posted Successfully", "Loan Schedule Details Updated"}, Ui.Messages)
        Assert.Equal("LN-201 Company Loan Dec 2026 1200.00 400.00 True", loaded)
        Assert.Equal("1", Start.Query("SELECT LoanIsPosted FROM prp_LoanSchedules WHERE LoanScheduleID=@p0", loanNo).Rows(0)(0).ToString())
        Dim plan = Start.Query("SELECT PayMonth, PayYear, AmtRequired FROM prp_LoanScheduleBreakdown WHERE LoanNo=@p0 ORDER BY PayYear, PayMonth", loanNo)
        Assert.Equal({"12 2026 500.00", "1 2027 500.00", "2 2027 200.00"}, plan.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)))
        Ui.Do(Sub()
                  SelectLoan("Wanjiku")
                  Forms.frmManageLoans.btnEdit.PerformClick()
              End Sub, dialog:=Guard(Sub(f)
                                         Dim d = DirectCast(f, frmLoanDetails)
                                         d.txtMonthlyAmt.Text = "600"
                                         ' This time OK saves the edit, changing the monthly
                                         ' amount to 600 without any Schedule step.
                                         d.btnok.PerformClick()
                                     End Sub))
        Check()
        ' COUNT(*) of 1 with MonthlyAmt 600.00 shows that OK on an edit updated the existing loan
        ' instead of adding a second one.
        Assert.Equal("1200.00 600.00 1", String.Join(" ", Start.Query("SELECT LoanAmt, MonthlyAmt, COUNT(*) FROM prp_LoanSchedules WHERE EmployeeNo=@p0 GROUP BY LoanAmt, MonthlyAmt", id).Rows(0).ItemArray))
        Ui.Do(Sub() Forms.MDIPayRoll.Close())
    End Sub

    <Fact>
    Public Sub AnAmountThatDoesNotDivideEvenlyEndsWithTheRemainderAndPostingTwiceIsRefused()
        Start.Database()
        Ui.Do(Sub()
                  Start.Login()
                  Employee("LN-301", "Achieng", "Ruth")
                  Employee("LN-302", "Wafula", "Tom")
                  Forms.MDIPayRoll.LoanManagerToolStripMenuItem.PerformClick()
              End Sub)
        ' 1000 at 300 gives three full months of 900, and the last month takes the 100 that
        ' remains.
        Assert.Equal({"12/2026=300.00", "1/2027=300.00", "2/2027=300.00", "3/2027=100.00"}, AddLoan("LN-301", "1000", "300"))
        ' At 333.50 a month, two months pay 667.00 and the third takes the 333.00 left, less than
        ' the monthly amount.
        Assert.Equal({"12/2026=333.50", "1/2027=333.50", "2/2027=333.00"}, AddLoan("LN-302", "1000", "333.50"))
        Ui.Do(Sub()
                  SelectLoan("Achieng")
                  Forms.frmManageLoans.btnPost.PerformClick()
                  SelectLoan("Achieng")
                  ' The second Post on a loan that is already posted is refused. Its message is
                  ' the last one raised before the main form closes.
                  Forms.frmManageLoans.btnPost.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub, answer:=MsgBoxResult.Yes)
        Assert.Equal("The Loan is already Posted", Ui.Messages.Last())
    End Sub

    <Fact>
    Public Sub ALoanWithoutAMonthlyAmountIsNotSaved()
        Start.Database()
        Ui.Do(Sub()
                  Start.Login()
                  Employee("LN-401", "Mutua", "Peter")
                  Forms.MDIPayRoll.LoanManagerToolStripMenuItem.PerformClick()
              End Sub)
        ' A monthly amount of 0 fails the greater-than-zero check, so View previews nothing and no
        ' row is saved.
        Assert.Empty(AddLoan("LN-401", "1000", "0"))
        Assert.Equal({"Loan Amount, Monthly Amount and Year shound be greater than 0"}, Ui.Messages)
        ' A blank monthly amount fails the required-fields check first, giving a different
        ' message.
        Assert.Empty(AddLoan("LN-401", "1000", ""))
        Assert.Equal({"Please fill all Required Fields"}, Ui.Messages)
        ' The join is needed because the loan's EmployeeNo column holds the employee's Id, not the
        ' LN-401 code.
        Assert.Equal(0, Start.Query("SELECT LoanScheduleID FROM prp_LoanSchedules l INNER JOIN prp_employees e ON e.Id = l.EmployeeNo WHERE e.EmployeeNo='LN-401'").Rows.Count)
        Ui.Do(Sub() Forms.MDIPayRoll.Close())
    End Sub

    <Fact>
    Public Sub ALoanStillOpensForEditingAfterAPeriodIsPostedAndUnposted()
        Start.Database()
        Dim loaded As String = Nothing
        Ui.Do(Sub()
                  Start.Login()
                  Loan(Employee("LN-701", "Chebet", "Joy"), 800, 200, 0)
                  Forms.MDIPayRoll.ManagePeriodsToolStripMenuItem.PerformClick()
              End Sub, answer:=MsgBoxResult.Yes,
              dialog:=Guard(Sub(f)
                                Dim periods = DirectCast(f, frmManagePayrolls)
                                ' Selects the first payroll period. Post and Unpost then run on it
                                ' in turn, with their confirmations answered Yes.
                                periods.dgvPayrolls.CurrentCell = periods.dgvPayrolls.Rows(0).Cells("PayID")
                                periods.PostPeriodToolStripMenuItem.PerformClick()
                                periods.dgvPayrolls.CurrentCell = periods.dgvPayrolls.Rows(0).Cells("PayID")
                                periods.UnPostPeriodToolStripMenuItem.PerformClick()
                                periods.Close()
                            End Sub))
        Check()
        Ui.Do(Sub()
                  Forms.MDIPayRoll.LoanManagerToolStripMenuItem.PerformClick()
                  SelectLoan("Chebet")
                  Forms.frmManageLoans.btnEdit.PerformClick()
              End Sub, dialog:=Guard(Sub(f)
                                         Dim d = DirectCast(f, frmLoanDetails)
                                         ' btnok.Enabled being True shows the loan can still be
                                         ' saved after the period was posted and then unposted.
                                         loaded = String.Join(" ", d.txtEmpNo.Text, d.txtTotalAmt.Text, d.btnok.Enabled)
                                         d.btncancel.PerformClick()
                                     End Sub))
        Check()
        Assert.Equal("LN-701 800.00 True", loaded)
        Ui.Do(Sub() Forms.MDIPayRoll.Close())
    End Sub

    <Fact>
    Public Sub ViewShowsTheLoanAndItsRepaymentsAndQueuesAnSmsWhenSmsIsOn()
        Start.Database()
        Dim shown As String = Nothing, payments As String = Nothing, empId As Integer
        Ui.Do(Sub()
                  Start.Login()
                  empId = Employee("LN-501", "Njoroge", "Alice")
                  ' A posted loan of 3000 at 1000 a month, with one December payment of 1000
                  ' recorded. View should show paid 1,000.00 and balance 2,000.00.
                  Dim loanNo = Loan(empId, 3000, 1000, 1)
                  Start.Query("INSERT INTO prp_LoanScheduleDetails (ScheduleNo, PayMonth, PayYear, AmtRequired, AmtPaid) VALUES (@p0, 12, 2026, 1000, 1000)", loanNo)
                  Forms.MDIPayRoll.LoanManagerToolStripMenuItem.PerformClick()
                  SelectLoan("Njoroge")
                  Forms.frmManageLoans.btnView.PerformClick()
              End Sub,
              dialog:=Guard(Sub(f)
                                Dim v = DirectCast(f, frmViewLoan)
                                shown = String.Join(" ", v.txtEmpNo.Text, v.txtEmpName.Text, v.cboLoanItem.Text, v.cboMonths.Text, v.txtYear.Text, v.txtTotalAmt.Text, v.txtMonthlyAmt.Text, v.txtAmountPaid.Text, v.txtBalance.Text, v.llSendSMS.Enabled)
                                ' Skip(1) drops the first column of the first payment row, leaving
                                ' its period, required and paid amounts.
                                payments = String.Join(" ", v.lstPayments.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(s) s.Text))
                                ' The flag is shared module state, so it is saved here and put
                                ' back after both clicks. Other tests then see it unchanged.
                                Dim smsOn = ModSMS.SendSMSNotification
                                ModSMS.SendSMSNotification = False
                                ' With the flag off, the click only reports that SMS is not active
                                ' and queues nothing.
                                ClickLink(v.llSendSMS)
                                ModSMS.SendSMSNotification = True
                                ' With the flag on, the click writes a row to prp_bulksms and
                                ' reports success.
                                ClickLink(v.llSendSMS)
                                ModSMS.SendSMSNotification = smsOn
                                v.btncancel.PerformClick()
                            End Sub))
        Check()
        Assert.Equal("LN-501 Njoroge Alice Company Loan Dec 2026 3,000.00 1,000.00 1,000.00 2,000.00 True", shown)
        Assert.Equal("December 2026 1000.00 1000.00", payments)
        Assert.Equal({"SMS Module not Activated", "Message Sent successfully"}, Ui.Messages)
        ' ContactID is compared with the Id passed as text, hence the ToString.
        Dim sms = Start.Query("SELECT smsDest, smsContent FROM prp_bulksms WHERE ContactID=@p0", empId.ToString()).Rows(0)
        ' The stored mobile '0722 000 111' reaches the queue with its spaces removed.
        Assert.Equal("0722000111", sms(0))
        Assert.Equal("Dear Njoroge Alice, Your Loan Total is 3,000.00, Amount Paid is 1,000.00, Loan Balance is 2,000.00", sms(1))
        Ui.Do(Sub() Forms.MDIPayRoll.Close())
    End Sub

    <Fact>
    Public Sub APostedLoansMonthlyAmountIsDeductedOnThePayslipAndItsBalanceFalls()
        Start.Database()
        Dim loanNo, newer As Integer, deducts As String = Nothing
        Ui.Do(Sub()
                  Start.Login()
                  Dim id = Employee("LN-601", "Kiptoo", "Daniel")
                  loanNo = Loan(id, 1200, 400, 1)
                  ' A second loan, unposted, for the same employee. Only the posted loan should be
                  ' taken on the payslip.
                  newer = Loan(id, 500, 100, 0)
                  Forms.MDIPayRoll.tsbPayheads.PerformClick()
              End Sub, answer:=MsgBoxResult.Yes,
              dialog:=Guard(Sub(f)
                                If TypeOf f Is frmSearchEmployee Then PickEmployee(f, "LN-601") : Return
                                Dim p = DirectCast(f, frmProcessPayroll)
                                p.btnSearch.PerformClick()
                                ' Loads the employee's loan repayments into the non-statutory
                                ' deductions grid.
                                p.txtLoadLoan.PerformClick()
                                ' Rows without a DeductID, such as the grid's blank new row, are
                                ' left out, so only loaded deductions are listed.
                                deducts = String.Join(";", p.dgvNonStatutoryDeducts.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Cells("DeductID").Value IsNot Nothing).Select(Function(r) $"{r.Cells("DeductionName").Value}={r.Cells("DeductAmount").Value}"))
                                p.txtOvertime.Text = "0" ' other income, typed by the user
                                p.btnSave.PerformClick()
                                p.Close()
                            End Sub))
        Check()
        ' Only the posted loan's 400 is deducted. The unposted loan's 100 does not appear.
        Assert.Equal("Company Loan=400", deducts)
        Assert.Contains("Record Saved Successfully", Ui.Messages)
        Dim paid = Start.Query("SELECT ScheduleNo, AmtPaid FROM prp_LoanScheduleDetails WHERE ScheduleNo IN (@p0, @p1) AND PayMonth=12 AND PayYear=2026", loanNo, newer)
        ' Single shows that saving the payslip wrote one December detail row, for the posted loan
        ' only, with 400.00 paid.
        Assert.Equal($"{loanNo} 400.00", String.Join(" ", paid.Rows.Cast(Of DataRow).Single().ItemArray))
        Ui.Do(Sub()
                  Forms.MDIPayRoll.LoanManagerToolStripMenuItem.PerformClick()
                  SelectLoan("Kiptoo")
                  ' The unposted loan keeps its full 500.00, while the posted one falls from 1200
                  ' to 800.00.
                  Assert.Equal({"500.00", "800.00"}, Forms.frmManageLoans.dgvLoanSchedules.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("LoanBalance").Value)))
                  Forms.MDIPayRoll.Close()
              End Sub)
    End Sub

    ''' <summary>
    ''' Pay Heads' Change Period opens January 2027; the December 2026 loan's repayment on that
    ''' payslip is recorded against it. Change Period then goes back to December 2026.
    ''' </summary>
    <Fact>
    Public Sub ALoanFromDecemberIsRepaidFromTheNextJanuarysPayslip()
        Start.Database()
        Dim loanNo As Integer
        Ui.Do(Sub()
                  Start.Login()
                  loanNo = Loan(Employee("LN-602", "Chelimo", "Ruth"), 1200, 400, 1)
                  Forms.MDIPayRoll.tsbPayheads.PerformClick()
                  ' After the payroll form closes, Change Period is run from the main menu, and
                  ' its forms are handled by the same callback below.
                  Forms.MDIPayRoll.ChangePeriodToolStripMenuItem.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub, answer:=MsgBoxResult.Yes,
              dialog:=Guard(Sub(f)
                                ' One callback answers every modal form in this test, branching on
                                ' the form's type.
                                If TypeOf f Is frmSearchEmployee Then PickEmployee(f, "LN-602") : Return
                                If TypeOf f Is frmSelectPeriod Then
                                    Dim period = DirectCast(f, frmSelectPeriod)
                                    ' Left unchecked before moving to January 2027.
                                    period.chkClosePeriod.Checked = False
                                    period.cboMonth.SelectedValue = 1
                                    period.txtYear.Text = "2027"
                                    period.btnOk.PerformClick()
                                    Return
                                End If
                                If TypeOf f Is frmChangePeriod Then
                                    Dim change = DirectCast(f, frmChangePeriod)
                                    ' Picks the period whose value is 1 and confirms.
                                    change.cboPeriod.SelectedValue = 1
                                    change.btnOk.PerformClick()
                                    Return
                                End If
                                Dim p = DirectCast(f, frmProcessPayroll)
                                ' btnChange on the payroll form opens one of the period forms
                                ' handled above before the employee is searched.
                                p.btnChange.PerformClick()
                                p.btnSearch.PerformClick()
                                p.txtLoadLoan.PerformClick()
                                p.txtOvertime.Text = "0" ' other income, typed by the user
                                p.btnSave.PerformClick()
                                p.Close()
                            End Sub))
        Check()
        ' The repayment of 400.00 is recorded against January 2027 even though the loan starts in
        ' December 2026.
        Assert.Equal({"400.00"}, Start.Query("SELECT AmtPaid FROM prp_LoanScheduleDetails WHERE ScheduleNo=@p0 AND PayMonth=1 AND PayYear=2027", loanNo).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
        ' The active period is back at December 2026 once the test has finished.
        Assert.Equal({"12", "2026"}, Start.Query("SELECT Pmonth, PYear FROM prp_PayRollPeriod WHERE IsActive=1").Rows(0).ItemArray.Select(Function(v) v.ToString()))
    End Sub

End Class
