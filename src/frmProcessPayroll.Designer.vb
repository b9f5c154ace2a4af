<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProcessPayroll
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEmpNo = New System.Windows.Forms.TextBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtEmpName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMonth = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtYear = New System.Windows.Forms.TextBox()
        Me.btnChange = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dtpPayrollDate = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtBasicPay = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtOvertime = New System.Windows.Forms.TextBox()
        Me.chkOvertime = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTotalEarnings = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtPreTaxDeduct = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtTaxablePay = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtPersonalRelief = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTotalPAYE = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtStatutoryPreTax = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtStatutoryOthers = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtNonStatutoryPreTax = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtNonStatutoryOthers = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtDaysAbsent = New System.Windows.Forms.TextBox()
        Me.btnDays = New System.Windows.Forms.Button()
        Me.cboMonth = New System.Windows.Forms.ComboBox()
        Me.cboYear = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.dgvDeductions = New System.Windows.Forms.DataGridView()
        Me.DeductionID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeductType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeductName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeductAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VoluntaryAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsPreTax_S = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.btnExportToCsv = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.dgvNonStatutoryDeducts = New System.Windows.Forms.DataGridView()
        Me.DeductID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeductTypeName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeductionName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeductAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsPreTax = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IsLoan = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsEnabled = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IsDelete = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAddDeduction = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.txtLoadLoan = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cboPrinter = New System.Windows.Forms.ComboBox()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgvDeductions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvNonStatutoryDeducts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtEmpNo)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtEmpName)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtMonth)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtYear)
        Me.Panel1.Controls.Add(Me.btnChange)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(916, 44)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Emp No"
        '
        'txtEmpNo
        '
        Me.txtEmpNo.Location = New System.Drawing.Point(64, 8)
        Me.txtEmpNo.Name = "txtEmpNo"
        Me.txtEmpNo.Size = New System.Drawing.Size(90, 25)
        Me.txtEmpNo.TabIndex = 1
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(158, 6)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(34, 28)
        Me.btnSearch.TabIndex = 2
        Me.btnSearch.Text = "..."
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(202, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Name"
        '
        'txtEmpName
        '
        Me.txtEmpName.BackColor = System.Drawing.Color.White
        Me.txtEmpName.Location = New System.Drawing.Point(248, 8)
        Me.txtEmpName.Name = "txtEmpName"
        Me.txtEmpName.ReadOnly = True
        Me.txtEmpName.Size = New System.Drawing.Size(260, 25)
        Me.txtEmpName.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(520, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Month"
        '
        'txtMonth
        '
        Me.txtMonth.BackColor = System.Drawing.Color.White
        Me.txtMonth.Location = New System.Drawing.Point(570, 8)
        Me.txtMonth.Name = "txtMonth"
        Me.txtMonth.ReadOnly = True
        Me.txtMonth.Size = New System.Drawing.Size(100, 25)
        Me.txtMonth.TabIndex = 6
        Me.txtMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(680, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Year"
        '
        'txtYear
        '
        Me.txtYear.BackColor = System.Drawing.Color.White
        Me.txtYear.Location = New System.Drawing.Point(718, 8)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = True
        Me.txtYear.Size = New System.Drawing.Size(60, 25)
        Me.txtYear.TabIndex = 8
        Me.txtYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnChange
        '
        Me.btnChange.Location = New System.Drawing.Point(788, 6)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(120, 28)
        Me.btnChange.TabIndex = 9
        Me.btnChange.Text = "Change Period"
        Me.btnChange.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 44)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(916, 510)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.dtpPayrollDate)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.txtBasicPay)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.txtOvertime)
        Me.TabPage1.Controls.Add(Me.chkOvertime)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.txtTotalEarnings)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.txtPreTaxDeduct)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.txtTaxablePay)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.txtPersonalRelief)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.txtTotalPAYE)
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.txtStatutoryPreTax)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.txtStatutoryOthers)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.txtNonStatutoryPreTax)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.txtNonStatutoryOthers)
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.txtDaysAbsent)
        Me.TabPage1.Controls.Add(Me.btnDays)
        Me.TabPage1.Controls.Add(Me.cboMonth)
        Me.TabPage1.Controls.Add(Me.cboYear)
        Me.TabPage1.Controls.Add(Me.Label17)
        Me.TabPage1.Controls.Add(Me.dgvDeductions)
        Me.TabPage1.Controls.Add(Me.btnExportToCsv)
        Me.TabPage1.Controls.Add(Me.Label19)
        Me.TabPage1.Controls.Add(Me.dgvNonStatutoryDeducts)
        Me.TabPage1.Controls.Add(Me.btnAddDeduction)
        Me.TabPage1.Controls.Add(Me.btnUpdate)
        Me.TabPage1.Controls.Add(Me.btnDelete)
        Me.TabPage1.Controls.Add(Me.txtLoadLoan)
        Me.TabPage1.Location = New System.Drawing.Point(4, 27)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(908, 479)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Pay Details"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Payroll Date"
        '
        'dtpPayrollDate
        '
        Me.dtpPayrollDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpPayrollDate.Location = New System.Drawing.Point(170, 10)
        Me.dtpPayrollDate.Name = "dtpPayrollDate"
        Me.dtpPayrollDate.Size = New System.Drawing.Size(120, 25)
        Me.dtpPayrollDate.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Basic Pay"
        '
        'txtBasicPay
        '
        Me.txtBasicPay.Location = New System.Drawing.Point(170, 39)
        Me.txtBasicPay.Name = "txtBasicPay"
        Me.txtBasicPay.Size = New System.Drawing.Size(120, 25)
        Me.txtBasicPay.TabIndex = 3
        Me.txtBasicPay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 71)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Other Income"
        '
        'txtOvertime
        '
        Me.txtOvertime.Location = New System.Drawing.Point(170, 68)
        Me.txtOvertime.Name = "txtOvertime"
        Me.txtOvertime.Size = New System.Drawing.Size(120, 25)
        Me.txtOvertime.TabIndex = 5
        Me.txtOvertime.Text = "0"
        Me.txtOvertime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkOvertime
        '
        Me.chkOvertime.AutoSize = True
        Me.chkOvertime.Location = New System.Drawing.Point(296, 71)
        Me.chkOvertime.Name = "chkOvertime"
        Me.chkOvertime.TabIndex = 6
        Me.chkOvertime.Text = "Overtime"
        Me.chkOvertime.UseVisualStyleBackColor = True
        Me.chkOvertime.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 100)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Total Earnings"
        '
        'txtTotalEarnings
        '
        Me.txtTotalEarnings.BackColor = System.Drawing.Color.White
        Me.txtTotalEarnings.Location = New System.Drawing.Point(170, 97)
        Me.txtTotalEarnings.Name = "txtTotalEarnings"
        Me.txtTotalEarnings.ReadOnly = True
        Me.txtTotalEarnings.Size = New System.Drawing.Size(120, 25)
        Me.txtTotalEarnings.TabIndex = 8
        Me.txtTotalEarnings.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 129)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Pre-Tax Deductions"
        '
        'txtPreTaxDeduct
        '
        Me.txtPreTaxDeduct.BackColor = System.Drawing.Color.White
        Me.txtPreTaxDeduct.Location = New System.Drawing.Point(170, 126)
        Me.txtPreTaxDeduct.Name = "txtPreTaxDeduct"
        Me.txtPreTaxDeduct.ReadOnly = True
        Me.txtPreTaxDeduct.Size = New System.Drawing.Size(120, 25)
        Me.txtPreTaxDeduct.TabIndex = 10
        Me.txtPreTaxDeduct.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 158)
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Taxable Pay"
        '
        'txtTaxablePay
        '
        Me.txtTaxablePay.BackColor = System.Drawing.Color.White
        Me.txtTaxablePay.Location = New System.Drawing.Point(170, 155)
        Me.txtTaxablePay.Name = "txtTaxablePay"
        Me.txtTaxablePay.ReadOnly = True
        Me.txtTaxablePay.Size = New System.Drawing.Size(120, 25)
        Me.txtTaxablePay.TabIndex = 12
        Me.txtTaxablePay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 187)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "Personal Relief"
        '
        'txtPersonalRelief
        '
        Me.txtPersonalRelief.BackColor = System.Drawing.Color.White
        Me.txtPersonalRelief.Location = New System.Drawing.Point(170, 184)
        Me.txtPersonalRelief.Name = "txtPersonalRelief"
        Me.txtPersonalRelief.ReadOnly = True
        Me.txtPersonalRelief.Size = New System.Drawing.Size(120, 25)
        Me.txtPersonalRelief.TabIndex = 14
        Me.txtPersonalRelief.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 216)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "PAYE"
        '
        'txtTotalPAYE
        '
        Me.txtTotalPAYE.BackColor = System.Drawing.Color.White
        Me.txtTotalPAYE.Location = New System.Drawing.Point(170, 213)
        Me.txtTotalPAYE.Name = "txtTotalPAYE"
        Me.txtTotalPAYE.ReadOnly = True
        Me.txtTotalPAYE.Size = New System.Drawing.Size(120, 25)
        Me.txtTotalPAYE.TabIndex = 16
        Me.txtTotalPAYE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 245)
        Me.Label13.Name = "Label13"
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "Statutory Pre-Tax"
        '
        'txtStatutoryPreTax
        '
        Me.txtStatutoryPreTax.BackColor = System.Drawing.Color.White
        Me.txtStatutoryPreTax.Location = New System.Drawing.Point(170, 242)
        Me.txtStatutoryPreTax.Name = "txtStatutoryPreTax"
        Me.txtStatutoryPreTax.ReadOnly = True
        Me.txtStatutoryPreTax.Size = New System.Drawing.Size(120, 25)
        Me.txtStatutoryPreTax.TabIndex = 18
        Me.txtStatutoryPreTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 274)
        Me.Label14.Name = "Label14"
        Me.Label14.TabIndex = 19
        Me.Label14.Text = "Statutory Others"
        '
        'txtStatutoryOthers
        '
        Me.txtStatutoryOthers.BackColor = System.Drawing.Color.White
        Me.txtStatutoryOthers.Location = New System.Drawing.Point(170, 271)
        Me.txtStatutoryOthers.Name = "txtStatutoryOthers"
        Me.txtStatutoryOthers.ReadOnly = True
        Me.txtStatutoryOthers.Size = New System.Drawing.Size(120, 25)
        Me.txtStatutoryOthers.TabIndex = 20
        Me.txtStatutoryOthers.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 303)
        Me.Label15.Name = "Label15"
        Me.Label15.TabIndex = 21
        Me.Label15.Text = "Non-Statutory Pre-Tax"
        '
        'txtNonStatutoryPreTax
        '
        Me.txtNonStatutoryPreTax.BackColor = System.Drawing.Color.White
        Me.txtNonStatutoryPreTax.Location = New System.Drawing.Point(170, 300)
        Me.txtNonStatutoryPreTax.Name = "txtNonStatutoryPreTax"
        Me.txtNonStatutoryPreTax.ReadOnly = True
        Me.txtNonStatutoryPreTax.Size = New System.Drawing.Size(120, 25)
        Me.txtNonStatutoryPreTax.TabIndex = 22
        Me.txtNonStatutoryPreTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 332)
        Me.Label16.Name = "Label16"
        Me.Label16.TabIndex = 23
        Me.Label16.Text = "Non-Statutory Others"
        '
        'txtNonStatutoryOthers
        '
        Me.txtNonStatutoryOthers.BackColor = System.Drawing.Color.White
        Me.txtNonStatutoryOthers.Location = New System.Drawing.Point(170, 329)
        Me.txtNonStatutoryOthers.Name = "txtNonStatutoryOthers"
        Me.txtNonStatutoryOthers.ReadOnly = True
        Me.txtNonStatutoryOthers.Size = New System.Drawing.Size(120, 25)
        Me.txtNonStatutoryOthers.TabIndex = 24
        Me.txtNonStatutoryOthers.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 361)
        Me.Label18.Name = "Label18"
        Me.Label18.TabIndex = 25
        Me.Label18.Text = "Days Absent"
        '
        'txtDaysAbsent
        '
        Me.txtDaysAbsent.Location = New System.Drawing.Point(170, 358)
        Me.txtDaysAbsent.Name = "txtDaysAbsent"
        Me.txtDaysAbsent.Size = New System.Drawing.Size(50, 25)
        Me.txtDaysAbsent.TabIndex = 26
        Me.txtDaysAbsent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnDays
        '
        Me.btnDays.Location = New System.Drawing.Point(226, 357)
        Me.btnDays.Name = "btnDays"
        Me.btnDays.Size = New System.Drawing.Size(64, 28)
        Me.btnDays.TabIndex = 27
        Me.btnDays.Text = "Days"
        Me.btnDays.UseVisualStyleBackColor = True
        '
        'cboMonth
        '
        Me.cboMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMonth.FormattingEnabled = True
        Me.cboMonth.Location = New System.Drawing.Point(6, 387)
        Me.cboMonth.Name = "cboMonth"
        Me.cboMonth.Size = New System.Drawing.Size(120, 26)
        Me.cboMonth.TabIndex = 28
        Me.cboMonth.Visible = False
        '
        'cboYear
        '
        Me.cboYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYear.FormattingEnabled = True
        Me.cboYear.Location = New System.Drawing.Point(170, 387)
        Me.cboYear.Name = "cboYear"
        Me.cboYear.Size = New System.Drawing.Size(120, 26)
        Me.cboYear.TabIndex = 29
        Me.cboYear.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(330, 6)
        Me.Label17.Name = "Label17"
        Me.Label17.TabIndex = 30
        Me.Label17.Text = "Statutory Deductions"
        '
        'dgvDeductions
        '
        Me.dgvDeductions.AllowUserToAddRows = False
        Me.dgvDeductions.AllowUserToDeleteRows = False
        Me.dgvDeductions.AllowUserToResizeRows = False
        Me.dgvDeductions.BackgroundColor = System.Drawing.Color.White
        Me.dgvDeductions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDeductions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DeductionID, Me.DeductType, Me.DeductName, Me.DeductAmt, Me.VoluntaryAmt, Me.IsPreTax_S})
        Me.dgvDeductions.Location = New System.Drawing.Point(330, 26)
        Me.dgvDeductions.Name = "dgvDeductions"
        Me.dgvDeductions.ReadOnly = True
        Me.dgvDeductions.RowHeadersVisible = False
        Me.dgvDeductions.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDeductions.Size = New System.Drawing.Size(570, 150)
        Me.dgvDeductions.TabIndex = 31
        '
        'DeductionID
        '
        Me.DeductionID.HeaderText = "ID"
        Me.DeductionID.Name = "DeductionID"
        Me.DeductionID.Visible = False
        Me.DeductionID.Width = 40
        '
        'DeductType
        '
        Me.DeductType.HeaderText = "Type"
        Me.DeductType.Name = "DeductType"
        Me.DeductType.Width = 110
        '
        'DeductName
        '
        Me.DeductName.HeaderText = "Deduction"
        Me.DeductName.Name = "DeductName"
        Me.DeductName.Width = 200
        '
        'DeductAmt
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DeductAmt.DefaultCellStyle = DataGridViewCellStyle1
        Me.DeductAmt.HeaderText = "Amount"
        Me.DeductAmt.Name = "DeductAmt"
        Me.DeductAmt.Width = 110
        '
        'VoluntaryAmt
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VoluntaryAmt.DefaultCellStyle = DataGridViewCellStyle2
        Me.VoluntaryAmt.HeaderText = "Voluntary"
        Me.VoluntaryAmt.Name = "VoluntaryAmt"
        Me.VoluntaryAmt.Width = 80
        '
        'IsPreTax_S
        '
        Me.IsPreTax_S.HeaderText = "Pre-Tax"
        Me.IsPreTax_S.Name = "IsPreTax_S"
        Me.IsPreTax_S.Width = 60
        '
        'btnExportToCsv
        '
        Me.btnExportToCsv.Location = New System.Drawing.Point(330, 180)
        Me.btnExportToCsv.Name = "btnExportToCsv"
        Me.btnExportToCsv.Size = New System.Drawing.Size(120, 28)
        Me.btnExportToCsv.TabIndex = 32
        Me.btnExportToCsv.Text = "Export to CSV"
        Me.btnExportToCsv.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(330, 216)
        Me.Label19.Name = "Label19"
        Me.Label19.TabIndex = 33
        Me.Label19.Text = "Non-Statutory Deductions"
        '
        'dgvNonStatutoryDeducts
        '
        Me.dgvNonStatutoryDeducts.AllowUserToDeleteRows = False
        Me.dgvNonStatutoryDeducts.AllowUserToResizeRows = False
        Me.dgvNonStatutoryDeducts.BackgroundColor = System.Drawing.Color.White
        Me.dgvNonStatutoryDeducts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNonStatutoryDeducts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DeductID, Me.DeductTypeName, Me.DeductionName, Me.DeductAmount, Me.IsPreTax, Me.IsLoan, Me.IsEnabled, Me.IsDelete})
        Me.dgvNonStatutoryDeducts.Location = New System.Drawing.Point(330, 236)
        Me.dgvNonStatutoryDeducts.Name = "dgvNonStatutoryDeducts"
        Me.dgvNonStatutoryDeducts.RowHeadersVisible = False
        Me.dgvNonStatutoryDeducts.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvNonStatutoryDeducts.Size = New System.Drawing.Size(570, 170)
        Me.dgvNonStatutoryDeducts.TabIndex = 34
        '
        'DeductID
        '
        Me.DeductID.HeaderText = "ID"
        Me.DeductID.Name = "DeductID"
        Me.DeductID.ReadOnly = True
        Me.DeductID.Visible = False
        Me.DeductID.Width = 40
        '
        'DeductTypeName
        '
        Me.DeductTypeName.HeaderText = "Type"
        Me.DeductTypeName.Name = "DeductTypeName"
        Me.DeductTypeName.ReadOnly = True
        Me.DeductTypeName.Width = 150
        '
        'DeductionName
        '
        Me.DeductionName.HeaderText = "Deduction"
        Me.DeductionName.Name = "DeductionName"
        Me.DeductionName.ReadOnly = True
        Me.DeductionName.Width = 210
        '
        'DeductAmount
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DeductAmount.DefaultCellStyle = DataGridViewCellStyle3
        Me.DeductAmount.HeaderText = "Amount"
        Me.DeductAmount.Name = "DeductAmount"
        Me.DeductAmount.Width = 110
        '
        'IsPreTax
        '
        Me.IsPreTax.HeaderText = "Pre-Tax"
        Me.IsPreTax.Name = "IsPreTax"
        Me.IsPreTax.ReadOnly = True
        Me.IsPreTax.Width = 60
        '
        'IsLoan
        '
        Me.IsLoan.HeaderText = "IsLoan"
        Me.IsLoan.Name = "IsLoan"
        Me.IsLoan.ReadOnly = True
        Me.IsLoan.Visible = False
        Me.IsLoan.Width = 40
        '
        'IsEnabled
        '
        Me.IsEnabled.HeaderText = "IsEnabled"
        Me.IsEnabled.Name = "IsEnabled"
        Me.IsEnabled.ReadOnly = True
        Me.IsEnabled.Visible = False
        Me.IsEnabled.Width = 40
        '
        'IsDelete
        '
        Me.IsDelete.HeaderText = "IsDelete"
        Me.IsDelete.Name = "IsDelete"
        Me.IsDelete.ReadOnly = True
        Me.IsDelete.Visible = False
        Me.IsDelete.Width = 40
        '
        'btnAddDeduction
        '
        Me.btnAddDeduction.Location = New System.Drawing.Point(330, 412)
        Me.btnAddDeduction.Name = "btnAddDeduction"
        Me.btnAddDeduction.Size = New System.Drawing.Size(130, 28)
        Me.btnAddDeduction.TabIndex = 35
        Me.btnAddDeduction.Text = "Add Deduction"
        Me.btnAddDeduction.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(466, 412)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(100, 28)
        Me.btnUpdate.TabIndex = 36
        Me.btnUpdate.Text = "Update"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(572, 412)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(100, 28)
        Me.btnDelete.TabIndex = 37
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'txtLoadLoan
        '
        Me.txtLoadLoan.Location = New System.Drawing.Point(678, 412)
        Me.txtLoadLoan.Name = "txtLoadLoan"
        Me.txtLoadLoan.Size = New System.Drawing.Size(120, 28)
        Me.txtLoadLoan.TabIndex = 38
        Me.txtLoadLoan.Text = "Load Loans"
        Me.txtLoadLoan.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label20)
        Me.Panel2.Controls.Add(Me.cboPrinter)
        Me.Panel2.Controls.Add(Me.btnPrint)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.btnSave)
        Me.Panel2.Controls.Add(Me.btnClose)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 554)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(916, 46)
        Me.Panel2.TabIndex = 2
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 12)
        Me.Label20.Name = "Label20"
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Printer"
        '
        'cboPrinter
        '
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FormattingEnabled = True
        Me.cboPrinter.Location = New System.Drawing.Point(60, 9)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Size = New System.Drawing.Size(230, 26)
        Me.cboPrinter.TabIndex = 1
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(296, 7)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(120, 30)
        Me.btnPrint.TabIndex = 2
        Me.btnPrint.Text = "Print Payslip"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(470, 7)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(150, 30)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Generate Payroll"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(690, 7)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(100, 30)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(800, 7)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(100, 30)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmProcessPayroll
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(916, 600)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProcessPayroll"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Process Payroll"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.dgvDeductions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvNonStatutoryDeducts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMonth As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtYear As System.Windows.Forms.TextBox
    Friend WithEvents btnChange As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkOvertime As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTotalEarnings As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cboMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cboYear As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents DeductionID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnAddDeduction As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button

    'Fields the code of this form uses that have no other declaration.
    Private VoluntaryNSSFAmt As Decimal
    Private TaxAmount1, TaxAmount2, TaxAmount3, TaxAmount4, TaxAmount5 As Double
End Class
