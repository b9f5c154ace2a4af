<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDeductions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDeductions))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnok = New System.Windows.Forms.Button()
        Me.dgvDeductions = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.DeductsID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeductCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeductName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeductAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsStatutory = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.PreTax = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IsPension = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IsOnDemand = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IsRecurring = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IsLoan = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IsActive = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DeductOrdering = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CheckCounter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvDeductions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnok
        '
        Me.btnok.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnok.BackColor = System.Drawing.SystemColors.Control
        Me.btnok.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnok.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnok.Location = New System.Drawing.Point(585, 3)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(77, 32)
        Me.btnok.TabIndex = 37
        Me.btnok.Text = "Ok"
        Me.btnok.UseVisualStyleBackColor = False
        '
        'dgvDeductions
        '
        Me.dgvDeductions.AllowUserToDeleteRows = False
        Me.dgvDeductions.AllowUserToOrderColumns = True
        Me.dgvDeductions.AllowUserToResizeColumns = False
        Me.dgvDeductions.AllowUserToResizeRows = False
        Me.dgvDeductions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDeductions.BackgroundColor = System.Drawing.Color.White
        Me.dgvDeductions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDeductions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DeductsID, Me.DeductCode, Me.DeductName, Me.DeductAmt, Me.IsStatutory, Me.PreTax, Me.IsPension, Me.IsOnDemand, Me.IsRecurring, Me.IsLoan, Me.IsActive, Me.DeductOrdering, Me.CheckCounter})
        Me.dgvDeductions.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dgvDeductions.Location = New System.Drawing.Point(0, 1)
        Me.dgvDeductions.MultiSelect = False
        Me.dgvDeductions.Name = "dgvDeductions"
        Me.dgvDeductions.RowHeadersVisible = False
        Me.dgvDeductions.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvDeductions.Size = New System.Drawing.Size(830, 346)
        Me.dgvDeductions.TabIndex = 56
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(108, 26)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Image = CType(resources.GetObject("DeleteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'btncancel
        '
        Me.btncancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btncancel.BackColor = System.Drawing.SystemColors.Control
        Me.btncancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btncancel.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncancel.Location = New System.Drawing.Point(746, 3)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(77, 32)
        Me.btncancel.TabIndex = 38
        Me.btncancel.Text = "Close"
        Me.btncancel.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnDelete)
        Me.Panel2.Controls.Add(Me.btnok)
        Me.Panel2.Controls.Add(Me.btncancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 347)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(830, 40)
        Me.Panel2.TabIndex = 57
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.Location = New System.Drawing.Point(665, 3)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(77, 32)
        Me.btnDelete.TabIndex = 129
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'DeductsID
        '
        Me.DeductsID.HeaderText = "ID"
        Me.DeductsID.Name = "DeductsID"
        Me.DeductsID.ReadOnly = True
        Me.DeductsID.Visible = False
        '
        'DeductCode
        '
        Me.DeductCode.HeaderText = "Code"
        Me.DeductCode.Name = "DeductCode"
        Me.DeductCode.ReadOnly = True
        Me.DeductCode.Width = 50
        '
        'DeductName
        '
        Me.DeductName.HeaderText = "Deduct Name"
        Me.DeductName.Name = "DeductName"
        Me.DeductName.Width = 240
        '
        'DeductAmt
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.NullValue = "0"
        Me.DeductAmt.DefaultCellStyle = DataGridViewCellStyle3
        Me.DeductAmt.HeaderText = "Amount"
        Me.DeductAmt.Name = "DeductAmt"
        Me.DeductAmt.Width = 80
        '
        'IsStatutory
        '
        Me.IsStatutory.HeaderText = "Statutory"
        Me.IsStatutory.Name = "IsStatutory"
        Me.IsStatutory.Width = 70
        '
        'PreTax
        '
        Me.PreTax.HeaderText = "PreTax"
        Me.PreTax.Name = "PreTax"
        Me.PreTax.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PreTax.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.PreTax.Width = 60
        '
        'IsPension
        '
        Me.IsPension.HeaderText = "Pension"
        Me.IsPension.Name = "IsPension"
        Me.IsPension.Width = 60
        '
        'IsOnDemand
        '
        Me.IsOnDemand.HeaderText = "On Demand"
        Me.IsOnDemand.Name = "IsOnDemand"
        Me.IsOnDemand.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IsOnDemand.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.IsOnDemand.Width = 90
        '
        'IsRecurring
        '
        Me.IsRecurring.HeaderText = "Recurring"
        Me.IsRecurring.Name = "IsRecurring"
        Me.IsRecurring.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IsRecurring.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.IsRecurring.Visible = False
        Me.IsRecurring.Width = 60
        '
        'IsLoan
        '
        Me.IsLoan.HeaderText = "Is Loan"
        Me.IsLoan.Name = "IsLoan"
        Me.IsLoan.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IsLoan.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.IsLoan.Width = 50
        '
        'IsActive
        '
        Me.IsActive.HeaderText = "Active"
        Me.IsActive.Name = "IsActive"
        Me.IsActive.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IsActive.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.IsActive.Width = 50
        '
        'DeductOrdering
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.NullValue = "0"
        Me.DeductOrdering.DefaultCellStyle = DataGridViewCellStyle4
        Me.DeductOrdering.HeaderText = "Ordering"
        Me.DeductOrdering.Name = "DeductOrdering"
        Me.DeductOrdering.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DeductOrdering.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DeductOrdering.Width = 60
        '
        'CheckCounter
        '
        Me.CheckCounter.HeaderText = "CheckCounter"
        Me.CheckCounter.Name = "CheckCounter"
        Me.CheckCounter.ReadOnly = True
        Me.CheckCounter.Visible = False
        '
        'frmDeductions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(830, 387)
        Me.Controls.Add(Me.dgvDeductions)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "frmDeductions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Deductions"
        CType(Me.dgvDeductions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents dgvDeductions As System.Windows.Forms.DataGridView
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents DeductsID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeductCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeductName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeductAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsStatutory As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents PreTax As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IsPension As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IsOnDemand As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IsRecurring As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IsLoan As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IsActive As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DeductOrdering As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CheckCounter As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
