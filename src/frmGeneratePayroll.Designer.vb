<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGeneratePayroll
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCheckDeductions = New System.Windows.Forms.Button()
        Me.btnResetDeductions = New System.Windows.Forms.Button()
        Me.chkCheckAll = New System.Windows.Forms.CheckBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btnTestPrint = New System.Windows.Forms.Button()
        Me.btnSavePayroll = New System.Windows.Forms.Button()
        Me.txtMonth = New System.Windows.Forms.TextBox()
        Me.txtYear = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpPayrollDate = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dgvEmpPayroll = New System.Windows.Forms.DataGridView()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EmpNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EmpNames = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BasicPay = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.P_Relief = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OtherIncome = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatutoryDeductions = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NonStatutoryDeductions = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PAYE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NetPay = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnCheckEmployees = New System.Windows.Forms.Button()
        Me.btnGeneratePay = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnGenerate = New System.Windows.Forms.Button()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.pbGenerate = New System.Windows.Forms.ProgressBar()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.PayslipID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IDs = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GeneratePay = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.EmpNos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Namess = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BasicPays = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OtherIncomes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bwGenerate = New System.ComponentModel.BackgroundWorker()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.bwLoad = New System.ComponentModel.BackgroundWorker()
        Me.btnTaskCancel = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbInActiveEmployees = New System.Windows.Forms.ListBox()
        Me.btnPreviewPayslip = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.dgvEmpPayroll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnCheckDeductions)
        Me.Panel1.Controls.Add(Me.btnResetDeductions)
        Me.Panel1.Controls.Add(Me.chkCheckAll)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.btnTestPrint)
        Me.Panel1.Controls.Add(Me.btnSavePayroll)
        Me.Panel1.Controls.Add(Me.txtMonth)
        Me.Panel1.Controls.Add(Me.txtYear)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.dtpPayrollDate)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(938, 42)
        Me.Panel1.TabIndex = 2
        '
        'btnCheckDeductions
        '
        Me.btnCheckDeductions.Location = New System.Drawing.Point(696, 5)
        Me.btnCheckDeductions.Name = "btnCheckDeductions"
        Me.btnCheckDeductions.Size = New System.Drawing.Size(118, 31)
        Me.btnCheckDeductions.TabIndex = 37
        Me.btnCheckDeductions.Text = "Check Deductions"
        Me.btnCheckDeductions.UseVisualStyleBackColor = True
        '
        'btnResetDeductions
        '
        Me.btnResetDeductions.ForeColor = System.Drawing.Color.Red
        Me.btnResetDeductions.Location = New System.Drawing.Point(815, 5)
        Me.btnResetDeductions.Name = "btnResetDeductions"
        Me.btnResetDeductions.Size = New System.Drawing.Size(118, 31)
        Me.btnResetDeductions.TabIndex = 36
        Me.btnResetDeductions.Text = "Reset Deductions"
        Me.btnResetDeductions.UseVisualStyleBackColor = True
        '
        'chkCheckAll
        '
        Me.chkCheckAll.AutoSize = True
        Me.chkCheckAll.Location = New System.Drawing.Point(3, 20)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Size = New System.Drawing.Size(42, 21)
        Me.chkCheckAll.TabIndex = 35
        Me.chkCheckAll.Text = "All"
        Me.chkCheckAll.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(671, 8)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(30, 24)
        Me.TextBox1.TabIndex = 34
        Me.TextBox1.Visible = False
        '
        'btnTestPrint
        '
        Me.btnTestPrint.Location = New System.Drawing.Point(597, 5)
        Me.btnTestPrint.Name = "btnTestPrint"
        Me.btnTestPrint.Size = New System.Drawing.Size(71, 31)
        Me.btnTestPrint.TabIndex = 33
        Me.btnTestPrint.Text = "Test Print"
        Me.btnTestPrint.UseVisualStyleBackColor = True
        Me.btnTestPrint.Visible = False
        '
        'btnSavePayroll
        '
        Me.btnSavePayroll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSavePayroll.Location = New System.Drawing.Point(518, 6)
        Me.btnSavePayroll.Name = "btnSavePayroll"
        Me.btnSavePayroll.Size = New System.Drawing.Size(69, 28)
        Me.btnSavePayroll.TabIndex = 32
        Me.btnSavePayroll.Text = "Save"
        Me.btnSavePayroll.UseVisualStyleBackColor = True
        '
        'txtMonth
        '
        Me.txtMonth.BackColor = System.Drawing.Color.White
        Me.txtMonth.Location = New System.Drawing.Point(279, 9)
        Me.txtMonth.Name = "txtMonth"
        Me.txtMonth.ReadOnly = True
        Me.txtMonth.Size = New System.Drawing.Size(103, 24)
        Me.txtMonth.TabIndex = 12
        Me.txtMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtYear
        '
        Me.txtYear.BackColor = System.Drawing.Color.White
        Me.txtYear.Location = New System.Drawing.Point(439, 9)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = True
        Me.txtYear.Size = New System.Drawing.Size(70, 24)
        Me.txtYear.TabIndex = 11
        Me.txtYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(228, 12)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 17)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Month"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(401, 12)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 17)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Year"
        '
        'dtpPayrollDate
        '
        Me.dtpPayrollDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpPayrollDate.Location = New System.Drawing.Point(90, 10)
        Me.dtpPayrollDate.Margin = New System.Windows.Forms.Padding(4)
        Me.dtpPayrollDate.Name = "dtpPayrollDate"
        Me.dtpPayrollDate.Size = New System.Drawing.Size(82, 24)
        Me.dtpPayrollDate.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(53, 14)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Date"
        '
        'dgvEmpPayroll
        '
        Me.dgvEmpPayroll.AllowUserToAddRows = False
        Me.dgvEmpPayroll.AllowUserToDeleteRows = False
        Me.dgvEmpPayroll.AllowUserToResizeRows = False
        Me.dgvEmpPayroll.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvEmpPayroll.BackgroundColor = System.Drawing.Color.White
        Me.dgvEmpPayroll.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEmpPayroll.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.EmpNo, Me.EmpNames, Me.BasicPay, Me.P_Relief, Me.OtherIncome, Me.StatutoryDeductions, Me.NonStatutoryDeductions, Me.PAYE, Me.NetPay})
        Me.dgvEmpPayroll.Location = New System.Drawing.Point(87, 150)
        Me.dgvEmpPayroll.Name = "dgvEmpPayroll"
        Me.dgvEmpPayroll.ReadOnly = True
        Me.dgvEmpPayroll.RowHeadersVisible = False
        Me.dgvEmpPayroll.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvEmpPayroll.Size = New System.Drawing.Size(601, 240)
        Me.dgvEmpPayroll.TabIndex = 28
        Me.dgvEmpPayroll.Visible = False
        '
        'ID
        '
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Visible = False
        Me.ID.Width = 28
        '
        'EmpNo
        '
        Me.EmpNo.HeaderText = "EmpNo"
        Me.EmpNo.Name = "EmpNo"
        Me.EmpNo.ReadOnly = True
        Me.EmpNo.Width = 74
        '
        'EmpNames
        '
        Me.EmpNames.HeaderText = "Names"
        Me.EmpNames.Name = "EmpNames"
        Me.EmpNames.ReadOnly = True
        Me.EmpNames.Width = 73
        '
        'BasicPay
        '
        Me.BasicPay.HeaderText = "Basic Pay"
        Me.BasicPay.Name = "BasicPay"
        Me.BasicPay.ReadOnly = True
        Me.BasicPay.Width = 86
        '
        'P_Relief
        '
        Me.P_Relief.HeaderText = "P_Relief"
        Me.P_Relief.Name = "P_Relief"
        Me.P_Relief.ReadOnly = True
        Me.P_Relief.Width = 78
        '
        'OtherIncome
        '
        Me.OtherIncome.HeaderText = "Other Income"
        Me.OtherIncome.Name = "OtherIncome"
        Me.OtherIncome.ReadOnly = True
        Me.OtherIncome.Width = 112
        '
        'StatutoryDeductions
        '
        Me.StatutoryDeductions.HeaderText = "S_Deductions"
        Me.StatutoryDeductions.Name = "StatutoryDeductions"
        Me.StatutoryDeductions.ReadOnly = True
        Me.StatutoryDeductions.Width = 109
        '
        'NonStatutoryDeductions
        '
        Me.NonStatutoryDeductions.HeaderText = "Non_S_Deductions"
        Me.NonStatutoryDeductions.Name = "NonStatutoryDeductions"
        Me.NonStatutoryDeductions.ReadOnly = True
        Me.NonStatutoryDeductions.Width = 138
        '
        'PAYE
        '
        Me.PAYE.HeaderText = "PAYE"
        Me.PAYE.Name = "PAYE"
        Me.PAYE.ReadOnly = True
        Me.PAYE.Width = 62
        '
        'NetPay
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NetPay.DefaultCellStyle = DataGridViewCellStyle1
        Me.NetPay.HeaderText = "Net Pay"
        Me.NetPay.Name = "NetPay"
        Me.NetPay.ReadOnly = True
        Me.NetPay.Width = 77
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnPreviewPayslip)
        Me.Panel2.Controls.Add(Me.btnCheckEmployees)
        Me.Panel2.Controls.Add(Me.btnGeneratePay)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.btnSave)
        Me.Panel2.Controls.Add(Me.btnCancel)
        Me.Panel2.Controls.Add(Me.btnGenerate)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 461)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(938, 35)
        Me.Panel2.TabIndex = 33
        '
        'btnCheckEmployees
        '
        Me.btnCheckEmployees.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCheckEmployees.Location = New System.Drawing.Point(1, 3)
        Me.btnCheckEmployees.Name = "btnCheckEmployees"
        Me.btnCheckEmployees.Size = New System.Drawing.Size(138, 28)
        Me.btnCheckEmployees.TabIndex = 38
        Me.btnCheckEmployees.Text = "Check Employees"
        Me.btnCheckEmployees.UseVisualStyleBackColor = True
        '
        'btnGeneratePay
        '
        Me.btnGeneratePay.Location = New System.Drawing.Point(636, 2)
        Me.btnGeneratePay.Name = "btnGeneratePay"
        Me.btnGeneratePay.Size = New System.Drawing.Size(93, 31)
        Me.btnGeneratePay.TabIndex = 37
        Me.btnGeneratePay.Text = "Generate Pay"
        Me.btnGeneratePay.UseVisualStyleBackColor = True
        Me.btnGeneratePay.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(279, 7)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(49, 20)
        Me.Button1.TabIndex = 34
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(805, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(69, 28)
        Me.btnSave.TabIndex = 31
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(875, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 28)
        Me.btnCancel.TabIndex = 29
        Me.btnCancel.Text = "Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnGenerate
        '
        Me.btnGenerate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenerate.Location = New System.Drawing.Point(735, 3)
        Me.btnGenerate.Name = "btnGenerate"
        Me.btnGenerate.Size = New System.Drawing.Size(69, 28)
        Me.btnGenerate.TabIndex = 28
        Me.btnGenerate.Text = "Preview"
        Me.btnGenerate.UseVisualStyleBackColor = True
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.BackColor = System.Drawing.Color.Transparent
        Me.lblProgress.ForeColor = System.Drawing.Color.Red
        Me.lblProgress.Location = New System.Drawing.Point(512, 428)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(24, 17)
        Me.lblProgress.TabIndex = 32
        Me.lblProgress.Text = "0%"
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblProgress.Visible = False
        '
        'pbGenerate
        '
        Me.pbGenerate.Location = New System.Drawing.Point(264, 424)
        Me.pbGenerate.Name = "pbGenerate"
        Me.pbGenerate.Size = New System.Drawing.Size(246, 24)
        Me.pbGenerate.TabIndex = 33
        Me.pbGenerate.Visible = False
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.ForeColor = System.Drawing.Color.Red
        Me.lblTotal.Location = New System.Drawing.Point(8, 431)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(36, 17)
        Me.lblTotal.TabIndex = 30
        Me.lblTotal.Text = "Total"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PayslipID, Me.IDs, Me.GeneratePay, Me.EmpNos, Me.Namess, Me.BasicPays, Me.OtherIncomes})
        Me.DataGridView1.Location = New System.Drawing.Point(0, 43)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(751, 370)
        Me.DataGridView1.TabIndex = 34
        '
        'PayslipID
        '
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.White
        Me.PayslipID.DefaultCellStyle = DataGridViewCellStyle2
        Me.PayslipID.HeaderText = "# 1"
        Me.PayslipID.Name = "PayslipID"
        Me.PayslipID.ReadOnly = True
        Me.PayslipID.Visible = False
        Me.PayslipID.Width = 29
        '
        'IDs
        '
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.White
        Me.IDs.DefaultCellStyle = DataGridViewCellStyle3
        Me.IDs.HeaderText = "# 2"
        Me.IDs.Name = "IDs"
        Me.IDs.ReadOnly = True
        Me.IDs.Visible = False
        Me.IDs.Width = 29
        '
        'GeneratePay
        '
        Me.GeneratePay.HeaderText = "  "
        Me.GeneratePay.Name = "GeneratePay"
        Me.GeneratePay.Width = 18
        '
        'EmpNos
        '
        Me.EmpNos.HeaderText = "EmpNo"
        Me.EmpNos.Name = "EmpNos"
        Me.EmpNos.ReadOnly = True
        Me.EmpNos.Width = 74
        '
        'Namess
        '
        Me.Namess.HeaderText = "Names"
        Me.Namess.Name = "Namess"
        Me.Namess.ReadOnly = True
        Me.Namess.Width = 73
        '
        'BasicPays
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.BasicPays.DefaultCellStyle = DataGridViewCellStyle4
        Me.BasicPays.HeaderText = "Basic Pay"
        Me.BasicPays.Name = "BasicPays"
        Me.BasicPays.ReadOnly = True
        Me.BasicPays.Width = 86
        '
        'OtherIncomes
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.OtherIncomes.DefaultCellStyle = DataGridViewCellStyle5
        Me.OtherIncomes.HeaderText = "Other Incomes"
        Me.OtherIncomes.Name = "OtherIncomes"
        Me.OtherIncomes.ReadOnly = True
        Me.OtherIncomes.Width = 118
        '
        'bwGenerate
        '
        Me.bwGenerate.WorkerReportsProgress = True
        Me.bwGenerate.WorkerSupportsCancellation = True
        '
        'bwLoad
        '
        Me.bwLoad.WorkerReportsProgress = True
        Me.bwLoad.WorkerSupportsCancellation = True
        '
        'btnTaskCancel
        '
        Me.btnTaskCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTaskCancel.Enabled = False
        Me.btnTaskCancel.ForeColor = System.Drawing.Color.Red
        Me.btnTaskCancel.Location = New System.Drawing.Point(648, 418)
        Me.btnTaskCancel.Name = "btnTaskCancel"
        Me.btnTaskCancel.Size = New System.Drawing.Size(104, 36)
        Me.btnTaskCancel.TabIndex = 35
        Me.btnTaskCancel.Text = "Cancel"
        Me.btnTaskCancel.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.lbInActiveEmployees)
        Me.Panel3.Location = New System.Drawing.Point(754, 44)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(181, 414)
        Me.Panel3.TabIndex = 36
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 17)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "In-Active Employees"
        '
        'lbInActiveEmployees
        '
        Me.lbInActiveEmployees.ForeColor = System.Drawing.Color.Red
        Me.lbInActiveEmployees.FormattingEnabled = True
        Me.lbInActiveEmployees.ItemHeight = 17
        Me.lbInActiveEmployees.Location = New System.Drawing.Point(3, 28)
        Me.lbInActiveEmployees.Name = "lbInActiveEmployees"
        Me.lbInActiveEmployees.Size = New System.Drawing.Size(175, 378)
        Me.lbInActiveEmployees.TabIndex = 0
        '
        'btnPreviewPayslip
        '
        Me.btnPreviewPayslip.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreviewPayslip.Location = New System.Drawing.Point(399, 2)
        Me.btnPreviewPayslip.Name = "btnPreviewPayslip"
        Me.btnPreviewPayslip.Size = New System.Drawing.Size(138, 28)
        Me.btnPreviewPayslip.TabIndex = 39
        Me.btnPreviewPayslip.Text = "Preview Payslip"
        Me.btnPreviewPayslip.UseVisualStyleBackColor = True
        '
        'frmGeneratePayroll
        '
        Me.AcceptButton = Me.btnCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(938, 496)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.btnTaskCancel)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.dgvEmpPayroll)
        Me.Controls.Add(Me.pbGenerate)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblTotal)
        Me.Font = New System.Drawing.Font("Palatino Linotype", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGeneratePayroll"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Generate Payroll"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgvEmpPayroll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtMonth As System.Windows.Forms.TextBox
    Friend WithEvents txtYear As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpPayrollDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dgvEmpPayroll As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnGenerate As System.Windows.Forms.Button
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EmpNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EmpNames As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BasicPay As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents P_Relief As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OtherIncome As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StatutoryDeductions As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NonStatutoryDeductions As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PAYE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NetPay As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents btnSavePayroll As System.Windows.Forms.Button
    Friend WithEvents bwGenerate As System.ComponentModel.BackgroundWorker
    Friend WithEvents pbGenerate As System.Windows.Forms.ProgressBar
    Friend WithEvents btnTestPrint As System.Windows.Forms.Button
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents chkCheckAll As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnResetDeductions As System.Windows.Forms.Button
    Friend WithEvents btnGeneratePay As System.Windows.Forms.Button
    Friend WithEvents btnCheckDeductions As System.Windows.Forms.Button
    Friend WithEvents bwLoad As System.ComponentModel.BackgroundWorker
    Friend WithEvents PayslipID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IDs As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GeneratePay As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents EmpNos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Namess As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BasicPays As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OtherIncomes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnTaskCancel As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lbInActiveEmployees As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnCheckEmployees As System.Windows.Forms.Button
    Friend WithEvents btnPreviewPayslip As System.Windows.Forms.Button
End Class
