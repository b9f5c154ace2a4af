Partial Class MDIPayRoll
    Inherits System.Windows.Forms.Form

    Friend WithEvents UserRightsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoggedUsersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CleanDatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents cboSearchValue As System.Windows.Forms.ComboBox
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents BackupDatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbLogin As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSendEmails As System.Windows.Forms.Button
    Friend WithEvents CloseMonthToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboPayMode As System.Windows.Forms.ComboBox
    Friend WithEvents ErrorPayErr As System.Windows.Forms.ErrorProvider
    Friend WithEvents ProcessPayrollToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoanManagerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmployeesToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwsms As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents tstlsms As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SMSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendSMSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SMSQueueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangePeriodToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateDatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetDeductionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManageEmployeesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PeriodsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManagePeriodsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DepartmentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JobTitlesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbEmployees As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLoanManager As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbDeductions As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPayheads As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbGeneratePayslips As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSMS As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslPeriod As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSMSQueue As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbJobTitles As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator

End Class
