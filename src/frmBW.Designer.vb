<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBW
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
        Me.btnStartProcess = New System.Windows.Forms.Button
        Me.lvItems = New System.Windows.Forms.ListView
        Me.bwList = New System.ComponentModel.BackgroundWorker
        Me.txtCount = New System.Windows.Forms.TextBox
        Me.pbList = New System.Windows.Forms.ProgressBar
        Me.lvItems2 = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.lvItems2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnStartProcess
        '
        Me.btnStartProcess.Location = New System.Drawing.Point(303, 320)
        Me.btnStartProcess.Name = "btnStartProcess"
        Me.btnStartProcess.Size = New System.Drawing.Size(82, 61)
        Me.btnStartProcess.TabIndex = 0
        Me.btnStartProcess.Text = "Button1"
        Me.btnStartProcess.UseVisualStyleBackColor = True
        '
        'lvItems
        '
        Me.lvItems.Location = New System.Drawing.Point(12, 53)
        Me.lvItems.Name = "lvItems"
        Me.lvItems.Size = New System.Drawing.Size(189, 116)
        Me.lvItems.TabIndex = 1
        Me.lvItems.UseCompatibleStateImageBehavior = False
        '
        'bwList
        '
        Me.bwList.WorkerReportsProgress = True
        Me.bwList.WorkerSupportsCancellation = True
        '
        'txtCount
        '
        Me.txtCount.Location = New System.Drawing.Point(38, 341)
        Me.txtCount.Name = "txtCount"
        Me.txtCount.Size = New System.Drawing.Size(100, 20)
        Me.txtCount.TabIndex = 2
        '
        'pbList
        '
        Me.pbList.Location = New System.Drawing.Point(12, 12)
        Me.pbList.Name = "pbList"
        Me.pbList.Size = New System.Drawing.Size(413, 34)
        Me.pbList.TabIndex = 3
        '
        'lvItems2
        '
        Me.lvItems2.AllowUserToAddRows = False
        Me.lvItems2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.lvItems2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.lvItems2.Location = New System.Drawing.Point(165, 78)
        Me.lvItems2.MultiSelect = False
        Me.lvItems2.Name = "lvItems2"
        Me.lvItems2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.lvItems2.Size = New System.Drawing.Size(293, 171)
        Me.lvItems2.TabIndex = 4
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        '
        'frmBW
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(468, 392)
        Me.Controls.Add(Me.lvItems2)
        Me.Controls.Add(Me.pbList)
        Me.Controls.Add(Me.txtCount)
        Me.Controls.Add(Me.lvItems)
        Me.Controls.Add(Me.btnStartProcess)
        Me.Name = "frmBW"
        Me.Text = "frmBW"
        CType(Me.lvItems2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnStartProcess As System.Windows.Forms.Button
    Friend WithEvents lvItems As System.Windows.Forms.ListView
    Friend WithEvents bwList As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtCount As System.Windows.Forms.TextBox
    Friend WithEvents pbList As System.Windows.Forms.ProgressBar
    Friend WithEvents lvItems2 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
