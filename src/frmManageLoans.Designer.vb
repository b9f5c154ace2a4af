<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManageLoans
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
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.llExport = New System.Windows.Forms.LinkLabel()
        Me.btnView = New System.Windows.Forms.Button()
        Me.btnPost = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAddNew = New System.Windows.Forms.Button()
        Me.txtSearchEmp = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.dgvLoanSchedules = New System.Windows.Forms.DataGridView()
        Me.LoanID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EmployeeName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LoanItem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LoanDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StartMonth = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StartYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LoanAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MonthlyAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AmtPaid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LoanBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LoanIsPosted = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgvLoanSchedules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(963, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(65, 28)
        Me.btnClose.TabIndex = 31
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.llExport)
        Me.Panel1.Controls.Add(Me.btnView)
        Me.Panel1.Controls.Add(Me.btnPost)
        Me.Panel1.Controls.Add(Me.btnEdit)
        Me.Panel1.Controls.Add(Me.btnRefresh)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Controls.Add(Me.btnAddNew)
        Me.Panel1.Controls.Add(Me.txtSearchEmp)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(10, 336)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1036, 35)
        Me.Panel1.TabIndex = 34
        '
        'llExport
        '
        Me.llExport.AutoSize = True
        Me.llExport.Location = New System.Drawing.Point(522, 7)
        Me.llExport.Name = "llExport"
        Me.llExport.Size = New System.Drawing.Size(99, 18)
        Me.llExport.TabIndex = 38
        Me.llExport.TabStop = True
        Me.llExport.Text = "Export To Excel"
        '
        'btnView
        '
        Me.btnView.Location = New System.Drawing.Point(90, 2)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(84, 28)
        Me.btnView.TabIndex = 37
        Me.btnView.Text = "View"
        Me.btnView.UseVisualStyleBackColor = True
        '
        'btnPost
        '
        Me.btnPost.Location = New System.Drawing.Point(3, 2)
        Me.btnPost.Name = "btnPost"
        Me.btnPost.Size = New System.Drawing.Size(84, 28)
        Me.btnPost.TabIndex = 36
        Me.btnPost.Text = "Post"
        Me.btnPost.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEdit.Location = New System.Drawing.Point(792, 3)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(84, 28)
        Me.btnEdit.TabIndex = 35
        Me.btnEdit.Text = "Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.Location = New System.Drawing.Point(879, 2)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(81, 28)
        Me.btnRefresh.TabIndex = 34
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(219, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 20)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Search"
        '
        'btnAddNew
        '
        Me.btnAddNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddNew.Location = New System.Drawing.Point(705, 2)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(84, 28)
        Me.btnAddNew.TabIndex = 28
        Me.btnAddNew.Text = "Add New"
        Me.btnAddNew.UseVisualStyleBackColor = True
        '
        'txtSearchEmp
        '
        Me.txtSearchEmp.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSearchEmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchEmp.Location = New System.Drawing.Point(288, 3)
        Me.txtSearchEmp.Name = "txtSearchEmp"
        Me.txtSearchEmp.Size = New System.Drawing.Size(207, 26)
        Me.txtSearchEmp.TabIndex = 30
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.dgvLoanSchedules)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(10, 10)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1036, 326)
        Me.Panel2.TabIndex = 35
        '
        'dgvLoanSchedules
        '
        Me.dgvLoanSchedules.AllowUserToAddRows = False
        Me.dgvLoanSchedules.AllowUserToDeleteRows = False
        Me.dgvLoanSchedules.AllowUserToResizeRows = False
        Me.dgvLoanSchedules.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLoanSchedules.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvLoanSchedules.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLoanSchedules.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LoanID, Me.EmployeeName, Me.LoanItem, Me.LoanDate, Me.StartMonth, Me.StartYear, Me.LoanAmount, Me.MonthlyAmt, Me.AmtPaid, Me.LoanBalance, Me.LoanIsPosted})
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLoanSchedules.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgvLoanSchedules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLoanSchedules.Location = New System.Drawing.Point(0, 0)
        Me.dgvLoanSchedules.Margin = New System.Windows.Forms.Padding(30, 3, 3, 3)
        Me.dgvLoanSchedules.MultiSelect = False
        Me.dgvLoanSchedules.Name = "dgvLoanSchedules"
        Me.dgvLoanSchedules.ReadOnly = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLoanSchedules.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvLoanSchedules.RowHeadersVisible = False
        Me.dgvLoanSchedules.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLoanSchedules.Size = New System.Drawing.Size(1036, 326)
        Me.dgvLoanSchedules.TabIndex = 34
        '
        'LoanID
        '
        Me.LoanID.HeaderText = "ID"
        Me.LoanID.Name = "LoanID"
        Me.LoanID.ReadOnly = True
        Me.LoanID.Visible = False
        Me.LoanID.Width = 80
        '
        'EmployeeName
        '
        Me.EmployeeName.HeaderText = "Employee"
        Me.EmployeeName.Name = "EmployeeName"
        Me.EmployeeName.ReadOnly = True
        Me.EmployeeName.Width = 300
        '
        'LoanItem
        '
        Me.LoanItem.HeaderText = "Loan Item"
        Me.LoanItem.Name = "LoanItem"
        Me.LoanItem.ReadOnly = True
        Me.LoanItem.Width = 200
        '
        'LoanDate
        '
        Me.LoanDate.HeaderText = "Date"
        Me.LoanDate.Name = "LoanDate"
        Me.LoanDate.ReadOnly = True
        '
        'StartMonth
        '
        Me.StartMonth.HeaderText = "Start Month"
        Me.StartMonth.Name = "StartMonth"
        Me.StartMonth.ReadOnly = True
        '
        'StartYear
        '
        Me.StartYear.HeaderText = "Start Year"
        Me.StartYear.Name = "StartYear"
        Me.StartYear.ReadOnly = True
        Me.StartYear.Width = 80
        '
        'LoanAmount
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.LoanAmount.DefaultCellStyle = DataGridViewCellStyle2
        Me.LoanAmount.HeaderText = "Loan Amount"
        Me.LoanAmount.Name = "LoanAmount"
        Me.LoanAmount.ReadOnly = True
        '
        'MonthlyAmt
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.MonthlyAmt.DefaultCellStyle = DataGridViewCellStyle3
        Me.MonthlyAmt.HeaderText = "Monthly Amount"
        Me.MonthlyAmt.Name = "MonthlyAmt"
        Me.MonthlyAmt.ReadOnly = True
        Me.MonthlyAmt.Width = 120
        '
        'AmtPaid
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.AmtPaid.DefaultCellStyle = DataGridViewCellStyle4
        Me.AmtPaid.HeaderText = "Amt Paid"
        Me.AmtPaid.Name = "AmtPaid"
        Me.AmtPaid.ReadOnly = True
        '
        'LoanBalance
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.LoanBalance.DefaultCellStyle = DataGridViewCellStyle5
        Me.LoanBalance.HeaderText = "Loan Balance"
        Me.LoanBalance.Name = "LoanBalance"
        Me.LoanBalance.ReadOnly = True
        '
        'LoanIsPosted
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.LoanIsPosted.DefaultCellStyle = DataGridViewCellStyle6
        Me.LoanIsPosted.HeaderText = "Posted"
        Me.LoanIsPosted.Name = "LoanIsPosted"
        Me.LoanIsPosted.ReadOnly = True
        Me.LoanIsPosted.Width = 50
        '
        'frmManageLoans
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1056, 381)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmManageLoans"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Manage Loans"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgvLoanSchedules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
    Friend WithEvents txtSearchEmp As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents dgvLoanSchedules As System.Windows.Forms.DataGridView
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnPost As System.Windows.Forms.Button
    Friend WithEvents LoanID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EmployeeName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LoanItem As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LoanDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StartMonth As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StartYear As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LoanAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MonthlyAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AmtPaid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LoanBalance As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LoanIsPosted As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents llExport As System.Windows.Forms.LinkLabel
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class
