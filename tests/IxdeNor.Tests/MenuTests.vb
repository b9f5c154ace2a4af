''' <summary>
''' Every visible menu item and toolbar button of the main window opens its form.
''' </summary>
Public Class MenuTests

    <Fact>
    Public Sub EveryMenuItemAndToolbarButtonOpensItsForm()
        Start.Database()
        ' Shared between the loop and the dialog step below: a form shown as a modal dialog is
        ' reported through the dialog callback, not found as an MDI child.
        Dim opened As String = Nothing
        Ui.Do(Sub()
                  Start.Login()
                  Dim mdi = Forms.MDIPayRoll
                  ' Keyed by the menu item, so several items may expect the same form. For
                  ' example, PayHeads and ProcessPayroll both map to frmProcessPayroll, and
                  ' tsbJobTitles repeats JobTitles.
                  Dim targets As New Dictionary(Of ToolStripItem, String) From {
                      {mdi.ImportToolStripMenuItem, "frmImports"}, {mdi.ChangePasswordToolStripMenuItem, "frmsetpassword1"},
                      {mdi.BasicInfoToolStripMenuItem, "frmCompany"}, {mdi.JobTitlesToolStripMenuItem, "frmJobTitles"},
                      {mdi.ManageEmployeesToolStripMenuItem, "frmManageEmployees"}, {mdi.DefinedAllowancesToolStripMenuItem, "frmDefinedAllowances"},
                      {mdi.DefinedDeductionsToolStripMenuItem, "frmDefinedDeductions"}, {mdi.LoanManagerToolStripMenuItem, "frmManageLoans"},
                      {mdi.ManageAbsenteeismToolStripMenuItem, "frmAbsenteeism"}, {mdi.PayHeadsToolStripMenuItem, "frmProcessPayroll"},
                      {mdi.AllowancesToolStripMenuItem, "frmAllowances"}, {mdi.DeductionsToolStripMenuItem, "frmDeductions"},
                      {mdi.PayVariablesToolStripMenuItem, "frmPayVariables"}, {mdi.BanksToolStripMenuItem, "frmBanks"},
                      {mdi.BankBranchesToolStripMenuItem, "frmBankBranches"}, {mdi.PaymentModesToolStripMenuItem, "frmPayModes"},
                      {mdi.GeneratePayrollToolStripMenuItem, "frmGeneratePayroll"}, {mdi.ProcessPayrollToolStripMenuItem, "frmProcessPayroll"},
                      {mdi.CloseMonthToolStripMenuItem, "frmSelectPeriod"}, {mdi.ManagePeriodsToolStripMenuItem, "frmManagePayrolls"},
                      {mdi.ReportsToolStripMenuItem1, "frmPayrollReports"}, {mdi.EmployeesToolStripMenuItem2, "frmPrintEmployees"},
                      {mdi.UserListToolStripMenuItem, "frmListUsers"}, {mdi.UserGroupsToolStripMenuItem, "frmUserGroups"},
                      {mdi.LoggedUsersToolStripMenuItem, "frmLoggedUsers"}, {mdi.SendSMSToolStripMenuItem, "frmSendSMS"},
                      {mdi.SMSQueueToolStripMenuItem, "frmScheduledSMS"}, {mdi.CleanDatabaseToolStripMenuItem, "frmCleanDatabase"},
                      {mdi.UpdateDatabaseToolStripMenuItem, "frmSystemUpdates"},
                      {mdi.tsbJobTitles, "frmJobTitles"}, {mdi.tsbEmployees, "frmManageEmployees"}, {mdi.tsbLoanManager, "frmManageLoans"},
                      {mdi.tsbDeductions, "frmDeductions"}, {mdi.tsbPayheads, "frmProcessPayroll"}, {mdi.tsbGeneratePayslips, "frmGeneratePayroll"},
                      {mdi.tsbSMS, "frmSendSMS"}, {mdi.tsbSMSQueue, "frmScheduledSMS"}}
                  For Each target In targets
                      ' Reset before each click, so a form reported for the previous item cannot
                      ' make this item pass.
                      opened = Nothing
                      target.Key.PerformClick()
                      ' The active MDI child is taken first. Otherwise the first visible open form
                      ' whose Name equals the expected name is used, which finds forms opened
                      ' outside the MDI parent.
                      Dim child = If(mdi.ActiveMdiChild, Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Name = target.Value AndAlso f.Visible))
                      If child IsNot Nothing Then
                          opened = child.GetType().Name
                          child.Close()
                          ' Waiting, with 5 as the limit, until the form is disposed keeps it from
                          ' being found as the active child after the next click.
                          Ui.WaitUntil(Function() child.IsDisposed, 5)
                      End If
                      ' On failure the message names the item's text and what opened, e.g. "Banks
                      ' opened nothing" when no form was found.
                      Assert.True(target.Value = opened, target.Key.Text & " opened " & If(opened, "nothing"))
                  Next
                  mdi.Close()
              End Sub,
              dialog:=Sub(f)
                          ' Records the dialog's type name, then closes it so the click that
                          ' showed it can return to the loop.
                          opened = f.GetType().Name
                          f.Close()
                      End Sub)
    End Sub

End Class
