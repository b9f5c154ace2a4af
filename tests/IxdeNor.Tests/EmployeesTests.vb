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
        Dim all As New List(Of Control)
        Dim walk As Action(Of Control) = Sub(c)
                                             all.Add(c)
                                             For Each child As Control In c.Controls
                                                 walk(child)
                                             Next
                                         End Sub
        walk(f)
        all.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
        DirectCast(f.AcceptButton, Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Clicks a link label, which has no PerformClick.
    ''' </summary>
    Private Shared Sub ClickLink(link As LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
    End Sub

    Private Shared Sub Pick(combo As ComboBox, text As String)
        combo.SelectedIndex = combo.FindStringExact(text)
    End Sub

    ''' <summary>
    ''' The employee numbers the Manage Employees grid lists.
    ''' </summary>
    Private Shared Function Listed() As List(Of String)
        Return Forms.frmManageEmployees.dgvEmployees.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("EmpNos").Value)).ToList()
    End Function

    ''' <summary>
    ''' Logs in, adds employees of the test's own (number, surname, job title, status) and opens
    ''' Manage Employees from the toolbar, waiting until its list is loaded. Runs inside Ui.Do.
    ''' </summary>
    Private Shared Sub OpenManageEmployees(ParamArray employees()() As Object)
        Start.Login()
        For Each e In employees
            Start.Query("INSERT INTO prp_employees (EmployeeNo, FirstName, Job_Title, Status, Gender, PayMode) SELECT @p0, @p1, JobPostID, @p3, 1, 2 FROM prp_JobPosts WHERE JobPostName=@p2", e)
        Next
        Forms.MDIPayRoll.tsbEmployees.PerformClick()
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
                  OpenManageEmployees({"M-401", "OTIENO", "Driver", 1}, {"M-402", "KAMAU", "Clerk", 0})
                  all = Listed()
                  Pick(Forms.frmManageEmployees.cboJobTitles, "Driver")
                  Ui.WaitUntil(Function() Forms.frmManageEmployees.Panel2.Enabled)
                  drivers = Listed()
                  Pick(Forms.frmManageEmployees.cboJobTitles, "- All -")
                  Ui.WaitUntil(Function() Forms.frmManageEmployees.Panel2.Enabled)
                  Forms.frmManageEmployees.txtSearch.Text = "kam"
                  searched = Listed()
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
                  Forms.frmManageEmployees.btnAddNew.PerformClick()
                  Dim grid = Forms.frmManageEmployees.dgvEmployees
                  grid.CurrentCell = grid.Rows(Listed().IndexOf("E-7001")).Cells("EmpNos")
                  Forms.frmManageEmployees.btnEdit.PerformClick()
                  Forms.frmManageEmployees.btnRefresh.PerformClick()
                  Ui.WaitUntil(Function() Forms.frmManageEmployees.Panel2.Enabled)
                  Dim row = grid.Rows(Listed().IndexOf("E-7001"))
                  listedAfterEdit = {row.Cells("Gender").Value, row.Cells("BanKName").Value, row.Cells("AccountNo").Value}
                  CloseManageEmployees()
              End Sub,
              dialog:=Sub(f)
                          If TypeOf f Is frmEmpBankDetails Then
                              Dim bank = DirectCast(f, frmEmpBankDetails)
                              Pick(bank.cboBank, "Equity Bank")
                              bank.cboBranch.SelectedIndex = 0
                              bank.txtAccountNo.Text = "0680291234567"
                              bank.btnSave.PerformClick()
                              If f.Visible Then f.Close()
                              Return
                          End If
                          Dim details = DirectCast(f, frmEmployeeDetails)
                          If details.EditEmpNo = 0 Then
                              details.txtEmpNo.Text = "e-7001"
                              details.txtSurname.Text = "Wanjiku"
                              details.txtFirstName.Text = "Amina"
                              details.txtLastName.Text = "Njeri"
                              details.txtMobile.Text = "0722000111"
                              details.txtEmail.Text = "Amina@Example.com"
                              details.txtIDNo.Text = "28765432"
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
                              shown.AddRange({details.txtEmpNo.Text, details.txtSurname.Text, details.txtFirstName.Text, details.txtLastName.Text,
                                              details.txtMobile.Text, details.txtEmail.Text, details.txtIDNo.Text, details.dtpBirthDate.Value.ToString("yyyy-MM-dd"),
                                              details.cboGender.Text, details.txtPIN.Text, details.txtNSSFNo.Text, details.txtNHIFNo.Text,
                                              CDec(details.txtVoluntaryNSSF.Text).ToString("0"), details.cboJobTitles.Text, details.cboPayMode.Text,
                                              CDec(details.txtBasicPay.Text).ToString("0"), CDec(details.txtOthers.Text).ToString("0")})
                              ClickLink(details.llBankDetails)
                              shown.AddRange({details.txtBankName.Text, details.txtBranchName.Text, details.txtAccountNo.Text})
                              details.txtBasicPay.Text = "48000"
                          End If
                          details.btnUpdateDetails.PerformClick()
                          If f.Visible Then f.Close()
                      End Sub)
        Assert.Equal({"E-7001", "WANJIKU", "AMINA", "NJERI", "0722000111", "amina@example.com", "28765432", "1990-05-17",
                      "Female", "a012345678z", "NS-4411", "NH-5522", "200", "Accountant", "Bank Transfer", "45000", "1500",
                      "Equity Bank", "000 - Head Office", "0680291234567"}, shown)
        Assert.Equal({"Employee Details Saved Successfully", "Bank Details Updated", "Employee Details Updated Successfully"}, Ui.Messages)
        Assert.Equal({"Female", "Equity Bank", "0680291234567"}, listedAfterEdit)
        Dim stored = Start.Query("SELECT e.BasicPay, e.Gender, e.AccountNo, b.BankName FROM prp_employees e JOIN prp_Banks b ON b.Id=e.BankID WHERE EmployeeNo='E-7001'").Rows(0)
        Assert.Equal(48000D, CDec(stored("BasicPay")))
        Assert.Equal(2, CInt(stored("Gender")))
        Assert.Equal("0680291234567", stored("AccountNo"))
    End Sub

    <Fact>
    Public Sub PersonalDetailsOpensTheSelectedEmployeeForEditing()
        Start.Database()
        Dim shown As String = Nothing
        Ui.Do(Sub()
                  Start.Login()
                  Start.Query("INSERT INTO prp_employees (EmployeeNo, FirstName, MiddleName, Gender, PayMode) VALUES ('P-301', 'MUTUA', 'GRACE', 2, 3)")
                  Forms.MDIPayRoll.PersonalDetailsToolStripMenuItem.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub,
              dialog:=Sub(f)
                          If TypeOf f Is frmEmployees Then
                              Dim list = DirectCast(f, frmEmployees).lstvEmployees
                              list.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "P-301").Selected = True
                              DirectCast(f, frmEmployees).btnEdit.PerformClick()
                          Else
                              Dim details = DirectCast(f, frmEmployeeDetails)
                              shown = String.Join(" ", details.txtEmpNo.Text, details.txtSurname.Text, details.txtFirstName.Text, details.cboGender.Text, details.cboPayMode.Text)
                          End If
                          f.Close()
                      End Sub)
        Assert.Equal("P-301 MUTUA GRACE Female Cheque", shown)
    End Sub

    <Fact>
    Public Sub AnEmployeeWithoutPayrollRecordsIsDeleted()
        Start.Database()
        Dim before, after As List(Of String)
        Ui.Do(Sub()
                  OpenManageEmployees({"D-501", "ODHIAMBO", "Clerk", 1})
                  before = Listed()
                  Dim grid = Forms.frmManageEmployees.dgvEmployees
                  grid.CurrentCell = grid.Rows(before.IndexOf("D-501")).Cells("EmpNos")
                  Forms.frmManageEmployees.btnDelete.PerformClick()
                  after = Listed()
                  CloseManageEmployees()
              End Sub, answer:=MsgBoxResult.Yes)
        Assert.Contains("D-501", before)
        Assert.DoesNotContain("D-501", after)
        Assert.False(Forms.frmProcessing.Visible)
        Assert.Equal(0, Start.Query("SELECT Id FROM prp_employees WHERE EmployeeNo='D-501'").Rows.Count)
    End Sub

    <Fact>
    Public Sub AnEmployeeIsKeptWhenTheDeleteIsNotConfirmedOrTheyHavePayrollRecords()
        Start.Database()
        Dim afterNo, afterPayroll As List(Of String)
        Dim grid As DataGridView = Nothing
        Ui.Do(Sub()
                  OpenManageEmployees({"D-502", "CHEBET", "Clerk", 1}, {"D-503", "KIPRONO", "Clerk", 1})
                  Start.Query("INSERT INTO prp_Emp_PaySlips (EMPNO, PayMonth, PayYear) SELECT Id, 11, 2026 FROM prp_employees WHERE EmployeeNo='D-503'")
                  grid = Forms.frmManageEmployees.dgvEmployees
                  grid.CurrentCell = grid.Rows(Listed().IndexOf("D-502")).Cells("EmpNos")
                  Forms.frmManageEmployees.btnDelete.PerformClick()
                  afterNo = Listed()
              End Sub, answer:=MsgBoxResult.No)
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
        Start.Query("DELETE FROM prp_Emp_PaySlips WHERE EMPNO IN (SELECT Id FROM prp_employees WHERE EmployeeNo='D-503')")
    End Sub

End Class
