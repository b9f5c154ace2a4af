<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDefinedAllowances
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
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDefinedAllowances))
        Me.EmployeeNames = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvDefinedAllowances = New System.Windows.Forms.DataGridView()
        Me.DefinedID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EmployeeNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Amount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsActive = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.bwDefinedAllowances = New System.ComponentModel.BackgroundWorker()
        Me.bwLoad = New System.ComponentModel.BackgroundWorker()
        Me.cboDefinedAllowances = New System.Windows.Forms.ComboBox()
        Me.btnAddAllEmployees = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnAddEmployee = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnok = New System.Windows.Forms.Button()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblTotal = New System.Windows.Forms.Label()
        CType(Me.dgvDefinedAllowances, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'EmployeeNames
        '
        Me.EmployeeNames.HeaderText = "Employee Names"
        Me.EmployeeNames.Name = "EmployeeNames"
        Me.EmployeeNames.ReadOnly = True
        Me.EmployeeNames.Width = 400
        '
        'dgvDefinedAllowances
        '
        Me.dgvDefinedAllowances.AllowUserToAddRows = False
        Me.dgvDefinedAllowances.AllowUserToDeleteRows = False
        Me.dgvDefinedAllowances.AllowUserToOrderColumns = True
        Me.dgvDefinedAllowances.AllowUserToResizeColumns = False
        Me.dgvDefinedAllowances.AllowUserToResizeRows = False
        Me.dgvDefinedAllowances.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDefinedAllowances.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDefinedAllowances.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DefinedID, Me.EmployeeNo, Me.EmployeeNames, Me.Amount, Me.IsActive})
        Me.dgvDefinedAllowances.Location = New System.Drawing.Point(0, 60)
        Me.dgvDefinedAllowances.Name = "dgvDefinedAllowances"
        Me.dgvDefinedAllowances.RowHeadersVisible = False
        Me.dgvDefinedAllowances.Size = New System.Drawing.Size(582, 439)
        Me.dgvDefinedAllowances.TabIndex = 135
        '
        'DefinedID
        '
        Me.DefinedID.HeaderText = "DefinedID"
        Me.DefinedID.Name = "DefinedID"
        Me.DefinedID.ReadOnly = True
        Me.DefinedID.Visible = False
        '
        'EmployeeNo
        '
        Me.EmployeeNo.HeaderText = "EmployeeNo"
        Me.EmployeeNo.Name = "EmployeeNo"
        Me.EmployeeNo.ReadOnly = True
        Me.EmployeeNo.Visible = False
        '
        'Amount
        '
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle31.NullValue = "0"
        Me.Amount.DefaultCellStyle = DataGridViewCellStyle31
        Me.Amount.HeaderText = "Amount"
        Me.Amount.Name = "Amount"
        '
        'IsActive
        '
        Me.IsActive.HeaderText = "Active"
        Me.IsActive.Name = "IsActive"
        Me.IsActive.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IsActive.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.IsActive.Width = 50
        '
        'bwDefinedAllowances
        '
        Me.bwDefinedAllowances.WorkerReportsProgress = True
        Me.bwDefinedAllowances.WorkerSupportsCancellation = True
        '
        'bwLoad
        '
        Me.bwLoad.WorkerReportsProgress = True
        Me.bwLoad.WorkerSupportsCancellation = True
        '
        'cboDefinedAllowances
        '
        Me.cboDefinedAllowances.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefinedAllowances.Enabled = False
        Me.cboDefinedAllowances.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboDefinedAllowances.FormattingEnabled = True
        Me.cboDefinedAllowances.Location = New System.Drawing.Point(158, 15)
        Me.cboDefinedAllowances.Name = "cboDefinedAllowances"
        Me.cboDefinedAllowances.Size = New System.Drawing.Size(420, 26)
        Me.cboDefinedAllowances.TabIndex = 32
        '
        'btnAddAllEmployees
        '
        Me.btnAddAllEmployees.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddAllEmployees.BackColor = System.Drawing.SystemColors.Control
        Me.btnAddAllEmployees.Enabled = False
        Me.btnAddAllEmployees.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddAllEmployees.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddAllEmployees.Location = New System.Drawing.Point(4, 3)
        Me.btnAddAllEmployees.Name = "btnAddAllEmployees"
        Me.btnAddAllEmployees.Size = New System.Drawing.Size(119, 32)
        Me.btnAddAllEmployees.TabIndex = 131
        Me.btnAddAllEmployees.Text = "Add All Employee"
        Me.btnAddAllEmployees.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(3, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(151, 16)
        Me.Label9.TabIndex = 31
        Me.Label9.Text = "Select Allowance Name"
        '
        'btnAddEmployee
        '
        Me.btnAddEmployee.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddEmployee.BackColor = System.Drawing.SystemColors.Control
        Me.btnAddEmployee.Enabled = False
        Me.btnAddEmployee.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddEmployee.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddEmployee.Location = New System.Drawing.Point(125, 3)
        Me.btnAddEmployee.Name = "btnAddEmployee"
        Me.btnAddEmployee.Size = New System.Drawing.Size(119, 32)
        Me.btnAddEmployee.TabIndex = 130
        Me.btnAddEmployee.Text = "Add Employee"
        Me.btnAddEmployee.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnAddAllEmployees)
        Me.Panel2.Controls.Add(Me.btnAddEmployee)
        Me.Panel2.Controls.Add(Me.btnDelete)
        Me.Panel2.Controls.Add(Me.btnok)
        Me.Panel2.Controls.Add(Me.btncancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Enabled = False
        Me.Panel2.Location = New System.Drawing.Point(0, 536)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(584, 40)
        Me.Panel2.TabIndex = 133
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.Location = New System.Drawing.Point(419, 3)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(77, 32)
        Me.btnDelete.TabIndex = 129
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'btnok
        '
        Me.btnok.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnok.BackColor = System.Drawing.SystemColors.Control
        Me.btnok.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnok.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnok.Location = New System.Drawing.Point(339, 3)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(77, 32)
        Me.btnok.TabIndex = 37
        Me.btnok.Text = "Save"
        Me.btnok.UseVisualStyleBackColor = False
        '
        'btncancel
        '
        Me.btncancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btncancel.BackColor = System.Drawing.SystemColors.Control
        Me.btncancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btncancel.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncancel.Location = New System.Drawing.Point(500, 3)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(77, 32)
        Me.btncancel.TabIndex = 38
        Me.btncancel.Text = "Close"
        Me.btncancel.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cboDefinedAllowances)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(584, 58)
        Me.Panel1.TabIndex = 134
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(353, 506)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(224, 23)
        Me.lblTotal.TabIndex = 136
        Me.lblTotal.Text = "Label1"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmDefinedAllowances
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 576)
        Me.Controls.Add(Me.dgvDefinedAllowances)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblTotal)
        Me.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDefinedAllowances"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Employee Defined Allowances"
        CType(Me.dgvDefinedAllowances, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents EmployeeNames As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvDefinedAllowances As System.Windows.Forms.DataGridView
    Friend WithEvents DefinedID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EmployeeNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Amount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsActive As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents bwDefinedAllowances As System.ComponentModel.BackgroundWorker
    Friend WithEvents bwLoad As System.ComponentModel.BackgroundWorker
    Friend WithEvents cboDefinedAllowances As System.Windows.Forms.ComboBox
    Friend WithEvents btnAddAllEmployees As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnAddEmployee As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblTotal As System.Windows.Forms.Label
End Class
