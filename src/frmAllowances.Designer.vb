<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAllowances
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
        Me.dgvAllowances = New System.Windows.Forms.DataGridView
        Me.btnok = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btncancel = New System.Windows.Forms.Button
        Me.AllowanceNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AllowanceName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IsPreTax = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.IsPension = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.IsActive = New System.Windows.Forms.DataGridViewCheckBoxColumn
        CType(Me.dgvAllowances, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvAllowances
        '
        Me.dgvAllowances.AllowUserToDeleteRows = False
        Me.dgvAllowances.AllowUserToOrderColumns = True
        Me.dgvAllowances.AllowUserToResizeColumns = False
        Me.dgvAllowances.AllowUserToResizeRows = False
        Me.dgvAllowances.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAllowances.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.AllowanceNo, Me.AllowanceName, Me.IsPreTax, Me.IsPension, Me.IsActive})
        Me.dgvAllowances.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvAllowances.Location = New System.Drawing.Point(0, 0)
        Me.dgvAllowances.Name = "dgvAllowances"
        Me.dgvAllowances.RowHeadersVisible = False
        Me.dgvAllowances.Size = New System.Drawing.Size(400, 209)
        Me.dgvAllowances.TabIndex = 2
        '
        'btnok
        '
        Me.btnok.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnok.BackColor = System.Drawing.SystemColors.Control
        Me.btnok.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnok.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnok.Location = New System.Drawing.Point(242, 6)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(77, 30)
        Me.btnok.TabIndex = 39
        Me.btnok.Text = "Ok"
        Me.btnok.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel1.Controls.Add(Me.btnok)
        Me.Panel1.Controls.Add(Me.btncancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 209)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(400, 42)
        Me.Panel1.TabIndex = 3
        '
        'btncancel
        '
        Me.btncancel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btncancel.BackColor = System.Drawing.SystemColors.Control
        Me.btncancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btncancel.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncancel.Location = New System.Drawing.Point(320, 6)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(77, 30)
        Me.btncancel.TabIndex = 40
        Me.btncancel.Text = "Close"
        Me.btncancel.UseVisualStyleBackColor = False
        '
        'AllowanceNo
        '
        Me.AllowanceNo.HeaderText = "AllowanceNo"
        Me.AllowanceNo.Name = "AllowanceNo"
        Me.AllowanceNo.ReadOnly = True
        Me.AllowanceNo.Visible = False
        '
        'AllowanceName
        '
        Me.AllowanceName.HeaderText = "Allowance Name"
        Me.AllowanceName.Name = "AllowanceName"
        Me.AllowanceName.Width = 200
        '
        'IsPreTax
        '
        Me.IsPreTax.HeaderText = "Pre-Tax"
        Me.IsPreTax.Name = "IsPreTax"
        Me.IsPreTax.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IsPreTax.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.IsPreTax.Width = 60
        '
        'IsPension
        '
        Me.IsPension.HeaderText = "Pension"
        Me.IsPension.Name = "IsPension"
        Me.IsPension.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IsPension.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.IsPension.Width = 60
        '
        'IsActive
        '
        Me.IsActive.HeaderText = "Active"
        Me.IsActive.Name = "IsActive"
        Me.IsActive.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IsActive.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.IsActive.Width = 60
        '
        'frmAllowances
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 251)
        Me.Controls.Add(Me.dgvAllowances)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAllowances"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Allowances"
        CType(Me.dgvAllowances, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvAllowances As System.Windows.Forms.DataGridView
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents AllowanceNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AllowanceName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsPreTax As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IsPension As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IsActive As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
