<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCleanDatabase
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCleanDatabase))
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnCleanDatabase = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.dgvCleanTables = New System.Windows.Forms.DataGridView
        Me.TableID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TableName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EmptyTable = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Panel1 = New System.Windows.Forms.Panel
        CType(Me.dgvCleanTables, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnExit
        '
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.Location = New System.Drawing.Point(289, 6)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(55, 27)
        Me.btnExit.TabIndex = 96
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnCleanDatabase
        '
        Me.btnCleanDatabase.Location = New System.Drawing.Point(188, 6)
        Me.btnCleanDatabase.Name = "btnCleanDatabase"
        Me.btnCleanDatabase.Size = New System.Drawing.Size(96, 27)
        Me.btnCleanDatabase.TabIndex = 95
        Me.btnCleanDatabase.Text = "Clean Database"
        Me.btnCleanDatabase.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 408)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(349, 19)
        Me.ProgressBar1.TabIndex = 98
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(127, 7)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(57, 26)
        Me.btnRefresh.TabIndex = 99
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'dgvCleanTables
        '
        Me.dgvCleanTables.AllowUserToAddRows = False
        Me.dgvCleanTables.AllowUserToDeleteRows = False
        Me.dgvCleanTables.AllowUserToResizeColumns = False
        Me.dgvCleanTables.AllowUserToResizeRows = False
        Me.dgvCleanTables.BackgroundColor = System.Drawing.Color.White
        Me.dgvCleanTables.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCleanTables.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TableID, Me.TableName, Me.EmptyTable})
        Me.dgvCleanTables.Location = New System.Drawing.Point(0, 0)
        Me.dgvCleanTables.Name = "dgvCleanTables"
        Me.dgvCleanTables.RowHeadersVisible = False
        Me.dgvCleanTables.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvCleanTables.Size = New System.Drawing.Size(350, 404)
        Me.dgvCleanTables.TabIndex = 100
        '
        'TableID
        '
        Me.TableID.HeaderText = "TableID"
        Me.TableID.Name = "TableID"
        Me.TableID.ReadOnly = True
        Me.TableID.Visible = False
        '
        'TableName
        '
        Me.TableName.HeaderText = "Table Name"
        Me.TableName.Name = "TableName"
        Me.TableName.ReadOnly = True
        Me.TableName.Width = 250
        '
        'EmptyTable
        '
        Me.EmptyTable.HeaderText = "Clean Table"
        Me.EmptyTable.Name = "EmptyTable"
        Me.EmptyTable.Width = 80
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.OldLace
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnCleanDatabase)
        Me.Panel1.Controls.Add(Me.btnRefresh)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 431)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(349, 41)
        Me.Panel1.TabIndex = 101
        '
        'frmCleanDatabase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnExit
        Me.ClientSize = New System.Drawing.Size(349, 472)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.dgvCleanTables)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCleanDatabase"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Clean Database"
        CType(Me.dgvCleanTables, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnCleanDatabase As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents dgvCleanTables As System.Windows.Forms.DataGridView
    Friend WithEvents TableID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TableName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EmptyTable As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
