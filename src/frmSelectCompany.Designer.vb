<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectCompany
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
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectCompany))
            Me.ListBox1 = New System.Windows.Forms.ListBox
            Me.btnSelect = New System.Windows.Forms.Button
            Me.btnExit = New System.Windows.Forms.Button
            Me.GroupBox1 = New System.Windows.Forms.GroupBox
            Me.Button4 = New System.Windows.Forms.Button
            Me.Button3 = New System.Windows.Forms.Button
            Me.Button2 = New System.Windows.Forms.Button
            Me.btnAddNew = New System.Windows.Forms.Button
            Me.btnRefresh = New System.Windows.Forms.Button
            Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
            Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
            Me.GroupBox1.SuspendLayout()
            Me.SuspendLayout()
            '
            'ListBox1
            '
            Me.ListBox1.FormattingEnabled = True
            Me.ListBox1.ItemHeight = 18
            Me.ListBox1.Location = New System.Drawing.Point(16, 26)
            Me.ListBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
            Me.ListBox1.Name = "ListBox1"
            Me.ListBox1.Size = New System.Drawing.Size(501, 202)
            Me.ListBox1.TabIndex = 0
            '
            'btnSelect
            '
            Me.btnSelect.Enabled = False
            Me.btnSelect.Location = New System.Drawing.Point(372, 238)
            Me.btnSelect.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
            Me.btnSelect.Name = "btnSelect"
            Me.btnSelect.Size = New System.Drawing.Size(68, 42)
            Me.btnSelect.TabIndex = 1
            Me.btnSelect.Text = "OK"
            Me.btnSelect.UseVisualStyleBackColor = True
            '
            'btnExit
            '
            Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.btnExit.Location = New System.Drawing.Point(448, 238)
            Me.btnExit.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
            Me.btnExit.Name = "btnExit"
            Me.btnExit.Size = New System.Drawing.Size(68, 42)
            Me.btnExit.TabIndex = 2
            Me.btnExit.Text = "Exit"
            Me.btnExit.UseVisualStyleBackColor = True
            '
            'GroupBox1
            '
            Me.GroupBox1.Controls.Add(Me.Button4)
            Me.GroupBox1.Controls.Add(Me.Button3)
            Me.GroupBox1.Controls.Add(Me.Button2)
            Me.GroupBox1.Controls.Add(Me.btnAddNew)
            Me.GroupBox1.Location = New System.Drawing.Point(527, 17)
            Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
            Me.GroupBox1.Name = "GroupBox1"
            Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
            Me.GroupBox1.Size = New System.Drawing.Size(116, 215)
            Me.GroupBox1.TabIndex = 3
            Me.GroupBox1.TabStop = False
            '
            'Button4
            '
            Me.Button4.Location = New System.Drawing.Point(11, 155)
            Me.Button4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
            Me.Button4.Name = "Button4"
            Me.Button4.Size = New System.Drawing.Size(95, 44)
            Me.Button4.TabIndex = 3
            Me.Button4.Text = "De-Activate"
            Me.Button4.UseVisualStyleBackColor = True
            '
            'Button3
            '
            Me.Button3.Location = New System.Drawing.Point(11, 102)
            Me.Button3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
            Me.Button3.Name = "Button3"
            Me.Button3.Size = New System.Drawing.Size(95, 44)
            Me.Button3.TabIndex = 2
            Me.Button3.Text = "Activate"
            Me.Button3.UseVisualStyleBackColor = True
            '
            'Button2
            '
            Me.Button2.Location = New System.Drawing.Point(11, 55)
            Me.Button2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
            Me.Button2.Name = "Button2"
            Me.Button2.Size = New System.Drawing.Size(95, 44)
            Me.Button2.TabIndex = 1
            Me.Button2.Text = "Remove"
            Me.Button2.UseVisualStyleBackColor = True
            '
            'btnAddNew
            '
            Me.btnAddNew.Location = New System.Drawing.Point(12, 17)
            Me.btnAddNew.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
            Me.btnAddNew.Name = "btnAddNew"
            Me.btnAddNew.Size = New System.Drawing.Size(95, 36)
            Me.btnAddNew.TabIndex = 0
            Me.btnAddNew.Text = "Add New"
            Me.btnAddNew.UseVisualStyleBackColor = True
            '
            'btnRefresh
            '
            Me.btnRefresh.Location = New System.Drawing.Point(16, 238)
            Me.btnRefresh.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
            Me.btnRefresh.Name = "btnRefresh"
            Me.btnRefresh.Size = New System.Drawing.Size(109, 42)
            Me.btnRefresh.TabIndex = 4
            Me.btnRefresh.Text = "Refresh"
            Me.btnRefresh.UseVisualStyleBackColor = True
            '
            'BackgroundWorker1
            '
            Me.BackgroundWorker1.WorkerReportsProgress = True
            Me.BackgroundWorker1.WorkerSupportsCancellation = True
            '
            'LinkLabel1
            '
            Me.LinkLabel1.AutoSize = True
            Me.LinkLabel1.Location = New System.Drawing.Point(136, 251)
            Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
            Me.LinkLabel1.Name = "LinkLabel1"
            Me.LinkLabel1.Size = New System.Drawing.Size(97, 18)
            Me.LinkLabel1.TabIndex = 5
            Me.LinkLabel1.TabStop = True
            Me.LinkLabel1.Text = "Server Settings"
            '
            'frmSelectCompany
            '
            Me.AcceptButton = Me.btnSelect
            Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.BackColor = System.Drawing.Color.Olive
            Me.CancelButton = Me.btnExit
            Me.ClientSize = New System.Drawing.Size(523, 285)
            Me.Controls.Add(Me.LinkLabel1)
            Me.Controls.Add(Me.btnRefresh)
            Me.Controls.Add(Me.GroupBox1)
            Me.Controls.Add(Me.btnExit)
            Me.Controls.Add(Me.btnSelect)
            Me.Controls.Add(Me.ListBox1)
            Me.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmSelectCompany"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "Select Company"
            Me.GroupBox1.ResumeLayout(False)
            Me.ResumeLayout(False)
            Me.PerformLayout()

      End Sub
      Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
      Friend WithEvents btnSelect As System.Windows.Forms.Button
      Friend WithEvents btnExit As System.Windows.Forms.Button
      Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
      Friend WithEvents Button4 As System.Windows.Forms.Button
      Friend WithEvents Button3 As System.Windows.Forms.Button
      Friend WithEvents Button2 As System.Windows.Forms.Button
      Friend WithEvents btnAddNew As System.Windows.Forms.Button
      Friend WithEvents btnRefresh As System.Windows.Forms.Button
      Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
      Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel

End Class
