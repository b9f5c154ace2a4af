Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' Employees: manage, add and edit, delete, export, import and print.
''' </summary>
Public Class EmployeesTests

    ''' <summary>
    ''' Types a path into an open or save file dialog and presses its Open/Save button, as a user
    ''' would.
    ''' </summary>
    Friend Shared Sub ChooseFile(f As Form, path As String)
        ' The file dialog's controls are nested, so every control is collected by walking each
        ' control's children in turn.
        Dim all As New List(Of Control)
        Dim walk As Action(Of Control) = Sub(c)
                                             all.Add(c)
                                             For Each child As Control In c.Controls
                                                 walk(child)
                                             Next
                                         End Sub
        walk(f)
        ' Only a plain ComboBox with the editable DropDown style is taken, not a subclass, as the
        ' file name box; First throws if the dialog has none.
        all.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
        ' The dialog's accept button is Open or Save, so clicking it confirms the typed path as a
        ' user pressing it would.
        DirectCast(f.AcceptButton, Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Clicks a link label, which has no PerformClick.
    ''' </summary>
    Private Shared Sub ClickLink(link As LinkLabel)
        ' OnLinkClicked is protected, so it is called by reflection with the label's first link; a
        ' label with no links makes Links(0) throw.
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
    End Sub

    Private Shared Sub Pick(combo As ComboBox, text As String)
        ' FindStringExact returns -1 for text not in the list, and SelectedIndex -1 clears the
        ' selection without an error, so a misspelled name leaves the combo empty.
        combo.SelectedIndex = combo.FindStringExact(text)
    End Sub

    ''' <summary>
    ''' The employee numbers the Manage Employees grid lists.
    ''' </summary>
    Private Shared Function Listed() As List(Of String)
        ' Each row's EmpNos cell is read in grid order, so an index in this list is also that
        ' row's index in dgvEmployees.
        Return Forms.frmManageEmployees.dgvEmployees.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("EmpNos").Value)).ToList()
    End Function

    ''' <summary>
    ''' Logs in, adds employees of the test's own (number, surname, job title, status) and opens
    ''' Manage Employees from the toolbar, waiting until its list is loaded. Runs inside Ui.Do.
    ''' </summary>
    Private Shared Sub OpenManageEmployees(ParamArray employees()() As Object)
        Start.Login()
        For Each e In employees
            ' Each array fills @p0 to @p3 in order: number, surname (stored in FirstName), job
            ' title name and status; the job title is looked up by name, so a title not in
            ' prp_JobPosts inserts no row. Gender 1 and PayMode 2 are fixed for every employee;
            ' the export test below shows gender 1 as Male.
            Start.Query("INSERT INTO prp_employees (EmployeeNo, FirstName, Job_Title, Status, Gender, PayMode) SELECT @p0, @p1, JobPostID, @p3, 1, 2 FROM prp_JobPosts WHERE JobPostName=@p2", e)
        Next
        Forms.MDIPayRoll.tsbEmployees.PerformClick()
        ' The loaded list is taken to be ready once Panel2 is enabled again.
        Ui.WaitUntil(Function() Forms.frmManageEmployees.Panel2.Enabled)
    End Sub

    Private Shared Sub CloseManageEmployees()
        Forms.frmManageEmployees.btncancel.PerformClick()
        Forms.MDIPayRoll.Close()
    End Sub

    <Fact>
    Public Sub ManageEmployeesListsFiltersByJobTitleSearchesAndRefreshes()
        Start.Database()
        Dim all, drivers, searched, cleared, refreshed As List(Of String)
        Ui.Do(Sub()
                  ' M-401 is an active Driver (status 1) and M-402 an inactive Clerk (status 0).
                  OpenManageEmployees({"M-401", "OTIENO", "Driver", 1}, {"M-402", "QWELA", "Clerk", 0})
                  all = Listed()
                  ' Choosing a job title reloads the list, so the test waits for Panel2 again
                  ' before reading it.
                  Pick(Forms.frmManageEmployees.cboJobTitles, "Driver")
                  Ui.WaitUntil(Function() Forms.frmManageEmployees.Panel2.Enabled)
                  drivers = Listed()
                  Pick(Forms.frmManageEmployees.cboJobTitles, "- All -")
                  Ui.WaitUntil(Function() Forms.frmManageEmployees.Panel2.Enabled)
                  ' The search is typed in lower case and matches QWELA, so it is not
                  ' case-sensitive; only M-402 is expected, though that employee is inactive.
                  Forms.frmManageEmployees.txtSearch.Text = "qwe"
                  searched = Listed()
                  ' Clearing the search is expected to leave the grid empty rather than list
                  ' everyone again; only Refresh below fills it.
                  Forms.frmManageEmployees.txtSearch.Text = ""
                  cleared = Listed()
                  Forms.frmManageEmployees.btnRefresh.PerformClick()
                  Ui.WaitUntil(Function() Forms.frmManageEmployees.Panel2.Enabled)
                  refreshed = Listed()
                  CloseManageEmployees()
              End Sub)
        Assert.Contains("M-401", all)
        Assert.Contains("M-402", all)
        Assert.Contains("M-401", drivers)
        Assert.DoesNotContain("M-402", drivers)
        Assert.Equal({"M-402"}, searched)
        Assert.Empty(cleared)
        Assert.Contains("M-402", refreshed)
    End Sub

    <Fact>
    Public Sub AnEmployeeIsAddedOnEveryTabAndEditedWithBankDetails()
        Start.Database()
        Dim shown As New List(Of String)
        Dim listedAfterEdit As String() = Nothing
        Ui.Do(Sub()
                  OpenManageEmployees()
                  ' Add New opens the details form with EditEmpNo 0, which the callback's first
                  ' branch fills in and saves.
                  Forms.frmManageEmployees.btnAddNew.PerformClick()
                  Dim grid = Forms.frmManageEmployees.dgvEmployees
                  ' The saved number is looked up as E-7001, upper case, though it was typed as
                  ' e-7001.
                  grid.CurrentCell = grid.Rows(Listed().IndexOf("E-7001")).Cells("EmpNos")
                  ' Edit opens the details form for the selected row again, with EditEmpNo not 0,
                  ' so the callback takes its second branch.
                  Forms.frmManageEmployees.btnEdit.PerformClick()
                  ' The list is refreshed after the edit, so the row read below shows the saved
                  ' gender and bank values.
                  Forms.frmManageEmployees.btnRefresh.PerformClick()
                  Ui.WaitUntil(Function() Forms.frmManageEmployees.Panel2.Enabled)
                  Dim row = grid.Rows(Listed().IndexOf("E-7001"))
                  listedAfterEdit = {row.Cells("Gender").Value, row.Cells("BanKName").Value, row.Cells("AccountNo").Value}
                  CloseManageEmployees()
              End Sub,
              dialog:=Sub(f)
                          ' The bank form opens from inside the details form's callback, when the
                          ' bank link is clicked, so it is handled first and the callback returns.
                          If TypeOf f Is frmEmpBankDetails Then
                              Dim bank = DirectCast(f, frmEmpBankDetails)
                              Pick(bank.cboBank, "Equity Bank")
                              ' Index 0 is the first branch of the chosen bank, which the details
                              ' form later shows as "000 - Head Office".
                              bank.cboBranch.SelectedIndex = 0
                              bank.txtAccountNo.Text = "0680291234567"
                              bank.btnSave.PerformClick()
                              ' Save may close the form itself, so Close is called only if it is
                              ' still shown.
                              If f.Visible Then f.Close()
                              Return
                          End If
                          Dim details = DirectCast(f, frmEmployeeDetails)
                          If details.EditEmpNo = 0 Then
                              ' Typed in lower and mixed case, so the values read back show how
                              ' saving changes them: the number and names become upper case, the
                              ' email lower case, and the PIN is kept as typed.
                              details.txtEmpNo.Text = "e-7001"
                              details.txtSurname.Text = "Wanjiku"
                              details.txtFirstName.Text = "Amina"
                              details.txtLastName.Text = "Njeri"
                              details.txtMobile.Text = "0722000111"
                              details.txtEmail.Text = "Amina@Example.com"
                              details.txtIDNo.Text = "28765432"
                              ' VB date literals are month/day/year, so this is 17 May 1990, read
                              ' back as 1990-05-17.
                              details.dtpBirthDate.Value = #5/17/1990#
                              Pick(details.cboGender, "Female")
                              details.txtPIN.Text = "a012345678z"
                              details.txtNSSFNo.Text = "NS-4411"
                              details.txtNHIFNo.Text = "NH-5522"
                              details.txtVoluntaryNSSF.Text = "200"
                              Pick(details.cboJobTitles, "Accountant")
                              Pick(details.cboPayMode, "Bank Transfer")
                              details.txtBasicPay.Text = "45000"
                              details.txtOthers.Text = "1500"
                          Else
                              ' Each field is read back in the order of the expected array below,
                              ' so a swapped field shows its position in the failure.
                              shown.AddRange({details.txtEmpNo.Text, details.txtSurname.Text, details.txtFirstName.Text, details.txtLastName.Text,
                                              details.txtMobile.Text, details.txtEmail.Text, details.txtIDNo.Text, details.dtpBirthDate.Value.ToString("yyyy-MM-dd"),
                                              details.cboGender.Text, details.txtPIN.Text, details.txtNSSFNo.Text, details.txtNHIFNo.Text,
                                              CDec(details.txtVoluntaryNSSF.Text).ToString("0"), details.cboJobTitles.Text, details.cboPayMode.Text,
                                              CDec(details.txtBasicPay.Text).ToString("0"), CDec(details.txtOthers.Text).ToString("0")})
                              ' The link opens the bank form, which the first branch fills and
                              ' saves before the bank fields here are read.
                              ClickLink(details.llBankDetails)
                              shown.AddRange({details.txtBankName.Text, details.txtBranchName.Text, details.txtAccountNo.Text})
                              ' The changed pay is saved by the Update click below, and the
                              ' database check expects 48000 rather than 45000.
                              details.txtBasicPay.Text = "48000"
                          End If
                          ' Clicked in both branches: it saves the new employee the first time and
                          ' updates the edited one the second.
                          details.btnUpdateDetails.PerformClick()
                          If f.Visible Then f.Close()
                      End Sub)
        Assert.Equal({"E-7001", "WANJIKU", "AMINA", "NJERI", "0722000111", "amina@example.com", "28765432", "1990-05-17",
                      "Female", "a012345678z", "NS-4411", "NH-5522", "200", "Accountant", "Bank Transfer", "45000", "1500",
                      "Equity Bank", "000 - Head Office", "0680291234567"}, shown)
        ' The three messages come in order: the add, the bank save inside the edit, then the
        ' edit's update.
        Assert.Equal({"Employee Details Saved Successfully", "Bank Details Updated", "Employee Details Updated Successfully"}, Ui.Messages)
        Assert.Equal({"Female", "Equity Bank", "0680291234567"}, listedAfterEdit)
        Dim stored = Start.Query("SELECT e.BasicPay, e.Gender, e.AccountNo, b.BankName FROM prp_employees e JOIN prp_Banks b ON b.Id=e.BankID WHERE EmployeeNo='E-7001'").Rows(0)
        Assert.Equal(48000D, CDec(stored("BasicPay")))
        ' Gender was chosen as Female and is stored as 2.
        Assert.Equal(2, CInt(stored("Gender")))
        Assert.Equal("0680291234567", stored("AccountNo"))
    End Sub

    <Fact>
    Public Sub AnEmployeeWithoutASurnameOrWithANumberInUseIsNotSaved()
        Start.Database()
        Dim surnameError As String = Nothing
        Ui.Do(Sub()
                  ' E-7100 already exists, so the new employee typed below uses a number in use.
                  OpenManageEmployees({"E-7100", "OKELLO", "Clerk", 1})
                  Forms.frmManageEmployees.btnAddNew.PerformClick()
                  CloseManageEmployees()
              End Sub,
              dialog:=Sub(f)
                          Dim details = DirectCast(f, frmEmployeeDetails)
                          details.txtEmpNo.Text = "E-7100"
                          ' The first save has no surname; that is shown through the error
                          ' provider on the surname box, not as a message.
                          details.btnUpdateDetails.PerformClick()
                          surnameError = details.ErrorProvider1.GetError(details.txtSurname)
                          details.txtSurname.Text = "Opiyo"
                          Pick(details.cboJobTitles, "Clerk")
                          Pick(details.cboPayMode, "Cash")
                          ' With a surname, job title and pay mode the form passes its own checks,
                          ' and only the duplicate number stops the save.
                          details.btnUpdateDetails.PerformClick()
                          If f.Visible Then f.Close()
                      End Sub)
        Assert.Equal("Employee Surname Required", surnameError)
        Assert.Equal({"Employee No. E-7100 is already used by another employee"}, Ui.Messages)
        ' Exactly one E-7100 row is expected, still holding the first employee's name, so the
        ' duplicate was not saved.
        Assert.Equal({"OKELLO"}, Start.Query("SELECT FirstName FROM prp_employees WHERE EmployeeNo='E-7100'").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
    End Sub

    <Fact>
    Public Sub PersonalDetailsOpensTheSelectedEmployeeForEditing()
        Start.Database()
        Dim shown As String = Nothing
        Dim offered, refreshed As Boolean
        Ui.Do(Sub()
                  Start.Login()
                  ' Gender 2 and PayMode 3 are expected to show as Female and Cheque in the
                  ' details form.
                  Start.Query("INSERT INTO prp_employees (EmployeeNo, FirstName, MiddleName, Gender, PayMode) VALUES ('P-301', 'MUTUA', 'GRACE', 2, 3)")
                  offered = Forms.MDIPayRoll.PersonalDetailsToolStripMenuItem.Available
                  Forms.MDIPayRoll.PersonalDetailsToolStripMenuItem.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub,
              dialog:=Sub(f)
                          ' Edit in the list form opens the details form while this callback is
                          ' still running, so the callback is entered again for it and takes the
                          ' second branch.
                          If TypeOf f Is frmEmployees Then
                              Dim list = DirectCast(f, frmEmployees).lstvEmployees
                              ' F5 pressed on the list lists an employee added since it opened.
                              Start.Query("INSERT INTO prp_employees (EmployeeNo, FirstName, MiddleName, Gender, PayMode) VALUES ('P-302', 'WANJIKU', 'ANN', 2, 3)")
                              ' ProcessKeyMessage is protected, so a key-down message (&H100)
                              ' carrying F5 is passed to it by reflection; reading list.Handle
                              ' creates the window handle if the list has none yet.
                              GetType(Control).GetMethod("ProcessKeyMessage", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(list, {Message.Create(list.Handle, &H100, New IntPtr(Keys.F5), IntPtr.Zero)})
                              ' SubItems(1) is the column holding the employee number.
                              refreshed = list.Items.Cast(Of ListViewItem).Any(Function(i) i.SubItems(1).Text = "P-302")
                              list.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "P-301").Selected = True
                              DirectCast(f, frmEmployees).btnEdit.PerformClick()
                          Else
                              Dim details = DirectCast(f, frmEmployeeDetails)
                              shown = String.Join(" ", details.txtEmpNo.Text, details.txtSurname.Text, details.txtFirstName.Text, details.cboGender.Text, details.cboPayMode.Text)
                          End If
                          ' Each form is closed after its branch, the details form first and then
                          ' the list once Edit returns.
                          f.Close()
                      End Sub)
        Assert.True(offered)
        Assert.True(refreshed)
        Assert.Equal("P-301 MUTUA GRACE Female Cheque", shown)
    End Sub

    <Fact>
    Public Sub AnEmployeeWithoutPayrollRecordsIsDeleted()
        Start.Database()
        Dim before, after As List(Of String)
        Dim waiting As Boolean
        Ui.Do(Sub()
                  ' D-501 has no payslips, so deleting it passes the payroll check.
                  OpenManageEmployees({"D-501", "ODHIAMBO", "Clerk", 1})
                  before = Listed()
                  Dim grid = Forms.frmManageEmployees.dgvEmployees
                  grid.CurrentCell = grid.Rows(before.IndexOf("D-501")).Cells("EmpNos")
                  ' The answer Yes confirms the delete.
                  Forms.frmManageEmployees.btnDelete.PerformClick()
                  after = Listed()
                  ' The processing window is read after the delete returns and is expected to be
                  ' hidden again.
                  waiting = Forms.frmProcessing.Visible
                  CloseManageEmployees()
              End Sub, answer:=MsgBoxResult.Yes)
        Assert.Contains("D-501", before)
        Assert.DoesNotContain("D-501", after)
        Assert.False(waiting)
        Assert.Equal(0, Start.Query("SELECT Id FROM prp_employees WHERE EmployeeNo='D-501'").Rows.Count)
    End Sub

    <Fact>
    Public Sub AnEmployeeIsKeptWhenTheDeleteIsNotConfirmedOrTheyHavePayrollRecords()
        Start.Database()
        Dim afterNo, afterPayroll As List(Of String)
        Dim grid As DataGridView = Nothing
        Ui.Do(Sub()
                  OpenManageEmployees({"D-502", "CHEBET", "Clerk", 1}, {"D-503", "KIPRONO", "Clerk", 1})
                  ' A payslip row whose EMPNO is D-503's Id gives that employee payroll records.
                  Start.Query("INSERT INTO prp_Emp_PaySlips (EMPNO, PayMonth, PayYear) SELECT Id, 11, 2026 FROM prp_employees WHERE EmployeeNo='D-503'")
                  grid = Forms.frmManageEmployees.dgvEmployees
                  grid.CurrentCell = grid.Rows(Listed().IndexOf("D-502")).Cells("EmpNos")
                  ' The answer No in this step turns down the confirmation, so D-502 stays.
                  Forms.frmManageEmployees.btnDelete.PerformClick()
                  afterNo = Listed()
              End Sub, answer:=MsgBoxResult.No)
        ' A second step is needed to answer Yes; the grid from the first step is reused since the
        ' form is still open.
        Ui.Do(Sub()
                  grid.CurrentCell = grid.Rows(Listed().IndexOf("D-503")).Cells("EmpNos")
                  Forms.frmManageEmployees.btnDelete.PerformClick()
                  afterPayroll = Listed()
                  CloseManageEmployees()
              End Sub, answer:=MsgBoxResult.Yes)
        Assert.Contains("D-502", afterNo)
        Assert.Contains("The Selected Record CANNOT be deleted", Ui.Messages)
        Assert.Contains("D-503", afterPayroll)
        Assert.Equal(2, Start.Query("SELECT Id FROM prp_employees WHERE EmployeeNo IN ('D-502', 'D-503')").Rows.Count)
        ' The payslip is removed, leaving D-502 and D-503 themselves in the table.
        Start.Query("DELETE FROM prp_Emp_PaySlips WHERE EMPNO IN (SELECT Id FROM prp_employees WHERE EmployeeNo='D-503')")
    End Sub

    <Fact>
    Public Sub EmployeesAreExportedFromManageEmployeesAndTheFileMenuInTheChosenFormat()
        Start.Database()
        ' The CSV path differs from the XLS path only in its extension.
        Dim xls = IO.Path.Combine(IO.Path.GetTempPath(), "ixdenor-employees.xls"), csv = IO.Path.ChangeExtension(xls, ".csv")
        ' File.Delete does not fail when the file is missing, and deleting both makes the first
        ' export below go to the XLS file.
        IO.File.Delete(xls)
        IO.File.Delete(csv)
        Dim offered As Boolean
        Ui.Do(Sub()
                  OpenManageEmployees({"X-601", "NJOROGE", "Driver", 1})
                  ' The first export is from Manage Employees; the second comes from the File menu
                  ' after the form is closed.
                  ClickLink(Forms.frmManageEmployees.llExport)
                  Forms.frmManageEmployees.btncancel.PerformClick()
                  offered = Forms.MDIPayRoll.ExportToolStripMenuItem.Available
                  Forms.MDIPayRoll.EmployeesToolStripMenuItem1.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub, dialog:=Sub(f) ChooseFile(f, If(IO.File.Exists(xls), csv, xls)))
        Assert.True(offered)
        Assert.Equal(2, Ui.Messages.Where(Function(m) m = "File has been Exported Successfully").Count())
        Dim sheet As DataTable
        Using stream = IO.File.OpenRead(xls)
            sheet = Excel.ExcelReaderFactory.CreateBinaryReader(stream).AsDataSet().Tables(0)
        End Using
        Dim rows = sheet.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToList()
        Assert.Contains(rows, Function(r) r.StartsWith("Names|Job Title|Gender|"))
        ' The surname NJOROGE is expected as Njoroge in the export, and gender 1 as Male.
        Assert.Contains(rows, Function(r) r.StartsWith("Njoroge|Driver|Male|"))
        ' The leading line break places the employee after the header line of the CSV.
        Assert.Contains(vbCrLf & "Njoroge,Driver,Male,", IO.File.ReadAllText(csv))
    End Sub

    ''' <summary>
    ''' Writes an .xls sheet in the column order frmImports reads (RenameColumnHeaders), a header row
    ''' first, each given row after it; Nothing leaves the cell blank.
    ''' </summary>
    Private Shared Function ImportSheet(ParamArray rows()() As Object) As String
        ' The file is named after the first row's first cell, so each test's sheet gets its own
        ' file.
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "ixdenor-import-" & CStr(rows(0)(0)) & ".xls")
        Dim app As New Excel.Application
        app.Workbooks.Add()
        Dim sheet As Excel.Worksheet = app.ActiveWorkbook.Sheets(1)
        ' 18 columns, so each row passed in needs at least 18 entries; New Object(17) {} gives an
        ' 18-cell blank row.
        Dim header = {"Emp No", "Surname", "First Name", "Middle Name", "Mobile", "Email", "ID No", "Basic Pay", "Pay Mode", "Bank",
                      "Branch", "Account No", "PIN", "NHIF No", "NSSF No", "Gender", "Other Income", "Job Title"}
        For c = 0 To header.Length - 1
            sheet.Cells(1, c + 1) = header(c)
            ' Data row r goes to sheet row r + 2, below the header in row 1, and Nothing leaves
            ' the cell unset.
            For r = 0 To rows.Length - 1
                If rows(r)(c) IsNot Nothing Then sheet.Cells(r + 2, c + 1) = rows(r)(c)
            Next
        Next
        ' xlExcel8 saves in the Excel 97-2003 .xls format.
        app.ActiveWorkbook.SaveAs(path, Excel.XlFileFormat.xlExcel8)
        Return path
    End Function

    ''' <summary>
    ''' Opens File > Import, browses to the sheet, then clicks Ok, each its own step as a user clicks
    ''' them; returns whether Ok was enabled, the rows shown red before Ok, then per row the employee
    ''' number with the result or errors it shows.
    ''' </summary>
    Private Shared Function Import(sheet As String, ByRef okEnabled As Boolean) As List(Of String)
        Dim results As New List(Of String)
        ' A ByRef parameter cannot be used inside a lambda, so the state is kept in this local and
        ' copied to okEnabled at the end.
        Dim enabled As Boolean
        Ui.Do(Sub()
                  Start.Login()
                  Forms.MDIPayRoll.ImportToolStripMenuItem.PerformClick()
              End Sub)
        ' Browse is its own step, with the callback answering the file dialog with the sheet's
        ' path.
        Ui.Do(Sub() Forms.frmImports.btnbrowse.PerformClick(), dialog:=Sub(f) ChooseFile(f, sheet))
        ' Reading the sheet and checking its rows shows no message, whatever the rows hold.
        Assert.Empty(Ui.Messages)
        Ui.Do(Sub()
                  Dim importer = Forms.frmImports
                  enabled = importer.btnok.Enabled
                  ' Red rows are listed before Ok is clicked, each as a space and its number: a
                  ' red row I-702 gives "Red: I-702", and a red row with a blank number gives
                  ' "Red: ".
                  results.Add("Red:" & String.Concat(importer.dgvImportEmployees.Rows.Cast(Of DataGridViewRow).
                      Where(Function(r) r.DefaultCellStyle.ForeColor = Drawing.Color.Red).Select(Function(r) " " & r.Cells("EmployeeNo").Value)))
                  ' Ok is clicked even when it is disabled, and the results after it show whether
                  ' anything was imported.
                  importer.btnok.PerformClick()
                  For Each row As DataGridViewRow In importer.dgvImportEmployees.Rows
                      ' Each row gives its number, a space, the row error, ImportDesc if that
                      ' column exists and every cell tooltip, joined without separators, e.g.
                      ' "I-702 Employee Name or Employee Code MissingSurName is RequiredEmail is
                      ' Required".
                      results.Add(row.Cells("EmployeeNo").Value & " " & If(row.ErrorText, "") & If(importer.dgvImportEmployees.Columns.Contains("ImportDesc"), row.Cells("ImportDesc").Value, "") &
                                  String.Join("", row.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.ToolTipText)))
                  Next
                  importer.btncancel.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub)
        okEnabled = enabled
        Return results
    End Function

    <Fact>
    Public Sub EmployeesAreImportedFromAnXlsSheetAndRowsWithBlanksAreReportedNotSaved()
        Start.Database()
        Dim okEnabled As Boolean
        ' The second row has no surname and no email; bank 68 with branch 0 is stored as Equity
        ' Bank for I-701.
        Dim results = Import(ImportSheet({"I-701", "ACHIENG", "MARY", "AKINYI", "0711000222", "mary@example.com", "30111222", 38000, "Cash", 68, 0,
                                          "0100234", "A001112223B", "NH-701", "NS-701", "Female", 0, "Clerk"},
                                         {"I-702", Nothing, "PAUL", "MWANGI", "0733000444", Nothing, "30555666", 25000, "Cash", 68, 0,
                                          "0100567", "A00999", "NH-702", "NS-702", "Male", 0, "Driver"}), okEnabled)
        Assert.True(okEnabled)
        ' Ok stays enabled with a red row, which is reported and not saved, while I-701 is
        ' imported.
        Assert.Equal({"Red: I-702", "I-701 Employee Details Imported Successfuly", "I-702 Employee Name or Employee Code MissingSurName is RequiredEmail is Required"}, results)
        Assert.Contains("Import Process Complete", Ui.Messages)
        Dim stored = Start.Query("SELECT e.FirstName, e.Email, e.BasicPay, g.GenderDesc, j.JobPostName, m.ModeName, b.BankName, e.AccountNo FROM prp_employees e " &
                                 "JOIN prp_Gender g ON g.GenderID=e.Gender JOIN prp_JobPosts j ON j.JobPostID=e.Job_Title JOIN prp_PayModes m ON m.Pmode_id=e.PayMode " &
                                 "JOIN prp_Banks b ON b.Id=e.BankID WHERE e.EmployeeNo='I-701'").Rows(0).ItemArray.Select(Function(v) v.ToString())
        Assert.Equal({"ACHIENG", "mary@example.com", "38000.00", "Female", "Clerk", "Cash", "Equity Bank", "0100234"}, stored)
        Assert.Equal(0, Start.Query("SELECT Id FROM prp_employees WHERE EmployeeNo='I-702'").Rows.Count)
    End Sub

    <Fact>
    Public Sub ASheetWithAnUnknownGenderJobTitleOrPayModeIsReportedAndNotImported()
        Start.Database()
        Dim okEnabled As Boolean
        ' A blank row between two employees is marked and counted as a miss, as an unknown value is.
        Dim results = Import(ImportSheet({"I-801", "BARASA", "JOHN", "WEKESA", "0700111333", "john@example.com", "30777888", 30000, "Barter", 68, 0,
                                          "0100890", "A00888", "NH-801", "NS-801", "Unknown", 0, "Astronaut"},
                                         New Object(17) {},
                                         {"I-802", "OTIENO", "JANE", "ATIENO", "0700111444", "jane@example.com", "30777999", 30000, "Cash", 68, 0,
                                          "0100891", "A00889", "NH-802", "NS-802", "Female", 0, "Clerk"}), okEnabled)
        ' A sheet with an unknown value or a blank row leaves Ok disabled, so nothing is imported.
        Assert.False(okEnabled)
        ' Only the blank row is red; I-801's not-found values show only as tooltips, and I-802 has
        ' none.
        Assert.Equal({"Red: ", "I-801 Pay Mode Not foundGender Not FoundJob Title Not Found",
                      " EmployeeNo is RequiredSurName is RequiredMiddleName is RequiredLastName is RequiredMobile is RequiredEmail is RequiredIDNO is Required" &
                      "BasicPay is RequiredPay Mode Not foundBank is RequiredBranch is RequiredAccountNo is RequiredPIN is RequiredNHIFNO is Required" &
                      "NSSFNO is RequiredGender Not FoundOtherIncome is RequiredJob Title Not Found", "I-802 "}, results)
        Assert.Empty(Ui.Messages)
        ' I-802 is valid but is not saved either, since Ok was disabled.
        Assert.Equal(0, Start.Query("SELECT Id FROM prp_employees WHERE EmployeeNo IN ('I-801', 'I-802')").Rows.Count)
    End Sub

    ''' <summary>
    ''' File > Import: Browse with the sheet number cleared asks for one; a sheet too short for the
    ''' checks is reported and left closed; a letter typed as the sheet number empties the grid.
    ''' </summary>
    <Fact>
    Public Sub ASheetNumberThatIsNotANumberIsRefusedAndASheetThatFailsItsChecksIsLeftClosed()
        Start.Database()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "ixdenor-import-short.xls")
        Dim app As New Excel.Application
        app.Workbooks.Add()
        Dim sheet As Excel.Worksheet = app.ActiveWorkbook.Sheets(1)
        sheet.Cells(1, 1) = "Emp No"
        sheet.Cells(2, 1) = "S-901"
        app.ActiveWorkbook.SaveAs(path, Excel.XlFileFormat.xlExcel8)
        Ui.Do(Sub()
                  Start.Login()
                  Forms.MDIPayRoll.ImportToolStripMenuItem.PerformClick()
              End Sub)
        ' Each change is its own step, so it is applied before Browse reads it.
        Ui.Do(Sub() Forms.frmImports.txtSheetNo.Text = "")
        ' With no sheet number Browse asks for one and is expected to open no file dialog.
        Ui.Do(Sub() Forms.frmImports.btnbrowse.PerformClick())
        Assert.Equal({"Select Sheet No. to Import"}, Ui.Messages)
        Ui.Do(Sub() Forms.frmImports.txtSheetNo.Text = "0")
        Ui.Do(Sub() Forms.frmImports.btnbrowse.PerformClick(), dialog:=Sub(f) ChooseFile(f, path))
        Assert.Single(Ui.Messages)
        ' FileShare.None fails if any process still has the workbook open, so this proves the
        ' checked sheet was left closed.
        Using IO.File.Open(path, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
        End Using
        Ui.Do(Sub()
                  Assert.NotEqual(0, Forms.frmImports.dgvImportEmployees.Rows.Count)
                  ' A letter as the sheet number is expected to empty the grid the browse filled.
                  Forms.frmImports.txtSheetNo.Text = "x"
                  Assert.Equal(0, Forms.frmImports.dgvImportEmployees.Rows.Count)
                  Forms.frmImports.btncancel.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub ViewEmployeesListsTheActiveEmployeesAndPrintsThem()
        Start.Database()
        Dim shown As List(Of String) = Nothing
        Dim page As New Drawing.Bitmap(850, 1100)
        Ui.Do(Sub()
                  Start.Login()
                  Start.Query("INSERT INTO prp_employees (EmployeeNo, FirstName, MiddleName, LastName, IDNo, Mobile, Status) VALUES ('V-801', 'KARIUKI', 'JANE', 'WAMBUI', '31222333', '0722333444', 1)")
                  ' V-802 has status 0, so the active list should leave it out.
                  Start.Query("INSERT INTO prp_employees (EmployeeNo, FirstName, Status) VALUES ('V-802', 'LEFT', 0)")
                  Forms.MDIPayRoll.EmployeesToolStripMenuItem2.PerformClick()
                  Dim list = Forms.frmPrintEmployees
                  ' Each row is its cell values joined with "|", in grid column order.
                  shown = list.dgvEmployees.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))).ToList()
                  ' No printer is installed here, so the page the Print button sends is drawn on a bitmap.
                  Using g = Drawing.Graphics.FromImage(page)
                      g.Clear(Drawing.Color.White)
                      ' The margins (100, 100, 650 by 900) sit inside an 850 by 1100 page, the
                      ' size of the bitmap being drawn on.
                      Dim e As New Drawing.Printing.PrintPageEventArgs(g, New Drawing.Rectangle(100, 100, 650, 900), New Drawing.Rectangle(0, 0, 850, 1100), Nothing)
                      ' OnPrintPage is protected, so it is called by reflection to raise the
                      ' document's PrintPage event with this page.
                      GetType(Drawing.Printing.PrintDocument).GetMethod("OnPrintPage", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(list.PrintDocument1, {e})
                      ' HasMorePages false means the whole list fits on this one page.
                      Assert.False(e.HasMorePages)
                  End Using
                  list.btncancel.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub)
        Assert.Contains("V-801|KARIUKI JANE WAMBUI|31222333|0722333444", shown)
        Assert.DoesNotContain(shown, Function(r) r.StartsWith("V-802"))
        ' The page holds the title, the column headers and one line per listed employee.
        Dim inked = Enumerable.Range(90, 910).Select(Function(y) Enumerable.Range(100, 650).Any(Function(x) page.GetPixel(x, y).R < 128)).ToList()
        ' A band starts where an inked row follows a blank one, so counting starts gives the
        ' printed lines: with one listed employee, the title, headers and that employee give 3.
        Assert.Equal(shown.Count + 2, Enumerable.Range(1, inked.Count - 1).Count(Function(i) inked(i) AndAlso Not inked(i - 1)))
    End Sub

End Class
