<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetAccessLevel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetAccessLevel))
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btnok = New System.Windows.Forms.Button()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.dgvAccessLevels = New System.Windows.Forms.DataGridView()
        Me.AccessID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UserGroup = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ModuleName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cView = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cRead = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cWrite = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cEdit = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cDelete = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ModuleID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cboUserGroup = New System.Windows.Forms.ComboBox()
        Me.cboModules = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnUpdateModules = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnNewModule = New System.Windows.Forms.Button()
        CType(Me.dgvAccessLevels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(640, 1)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(129, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Visible = False
        '
        'btnok
        '
        Me.btnok.BackColor = System.Drawing.SystemColors.Control
        Me.btnok.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnok.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnok.Location = New System.Drawing.Point(339, 4)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(77, 30)
        Me.btnok.TabIndex = 37
        Me.btnok.Text = "Ok"
        Me.btnok.UseVisualStyleBackColor = False
        '
        'btncancel
        '
        Me.btncancel.BackColor = System.Drawing.SystemColors.Control
        Me.btncancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btncancel.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncancel.Location = New System.Drawing.Point(422, 4)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(77, 30)
        Me.btncancel.TabIndex = 38
        Me.btncancel.Text = "Close"
        Me.btncancel.UseVisualStyleBackColor = False
        '
        'dgvAccessLevels
        '
        Me.dgvAccessLevels.AllowUserToAddRows = False
        Me.dgvAccessLevels.AllowUserToDeleteRows = False
        Me.dgvAccessLevels.AllowUserToOrderColumns = True
        Me.dgvAccessLevels.AllowUserToResizeColumns = False
        Me.dgvAccessLevels.AllowUserToResizeRows = False
        Me.dgvAccessLevels.BackgroundColor = System.Drawing.Color.White
        Me.dgvAccessLevels.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAccessLevels.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.AccessID, Me.UserGroup, Me.ModuleName, Me.cView, Me.cRead, Me.cWrite, Me.cEdit, Me.cDelete, Me.ModuleID})
        Me.dgvAccessLevels.Location = New System.Drawing.Point(0, 35)
        Me.dgvAccessLevels.Name = "dgvAccessLevels"
        Me.dgvAccessLevels.RowHeadersVisible = False
        Me.dgvAccessLevels.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAccessLevels.Size = New System.Drawing.Size(511, 310)
        Me.dgvAccessLevels.TabIndex = 45
        '
        'AccessID
        '
        Me.AccessID.HeaderText = "AccessID"
        Me.AccessID.Name = "AccessID"
        Me.AccessID.Visible = False
        '
        'UserGroup
        '
        Me.UserGroup.HeaderText = "User Group"
        Me.UserGroup.Name = "UserGroup"
        Me.UserGroup.Visible = False
        Me.UserGroup.Width = 150
        '
        'ModuleName
        '
        Me.ModuleName.HeaderText = "Module Name"
        Me.ModuleName.Name = "ModuleName"
        Me.ModuleName.Width = 280
        '
        'cView
        '
        Me.cView.HeaderText = "View"
        Me.cView.Name = "cView"
        Me.cView.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cView.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.cView.Width = 40
        '
        'cRead
        '
        Me.cRead.HeaderText = "Read"
        Me.cRead.Name = "cRead"
        Me.cRead.Width = 40
        '
        'cWrite
        '
        Me.cWrite.HeaderText = "Write"
        Me.cWrite.Name = "cWrite"
        Me.cWrite.Width = 40
        '
        'cEdit
        '
        Me.cEdit.HeaderText = "Edit"
        Me.cEdit.Name = "cEdit"
        Me.cEdit.Width = 40
        '
        'cDelete
        '
        Me.cDelete.HeaderText = "Delete"
        Me.cDelete.Name = "cDelete"
        Me.cDelete.Width = 50
        '
        'ModuleID
        '
        Me.ModuleID.HeaderText = "ModuleID"
        Me.ModuleID.Name = "ModuleID"
        Me.ModuleID.ReadOnly = True
        Me.ModuleID.Visible = False
        '
        'cboUserGroup
        '
        Me.cboUserGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUserGroup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboUserGroup.FormattingEnabled = True
        Me.cboUserGroup.Location = New System.Drawing.Point(86, 6)
        Me.cboUserGroup.Name = "cboUserGroup"
        Me.cboUserGroup.Size = New System.Drawing.Size(174, 21)
        Me.cboUserGroup.TabIndex = 46
        '
        'cboModules
        '
        Me.cboModules.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboModules.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboModules.FormattingEnabled = True
        Me.cboModules.Location = New System.Drawing.Point(323, 6)
        Me.cboModules.Name = "cboModules"
        Me.cboModules.Size = New System.Drawing.Size(163, 21)
        Me.cboModules.TabIndex = 47
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(5, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 18)
        Me.Label5.TabIndex = 48
        Me.Label5.Text = "User Group"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(266, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 18)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "Module"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cboModules)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cboUserGroup)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(511, 37)
        Me.Panel1.TabIndex = 50
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnNewModule)
        Me.Panel2.Controls.Add(Me.btnUpdateModules)
        Me.Panel2.Controls.Add(Me.btnok)
        Me.Panel2.Controls.Add(Me.btncancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 347)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(511, 40)
        Me.Panel2.TabIndex = 51
        '
        'btnUpdateModules
        '
        Me.btnUpdateModules.BackColor = System.Drawing.SystemColors.Control
        Me.btnUpdateModules.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnUpdateModules.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpdateModules.Location = New System.Drawing.Point(3, 3)
        Me.btnUpdateModules.Name = "btnUpdateModules"
        Me.btnUpdateModules.Size = New System.Drawing.Size(133, 30)
        Me.btnUpdateModules.TabIndex = 39
        Me.btnUpdateModules.Text = "Check New Modules"
        Me.btnUpdateModules.UseVisualStyleBackColor = False
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'btnNewModule
        '
        Me.btnNewModule.BackColor = System.Drawing.SystemColors.Control
        Me.btnNewModule.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNewModule.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNewModule.Location = New System.Drawing.Point(139, 4)
        Me.btnNewModule.Name = "btnNewModule"
        Me.btnNewModule.Size = New System.Drawing.Size(89, 30)
        Me.btnNewModule.TabIndex = 40
        Me.btnNewModule.Text = "New Module"
        Me.btnNewModule.UseVisualStyleBackColor = False
        '
        'frmSetAccessLevel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(511, 387)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.dgvAccessLevels)
        Me.Controls.Add(Me.TextBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetAccessLevel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Set Access Level"
        CType(Me.dgvAccessLevels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents dgvAccessLevels As System.Windows.Forms.DataGridView
    Friend WithEvents cboUserGroup As System.Windows.Forms.ComboBox
    Friend WithEvents cboModules As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents AccessID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserGroup As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ModuleName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cView As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cRead As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cWrite As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cEdit As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cDelete As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ModuleID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnUpdateModules As System.Windows.Forms.Button
    Friend WithEvents btnNewModule As System.Windows.Forms.Button
End Class
