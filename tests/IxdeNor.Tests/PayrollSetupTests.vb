''' <summary>
''' Clicks through the payroll setup screens as a user would: allowances, deductions, banks,
''' branches, payment modes, defined allowances and deductions, pay variables and absenteeism. It
''' checks both what the grids show and the rows stored. Each test resets the database, then calls
''' Open with a menu item, a dialog step and sometimes a setup step that inserts its data through
''' Start.Query after login. Values the dialog step reads are copied into the test's locals and
''' asserted after Open returns, together with Ui.Messages compared in full and in order.
''' </summary>
Public Class PayrollSetupTests

    ''' <summary>
    ''' Logs in, runs setup (data the test needs first), clicks the menu item (or toolbar button)
    ''' whose form opens as a dialog, lets the dialog step fill it in, and logs off. The dialogs
    ''' are disposed afterwards, so the next test that opens them gets new ones, as Ui hands each
    ''' form to a dialog step only once. A failing step closes its dialog and fails the test.
    ''' </summary>
    Private Shared Sub Open(item As Func(Of ToolStripItem), dialog As Action(Of Form), Optional answer As MsgBoxResult = MsgBoxResult.Ok, Optional setup As Action = Nothing)
        ' failure holds the first exception thrown by any dialog step, and shown collects every
        ' form handed to the dialog callback so all of them can be disposed once the click
        ' returns.
        Dim failure As Exception = Nothing, shown As New List(Of Form)
        Ui.Do(Sub()
                  Start.Login()
                  ' Runs after login, so the data it inserts exists before the form that reads it
                  ' is opened.
                  If setup IsNot Nothing Then setup()
                  item().PerformClick()
                  shown.ForEach(Sub(f) f.Dispose())
                  Forms.MDIPayRoll.Close()
              End Sub, answer,
              Sub(f)
                  ' The form is recorded before the step runs, so it is disposed even when the
                  ' step throws.
                  shown.Add(f)
                  Try
                      dialog(f)
                  Catch ex As Exception
                      ' If(failure, ex) keeps the first exception, and any later one is dropped.
                      failure = If(failure, ex)
                      ' Closing the dialog after a failure lets the blocked PerformClick return,
                      ' so the dispose and the closing of the main window still run.
                      f.Close()
                  End Try
              End Sub)
        ' Rethrown only after Ui.Do has finished, with the full text of the original exception,
        ' including its stack trace.
        If failure IsNot Nothing Then Throw New Exception("In the dialog: " & failure.ToString())
    End Sub

    Private Shared Function Stored(sql As String, ParamArray values() As Object) As String
        Dim t = Start.Query(sql, values)
        ' Returns Nothing when no row matches, so tests can Assert.Null that a record is absent.
        ' Otherwise it returns the first column of the first row as text, e.g. a stored amount
        ' reads "1500.00".
        Return If(t.Rows.Count = 0, Nothing, t.Rows(0)(0).ToString())
    End Function

    Private Shared Function RowOf(g As DataGridView, column As String, value As String) As DataGridViewRow
        ' Compares each cell's value as text and returns the first matching row, or Nothing when
        ' no row has that value.
        Return g.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CStr(r.Cells(column).Value) = value)
    End Function

    ''' <summary>
    ''' A row typed into the grid by the user: the named cells given in pairs.
    ''' </summary>
    Private Shared Sub Type(g As DataGridView, ParamArray cells() As Object)
        ' Rows.Add() adds an empty row and returns its index. The cells are then set by column
        ' name, so the order of the columns does not matter. The arguments come in name/value
        ' pairs: cells(0) is a column name and cells(1) its value.
        Dim row = g.Rows(g.Rows.Add())
        For i = 0 To cells.Length - 1 Step 2
            row.Cells(CStr(cells(i))).Value = cells(i + 1)
        Next
    End Sub

    ''' <summary>
    ''' A mouse click on a list view item (ListView has no PerformClick).
    ''' </summary>
    Private Shared Sub Click(list As ListView, text As String)
        list.Items.Cast(Of ListViewItem).First(Function(i) i.Text = text).Selected = True
        ' The item is selected first, as a real click would do. Then the protected Control.OnClick
        ' is invoked through reflection to raise the list's Click event.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(list, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' An employee stored directly (employees are another job's), with Status 1; returns its Id.
    ''' </summary>
    Private Shared Function AddEmployee(no As String, firstName As String, Optional basicPay As Decimal = 31000) As String
        ' MiddleName and LastName are fixed as 'Test' and 'Eight', so the screens show names such
        ' as "Amina Test Eight" or "Test Amina Eight", depending on their order there.
        Start.Query("INSERT INTO prp_employees (EmployeeNo, FirstName, MiddleName, LastName, BasicPay) VALUES (@p0, @p1, 'Test', 'Eight', @p2)", no, firstName, basicPay)
        ' The Id is looked up by EmployeeNo, so each test uses employee numbers that are new to
        ' the freshly built database.
        Return Stored("SELECT Id FROM prp_employees WHERE EmployeeNo=@p0", no)
    End Function

    ''' <summary>
    ''' In frmSearchEmployee: types the employee number, selects the row found and clicks Select.
    ''' </summary>
    Private Shared Sub Pick(f As Form, employeeNo As String)
        Dim s = DirectCast(f, frmSearchEmployee)
        s.txtSearchEmp.Text = employeeNo
        ' Makes the first row of the search grid current; the typed number is expected to narrow
        ' the grid to that one employee before Select is clicked.
        s.dgvSearchEmp.CurrentCell = s.dgvSearchEmp.Rows(0).Cells(1)
        s.btnSelect.PerformClick()
    End Sub

    ''' <summary>
    ''' The grid's rows as the user reads them, e.g. "7,Amina Test Eight,0.00;8,...".
    ''' </summary>
    Private Shared Function Listed(g As DataGridView, ParamArray cells() As String) As String
        Return Listed(g.Rows.Cast(Of DataGridViewRow), cells)
    End Function

    Private Shared Function Listed(rows As IEnumerable(Of DataGridViewRow), ParamArray cells() As String) As String
        ' Cells are joined by "," and rows by ";", using each cell's Value as text. A cell holding
        ' "1,500.00" therefore adds its own comma, which the expected strings include.
        Return String.Join(";", rows.Select(Function(r) String.Join(",", cells.Select(Function(c) r.Cells(c).Value))))
    End Function

    <Fact>
    Public Sub AllowancesAreListedAddedEditedAndSavedButNotWithoutAName()
        Start.Database()
        Dim listed As Boolean, shown As String = Nothing
        Open(Function() Forms.MDIPayRoll.AllowancesToolStripMenuItem,
             Sub(f)
                 Dim g = DirectCast(f, frmAllowances).dgvAllowances
                 listed = RowOf(g, "AllowanceName", "House Allowance") IsNot Nothing
                 ' A row with an empty name. The last assertion shows that no allowance with an
                 ' empty name was stored.
                 g.Rows.Add(Nothing, "", False, True, False)
                 ' Positional values: the three flags go to the cells after the name, the same
                 ' ones Skip(2) reads later. Starting from True,False,True, the edits below set
                 ' the second to True and the third to False, giving "True,True,False" and the
                 ' stored 1,1,0.
                 g.Rows.Add(Nothing, "i8 Meal Allowance", True, False, True)
                 DirectCast(f, frmAllowances).btnok.PerformClick()
                 Dim row = RowOf(g, "AllowanceName", "i8 Meal Allowance")
                 ' Renamed after the first save. The second message, "Updated", shows the same
                 ' record was edited rather than a new one added.
                 row.Cells("AllowanceName").Value = "i8 Lunch Allowance"
                 row.Cells("IsPension").Value = True
                 row.Cells("IsActive").Value = False
                 DirectCast(f, frmAllowances).btnok.PerformClick()
                 ' Skip(2) drops the empty first cell and the name, leaving the three flag values.
                 shown = String.Join(",", RowOf(g, "AllowanceName", "i8 Lunch Allowance").Cells.Cast(Of DataGridViewCell).Skip(2).Select(Function(c) c.Value))
                 f.Close()
             End Sub)
        Assert.True(listed)
        Assert.Equal({"Allowance Details Saved Successfully", "Allowance Details Updated Successfully"}, Ui.Messages)
        Assert.Equal("True,True,False", shown)
        Dim t = Start.Query("SELECT IsPreTax, IsPension, IsActive FROM prp_CompanyAllowances WHERE CompanyAllowanceName=@p0", "i8 Lunch Allowance")
        Assert.Equal({1, 1, 0}, t.Rows(0).ItemArray.Select(Function(v) CInt(v)))
        Assert.Null(Stored("SELECT CompanyAllowancesID FROM prp_CompanyAllowances WHERE CompanyAllowanceName=''"))
    End Sub

    <Fact>
    Public Sub DeductionsAreListedAddedEditedSavedAndDeleted()
        Start.Database()
        Dim listed As Boolean, amount As String = Nothing, left As DataGridViewRow = Nothing
        Open(Function() Forms.MDIPayRoll.DeductionsToolStripMenuItem,
             Sub(f)
                 Dim d = DirectCast(f, frmDeductions), g = d.dgvDeductions
                 listed = RowOf(g, "DeductName", "PAYE") IsNot Nothing
                 ' Only the named cells are set; a checked IsOnDemand and IsActive must come back
                 ' as OnDemand=1 and IsActive=1 in the query below.
                 Type(g, "DeductName", "i8 Canteen", "DeductAmt", "250", "IsOnDemand", True, "IsActive", True, "DeductOrdering", "40")
                 d.btnok.PerformClick()
                 RowOf(g, "DeductName", "i8 Canteen").Cells("DeductAmt").Value = "300.5"
                 d.btnok.PerformClick()
                 amount = Stored("SELECT CompanyDeductAmt FROM prp_CompanyDeducts WHERE CompanyDeductName='i8 Canteen' AND OnDemand=1 AND IsActive=1 AND IsLoan=0")
                 ' Making a cell of the row current is what selects the row that btnDelete acts
                 ' on.
                 g.CurrentCell = RowOf(g, "DeductName", "i8 Canteen").Cells("DeductName")
                 d.btnDelete.PerformClick()
                 left = RowOf(g, "DeductName", "i8 Canteen")
                 f.Close()
             End Sub, MsgBoxResult.Yes)
        Assert.True(listed)
        Assert.Equal(300.5D, CDec(amount))
        ' Both saves report the same text, whether the row is new or edited.
        Assert.Equal({"Deductions Details Updated", "Deductions Details Updated", "Are you sure you want to Delete?", "Item Deleted Successfully"}, Ui.Messages)
        Assert.Null(left)
        Assert.Null(Stored("SELECT CompanyDeductsID FROM prp_CompanyDeducts WHERE CompanyDeductName='i8 Canteen'"))
    End Sub

    <Fact>
    Public Sub ADeductionInUseIsNotDeletedAndARowWithoutANameIsNotSaved()
        Start.Database()
        Dim id As String = Nothing
        Open(Function() Forms.MDIPayRoll.tsbDeductions,
             Sub(f)
                 Dim d = DirectCast(f, frmDeductions), g = d.dgvDeductions
                 ' A row with an amount and ordering 41 but no name. The last assertion shows
                 ' nothing with ordering 41 was stored.
                 Type(g, "DeductAmt", "75", "DeductOrdering", "41")
                 d.btnok.PerformClick()
                 g.CurrentCell = RowOf(g, "DeductName", "i8 Bicycle Loan").Cells("DeductName")
                 d.btnDelete.PerformClick()
                 f.Close()
             End Sub, MsgBoxResult.Yes,
             Sub()
                 ' A loan deduction that a loan schedule refers to, which the test expects to
                 ' block its deletion.
                 Start.Query("INSERT INTO prp_CompanyDeducts (CompanyDeductName, IsLoan) VALUES ('i8 Bicycle Loan', 1)")
                 id = Stored("SELECT CompanyDeductsID FROM prp_CompanyDeducts WHERE CompanyDeductName='i8 Bicycle Loan'")
                 Start.Query("INSERT INTO prp_LoanSchedules (EmployeeNo, LoanItemNo, StartMonth, StartYear) VALUES (1, @p0, 12, 2026)", id)
             End Sub)
        ' This is the only message, so neither the nameless row's save nor the refused delete
        ' showed a prompt or a success message.
        Assert.Equal({"The Deduction cannot be Deleted"}, Ui.Messages)
        Assert.Equal(id, Stored("SELECT CompanyDeductsID FROM prp_CompanyDeducts WHERE CompanyDeductName='i8 Bicycle Loan'"))
        Assert.Null(Stored("SELECT CompanyDeductsID FROM prp_CompanyDeducts WHERE DeductOrdering=41"))
    End Sub

    <Fact>
    Public Sub BanksAreAddedUpdatedDeletedAndCleared()
        Start.Database()
        Dim listed As String = Nothing, cleared As String = Nothing, updated As String = Nothing
        Open(Function() Forms.MDIPayRoll.BanksToolStripMenuItem,
             Sub(f)
                 Dim b = DirectCast(f, frmBanks)
                 b.txtBankname.Text = "i8 savings bank"
                 b.txtBranch.Text = "moi avenue"
                 b.txtBankCode.Text = "81"
                 b.txtShortName.Text = "i8sb"
                 b.btnSave.PerformClick()
                 ' Text typed in lower case is listed in title case, and the short name in upper
                 ' case: "i8 savings bank" becomes "I8 Savings Bank" and "i8sb" becomes "I8SB".
                 ' The last sub-item is empty, which gives the trailing comma.
                 listed = String.Join(",", b.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "I8 Savings Bank").SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
                 ' Selecting the item loads it into the text boxes, so the next save edits that
                 ' bank instead of adding one.
                 Click(b.ListView1, "I8 Savings Bank")
                 b.txtBankname.Text = "i8 thrift bank"
                 b.btnSave.PerformClick()
                 ' Joins code and short name in SQL, giving "81I8SB", which shows both survived
                 ' the rename.
                 updated = Stored("SELECT BankCode + ShortName FROM prp_Banks WHERE BankName='I8 Thrift Bank'")
                 Click(b.ListView1, "I8 Thrift Bank")
                 b.btnClear.PerformClick()
                 ' After Clear, the name and short name are empty, the button reads "Save" and
                 ' Delete is disabled, which gives "SaveFalse".
                 cleared = b.txtBankname.Text & b.txtShortName.Text & b.btnSave.Text & b.btnDelete.Enabled
                 Click(b.ListView1, "I8 Thrift Bank")
                 b.btnDelete.PerformClick()
                 f.Close()
             End Sub, MsgBoxResult.Yes)
        Assert.Equal("I8 Savings Bank,Moi Avenue,81,I8SB,", listed)
        Assert.Equal("81I8SB", updated)
        Assert.Equal("SaveFalse", cleared)
        Assert.Equal({"Record Saved Successfully", "Record edited Successfully", "Are you sure you want to delete: " & vbCrLf & "I8 Thrift Bank", "Record deleted"}, Ui.Messages)
        Assert.Null(Stored("SELECT Id FROM prp_Banks WHERE BankName LIKE 'I8 %'"))
    End Sub

    <Fact>
    Public Sub EditingABankLeavesAnotherBankOfTheSameNameAsItWas()
        Start.Database()
        Open(Function() Forms.MDIPayRoll.BanksToolStripMenuItem,
             Sub(f)
                 Dim b = DirectCast(f, frmBanks)
                 ' Two banks with the same name, code and short name that differ only in branch.
                 For Each branch In {"moi avenue", "kimathi street"}
                     b.txtBankname.Text = "i8 twin bank"
                     b.txtBranch.Text = branch
                     b.txtBankCode.Text = "83"
                     b.txtShortName.Text = "i8tb"
                     b.btnSave.PerformClick()
                 Next
                 ' Click picks the first item with this text; only that bank's code is changed to
                 ' 84.
                 Click(b.ListView1, "I8 Twin Bank")
                 b.txtBankCode.Text = "84"
                 b.btnSave.PerformClick()
                 f.Close()
             End Sub)
        Dim codes = Start.Query("SELECT BankCode FROM prp_Banks WHERE BankName='I8 Twin Bank' ORDER BY BankCode").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray()
        ' Deleted before asserting, so a failed assertion does not leave these rows behind.
        Start.Query("DELETE FROM prp_Banks WHERE BankName='I8 Twin Bank'")
        Assert.Equal({"83", "84"}, codes)
    End Sub

    <Fact>
    Public Sub ABankWithoutAShortNameIsNotSaved()
        Start.Database()
        Open(Function() Forms.MDIPayRoll.BanksToolStripMenuItem,
             Sub(f)
                 Dim b = DirectCast(f, frmBanks)
                 b.txtBankname.Text = "i8 nameless bank"
                 b.btnSave.PerformClick()
                 f.Close()
             End Sub)
        Assert.Equal({"Bank name is Required"}, Ui.Messages)
        Assert.Null(Stored("SELECT Id FROM prp_Banks WHERE BankName='I8 Nameless Bank'"))
    End Sub

    <Fact>
    Public Sub BranchesAreListedPerBankAndAddedToTheSelectedBank()
        Start.Database()
        Dim equity As String = Nothing
        Dim listed As New List(Of String)
        ' Round 1 adds branches and saves. Round 2 opens the form anew and only reads the list,
        ' which shows what was stored.
        For Each round In {1, 2}
            Open(Function() Forms.MDIPayRoll.BankBranchesToolStripMenuItem,
                 Sub(f)
                     Dim b = DirectCast(f, frmBankBranches), g = b.dgvBankBranches
                     equity = Stored("SELECT Id FROM prp_Banks WHERE BankName='Equity Bank'")
                     ' SelectedValue needs an Integer, so the Id text from Stored is converted.
                     ' Choosing the bank is expected to reload the grid with that bank's branches.
                     b.cboBanks.SelectedValue = CInt(equity)
                     listed.Add(String.Join(",", g.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells("BranchCode").Value & " " & r.Cells("BranchName").Value)))
                     If round = 1 Then
                         Type(g, "BranchName", "i8 Kisumu", "BranchCode", "081")
                         ' A branch without a code. The last assertion shows it was not stored,
                         ' while the coded branch went to the selected bank.
                         Type(g, "BranchName", "i8 Nakuru")
                         b.btnok.PerformClick()
                     Else
                         f.Close()
                     End If
                 End Sub)
        Next
        Assert.Equal({"000 Head Office", "000 Head Office,081 i8 Kisumu"}, listed)
        Assert.Equal(equity, Stored("SELECT BankID FROM prp_BankBranches WHERE BranchName='i8 Kisumu'"))
        Assert.Null(Stored("SELECT BranchID FROM prp_BankBranches WHERE BranchName='i8 Nakuru'"))
    End Sub

    <Fact>
    Public Sub PaymentModesAreListedAddedAndEdited()
        Start.Database()
        Dim listed As Boolean, shown As String = Nothing
        Open(Function() Forms.MDIPayRoll.PaymentModesToolStripMenuItem,
             Sub(f)
                 Dim p = DirectCast(f, frmPayModes), g = p.dgvPayModes
                 listed = RowOf(g, "FieldName", "Bank Transfer") IsNot Nothing
                 Type(g, "FieldName", "i8 Voucher")
                 p.btnok.PerformClick()
                 RowOf(g, "FieldName", "i8 Voucher").Cells("FieldName").Value = "i8 Vouchers"
                 p.btnok.PerformClick()
                 ' FieldNo must equal the stored Pmode_id of the renamed mode, and the old name
                 ' must be gone, so the rename edited the same record.
                 shown = RowOf(g, "FieldName", "i8 Vouchers").Cells("FieldNo").Value
                 f.Close()
             End Sub)
        Assert.True(listed)
        Assert.Equal({"Payment Modes Saved", "Payment Modes Saved"}, Ui.Messages)
        Assert.Equal(shown, Stored("SELECT Pmode_id FROM prp_PayModes WHERE ModeName='i8 Vouchers' AND IsActive=1"))
        Assert.Null(Stored("SELECT Pmode_id FROM prp_PayModes WHERE ModeName='i8 Voucher'"))
    End Sub

    <Fact>
    Public Sub DefinedAllowancesGoToAllOrOneEmployeeWithTheirAmountsAndAreRemoved()
        Start.Database()
        Dim zawadi As String = Nothing, amina As String = Nothing, allowance As String = Nothing
        Dim all As String = Nothing, saved As String = Nothing, removed As String = Nothing, readded As String = Nothing
        ' The search dialogs take the numbers in this order: the first re-adds the removed
        ' employee, and the second offers one already listed.
        Dim picks As New Queue(Of String)({"i8DA2", "i8DA1"})
        Open(Function() Forms.MDIPayRoll.DefinedAllowancesToolStripMenuItem,
             Sub(f)
                 ' The same step serves the main form and every search dialog opened from it; a
                 ' search dialog is answered with Pick and the step returns at once.
                 If TypeOf f Is frmSearchEmployee Then Pick(f, picks.Dequeue()) : Return
                 Dim d = DirectCast(f, frmDefinedAllowances), g = d.dgvDefinedAllowances
                 ' A function, so each call reads the grid as it is then. It keeps only the two
                 ' test employees, so other employees in the database do not change the strings.
                 Dim ours = Function() g.Rows.Cast(Of DataGridViewRow).Where(Function(r) {zawadi, amina}.Contains(CStr(r.Cells("EmployeeNo").Value)))
                 d.cboDefinedAllowances.SelectedValue = CInt(allowance)
                 d.btnAddAllEmployees.PerformClick()
                 ' Adding runs on the form's BackgroundWorker, so the grid is read only after it
                 ' is no longer busy.
                 Ui.WaitUntil(Function() Not d.bwDefinedAllowances.IsBusy)
                 all = Listed(ours(), "EmployeeNo", "EmployeeNames", "Amount")
                 RowOf(g, "EmployeeNo", zawadi).Cells("Amount").Value = "1500"
                 d.btnok.PerformClick()
                 ' The amount 1500 shows as "1,500.00", and the label's total reads "Total Amount
                 ' : 1,500.00".
                 saved = Listed(ours(), "EmployeeNo", "Amount") & " " & d.lblTotal.Text
                 g.CurrentCell = RowOf(g, "EmployeeNo", amina).Cells("EmployeeNames")
                 d.btnDelete.PerformClick()
                 removed = Listed(ours(), "EmployeeNo")
                 d.btnAddEmployee.PerformClick()
                 Ui.WaitUntil(Function() Not d.bwDefinedAllowances.IsBusy)
                 Forms.frmSearchEmployee.Dispose() ' so that Ui hands the next search dialog over too
                 ' Adds an employee who is already listed, which gives "Already Exists", the last
                 ' expected message.
                 d.btnAddEmployee.PerformClick()
                 readded = Listed(ours(), "EmployeeNo")
                 d.btncancel.PerformClick()
             End Sub, MsgBoxResult.Yes,
             Sub()
                 zawadi = AddEmployee("i8DA1", "zawadi")
                 amina = AddEmployee("i8DA2", "amina")
                 Start.Query("INSERT INTO prp_CompanyAllowances (CompanyAllowanceName) VALUES ('i8 Hardship Allowance')")
                 allowance = Stored("SELECT CompanyAllowancesID FROM prp_CompanyAllowances WHERE CompanyAllowanceName='i8 Hardship Allowance'")
             End Sub)
        Assert.Equal(amina & ",Amina Test Eight,0.00;" & zawadi & ",Zawadi Test Eight,0.00", all)
        Assert.Equal(amina & ",0.00;" & zawadi & ",1,500.00 Total Amount : 1,500.00", saved)
        Assert.Equal(zawadi, removed)
        Assert.Equal(amina & ";" & zawadi, readded)
        Assert.Equal({"Employee Defined Allowance have been Updated", "Are you sure you want to Delete?", "Item Deleted Successfully", "Employee Allowance Updated", "Employee Allowance Already Exists"}, Ui.Messages)
        Assert.Equal("1500.00", Stored("SELECT DefinedAllowanceAmount FROM prp_EmployeeDefinedAllowances WHERE AllowanceNo=@p0 AND EmployeeNo=@p1 AND DefinedIsActive=1", allowance, zawadi))
    End Sub

    <Fact>
    Public Sub DefinedDeductionsGoToOneOrAllEmployeesWithTheirAmountsAndAreRemoved()
        Start.Database()
        Dim baraka As String = Nothing, deduction As String = Nothing
        Dim saved As String = Nothing, removed As String = Nothing, all As String = Nothing
        Open(Function() Forms.MDIPayRoll.DefinedDeductionsToolStripMenuItem,
             Sub(f)
                 If TypeOf f Is frmSearchEmployee Then Pick(f, "i8DD1") : Return
                 Dim d = DirectCast(f, frmDefinedDeductions), g = d.dgvDefinedDeductions
                 d.cboDefinedDeductions.SelectedValue = CInt(deduction)
                 d.btnAddEmployee.PerformClick()
                 Ui.WaitUntil(Function() Not d.bwDefinedDeductions.IsBusy)
                 ' Rows(0) is the single employee just added through the search dialog.
                 g.Rows(0).Cells("Amount").Value = "250.5"
                 d.btnok.PerformClick()
                 saved = Listed(g, "EmployeeNo", "EmployeeNames", "Amount") & " " & Stored("SELECT DefinedAmount FROM prp_EmployeeDefinedDeductions WHERE DeductNo=@p0", deduction)
                 g.CurrentCell = g.Rows(0).Cells("EmployeeNames")
                 d.btnDelete.PerformClick()
                 ' After the delete the grid is empty, so Listed gives "" and removed is just the
                 ' button's state, "True".
                 removed = Listed(g, "EmployeeNo") & d.btnAddAllEmployees.Enabled
                 d.btnAddAllEmployees.PerformClick()
                 Ui.WaitUntil(Function() Not d.bwDefinedDeductions.IsBusy)
                 all = Listed(g, "EmployeeNo")
                 d.btncancel.PerformClick()
             End Sub, MsgBoxResult.Yes,
             Sub()
                 baraka = AddEmployee("i8DD1", "baraka")
                 Start.Query("INSERT INTO prp_CompanyDeducts (CompanyDeductName) VALUES ('i8 Gym Club')")
                 deduction = Stored("SELECT CompanyDeductsID FROM prp_CompanyDeducts WHERE CompanyDeductName='i8 Gym Club'")
             End Sub)
        Assert.Equal(baraka & ",Baraka Test Eight,250.50 250.50", saved)
        Assert.Equal("True", removed)
        ' Only membership is checked, since Add All lists every employee in the database, not only
        ' this one.
        Assert.Contains(baraka, all.Split(";"c))
        Assert.Equal({"Employee Deductions Updated", "Employee Defined Deductions have been Updated", "Are you sure you want to Delete?", "Item Deleted Successfully"}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub OnDemandDeductionsAreFilteredByMonthYearAndDeductionAddedAndUpdated()
        Start.Database()
        Dim neema As String = Nothing, deduction As String = Nothing, canteen As String = Nothing
        Dim added As String = Nothing, updated As String = Nothing, filteredOut As String = Nothing
        Open(Function() Forms.MDIPayRoll.PayVariablesToolStripMenuItem,
             Sub(f)
                 If TypeOf f Is frmSearchEmployee Then Pick(f, "i8PV1") : Return
                 Dim p = DirectCast(f, frmPayVariables), g = p.dgvDeductions
                 ' The current year and month are chosen, and the stored PayMonth and PayYear are
                 ' asserted to match them.
                 p.cboYear.SelectedValue = Now.Year
                 p.cboMonth.SelectedValue = Now.Month
                 p.cboDeductions.SelectedValue = CInt(deduction)
                 p.btnAddEmployee.PerformClick()
                 added = Listed(g, "EmployeeNo_1", "EmployeeNames_1", "Amount_1")
                 g.Rows(0).Cells("Amount_1").Value = "1200"
                 g.Rows(0).Cells("OnDemandNotes").Value = "boots"
                 g.Rows(0).Cells("IsApproved").Value = True
                 p.btnUpdate.PerformClick()
                 updated = Listed(g, "Amount_1", "OnDemandNotes", "IsApproved") & " " & p.lblTotal.Text
                 Forms.frmSearchEmployee.Dispose() ' so that Ui hands the next search dialog over too
                 ' A second add for the same employee and deduction gives "Already Exists".
                 p.btnAddEmployee.PerformClick()
                 Forms.frmSearchEmployee.Dispose()
                 p.cboDeductions.SelectedValue = CInt(canteen)
                 ' The same employee added under the other deduction gives the last "Employee Pay
                 ' Variable Updated".
                 p.btnAddEmployee.PerformClick()
                 ' Choosing no deduction is expected to empty the grid and disable Add and Update,
                 ' giving "0 FalseFalse".
                 p.cboDeductions.SelectedValue = 0
                 filteredOut = g.Rows.Count & " " & p.btnAddEmployee.Enabled & p.btnUpdate.Enabled
                 p.btncancel.PerformClick()
             End Sub,
             setup:=Sub()
                        neema = AddEmployee("i8PV1", "neema")
                        Start.Query("INSERT INTO prp_CompanyDeducts (CompanyDeductName, OnDemand) VALUES ('i8 Uniform Recovery', 1)")
                        deduction = Stored("SELECT CompanyDeductsID FROM prp_CompanyDeducts WHERE CompanyDeductName='i8 Uniform Recovery'")
                        Start.Query("INSERT INTO prp_CompanyDeducts (CompanyDeductName, OnDemand) VALUES ('i8 Canteen Bill', 1)")
                        canteen = Stored("SELECT CompanyDeductsID FROM prp_CompanyDeducts WHERE CompanyDeductName='i8 Canteen Bill'")
                    End Sub)
        Assert.Equal(neema & ",Test Neema Eight,0.00", added)
        Assert.Equal("1,200.00,boots,True Total Amount : 1,200.00", updated)
        Assert.Equal("0 FalseFalse", filteredOut)
        Assert.Equal({"Employee Pay Variable Updated", "On Demand Deductions details have been Updated", "Employee Pay Variable Already Exists", "Employee Pay Variable Updated"}, Ui.Messages)
        Dim t = Start.Query("SELECT TotalAmt, OnDemandNotes, IsApproved, PayMonth, PayYear FROM prp_OnDemandDeductions WHERE EmpNo=@p0 AND DeductNum=@p1", neema, deduction)
        Assert.Equal({"1200.00", "boots", "1", Now.Month.ToString(), Now.Year.ToString()}, t.Rows(0).ItemArray.Select(Function(v) v.ToString()))
    End Sub

    <Fact>
    Public Sub AbsenteeismDaysAreChargedAtTheDailyRateOfTheBasicPayAndRemoved()
        Start.Database()
        Dim juma As String = Nothing, deduction As String = Nothing
        Dim added As String = Nothing, updated As String = Nothing, removed As Integer
        Open(Function() Forms.MDIPayRoll.ManageAbsenteeismToolStripMenuItem,
             Sub(f)
                 If TypeOf f Is frmSearchEmployee Then Pick(f, "i8AB1") : Return
                 Dim a = DirectCast(f, frmAbsenteeism), g = a.dgvAbsenteeism
                 a.cboYear.SelectedValue = Now.Year
                 a.cboMonth.SelectedValue = Now.Month
                 a.cboDeductions.SelectedValue = CInt(deduction)
                 a.btnAddEmployee.PerformClick()
                 added = Listed(g, "EmployeeNo_1", "EmployeeNames_1", "TotalDays")
                 ' Two days entered against a basic pay of 25000.
                 g.Rows(0).Cells("TotalDays").Value = "2"
                 a.btnUpdate.PerformClick()
                 updated = Listed(g, "TotalDays", "Amount_1", "TotalAmount") & " " & a.lblTotal.Text
                 g.CurrentCell = g.Rows(0).Cells("EmployeeNames_1")
                 a.btnDelete.PerformClick()
                 removed = g.Rows.Count
                 ' A second delete with no row left gives only the selection message, with no
                 ' prompt.
                 a.btnDelete.PerformClick()
                 a.btncancel.PerformClick()
             End Sub, MsgBoxResult.Yes,
             Sub()
                 ' The basic pay is chosen so that the daily rate and the total can be worked out
                 ' in the expected text.
                 juma = AddEmployee("i8AB1", "juma", 25000)
                 Start.Query("INSERT INTO prp_CompanyDeducts (CompanyDeductName, OnDemand) VALUES ('i8 Absence', 1)")
                 deduction = Stored("SELECT CompanyDeductsID FROM prp_CompanyDeducts WHERE CompanyDeductName='i8 Absence'")
             End Sub)
        ' The daily rate is the basic pay over the days of the current period's month (December 2026:
        ' 31, so 25,000 / 31 = 806.45 a day, and 2 days 1,612.90).
        Assert.Equal(juma & ",Test Juma Eight,0.00", added)
        Assert.Equal("2.00,806.45,1,612.90 Total Amount : 1,612.90", updated)
        Assert.Equal(0, removed)
        Assert.Equal({"Employee Pay Variable Updated", "Absenteeism details have been Updated", "Are you sure you want to Delete?", "Item Deleted Successfully", "Select Absenteeism Record to Delete"}, Ui.Messages)
        Assert.Null(Stored("SELECT AbsenteeismID FROM prp_Absenteeism WHERE EmpNo=@p0", juma))
    End Sub
End Class
