<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManageEmployees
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
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManageEmployees))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgvEmployees = New System.Windows.Forms.DataGridView()
        Me.IDs = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EmpNos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Namess = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JobTitle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Gender = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MobileNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IDNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PINNO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NHIFNO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NSSFNO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AccountNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BanKName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BranchName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PayMode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EmpStatus = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.llExport = New System.Windows.Forms.LinkLabel()
        Me.pbList = New System.Windows.Forms.ProgressBar()
        Me.txtCount = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAddNew = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.cboJobTitles = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.bwLoad = New System.ComponentModel.BackgroundWorker()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgvEmployees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvEmployees)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1162, 591)
        Me.SplitContainer1.SplitterDistance = 521
        Me.SplitContainer1.TabIndex = 0
        '
        'dgvEmployees
        '
        Me.dgvEmployees.AllowUserToAddRows = False
        Me.dgvEmployees.AllowUserToDeleteRows = False
        Me.dgvEmployees.AllowUserToResizeRows = False
        Me.dgvEmployees.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvEmployees.BackgroundColor = System.Drawing.Color.White
        Me.dgvEmployees.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEmployees.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IDs, Me.EmpNos, Me.Namess, Me.JobTitle, Me.Gender, Me.MobileNo, Me.IDNo, Me.PINNO, Me.NHIFNO, Me.NSSFNO, Me.AccountNo, Me.BanKName, Me.BranchName, Me.PayMode, Me.EmpStatus})
        Me.dgvEmployees.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvEmployees.Location = New System.Drawing.Point(0, 0)
        Me.dgvEmployees.MultiSelect = False
        Me.dgvEmployees.Name = "dgvEmployees"
        Me.dgvEmployees.RowHeadersVisible = False
        Me.dgvEmployees.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvEmployees.Size = New System.Drawing.Size(1162, 521)
        Me.dgvEmployees.TabIndex = 35
        '
        'IDs
        '
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.Color.White
        Me.IDs.DefaultCellStyle = DataGridViewCellStyle13
        Me.IDs.HeaderText = "#"
        Me.IDs.Name = "IDs"
        Me.IDs.ReadOnly = True
        Me.IDs.Visible = False
        Me.IDs.Width = 20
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
        'JobTitle
        '
        Me.JobTitle.HeaderText = "Job Title"
        Me.JobTitle.Name = "JobTitle"
        Me.JobTitle.ReadOnly = True
        Me.JobTitle.Width = 79
        '
        'Gender
        '
        Me.Gender.HeaderText = "Gender"
        Me.Gender.Name = "Gender"
        Me.Gender.ReadOnly = True
        Me.Gender.Width = 75
        '
        'MobileNo
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.MobileNo.DefaultCellStyle = DataGridViewCellStyle14
        Me.MobileNo.HeaderText = "Mobile No."
        Me.MobileNo.Name = "MobileNo"
        Me.MobileNo.ReadOnly = True
        Me.MobileNo.Width = 93
        '
        'IDNo
        '
        Me.IDNo.HeaderText = "ID No"
        Me.IDNo.Name = "IDNo"
        Me.IDNo.ReadOnly = True
        Me.IDNo.Width = 66
        '
        'PINNO
        '
        Me.PINNO.HeaderText = "PIN No."
        Me.PINNO.Name = "PINNO"
        Me.PINNO.ReadOnly = True
        Me.PINNO.Width = 76
        '
        'NHIFNO
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NHIFNO.DefaultCellStyle = DataGridViewCellStyle15
        Me.NHIFNO.HeaderText = "NHIF No."
        Me.NHIFNO.Name = "NHIFNO"
        Me.NHIFNO.ReadOnly = True
        Me.NHIFNO.Width = 85
        '
        'NSSFNO
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NSSFNO.DefaultCellStyle = DataGridViewCellStyle16
        Me.NSSFNO.HeaderText = "NSSF No."
        Me.NSSFNO.Name = "NSSFNO"
        Me.NSSFNO.ReadOnly = True
        Me.NSSFNO.Width = 85
        '
        'AccountNo
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.AccountNo.DefaultCellStyle = DataGridViewCellStyle1
        Me.AccountNo.HeaderText = "Account No"
        Me.AccountNo.Name = "AccountNo"
        Me.AccountNo.ReadOnly = True
        Me.AccountNo.Width = 98
        '
        'BanKName
        '
        Me.BanKName.HeaderText = "Bank"
        Me.BanKName.Name = "BanKName"
        Me.BanKName.ReadOnly = True
        Me.BanKName.Width = 60
        '
        'BranchName
        '
        Me.BranchName.HeaderText = "Branch"
        Me.BranchName.Name = "BranchName"
        Me.BranchName.ReadOnly = True
        Me.BranchName.Width = 72
        '
        'PayMode
        '
        Me.PayMode.HeaderText = "Pay Mode"
        Me.PayMode.Name = "PayMode"
        Me.PayMode.ReadOnly = True
        Me.PayMode.Width = 89
        '
        'EmpStatus
        '
        Me.EmpStatus.HeaderText = "Status"
        Me.EmpStatus.Name = "EmpStatus"
        Me.EmpStatus.ReadOnly = True
        Me.EmpStatus.Width = 49
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.llExport)
        Me.Panel2.Controls.Add(Me.pbList)
        Me.Panel2.Controls.Add(Me.txtCount)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.txtSearch)
        Me.Panel2.Controls.Add(Me.btnDelete)
        Me.Panel2.Controls.Add(Me.btnAddNew)
        Me.Panel2.Controls.Add(Me.btnRefresh)
        Me.Panel2.Controls.Add(Me.cboJobTitles)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.btnEdit)
        Me.Panel2.Controls.Add(Me.btncancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 4)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1162, 62)
        Me.Panel2.TabIndex = 63
        '
        'llExport
        '
        Me.llExport.AutoSize = True
        Me.llExport.Location = New System.Drawing.Point(775, 30)
        Me.llExport.Name = "llExport"
        Me.llExport.Size = New System.Drawing.Size(93, 17)
        Me.llExport.TabIndex = 133
        Me.llExport.TabStop = True
        Me.llExport.Text = "Export To Excel"
        '
        'pbList
        '
        Me.pbList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbList.Location = New System.Drawing.Point(-1, 1)
        Me.pbList.Name = "pbList"
        Me.pbList.Size = New System.Drawing.Size(1158, 13)
        Me.pbList.TabIndex = 132
        '
        'txtCount
        '
        Me.txtCount.Location = New System.Drawing.Point(353, 23)
        Me.txtCount.Name = "txtCount"
        Me.txtCount.Size = New System.Drawing.Size(100, 24)
        Me.txtCount.TabIndex = 131
        Me.txtCount.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(293, 26)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(182, 16)
        Me.Label19.TabIndex = 130
        Me.Label19.Text = "Search by Name or Emp. No."
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(478, 22)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(216, 24)
        Me.txtSearch.TabIndex = 129
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.Location = New System.Drawing.Point(998, 19)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(77, 32)
        Me.btnDelete.TabIndex = 128
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'btnAddNew
        '
        Me.btnAddNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddNew.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnAddNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddNew.Image = CType(resources.GetObject("btnAddNew.Image"), System.Drawing.Image)
        Me.btnAddNew.Location = New System.Drawing.Point(838, 19)
        Me.btnAddNew.Margin = New System.Windows.Forms.Padding(4)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(77, 32)
        Me.btnAddNew.TabIndex = 127
        Me.btnAddNew.Text = "Add New"
        Me.btnAddNew.UseVisualStyleBackColor = False
        '
        'btnRefresh
        '
        Me.btnRefresh.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"), System.Drawing.Image)
        Me.btnRefresh.Location = New System.Drawing.Point(697, 19)
        Me.btnRefresh.Margin = New System.Windows.Forms.Padding(4)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(77, 32)
        Me.btnRefresh.TabIndex = 126
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = False
        '
        'cboJobTitles
        '
        Me.cboJobTitles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJobTitles.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboJobTitles.FormattingEnabled = True
        Me.cboJobTitles.Location = New System.Drawing.Point(71, 22)
        Me.cboJobTitles.Name = "cboJobTitles"
        Me.cboJobTitles.Size = New System.Drawing.Size(206, 25)
        Me.cboJobTitles.TabIndex = 125
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 16)
        Me.Label1.TabIndex = 124
        Me.Label1.Text = "Job Title"
        '
        'btnEdit
        '
        Me.btnEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEdit.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnEdit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnEdit.Image = CType(resources.GetObject("btnEdit.Image"), System.Drawing.Image)
        Me.btnEdit.Location = New System.Drawing.Point(918, 19)
        Me.btnEdit.Margin = New System.Windows.Forms.Padding(4)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(77, 32)
        Me.btnEdit.TabIndex = 123
        Me.btnEdit.Text = "Edit"
        Me.btnEdit.UseVisualStyleBackColor = False
        '
        'btncancel
        '
        Me.btncancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btncancel.BackColor = System.Drawing.SystemColors.Control
        Me.btncancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btncancel.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncancel.Location = New System.Drawing.Point(1078, 19)
        Me.btncancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(77, 32)
        Me.btncancel.TabIndex = 38
        Me.btncancel.Text = "Close"
        Me.btncancel.UseVisualStyleBackColor = False
        '
        'bwLoad
        '
        Me.bwLoad.WorkerReportsProgress = True
        Me.bwLoad.WorkerSupportsCancellation = True
        '
        'frmManageEmployees
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1162, 591)
        Me.ControlBox = False
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Palatino Linotype", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmManageEmployees"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Manage Employees"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgvEmployees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents dgvEmployees As System.Windows.Forms.DataGridView
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents cboJobTitles As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents bwLoad As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtCount As System.Windows.Forms.TextBox
    Friend WithEvents pbList As System.Windows.Forms.ProgressBar
    Friend WithEvents IDs As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EmpNos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Namess As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents JobTitle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Gender As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MobileNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IDNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PINNO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NHIFNO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NSSFNO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AccountNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BanKName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BranchName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PayMode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EmpStatus As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents llExport As System.Windows.Forms.LinkLabel
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class
