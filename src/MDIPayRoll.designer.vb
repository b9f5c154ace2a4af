Partial Class MDIPayRoll
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIPayRoll))
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EmployeesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChangePasswordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OrganisationInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BasicInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DepartmentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.JobTitlesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ProcessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EmployeesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PersonalDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManageEmployeesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DefinedAllowancesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DefinedDeductionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LoanManagerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PayHeadsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PayrollToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PayrollSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AllowancesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeductionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PayVariablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BanksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BankBranchesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PaymentModesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GeneratePayrollToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ProcessPayrollToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloseMonthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ChangePeriodToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResetDeductionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PeriodsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ManagePeriodsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PayRollToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PAYEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReportsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.EmployeesToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.SystemSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UsersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UserListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UserGroupsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UserRightsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UtilitiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LoggedUsersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SMSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SendSMSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SMSQueueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CleanDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BackupDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UpdateDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.tstlsms = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsbLogin = New System.Windows.Forms.ToolStripButton
        Me.tsbLogOff = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbJobTitles = New System.Windows.Forms.ToolStripButton
        Me.tsbEmployees = New System.Windows.Forms.ToolStripButton
        Me.tsbLoanManager = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbDeductions = New System.Windows.Forms.ToolStripButton
        Me.tsbPayheads = New System.Windows.Forms.ToolStripButton
        Me.tsbGeneratePayslips = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbSMS = New System.Windows.Forms.ToolStripButton
        Me.tsbSMSQueue = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbBackupRestore = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tslPeriod = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.btnSendEmails = New System.Windows.Forms.Button
        Me.chkAll = New System.Windows.Forms.CheckBox
        Me.cboSearchValue = New System.Windows.Forms.ComboBox
        Me.btnSearch = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cboPayMode = New System.Windows.Forms.ComboBox
        Me.RadioButton10 = New System.Windows.Forms.RadioButton
        Me.RadioButton9 = New System.Windows.Forms.RadioButton
        Me.rbBankTransfer = New System.Windows.Forms.RadioButton
        Me.rbMusterRoll = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.rbPayrollSummary = New System.Windows.Forms.RadioButton
        Me.rbNSSF = New System.Windows.Forms.RadioButton
        Me.rbNHIF = New System.Windows.Forms.RadioButton
        Me.rbPAYE = New System.Windows.Forms.RadioButton
        Me.rbPayslips = New System.Windows.Forms.RadioButton
        Me.cboPrinter = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboMonth = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboYear = New System.Windows.Forms.ComboBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnPreview = New System.Windows.Forms.Button
        Me.ErrorPayErr = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.bgwsms = New System.ComponentModel.BackgroundWorker
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.ManageAbsenteeismToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ErrorPayErr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Enabled = False
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OrganisationInfoToolStripMenuItem, Me.ProcessToolStripMenuItem, Me.ViewToolStripMenuItem, Me.SystemSettingsToolStripMenuItem, Me.UtilitiesToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1060, 24)
        Me.MenuStrip1.TabIndex = 9
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportToolStripMenuItem, Me.ImportToolStripMenuItem, Me.ChangePasswordToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmployeesToolStripMenuItem1})
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        Me.ExportToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ExportToolStripMenuItem.Text = "Export"
        '
        'EmployeesToolStripMenuItem1
        '
        Me.EmployeesToolStripMenuItem1.Name = "EmployeesToolStripMenuItem1"
        Me.EmployeesToolStripMenuItem1.Size = New System.Drawing.Size(131, 22)
        Me.EmployeesToolStripMenuItem1.Text = "Employees"
        '
        'ImportToolStripMenuItem
        '
        Me.ImportToolStripMenuItem.Name = "ImportToolStripMenuItem"
        Me.ImportToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ImportToolStripMenuItem.Text = "Import"
        '
        'ChangePasswordToolStripMenuItem
        '
        Me.ChangePasswordToolStripMenuItem.Name = "ChangePasswordToolStripMenuItem"
        Me.ChangePasswordToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ChangePasswordToolStripMenuItem.Text = "Change Password"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'OrganisationInfoToolStripMenuItem
        '
        Me.OrganisationInfoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BasicInfoToolStripMenuItem, Me.DepartmentsToolStripMenuItem, Me.JobTitlesToolStripMenuItem})
        Me.OrganisationInfoToolStripMenuItem.Name = "OrganisationInfoToolStripMenuItem"
        Me.OrganisationInfoToolStripMenuItem.Size = New System.Drawing.Size(111, 20)
        Me.OrganisationInfoToolStripMenuItem.Text = "Organisation Info"
        '
        'BasicInfoToolStripMenuItem
        '
        Me.BasicInfoToolStripMenuItem.Name = "BasicInfoToolStripMenuItem"
        Me.BasicInfoToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.BasicInfoToolStripMenuItem.Text = "Basic Info"
        '
        'DepartmentsToolStripMenuItem
        '
        Me.DepartmentsToolStripMenuItem.Name = "DepartmentsToolStripMenuItem"
        Me.DepartmentsToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.DepartmentsToolStripMenuItem.Text = "Departments"
        '
        'JobTitlesToolStripMenuItem
        '
        Me.JobTitlesToolStripMenuItem.Name = "JobTitlesToolStripMenuItem"
        Me.JobTitlesToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.JobTitlesToolStripMenuItem.Text = "Job Titles"
        '
        'ProcessToolStripMenuItem
        '
        Me.ProcessToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmployeesToolStripMenuItem, Me.PayrollToolStripMenuItem, Me.PeriodsToolStripMenuItem})
        Me.ProcessToolStripMenuItem.Name = "ProcessToolStripMenuItem"
        Me.ProcessToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.ProcessToolStripMenuItem.Text = "Process"
        '
        'EmployeesToolStripMenuItem
        '
        Me.EmployeesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PersonalDetailsToolStripMenuItem, Me.ManageEmployeesToolStripMenuItem, Me.DefinedAllowancesToolStripMenuItem, Me.DefinedDeductionsToolStripMenuItem, Me.LoanManagerToolStripMenuItem, Me.ManageAbsenteeismToolStripMenuItem, Me.PayHeadsToolStripMenuItem})
        Me.EmployeesToolStripMenuItem.Name = "EmployeesToolStripMenuItem"
        Me.EmployeesToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.EmployeesToolStripMenuItem.Text = "Employees"
        '
        'PersonalDetailsToolStripMenuItem
        '
        Me.PersonalDetailsToolStripMenuItem.Name = "PersonalDetailsToolStripMenuItem"
        Me.PersonalDetailsToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.PersonalDetailsToolStripMenuItem.Text = "Personal Details"
        '
        'ManageEmployeesToolStripMenuItem
        '
        Me.ManageEmployeesToolStripMenuItem.Name = "ManageEmployeesToolStripMenuItem"
        Me.ManageEmployeesToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.ManageEmployeesToolStripMenuItem.Text = "Manage Employees"
        '
        'DefinedAllowancesToolStripMenuItem
        '
        Me.DefinedAllowancesToolStripMenuItem.Name = "DefinedAllowancesToolStripMenuItem"
        Me.DefinedAllowancesToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.DefinedAllowancesToolStripMenuItem.Text = "Defined Allowances"
        '
        'DefinedDeductionsToolStripMenuItem
        '
        Me.DefinedDeductionsToolStripMenuItem.Name = "DefinedDeductionsToolStripMenuItem"
        Me.DefinedDeductionsToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.DefinedDeductionsToolStripMenuItem.Text = "Defined Deductions"
        '
        'LoanManagerToolStripMenuItem
        '
        Me.LoanManagerToolStripMenuItem.Name = "LoanManagerToolStripMenuItem"
        Me.LoanManagerToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.LoanManagerToolStripMenuItem.Text = "Loan Manager"
        '
        'PayHeadsToolStripMenuItem
        '
        Me.PayHeadsToolStripMenuItem.Name = "PayHeadsToolStripMenuItem"
        Me.PayHeadsToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.PayHeadsToolStripMenuItem.Text = "Pay Heads"
        '
        'PayrollToolStripMenuItem
        '
        Me.PayrollToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PayrollSettingsToolStripMenuItem, Me.AllowancesToolStripMenuItem, Me.DeductionsToolStripMenuItem, Me.PayVariablesToolStripMenuItem, Me.BanksToolStripMenuItem, Me.BankBranchesToolStripMenuItem, Me.PaymentModesToolStripMenuItem, Me.GeneratePayrollToolStripMenuItem, Me.ProcessPayrollToolStripMenuItem, Me.CloseMonthToolStripMenuItem, Me.ChangePeriodToolStripMenuItem, Me.ResetDeductionsToolStripMenuItem})
        Me.PayrollToolStripMenuItem.Name = "PayrollToolStripMenuItem"
        Me.PayrollToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.PayrollToolStripMenuItem.Text = "Payroll"
        '
        'PayrollSettingsToolStripMenuItem
        '
        Me.PayrollSettingsToolStripMenuItem.Name = "PayrollSettingsToolStripMenuItem"
        Me.PayrollSettingsToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.PayrollSettingsToolStripMenuItem.Text = "Payroll Settings"
        Me.PayrollSettingsToolStripMenuItem.Visible = False
        '
        'AllowancesToolStripMenuItem
        '
        Me.AllowancesToolStripMenuItem.Name = "AllowancesToolStripMenuItem"
        Me.AllowancesToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.AllowancesToolStripMenuItem.Text = "Allowances"
        '
        'DeductionsToolStripMenuItem
        '
        Me.DeductionsToolStripMenuItem.Name = "DeductionsToolStripMenuItem"
        Me.DeductionsToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.DeductionsToolStripMenuItem.Text = "Deductions"
        '
        'PayVariablesToolStripMenuItem
        '
        Me.PayVariablesToolStripMenuItem.Name = "PayVariablesToolStripMenuItem"
        Me.PayVariablesToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.PayVariablesToolStripMenuItem.Text = "On Demand Deductions"
        '
        'BanksToolStripMenuItem
        '
        Me.BanksToolStripMenuItem.Name = "BanksToolStripMenuItem"
        Me.BanksToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.BanksToolStripMenuItem.Text = "Banks"
        '
        'BankBranchesToolStripMenuItem
        '
        Me.BankBranchesToolStripMenuItem.Name = "BankBranchesToolStripMenuItem"
        Me.BankBranchesToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.BankBranchesToolStripMenuItem.Text = "Bank Branches"
        '
        'PaymentModesToolStripMenuItem
        '
        Me.PaymentModesToolStripMenuItem.Name = "PaymentModesToolStripMenuItem"
        Me.PaymentModesToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.PaymentModesToolStripMenuItem.Text = "Payment Modes"
        '
        'GeneratePayrollToolStripMenuItem
        '
        Me.GeneratePayrollToolStripMenuItem.Name = "GeneratePayrollToolStripMenuItem"
        Me.GeneratePayrollToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.GeneratePayrollToolStripMenuItem.Text = "Generate Payroll"
        '
        'ProcessPayrollToolStripMenuItem
        '
        Me.ProcessPayrollToolStripMenuItem.Name = "ProcessPayrollToolStripMenuItem"
        Me.ProcessPayrollToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.ProcessPayrollToolStripMenuItem.Text = "Payroll PayHeads"
        '
        'CloseMonthToolStripMenuItem
        '
        Me.CloseMonthToolStripMenuItem.Name = "CloseMonthToolStripMenuItem"
        Me.CloseMonthToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.CloseMonthToolStripMenuItem.Text = "Close Month"
        '
        'ChangePeriodToolStripMenuItem
        '
        Me.ChangePeriodToolStripMenuItem.Name = "ChangePeriodToolStripMenuItem"
        Me.ChangePeriodToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.ChangePeriodToolStripMenuItem.Text = "Change Period"
        '
        'ResetDeductionsToolStripMenuItem
        '
        Me.ResetDeductionsToolStripMenuItem.Name = "ResetDeductionsToolStripMenuItem"
        Me.ResetDeductionsToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.ResetDeductionsToolStripMenuItem.Text = "Reset Deductions"
        '
        'PeriodsToolStripMenuItem
        '
        Me.PeriodsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ManagePeriodsToolStripMenuItem})
        Me.PeriodsToolStripMenuItem.Name = "PeriodsToolStripMenuItem"
        Me.PeriodsToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.PeriodsToolStripMenuItem.Text = "Periods"
        '
        'ManagePeriodsToolStripMenuItem
        '
        Me.ManagePeriodsToolStripMenuItem.Name = "ManagePeriodsToolStripMenuItem"
        Me.ManagePeriodsToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.ManagePeriodsToolStripMenuItem.Text = "Manage Periods"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PayRollToolStripMenuItem1})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'PayRollToolStripMenuItem1
        '
        Me.PayRollToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReportsToolStripMenuItem, Me.PAYEToolStripMenuItem, Me.ReportsToolStripMenuItem1, Me.EmployeesToolStripMenuItem2})
        Me.PayRollToolStripMenuItem1.Name = "PayRollToolStripMenuItem1"
        Me.PayRollToolStripMenuItem1.Size = New System.Drawing.Size(113, 22)
        Me.PayRollToolStripMenuItem1.Text = "PayRoll"
        '
        'ReportsToolStripMenuItem
        '
        Me.ReportsToolStripMenuItem.Name = "ReportsToolStripMenuItem"
        Me.ReportsToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.ReportsToolStripMenuItem.Text = "Reports"
        '
        'PAYEToolStripMenuItem
        '
        Me.PAYEToolStripMenuItem.Name = "PAYEToolStripMenuItem"
        Me.PAYEToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.PAYEToolStripMenuItem.Text = "PAYE"
        Me.PAYEToolStripMenuItem.Visible = False
        '
        'ReportsToolStripMenuItem1
        '
        Me.ReportsToolStripMenuItem1.Name = "ReportsToolStripMenuItem1"
        Me.ReportsToolStripMenuItem1.Size = New System.Drawing.Size(153, 22)
        Me.ReportsToolStripMenuItem1.Text = "Payroll Reports"
        '
        'EmployeesToolStripMenuItem2
        '
        Me.EmployeesToolStripMenuItem2.Name = "EmployeesToolStripMenuItem2"
        Me.EmployeesToolStripMenuItem2.Size = New System.Drawing.Size(153, 22)
        Me.EmployeesToolStripMenuItem2.Text = "Employees"
        '
        'SystemSettingsToolStripMenuItem
        '
        Me.SystemSettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UsersToolStripMenuItem})
        Me.SystemSettingsToolStripMenuItem.Name = "SystemSettingsToolStripMenuItem"
        Me.SystemSettingsToolStripMenuItem.Size = New System.Drawing.Size(102, 20)
        Me.SystemSettingsToolStripMenuItem.Text = "System Settings"
        '
        'UsersToolStripMenuItem
        '
        Me.UsersToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UserListToolStripMenuItem, Me.UserGroupsToolStripMenuItem, Me.UserRightsToolStripMenuItem})
        Me.UsersToolStripMenuItem.Name = "UsersToolStripMenuItem"
        Me.UsersToolStripMenuItem.Size = New System.Drawing.Size(102, 22)
        Me.UsersToolStripMenuItem.Text = "Users"
        '
        'UserListToolStripMenuItem
        '
        Me.UserListToolStripMenuItem.Name = "UserListToolStripMenuItem"
        Me.UserListToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.UserListToolStripMenuItem.Text = "User List"
        '
        'UserGroupsToolStripMenuItem
        '
        Me.UserGroupsToolStripMenuItem.Name = "UserGroupsToolStripMenuItem"
        Me.UserGroupsToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.UserGroupsToolStripMenuItem.Text = "User Groups"
        '
        'UserRightsToolStripMenuItem
        '
        Me.UserRightsToolStripMenuItem.Name = "UserRightsToolStripMenuItem"
        Me.UserRightsToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.UserRightsToolStripMenuItem.Text = "User Rights"
        '
        'UtilitiesToolStripMenuItem
        '
        Me.UtilitiesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoggedUsersToolStripMenuItem, Me.SMSToolStripMenuItem, Me.DatabaseToolStripMenuItem})
        Me.UtilitiesToolStripMenuItem.Name = "UtilitiesToolStripMenuItem"
        Me.UtilitiesToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.UtilitiesToolStripMenuItem.Text = "Utilities"
        '
        'LoggedUsersToolStripMenuItem
        '
        Me.LoggedUsersToolStripMenuItem.Name = "LoggedUsersToolStripMenuItem"
        Me.LoggedUsersToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.LoggedUsersToolStripMenuItem.Text = "Logged Users"
        '
        'SMSToolStripMenuItem
        '
        Me.SMSToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SendSMSToolStripMenuItem, Me.SMSQueueToolStripMenuItem})
        Me.SMSToolStripMenuItem.Name = "SMSToolStripMenuItem"
        Me.SMSToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.SMSToolStripMenuItem.Text = "SMS"
        '
        'SendSMSToolStripMenuItem
        '
        Me.SendSMSToolStripMenuItem.Name = "SendSMSToolStripMenuItem"
        Me.SendSMSToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.SendSMSToolStripMenuItem.Text = "Send SMS"
        '
        'SMSQueueToolStripMenuItem
        '
        Me.SMSQueueToolStripMenuItem.Name = "SMSQueueToolStripMenuItem"
        Me.SMSQueueToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.SMSQueueToolStripMenuItem.Text = "SMS Queue"
        '
        'DatabaseToolStripMenuItem
        '
        Me.DatabaseToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CleanDatabaseToolStripMenuItem, Me.BackupDatabaseToolStripMenuItem, Me.UpdateDatabaseToolStripMenuItem})
        Me.DatabaseToolStripMenuItem.Name = "DatabaseToolStripMenuItem"
        Me.DatabaseToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.DatabaseToolStripMenuItem.Text = "Database"
        '
        'CleanDatabaseToolStripMenuItem
        '
        Me.CleanDatabaseToolStripMenuItem.Name = "CleanDatabaseToolStripMenuItem"
        Me.CleanDatabaseToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.CleanDatabaseToolStripMenuItem.Text = "Clean Database"
        '
        'BackupDatabaseToolStripMenuItem
        '
        Me.BackupDatabaseToolStripMenuItem.Name = "BackupDatabaseToolStripMenuItem"
        Me.BackupDatabaseToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.BackupDatabaseToolStripMenuItem.Text = "Backup & Restore"
        '
        'UpdateDatabaseToolStripMenuItem
        '
        Me.UpdateDatabaseToolStripMenuItem.Name = "UpdateDatabaseToolStripMenuItem"
        Me.UpdateDatabaseToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.UpdateDatabaseToolStripMenuItem.Text = "Update Database"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstlsms, Me.ToolStripStatusLabel1})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 633)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(1060, 22)
        Me.StatusStrip.TabIndex = 11
        '
        'tstlsms
        '
        Me.tstlsms.Name = "tstlsms"
        Me.tstlsms.Size = New System.Drawing.Size(28, 17)
        Me.tstlsms.Text = "sms"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripStatusLabel1.Margin = New System.Windows.Forms.Padding(500, 3, 0, 2)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(68, 17)
        Me.ToolStripStatusLabel1.Text = "Ezzy Payroll"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "Zensalix"
        Me.NotifyIcon1.Visible = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Enabled = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbLogin, Me.tsbLogOff, Me.ToolStripSeparator1, Me.tsbJobTitles, Me.tsbEmployees, Me.tsbLoanManager, Me.ToolStripSeparator2, Me.tsbDeductions, Me.tsbPayheads, Me.tsbGeneratePayslips, Me.ToolStripSeparator3, Me.tsbSMS, Me.tsbSMSQueue, Me.ToolStripSeparator6, Me.tsbBackupRestore, Me.ToolStripSeparator4, Me.tslPeriod, Me.ToolStripSeparator5})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1060, 38)
        Me.ToolStrip1.TabIndex = 13
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbLogin
        '
        Me.tsbLogin.Image = CType(resources.GetObject("tsbLogin.Image"), System.Drawing.Image)
        Me.tsbLogin.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLogin.Name = "tsbLogin"
        Me.tsbLogin.Size = New System.Drawing.Size(41, 35)
        Me.tsbLogin.Text = "Login"
        Me.tsbLogin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbLogOff
        '
        Me.tsbLogOff.Image = CType(resources.GetObject("tsbLogOff.Image"), System.Drawing.Image)
        Me.tsbLogOff.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLogOff.Name = "tsbLogOff"
        Me.tsbLogOff.Size = New System.Drawing.Size(51, 35)
        Me.tsbLogOff.Text = "Log Off"
        Me.tsbLogOff.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 38)
        '
        'tsbJobTitles
        '
        Me.tsbJobTitles.Image = CType(resources.GetObject("tsbJobTitles.Image"), System.Drawing.Image)
        Me.tsbJobTitles.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbJobTitles.Name = "tsbJobTitles"
        Me.tsbJobTitles.Size = New System.Drawing.Size(60, 35)
        Me.tsbJobTitles.Text = "Job Titles"
        Me.tsbJobTitles.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbEmployees
        '
        Me.tsbEmployees.Image = CType(resources.GetObject("tsbEmployees.Image"), System.Drawing.Image)
        Me.tsbEmployees.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEmployees.Name = "tsbEmployees"
        Me.tsbEmployees.Size = New System.Drawing.Size(68, 35)
        Me.tsbEmployees.Text = "Employees"
        Me.tsbEmployees.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbLoanManager
        '
        Me.tsbLoanManager.Image = CType(resources.GetObject("tsbLoanManager.Image"), System.Drawing.Image)
        Me.tsbLoanManager.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLoanManager.Name = "tsbLoanManager"
        Me.tsbLoanManager.Size = New System.Drawing.Size(87, 35)
        Me.tsbLoanManager.Text = "Loan Manager"
        Me.tsbLoanManager.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 38)
        '
        'tsbDeductions
        '
        Me.tsbDeductions.Image = CType(resources.GetObject("tsbDeductions.Image"), System.Drawing.Image)
        Me.tsbDeductions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeductions.Name = "tsbDeductions"
        Me.tsbDeductions.Size = New System.Drawing.Size(71, 35)
        Me.tsbDeductions.Text = "Deductions"
        Me.tsbDeductions.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbPayheads
        '
        Me.tsbPayheads.Image = CType(resources.GetObject("tsbPayheads.Image"), System.Drawing.Image)
        Me.tsbPayheads.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPayheads.Name = "tsbPayheads"
        Me.tsbPayheads.Size = New System.Drawing.Size(63, 35)
        Me.tsbPayheads.Text = "PayHeads"
        Me.tsbPayheads.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbGeneratePayslips
        '
        Me.tsbGeneratePayslips.Image = CType(resources.GetObject("tsbGeneratePayslips.Image"), System.Drawing.Image)
        Me.tsbGeneratePayslips.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGeneratePayslips.Name = "tsbGeneratePayslips"
        Me.tsbGeneratePayslips.Size = New System.Drawing.Size(103, 35)
        Me.tsbGeneratePayslips.Text = "Generate Payslips"
        Me.tsbGeneratePayslips.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 38)
        '
        'tsbSMS
        '
        Me.tsbSMS.Image = CType(resources.GetObject("tsbSMS.Image"), System.Drawing.Image)
        Me.tsbSMS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSMS.Name = "tsbSMS"
        Me.tsbSMS.Size = New System.Drawing.Size(63, 35)
        Me.tsbSMS.Text = "Send SMS"
        Me.tsbSMS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbSMSQueue
        '
        Me.tsbSMSQueue.Image = CType(resources.GetObject("tsbSMSQueue.Image"), System.Drawing.Image)
        Me.tsbSMSQueue.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSMSQueue.Name = "tsbSMSQueue"
        Me.tsbSMSQueue.Size = New System.Drawing.Size(72, 35)
        Me.tsbSMSQueue.Text = "SMS Queue"
        Me.tsbSMSQueue.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 38)
        '
        'tsbBackupRestore
        '
        Me.tsbBackupRestore.Image = CType(resources.GetObject("tsbBackupRestore.Image"), System.Drawing.Image)
        Me.tsbBackupRestore.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBackupRestore.Name = "tsbBackupRestore"
        Me.tsbBackupRestore.Size = New System.Drawing.Size(117, 35)
        Me.tsbBackupRestore.Text = "Backup And Restore"
        Me.tsbBackupRestore.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 38)
        '
        'tslPeriod
        '
        Me.tslPeriod.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslPeriod.ForeColor = System.Drawing.Color.Red
        Me.tslPeriod.Name = "tslPeriod"
        Me.tslPeriod.Size = New System.Drawing.Size(110, 35)
        Me.tslPeriod.Text = "Current Period : "
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 38)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 62)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnSendEmails)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkAll)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cboSearchValue)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnSearch)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cboPrinter)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cboMonth)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cboYear)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnClose)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnPreview)
        Me.SplitContainer1.Panel1.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Gray
        Me.SplitContainer1.Size = New System.Drawing.Size(1060, 571)
        Me.SplitContainer1.SplitterDistance = 238
        Me.SplitContainer1.TabIndex = 15
        Me.SplitContainer1.Visible = False
        '
        'btnSendEmails
        '
        Me.btnSendEmails.Location = New System.Drawing.Point(11, 538)
        Me.btnSendEmails.Name = "btnSendEmails"
        Me.btnSendEmails.Size = New System.Drawing.Size(112, 32)
        Me.btnSendEmails.TabIndex = 134
        Me.btnSendEmails.Text = "Email Payslips"
        Me.btnSendEmails.UseVisualStyleBackColor = True
        Me.btnSendEmails.Visible = False
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.Location = New System.Drawing.Point(158, 430)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(81, 22)
        Me.chkAll.TabIndex = 133
        Me.chkAll.Text = "All Units"
        Me.chkAll.UseVisualStyleBackColor = True
        Me.chkAll.Visible = False
        '
        'cboSearchValue
        '
        Me.cboSearchValue.BackColor = System.Drawing.Color.White
        Me.cboSearchValue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboSearchValue.FormattingEnabled = True
        Me.cboSearchValue.Location = New System.Drawing.Point(8, 428)
        Me.cboSearchValue.Margin = New System.Windows.Forms.Padding(4)
        Me.cboSearchValue.Name = "cboSearchValue"
        Me.cboSearchValue.Size = New System.Drawing.Size(146, 26)
        Me.cboSearchValue.TabIndex = 132
        '
        'btnSearch
        '
        Me.btnSearch.Enabled = False
        Me.btnSearch.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.Image = CType(resources.GetObject("btnSearch.Image"), System.Drawing.Image)
        Me.btnSearch.Location = New System.Drawing.Point(154, 426)
        Me.btnSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(28, 30)
        Me.btnSearch.TabIndex = 131
        Me.btnSearch.Text = "..."
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboPayMode)
        Me.GroupBox1.Controls.Add(Me.RadioButton10)
        Me.GroupBox1.Controls.Add(Me.RadioButton9)
        Me.GroupBox1.Controls.Add(Me.rbBankTransfer)
        Me.GroupBox1.Controls.Add(Me.rbMusterRoll)
        Me.GroupBox1.Controls.Add(Me.RadioButton6)
        Me.GroupBox1.Controls.Add(Me.rbPayrollSummary)
        Me.GroupBox1.Controls.Add(Me.rbNSSF)
        Me.GroupBox1.Controls.Add(Me.rbNHIF)
        Me.GroupBox1.Controls.Add(Me.rbPAYE)
        Me.GroupBox1.Controls.Add(Me.rbPayslips)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(189, 347)
        Me.GroupBox1.TabIndex = 130
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Report Type"
        '
        'cboPayMode
        '
        Me.cboPayMode.BackColor = System.Drawing.Color.White
        Me.cboPayMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPayMode.Enabled = False
        Me.cboPayMode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboPayMode.FormattingEnabled = True
        Me.cboPayMode.Location = New System.Drawing.Point(33, 206)
        Me.cboPayMode.Margin = New System.Windows.Forms.Padding(4)
        Me.cboPayMode.Name = "cboPayMode"
        Me.cboPayMode.Size = New System.Drawing.Size(135, 26)
        Me.cboPayMode.TabIndex = 130
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Location = New System.Drawing.Point(19, 310)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(67, 22)
        Me.RadioButton10.TabIndex = 26
        Me.RadioButton10.TabStop = True
        Me.RadioButton10.Text = "Others"
        Me.RadioButton10.UseVisualStyleBackColor = True
        Me.RadioButton10.Visible = False
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(19, 254)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(67, 22)
        Me.RadioButton9.TabIndex = 25
        Me.RadioButton9.TabStop = True
        Me.RadioButton9.Text = "Others"
        Me.RadioButton9.UseVisualStyleBackColor = True
        Me.RadioButton9.Visible = False
        '
        'rbBankTransfer
        '
        Me.rbBankTransfer.AutoSize = True
        Me.rbBankTransfer.Location = New System.Drawing.Point(19, 184)
        Me.rbBankTransfer.Name = "rbBankTransfer"
        Me.rbBankTransfer.Size = New System.Drawing.Size(116, 22)
        Me.rbBankTransfer.TabIndex = 24
        Me.rbBankTransfer.TabStop = True
        Me.rbBankTransfer.Text = "Payment Mode"
        Me.rbBankTransfer.UseVisualStyleBackColor = True
        '
        'rbMusterRoll
        '
        Me.rbMusterRoll.AutoSize = True
        Me.rbMusterRoll.Location = New System.Drawing.Point(19, 156)
        Me.rbMusterRoll.Name = "rbMusterRoll"
        Me.rbMusterRoll.Size = New System.Drawing.Size(96, 22)
        Me.rbMusterRoll.TabIndex = 23
        Me.rbMusterRoll.TabStop = True
        Me.rbMusterRoll.Text = "Muster Roll"
        Me.rbMusterRoll.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(19, 282)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(67, 22)
        Me.RadioButton6.TabIndex = 22
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "Others"
        Me.RadioButton6.UseVisualStyleBackColor = True
        Me.RadioButton6.Visible = False
        '
        'rbPayrollSummary
        '
        Me.rbPayrollSummary.AutoSize = True
        Me.rbPayrollSummary.Location = New System.Drawing.Point(19, 128)
        Me.rbPayrollSummary.Name = "rbPayrollSummary"
        Me.rbPayrollSummary.Size = New System.Drawing.Size(133, 22)
        Me.rbPayrollSummary.TabIndex = 21
        Me.rbPayrollSummary.TabStop = True
        Me.rbPayrollSummary.Text = "Payroll Summary"
        Me.rbPayrollSummary.UseVisualStyleBackColor = True
        '
        'rbNSSF
        '
        Me.rbNSSF.AutoSize = True
        Me.rbNSSF.Location = New System.Drawing.Point(19, 102)
        Me.rbNSSF.Name = "rbNSSF"
        Me.rbNSSF.Size = New System.Drawing.Size(109, 22)
        Me.rbNSSF.TabIndex = 20
        Me.rbNSSF.TabStop = True
        Me.rbNSSF.Text = "NSSF Returns"
        Me.rbNSSF.UseVisualStyleBackColor = True
        '
        'rbNHIF
        '
        Me.rbNHIF.AutoSize = True
        Me.rbNHIF.Location = New System.Drawing.Point(19, 76)
        Me.rbNHIF.Name = "rbNHIF"
        Me.rbNHIF.Size = New System.Drawing.Size(109, 22)
        Me.rbNHIF.TabIndex = 19
        Me.rbNHIF.TabStop = True
        Me.rbNHIF.Text = "NHIF Returns"
        Me.rbNHIF.UseVisualStyleBackColor = True
        '
        'rbPAYE
        '
        Me.rbPAYE.AutoSize = True
        Me.rbPAYE.Location = New System.Drawing.Point(19, 50)
        Me.rbPAYE.Name = "rbPAYE"
        Me.rbPAYE.Size = New System.Drawing.Size(58, 22)
        Me.rbPAYE.TabIndex = 18
        Me.rbPAYE.TabStop = True
        Me.rbPAYE.Text = "PAYE"
        Me.rbPAYE.UseVisualStyleBackColor = True
        '
        'rbPayslips
        '
        Me.rbPayslips.AutoSize = True
        Me.rbPayslips.Location = New System.Drawing.Point(19, 24)
        Me.rbPayslips.Name = "rbPayslips"
        Me.rbPayslips.Size = New System.Drawing.Size(77, 22)
        Me.rbPayslips.TabIndex = 17
        Me.rbPayslips.TabStop = True
        Me.rbPayslips.Text = "Payslips"
        Me.rbPayslips.UseVisualStyleBackColor = True
        '
        'cboPrinter
        '
        Me.cboPrinter.BackColor = System.Drawing.Color.White
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboPrinter.FormattingEnabled = True
        Me.cboPrinter.Location = New System.Drawing.Point(8, 467)
        Me.cboPrinter.Margin = New System.Windows.Forms.Padding(4)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Size = New System.Drawing.Size(174, 26)
        Me.cboPrinter.TabIndex = 129
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 395)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 18)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Month"
        '
        'cboMonth
        '
        Me.cboMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMonth.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboMonth.FormattingEnabled = True
        Me.cboMonth.Items.AddRange(New Object() {"Jan", "Feb", "Mar", "Apr"})
        Me.cboMonth.Location = New System.Drawing.Point(65, 391)
        Me.cboMonth.Margin = New System.Windows.Forms.Padding(4)
        Me.cboMonth.Name = "cboMonth"
        Me.cboMonth.Size = New System.Drawing.Size(117, 26)
        Me.cboMonth.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 364)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 18)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Year"
        '
        'cboYear
        '
        Me.cboYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboYear.FormattingEnabled = True
        Me.cboYear.Items.AddRange(New Object() {"2013", "2014"})
        Me.cboYear.Location = New System.Drawing.Point(65, 360)
        Me.cboYear.Margin = New System.Windows.Forms.Padding(4)
        Me.cboYear.Name = "cboYear"
        Me.cboYear.Size = New System.Drawing.Size(117, 26)
        Me.cboYear.TabIndex = 3
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(114, 500)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(68, 32)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnPreview
        '
        Me.btnPreview.Enabled = False
        Me.btnPreview.Location = New System.Drawing.Point(11, 500)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(68, 32)
        Me.btnPreview.TabIndex = 0
        Me.btnPreview.Text = "Print"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'ErrorPayErr
        '
        Me.ErrorPayErr.ContainerControl = Me
        '
        'bgwsms
        '
        Me.bgwsms.WorkerReportsProgress = True
        Me.bgwsms.WorkerSupportsCancellation = True
        '
        'Timer3
        '
        Me.Timer3.Enabled = True
        Me.Timer3.Interval = 5000
        '
        'ManageAbsenteeismToolStripMenuItem
        '
        Me.ManageAbsenteeismToolStripMenuItem.Name = "ManageAbsenteeismToolStripMenuItem"
        Me.ManageAbsenteeismToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.ManageAbsenteeismToolStripMenuItem.Text = "Manage Absenteeism"
        '
        'MDIPayRoll
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1060, 655)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.Name = "MDIPayRoll"
        Me.Text = "EzzyPay PayRoll System"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ErrorPayErr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
