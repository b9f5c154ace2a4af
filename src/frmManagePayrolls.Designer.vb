<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManagePayrolls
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManagePayrolls))
        Me.dgvPayrolls = New System.Windows.Forms.DataGridView()
        Me.PayID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PayYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PayMonth = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsClosed = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IsActive = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SetAsActiveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClosePeriodToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PostPeriodToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnPostPeriodToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btncancel = New System.Windows.Forms.Button()
        CType(Me.dgvPayrolls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvPayrolls
        '
        Me.dgvPayrolls.AllowUserToAddRows = False
        Me.dgvPayrolls.AllowUserToDeleteRows = False
        Me.dgvPayrolls.AllowUserToResizeColumns = False
        Me.dgvPayrolls.AllowUserToResizeRows = False
        Me.dgvPayrolls.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPayrolls.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PayID, Me.PayYear, Me.PayMonth, Me.IsClosed, Me.IsActive})
        Me.dgvPayrolls.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dgvPayrolls.Location = New System.Drawing.Point(0, 0)
        Me.dgvPayrolls.MultiSelect = False
        Me.dgvPayrolls.Name = "dgvPayrolls"
        Me.dgvPayrolls.RowHeadersVisible = False
        Me.dgvPayrolls.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPayrolls.Size = New System.Drawing.Size(322, 280)
        Me.dgvPayrolls.TabIndex = 2
        '
        'PayID
        '
        Me.PayID.HeaderText = "PayID"
        Me.PayID.Name = "PayID"
        Me.PayID.ReadOnly = True
        Me.PayID.Visible = False
        '
        'PayYear
        '
        Me.PayYear.HeaderText = "Year"
        Me.PayYear.Name = "PayYear"
        Me.PayYear.ReadOnly = True
        '
        'PayMonth
        '
        Me.PayMonth.HeaderText = "Month"
        Me.PayMonth.Name = "PayMonth"
        Me.PayMonth.ReadOnly = True
        '
        'IsClosed
        '
        Me.IsClosed.HeaderText = "Closed"
        Me.IsClosed.Name = "IsClosed"
        Me.IsClosed.ReadOnly = True
        Me.IsClosed.Width = 50
        '
        'IsActive
        '
        Me.IsActive.HeaderText = "Active"
        Me.IsActive.Name = "IsActive"
        Me.IsActive.ReadOnly = True
        Me.IsActive.Width = 50
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetAsActiveToolStripMenuItem, Me.ClosePeriodToolStripMenuItem, Me.PostPeriodToolStripMenuItem, Me.UnPostPeriodToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(150, 92)
        '
        'SetAsActiveToolStripMenuItem
        '
        Me.SetAsActiveToolStripMenuItem.Image = CType(resources.GetObject("SetAsActiveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SetAsActiveToolStripMenuItem.Name = "SetAsActiveToolStripMenuItem"
        Me.SetAsActiveToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.SetAsActiveToolStripMenuItem.Text = "Set as Active"
        '
        'ClosePeriodToolStripMenuItem
        '
        Me.ClosePeriodToolStripMenuItem.Enabled = False
        Me.ClosePeriodToolStripMenuItem.Image = CType(resources.GetObject("ClosePeriodToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ClosePeriodToolStripMenuItem.Name = "ClosePeriodToolStripMenuItem"
        Me.ClosePeriodToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.ClosePeriodToolStripMenuItem.Text = "Close Period"
        '
        'PostPeriodToolStripMenuItem
        '
        Me.PostPeriodToolStripMenuItem.Image = CType(resources.GetObject("PostPeriodToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PostPeriodToolStripMenuItem.Name = "PostPeriodToolStripMenuItem"
        Me.PostPeriodToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.PostPeriodToolStripMenuItem.Text = "Post Period"
        '
        'UnPostPeriodToolStripMenuItem
        '
        Me.UnPostPeriodToolStripMenuItem.Name = "UnPostPeriodToolStripMenuItem"
        Me.UnPostPeriodToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.UnPostPeriodToolStripMenuItem.Text = "UnPost Period"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel1.Controls.Add(Me.btncancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 280)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(323, 42)
        Me.Panel1.TabIndex = 3
        '
        'btncancel
        '
        Me.btncancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btncancel.BackColor = System.Drawing.SystemColors.Control
        Me.btncancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btncancel.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncancel.Location = New System.Drawing.Point(243, 7)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(77, 30)
        Me.btncancel.TabIndex = 40
        Me.btncancel.Text = "Close"
        Me.btncancel.UseVisualStyleBackColor = False
        '
        'frmManagePayrolls
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(323, 322)
        Me.Controls.Add(Me.dgvPayrolls)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmManagePayrolls"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Manage Payrolls"
        CType(Me.dgvPayrolls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvPayrolls As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents PayID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PayYear As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PayMonth As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsClosed As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IsActive As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SetAsActiveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClosePeriodToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PostPeriodToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnPostPeriodToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
