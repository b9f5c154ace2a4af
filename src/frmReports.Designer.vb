<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReports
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReports))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.btnSendEmails = New System.Windows.Forms.Button
        Me.chkAll = New System.Windows.Forms.CheckBox
        Me.cboSearchValue = New System.Windows.Forms.ComboBox
        Me.btnSearch = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cboPayMode = New System.Windows.Forms.ComboBox
        Me.RadioButton10 = New System.Windows.Forms.RadioButton
        Me.RadioButton9 = New System.Windows.Forms.RadioButton
        Me.rbBankTransfer = New System.Windows.Forms.RadioButton
        Me.rbMusterRoll = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.rbPayrollSummary = New System.Windows.Forms.RadioButton
        Me.rbNSSF = New System.Windows.Forms.RadioButton
        Me.rbNHIF = New System.Windows.Forms.RadioButton
        Me.rbPAYE = New System.Windows.Forms.RadioButton
        Me.rbPayslips = New System.Windows.Forms.RadioButton
        Me.cboPrinter = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboMonth = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboYear = New System.Windows.Forms.ComboBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnPreview = New System.Windows.Forms.Button
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnSendEmails)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkAll)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cboSearchValue)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnSearch)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cboPrinter)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cboMonth)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cboYear)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnClose)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnPreview)
        Me.SplitContainer1.Panel1.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Gray
        Me.SplitContainer1.Size = New System.Drawing.Size(1019, 631)
        Me.SplitContainer1.SplitterDistance = 238
        Me.SplitContainer1.TabIndex = 16
        Me.SplitContainer1.Visible = False
        '
        'btnSendEmails
        '
        Me.btnSendEmails.Location = New System.Drawing.Point(11, 538)
        Me.btnSendEmails.Name = "btnSendEmails"
        Me.btnSendEmails.Size = New System.Drawing.Size(112, 32)
        Me.btnSendEmails.TabIndex = 134
        Me.btnSendEmails.Text = "Email Payslips"
        Me.btnSendEmails.UseVisualStyleBackColor = True
        Me.btnSendEmails.Visible = False
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.Location = New System.Drawing.Point(158, 430)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(81, 22)
        Me.chkAll.TabIndex = 133
        Me.chkAll.Text = "All Units"
        Me.chkAll.UseVisualStyleBackColor = True
        Me.chkAll.Visible = False
        '
        'cboSearchValue
        '
        Me.cboSearchValue.BackColor = System.Drawing.Color.White
        Me.cboSearchValue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboSearchValue.FormattingEnabled = True
        Me.cboSearchValue.Location = New System.Drawing.Point(8, 428)
        Me.cboSearchValue.Margin = New System.Windows.Forms.Padding(4)
        Me.cboSearchValue.Name = "cboSearchValue"
        Me.cboSearchValue.Size = New System.Drawing.Size(146, 26)
        Me.cboSearchValue.TabIndex = 132
        '
        'btnSearch
        '
        Me.btnSearch.Enabled = False
        Me.btnSearch.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.Image = CType(resources.GetObject("btnSearch.Image"), System.Drawing.Image)
        Me.btnSearch.Location = New System.Drawing.Point(154, 426)
        Me.btnSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(28, 30)
        Me.btnSearch.TabIndex = 131
        Me.btnSearch.Text = "..."
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboPayMode)
        Me.GroupBox1.Controls.Add(Me.RadioButton10)
        Me.GroupBox1.Controls.Add(Me.RadioButton9)
        Me.GroupBox1.Controls.Add(Me.rbBankTransfer)
        Me.GroupBox1.Controls.Add(Me.rbMusterRoll)
        Me.GroupBox1.Controls.Add(Me.RadioButton6)
        Me.GroupBox1.Controls.Add(Me.rbPayrollSummary)
        Me.GroupBox1.Controls.Add(Me.rbNSSF)
        Me.GroupBox1.Controls.Add(Me.rbNHIF)
        Me.GroupBox1.Controls.Add(Me.rbPAYE)
        Me.GroupBox1.Controls.Add(Me.rbPayslips)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(189, 347)
        Me.GroupBox1.TabIndex = 130
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Report Type"
        '
        'cboPayMode
        '
        Me.cboPayMode.BackColor = System.Drawing.Color.White
        Me.cboPayMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPayMode.Enabled = False
        Me.cboPayMode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboPayMode.FormattingEnabled = True
        Me.cboPayMode.Location = New System.Drawing.Point(33, 206)
        Me.cboPayMode.Margin = New System.Windows.Forms.Padding(4)
        Me.cboPayMode.Name = "cboPayMode"
        Me.cboPayMode.Size = New System.Drawing.Size(135, 26)
        Me.cboPayMode.TabIndex = 130
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Location = New System.Drawing.Point(19, 310)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(67, 22)
        Me.RadioButton10.TabIndex = 26
        Me.RadioButton10.TabStop = True
        Me.RadioButton10.Text = "Others"
        Me.RadioButton10.UseVisualStyleBackColor = True
        Me.RadioButton10.Visible = False
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(19, 254)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(67, 22)
        Me.RadioButton9.TabIndex = 25
        Me.RadioButton9.TabStop = True
        Me.RadioButton9.Text = "Others"
        Me.RadioButton9.UseVisualStyleBackColor = True
        Me.RadioButton9.Visible = False
        '
        'rbBankTransfer
        '
        Me.rbBankTransfer.AutoSize = True
        Me.rbBankTransfer.Location = New System.Drawing.Point(19, 184)
        Me.rbBankTransfer.Name = "rbBankTransfer"
        Me.rbBankTransfer.Size = New System.Drawing.Size(116, 22)
        Me.rbBankTransfer.TabIndex = 24
        Me.rbBankTransfer.TabStop = True
        Me.rbBankTransfer.Text = "Payment Mode"
        Me.rbBankTransfer.UseVisualStyleBackColor = True
        '
        'rbMusterRoll
        '
        Me.rbMusterRoll.AutoSize = True
        Me.rbMusterRoll.Location = New System.Drawing.Point(19, 156)
        Me.rbMusterRoll.Name = "rbMusterRoll"
        Me.rbMusterRoll.Size = New System.Drawing.Size(96, 22)
        Me.rbMusterRoll.TabIndex = 23
        Me.rbMusterRoll.TabStop = True
        Me.rbMusterRoll.Text = "Muster Roll"
        Me.rbMusterRoll.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(19, 282)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(67, 22)
        Me.RadioButton6.TabIndex = 22
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "Others"
        Me.RadioButton6.UseVisualStyleBackColor = True
        Me.RadioButton6.Visible = False
        '
        'rbPayrollSummary
        '
        Me.rbPayrollSummary.AutoSize = True
        Me.rbPayrollSummary.Location = New System.Drawing.Point(19, 128)
        Me.rbPayrollSummary.Name = "rbPayrollSummary"
        Me.rbPayrollSummary.Size = New System.Drawing.Size(133, 22)
        Me.rbPayrollSummary.TabIndex = 21
        Me.rbPayrollSummary.TabStop = True
        Me.rbPayrollSummary.Text = "Payroll Summary"
        Me.rbPayrollSummary.UseVisualStyleBackColor = True
        '
        'rbNSSF
        '
        Me.rbNSSF.AutoSize = True
        Me.rbNSSF.Location = New System.Drawing.Point(19, 102)
        Me.rbNSSF.Name = "rbNSSF"
        Me.rbNSSF.Size = New System.Drawing.Size(109, 22)
        Me.rbNSSF.TabIndex = 20
        Me.rbNSSF.TabStop = True
        Me.rbNSSF.Text = "NSSF Returns"
        Me.rbNSSF.UseVisualStyleBackColor = True
        '
        'rbNHIF
        '
        Me.rbNHIF.AutoSize = True
        Me.rbNHIF.Location = New System.Drawing.Point(19, 76)
        Me.rbNHIF.Name = "rbNHIF"
        Me.rbNHIF.Size = New System.Drawing.Size(109, 22)
        Me.rbNHIF.TabIndex = 19
        Me.rbNHIF.TabStop = True
        Me.rbNHIF.Text = "NHIF Returns"
        Me.rbNHIF.UseVisualStyleBackColor = True
        '
        'rbPAYE
        '
        Me.rbPAYE.AutoSize = True
        Me.rbPAYE.Location = New System.Drawing.Point(19, 50)
        Me.rbPAYE.Name = "rbPAYE"
        Me.rbPAYE.Size = New System.Drawing.Size(58, 22)
        Me.rbPAYE.TabIndex = 18
        Me.rbPAYE.TabStop = True
        Me.rbPAYE.Text = "PAYE"
        Me.rbPAYE.UseVisualStyleBackColor = True
        '
        'rbPayslips
        '
        Me.rbPayslips.AutoSize = True
        Me.rbPayslips.Location = New System.Drawing.Point(19, 24)
        Me.rbPayslips.Name = "rbPayslips"
        Me.rbPayslips.Size = New System.Drawing.Size(77, 22)
        Me.rbPayslips.TabIndex = 17
        Me.rbPayslips.TabStop = True
        Me.rbPayslips.Text = "Payslips"
        Me.rbPayslips.UseVisualStyleBackColor = True
        '
        'cboPrinter
        '
        Me.cboPrinter.BackColor = System.Drawing.Color.White
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboPrinter.FormattingEnabled = True
        Me.cboPrinter.Location = New System.Drawing.Point(8, 467)
        Me.cboPrinter.Margin = New System.Windows.Forms.Padding(4)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Size = New System.Drawing.Size(174, 26)
        Me.cboPrinter.TabIndex = 129
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 395)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 18)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Month"
        '
        'cboMonth
        '
        Me.cboMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMonth.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboMonth.FormattingEnabled = True
        Me.cboMonth.Items.AddRange(New Object() {"Jan", "Feb", "Mar", "Apr"})
        Me.cboMonth.Location = New System.Drawing.Point(65, 391)
        Me.cboMonth.Margin = New System.Windows.Forms.Padding(4)
        Me.cboMonth.Name = "cboMonth"
        Me.cboMonth.Size = New System.Drawing.Size(117, 26)
        Me.cboMonth.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 364)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 18)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Year"
        '
        'cboYear
        '
        Me.cboYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboYear.FormattingEnabled = True
        Me.cboYear.Items.AddRange(New Object() {"2013", "2014"})
        Me.cboYear.Location = New System.Drawing.Point(65, 360)
        Me.cboYear.Margin = New System.Windows.Forms.Padding(4)
        Me.cboYear.Name = "cboYear"
        Me.cboYear.Size = New System.Drawing.Size(117, 26)
        Me.cboYear.TabIndex = 3
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(114, 500)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(68, 32)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnPreview
        '
        Me.btnPreview.Enabled = False
        Me.btnPreview.Location = New System.Drawing.Point(11, 500)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(68, 32)
        Me.btnPreview.TabIndex = 0
        Me.btnPreview.Text = "Print"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'frmReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1019, 631)
        Me.ControlBox = False
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "frmReports"
        Me.ShowIcon = False
        Me.Text = "frmReports"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnSendEmails As System.Windows.Forms.Button
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents cboSearchValue As System.Windows.Forms.ComboBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboPayMode As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents rbBankTransfer As System.Windows.Forms.RadioButton
    Friend WithEvents rbMusterRoll As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPayrollSummary As System.Windows.Forms.RadioButton
    Friend WithEvents rbNSSF As System.Windows.Forms.RadioButton
    Friend WithEvents rbNHIF As System.Windows.Forms.RadioButton
    Friend WithEvents rbPAYE As System.Windows.Forms.RadioButton
    Friend WithEvents rbPayslips As System.Windows.Forms.RadioButton
    Friend WithEvents cboPrinter As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboYear As System.Windows.Forms.ComboBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
End Class
