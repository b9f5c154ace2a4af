<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImports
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.chkDeleteDetails = New System.Windows.Forms.CheckBox()
        Me.chkEmployee = New System.Windows.Forms.CheckBox()
        Me.dgvImportEmployees = New System.Windows.Forms.DataGridView()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgvImportBranches = New System.Windows.Forms.DataGridView()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.rtbImportLog = New System.Windows.Forms.RichTextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtSheetNo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtExcelFile = New System.Windows.Forms.TextBox()
        Me.btnbrowse = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblTotalRecods = New System.Windows.Forms.Label()
        Me.btnok = New System.Windows.Forms.Button()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.cboColumns = New System.Windows.Forms.ComboBox()
        Me.btnConvert = New System.Windows.Forms.Button()
        Me.txtFormat = New System.Windows.Forms.TextBox()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.dgvImportEmployees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgvImportBranches, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(3, 85)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1034, 346)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.chkDeleteDetails)
        Me.TabPage1.Controls.Add(Me.chkEmployee)
        Me.TabPage1.Controls.Add(Me.dgvImportEmployees)
        Me.TabPage1.Location = New System.Drawing.Point(4, 27)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1026, 315)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Employees"
        '
        'chkDeleteDetails
        '
        Me.chkDeleteDetails.AutoSize = True
        Me.chkDeleteDetails.Location = New System.Drawing.Point(9, 12)
        Me.chkDeleteDetails.Name = "chkDeleteDetails"
        Me.chkDeleteDetails.Size = New System.Drawing.Size(219, 22)
        Me.chkDeleteDetails.TabIndex = 8
        Me.chkDeleteDetails.Text = "Delete Existing Employee Details"
        Me.chkDeleteDetails.UseVisualStyleBackColor = True
        Me.chkDeleteDetails.Visible = False
        '
        'chkEmployee
        '
        Me.chkEmployee.AutoSize = True
        Me.chkEmployee.Location = New System.Drawing.Point(9, 40)
        Me.chkEmployee.Name = "chkEmployee"
        Me.chkEmployee.Size = New System.Drawing.Size(227, 22)
        Me.chkEmployee.TabIndex = 7
        Me.chkEmployee.Text = "Update Existing Employee Details"
        Me.chkEmployee.UseVisualStyleBackColor = True
        '
        'dgvImportEmployees
        '
        Me.dgvImportEmployees.AllowUserToAddRows = False
        Me.dgvImportEmployees.AllowUserToDeleteRows = False
        Me.dgvImportEmployees.AllowUserToOrderColumns = True
        Me.dgvImportEmployees.AllowUserToResizeRows = False
        Me.dgvImportEmployees.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvImportEmployees.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvImportEmployees.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvImportEmployees.Location = New System.Drawing.Point(5, 78)
        Me.dgvImportEmployees.Name = "dgvImportEmployees"
        Me.dgvImportEmployees.Size = New System.Drawing.Size(1015, 234)
        Me.dgvImportEmployees.TabIndex = 6
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.dgvImportBranches)
        Me.TabPage2.Location = New System.Drawing.Point(4, 27)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1026, 315)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Bank Branches"
        '
        'dgvImportBranches
        '
        Me.dgvImportBranches.AllowUserToAddRows = False
        Me.dgvImportBranches.AllowUserToDeleteRows = False
        Me.dgvImportBranches.AllowUserToOrderColumns = True
        Me.dgvImportBranches.AllowUserToResizeRows = False
        Me.dgvImportBranches.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvImportBranches.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvImportBranches.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvImportBranches.Location = New System.Drawing.Point(6, 6)
        Me.dgvImportBranches.Name = "dgvImportBranches"
        Me.dgvImportBranches.Size = New System.Drawing.Size(788, 305)
        Me.dgvImportBranches.TabIndex = 5
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.rtbImportLog)
        Me.TabPage3.Location = New System.Drawing.Point(4, 27)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1026, 315)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Log"
        '
        'rtbImportLog
        '
        Me.rtbImportLog.Location = New System.Drawing.Point(0, 0)
        Me.rtbImportLog.Name = "rtbImportLog"
        Me.rtbImportLog.ReadOnly = True
        Me.rtbImportLog.Size = New System.Drawing.Size(1020, 309)
        Me.rtbImportLog.TabIndex = 0
        Me.rtbImportLog.Text = ""
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtSheetNo)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.txtExcelFile)
        Me.GroupBox3.Controls.Add(Me.btnbrowse)
        Me.GroupBox3.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(3, 7)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1030, 72)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Excel File to Import"
        '
        'txtSheetNo
        '
        Me.txtSheetNo.Location = New System.Drawing.Point(85, 41)
        Me.txtSheetNo.Name = "txtSheetNo"
        Me.txtSheetNo.Size = New System.Drawing.Size(36, 25)
        Me.txtSheetNo.TabIndex = 63
        Me.txtSheetNo.Text = "0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 18)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = "Sheet No."
        '
        'txtExcelFile
        '
        Me.txtExcelFile.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExcelFile.Location = New System.Drawing.Point(127, 41)
        Me.txtExcelFile.Name = "txtExcelFile"
        Me.txtExcelFile.ReadOnly = True
        Me.txtExcelFile.Size = New System.Drawing.Size(498, 25)
        Me.txtExcelFile.TabIndex = 1
        '
        'btnbrowse
        '
        Me.btnbrowse.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnbrowse.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnbrowse.Location = New System.Drawing.Point(631, 39)
        Me.btnbrowse.Name = "btnbrowse"
        Me.btnbrowse.Size = New System.Drawing.Size(98, 26)
        Me.btnbrowse.TabIndex = 0
        Me.btnbrowse.Text = "Browse"
        Me.btnbrowse.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblTotalRecods)
        Me.Panel2.Controls.Add(Me.btnok)
        Me.Panel2.Controls.Add(Me.btncancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 466)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1037, 40)
        Me.Panel2.TabIndex = 61
        '
        'lblTotalRecods
        '
        Me.lblTotalRecods.AutoSize = True
        Me.lblTotalRecods.Location = New System.Drawing.Point(4, 10)
        Me.lblTotalRecods.Name = "lblTotalRecods"
        Me.lblTotalRecods.Size = New System.Drawing.Size(126, 18)
        Me.lblTotalRecods.TabIndex = 39
        Me.lblTotalRecods.Text = "Select File to Import"
        '
        'btnok
        '
        Me.btnok.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnok.BackColor = System.Drawing.SystemColors.Control
        Me.btnok.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnok.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnok.Location = New System.Drawing.Point(875, 4)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(77, 30)
        Me.btnok.TabIndex = 37
        Me.btnok.Text = "Ok"
        Me.btnok.UseVisualStyleBackColor = False
        '
        'btncancel
        '
        Me.btncancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btncancel.BackColor = System.Drawing.SystemColors.Control
        Me.btncancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btncancel.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncancel.Location = New System.Drawing.Point(953, 4)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(77, 30)
        Me.btncancel.TabIndex = 38
        Me.btncancel.Text = "Close"
        Me.btncancel.UseVisualStyleBackColor = False
        '
        'cboColumns
        '
        Me.cboColumns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColumns.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboColumns.FormattingEnabled = True
        Me.cboColumns.Location = New System.Drawing.Point(4, 436)
        Me.cboColumns.Name = "cboColumns"
        Me.cboColumns.Size = New System.Drawing.Size(197, 26)
        Me.cboColumns.TabIndex = 73
        Me.cboColumns.Visible = False
        '
        'btnConvert
        '
        Me.btnConvert.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnConvert.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConvert.Location = New System.Drawing.Point(267, 435)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.Size = New System.Drawing.Size(66, 29)
        Me.btnConvert.TabIndex = 72
        Me.btnConvert.Text = "Format"
        Me.btnConvert.UseVisualStyleBackColor = True
        Me.btnConvert.Visible = False
        '
        'txtFormat
        '
        Me.txtFormat.Location = New System.Drawing.Point(207, 437)
        Me.txtFormat.Name = "txtFormat"
        Me.txtFormat.Size = New System.Drawing.Size(58, 25)
        Me.txtFormat.TabIndex = 71
        Me.txtFormat.Text = "0"
        Me.txtFormat.Visible = False
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(351, 437)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(84, 25)
        Me.btnTest.TabIndex = 74
        Me.btnTest.Text = "Test"
        Me.btnTest.UseVisualStyleBackColor = True
        Me.btnTest.Visible = False
        '
        'frmImports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1037, 506)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.cboColumns)
        Me.Controls.Add(Me.btnConvert)
        Me.Controls.Add(Me.txtFormat)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmImports"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import Details"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.dgvImportEmployees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dgvImportBranches, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtExcelFile As System.Windows.Forms.TextBox
    Friend WithEvents btnbrowse As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents dgvImportBranches As System.Windows.Forms.DataGridView
    Friend WithEvents txtSheetNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboColumns As System.Windows.Forms.ComboBox
    Friend WithEvents btnConvert As System.Windows.Forms.Button
    Friend WithEvents txtFormat As System.Windows.Forms.TextBox
    Friend WithEvents lblTotalRecods As System.Windows.Forms.Label
    Friend WithEvents dgvImportEmployees As System.Windows.Forms.DataGridView
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents chkEmployee As System.Windows.Forms.CheckBox
    Friend WithEvents chkDeleteDetails As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents rtbImportLog As System.Windows.Forms.RichTextBox
End Class
