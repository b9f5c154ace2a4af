<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResetDeductions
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
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.pbGenerate = New System.Windows.Forms.ProgressBar()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.dgvDeductions = New System.Windows.Forms.DataGridView()
        Me.EmployeeID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EmployeeName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BasicPay = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OtherIncomes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DaysAbsent = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeductionID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeductType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeductName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeductAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VoluntaryAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsPreTax_S = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.dgvNonStatutoryDeducts = New System.Windows.Forms.DataGridView()
        Me.DeductID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeductTypeName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeductionName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeductAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsPreTax = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IsEnabled = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IsDelete = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Panel2.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.dgvDeductions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.dgvNonStatutoryDeducts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblProgress)
        Me.Panel2.Controls.Add(Me.pbGenerate)
        Me.Panel2.Controls.Add(Me.lblTotal)
        Me.Panel2.Controls.Add(Me.btnCancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 545)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1044, 48)
        Me.Panel2.TabIndex = 34
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.BackColor = System.Drawing.Color.Transparent
        Me.lblProgress.ForeColor = System.Drawing.Color.Red
        Me.lblProgress.Location = New System.Drawing.Point(704, 15)
        Me.lblProgress.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(26, 18)
        Me.lblProgress.TabIndex = 32
        Me.lblProgress.Text = "0%"
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblProgress.Visible = False
        '
        'pbGenerate
        '
        Me.pbGenerate.Location = New System.Drawing.Point(372, 7)
        Me.pbGenerate.Margin = New System.Windows.Forms.Padding(4)
        Me.pbGenerate.Name = "pbGenerate"
        Me.pbGenerate.Size = New System.Drawing.Size(328, 33)
        Me.pbGenerate.TabIndex = 33
        Me.pbGenerate.Visible = False
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.ForeColor = System.Drawing.Color.Red
        Me.lblTotal.Location = New System.Drawing.Point(5, 15)
        Me.lblTotal.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(39, 18)
        Me.lblTotal.TabIndex = 30
        Me.lblTotal.Text = "Total"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(961, 4)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(77, 39)
        Me.btnCancel.TabIndex = 29
        Me.btnCancel.Text = "Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControl1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1044, 545)
        Me.SplitContainer1.SplitterDistance = 37
        Me.SplitContainer1.TabIndex = 35
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1044, 504)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.Panel3)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 27)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1036, 473)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Statutory Deductions"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.dgvDeductions)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1030, 420)
        Me.Panel3.TabIndex = 1
        '
        'dgvDeductions
        '
        Me.dgvDeductions.AllowUserToAddRows = False
        Me.dgvDeductions.AllowUserToDeleteRows = False
        Me.dgvDeductions.BackgroundColor = System.Drawing.Color.White
        Me.dgvDeductions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDeductions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.EmployeeID, Me.EmployeeName, Me.BasicPay, Me.OtherIncomes, Me.DaysAbsent, Me.DeductionID, Me.DeductType, Me.DeductName, Me.DeductAmt, Me.VoluntaryAmt, Me.IsPreTax_S})
        Me.dgvDeductions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDeductions.Location = New System.Drawing.Point(0, 0)
        Me.dgvDeductions.Margin = New System.Windows.Forms.Padding(4)
        Me.dgvDeductions.Name = "dgvDeductions"
        Me.dgvDeductions.RowHeadersVisible = False
        Me.dgvDeductions.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDeductions.Size = New System.Drawing.Size(1030, 420)
        Me.dgvDeductions.TabIndex = 23
        '
        'EmployeeID
        '
        Me.EmployeeID.HeaderText = "EmployeeID"
        Me.EmployeeID.Name = "EmployeeID"
        Me.EmployeeID.ReadOnly = True
        '
        'EmployeeName
        '
        Me.EmployeeName.HeaderText = "Employee Name"
        Me.EmployeeName.Name = "EmployeeName"
        Me.EmployeeName.ReadOnly = True
        Me.EmployeeName.Width = 130
        '
        'BasicPay
        '
        Me.BasicPay.HeaderText = "Basic Pay"
        Me.BasicPay.Name = "BasicPay"
        Me.BasicPay.ReadOnly = True
        '
        'OtherIncomes
        '
        Me.OtherIncomes.HeaderText = "Other_Incomes"
        Me.OtherIncomes.Name = "OtherIncomes"
        Me.OtherIncomes.ReadOnly = True
        '
        'DaysAbsent
        '
        Me.DaysAbsent.HeaderText = "Days Absent"
        Me.DaysAbsent.Name = "DaysAbsent"
        Me.DaysAbsent.ReadOnly = True
        Me.DaysAbsent.Width = 109
        '
        'DeductionID
        '
        Me.DeductionID.HeaderText = "DeductionID"
        Me.DeductionID.Name = "DeductionID"
        Me.DeductionID.ReadOnly = True
        Me.DeductionID.Visible = False
        Me.DeductionID.Width = 107
        '
        'DeductType
        '
        Me.DeductType.HeaderText = "DeductType"
        Me.DeductType.Name = "DeductType"
        Me.DeductType.ReadOnly = True
        Me.DeductType.Visible = False
        Me.DeductType.Width = 105
        '
        'DeductName
        '
        Me.DeductName.HeaderText = "Deduction Name"
        Me.DeductName.Name = "DeductName"
        Me.DeductName.ReadOnly = True
        Me.DeductName.Width = 150
        '
        'DeductAmt
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.DeductAmt.DefaultCellStyle = DataGridViewCellStyle11
        Me.DeductAmt.HeaderText = "Amount"
        Me.DeductAmt.Name = "DeductAmt"
        Me.DeductAmt.ReadOnly = True
        '
        'VoluntaryAmt
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.VoluntaryAmt.DefaultCellStyle = DataGridViewCellStyle12
        Me.VoluntaryAmt.HeaderText = "Voln.  Amt"
        Me.VoluntaryAmt.Name = "VoluntaryAmt"
        Me.VoluntaryAmt.ReadOnly = True
        '
        'IsPreTax_S
        '
        Me.IsPreTax_S.HeaderText = "IsPreTax"
        Me.IsPreTax_S.Name = "IsPreTax_S"
        Me.IsPreTax_S.ReadOnly = True
        Me.IsPreTax_S.Width = 60
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(3, 423)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 47)
        Me.Panel1.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(469, 4)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(92, 39)
        Me.Button1.TabIndex = 32
        Me.Button1.Text = "Reset"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Controls.Add(Me.Panel5)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1036, 478)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Non-Statutory Deductions"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.dgvNonStatutoryDeducts)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1030, 425)
        Me.Panel4.TabIndex = 3
        '
        'dgvNonStatutoryDeducts
        '
        Me.dgvNonStatutoryDeducts.AllowUserToAddRows = False
        Me.dgvNonStatutoryDeducts.AllowUserToDeleteRows = False
        Me.dgvNonStatutoryDeducts.BackgroundColor = System.Drawing.Color.White
        Me.dgvNonStatutoryDeducts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNonStatutoryDeducts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DeductID, Me.DeductTypeName, Me.DeductionName, Me.DeductAmount, Me.IsPreTax, Me.IsEnabled, Me.IsDelete})
        Me.dgvNonStatutoryDeducts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvNonStatutoryDeducts.Location = New System.Drawing.Point(0, 0)
        Me.dgvNonStatutoryDeducts.Margin = New System.Windows.Forms.Padding(4)
        Me.dgvNonStatutoryDeducts.MultiSelect = False
        Me.dgvNonStatutoryDeducts.Name = "dgvNonStatutoryDeducts"
        Me.dgvNonStatutoryDeducts.RowHeadersVisible = False
        Me.dgvNonStatutoryDeducts.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvNonStatutoryDeducts.Size = New System.Drawing.Size(1030, 425)
        Me.dgvNonStatutoryDeducts.TabIndex = 25
        '
        'DeductID
        '
        Me.DeductID.HeaderText = "DeductionID"
        Me.DeductID.Name = "DeductID"
        Me.DeductID.ReadOnly = True
        Me.DeductID.Visible = False
        Me.DeductID.Width = 80
        '
        'DeductTypeName
        '
        Me.DeductTypeName.HeaderText = "DeductType"
        Me.DeductTypeName.Name = "DeductTypeName"
        Me.DeductTypeName.ReadOnly = True
        Me.DeductTypeName.Visible = False
        Me.DeductTypeName.Width = 80
        '
        'DeductionName
        '
        Me.DeductionName.HeaderText = "Deduction Name"
        Me.DeductionName.Name = "DeductionName"
        Me.DeductionName.ReadOnly = True
        Me.DeductionName.Width = 250
        '
        'DeductAmount
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DeductAmount.DefaultCellStyle = DataGridViewCellStyle13
        Me.DeductAmount.HeaderText = "Amount"
        Me.DeductAmount.Name = "DeductAmount"
        '
        'IsPreTax
        '
        Me.IsPreTax.HeaderText = "Pre-Tax"
        Me.IsPreTax.Name = "IsPreTax"
        Me.IsPreTax.ReadOnly = True
        '
        'IsEnabled
        '
        Me.IsEnabled.HeaderText = "Active"
        Me.IsEnabled.Name = "IsEnabled"
        Me.IsEnabled.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IsEnabled.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.IsEnabled.Width = 50
        '
        'IsDelete
        '
        Me.IsDelete.HeaderText = "IsDelete"
        Me.IsDelete.Name = "IsDelete"
        Me.IsDelete.ReadOnly = True
        Me.IsDelete.Visible = False
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Button2)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(3, 428)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1030, 47)
        Me.Panel5.TabIndex = 2
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(469, 4)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(92, 39)
        Me.Button2.TabIndex = 33
        Me.Button2.Text = "Reset"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'frmResetDeductions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1044, 593)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmResetDeductions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reset Deductions"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.dgvDeductions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.dgvNonStatutoryDeducts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents pbGenerate As System.Windows.Forms.ProgressBar
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents dgvNonStatutoryDeducts As System.Windows.Forms.DataGridView
    Friend WithEvents DeductID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeductTypeName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeductionName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeductAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsPreTax As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IsEnabled As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IsDelete As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvDeductions As System.Windows.Forms.DataGridView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents EmployeeID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EmployeeName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BasicPay As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OtherIncomes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DaysAbsent As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeductionID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeductType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeductName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeductAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VoluntaryAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsPreTax_S As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
