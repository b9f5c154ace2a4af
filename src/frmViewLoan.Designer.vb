<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewLoan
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
        Me.txtMonthlyAmt = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTotalAmt = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtYear = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboLoanItem = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboMonths = New System.Windows.Forms.ComboBox()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.txtEmpName = New System.Windows.Forms.TextBox()
        Me.txtEmpNo = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.llSendSMS = New System.Windows.Forms.LinkLabel()
        Me.txtBalance = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtAmountPaid = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lstPayments = New System.Windows.Forms.ListView()
        Me.ScheduleDetailsNo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.PayMonth = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.PayYear = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.AmtRequired = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.AmtPaid = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtMonthlyAmt
        '
        Me.txtMonthlyAmt.BackColor = System.Drawing.Color.White
        Me.txtMonthlyAmt.Location = New System.Drawing.Point(124, 168)
        Me.txtMonthlyAmt.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.txtMonthlyAmt.Name = "txtMonthlyAmt"
        Me.txtMonthlyAmt.ReadOnly = True
        Me.txtMonthlyAmt.Size = New System.Drawing.Size(120, 25)
        Me.txtMonthlyAmt.TabIndex = 155
        Me.txtMonthlyAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 171)
        Me.Label7.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(113, 18)
        Me.Label7.TabIndex = 154
        Me.Label7.Text = "Monthly Amount"
        '
        'txtTotalAmt
        '
        Me.txtTotalAmt.BackColor = System.Drawing.Color.White
        Me.txtTotalAmt.Location = New System.Drawing.Point(124, 137)
        Me.txtTotalAmt.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.txtTotalAmt.Name = "txtTotalAmt"
        Me.txtTotalAmt.ReadOnly = True
        Me.txtTotalAmt.Size = New System.Drawing.Size(120, 25)
        Me.txtTotalAmt.TabIndex = 153
        Me.txtTotalAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 140)
        Me.Label6.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 18)
        Me.Label6.TabIndex = 152
        Me.Label6.Text = "Loan Amount"
        '
        'txtYear
        '
        Me.txtYear.BackColor = System.Drawing.Color.White
        Me.txtYear.Location = New System.Drawing.Point(336, 105)
        Me.txtYear.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = True
        Me.txtYear.Size = New System.Drawing.Size(120, 25)
        Me.txtYear.TabIndex = 151
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(265, 108)
        Me.Label3.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 18)
        Me.Label3.TabIndex = 150
        Me.Label3.Text = "Start Year"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 74)
        Me.Label2.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 18)
        Me.Label2.TabIndex = 149
        Me.Label2.Text = "Loan Item"
        '
        'cboLoanItem
        '
        Me.cboLoanItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLoanItem.Enabled = False
        Me.cboLoanItem.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboLoanItem.FormattingEnabled = True
        Me.cboLoanItem.Location = New System.Drawing.Point(124, 71)
        Me.cboLoanItem.Name = "cboLoanItem"
        Me.cboLoanItem.Size = New System.Drawing.Size(332, 26)
        Me.cboLoanItem.TabIndex = 148
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 106)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 18)
        Me.Label1.TabIndex = 147
        Me.Label1.Text = "Start Month"
        '
        'cboMonths
        '
        Me.cboMonths.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMonths.Enabled = False
        Me.cboMonths.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboMonths.FormattingEnabled = True
        Me.cboMonths.Location = New System.Drawing.Point(124, 103)
        Me.cboMonths.Name = "cboMonths"
        Me.cboMonths.Size = New System.Drawing.Size(136, 26)
        Me.cboMonths.TabIndex = 146
        '
        'btncancel
        '
        Me.btncancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btncancel.BackColor = System.Drawing.SystemColors.Control
        Me.btncancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btncancel.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncancel.Location = New System.Drawing.Point(379, 7)
        Me.btncancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(77, 32)
        Me.btncancel.TabIndex = 38
        Me.btncancel.Text = "Close"
        Me.btncancel.UseVisualStyleBackColor = False
        '
        'txtEmpName
        '
        Me.txtEmpName.BackColor = System.Drawing.Color.White
        Me.txtEmpName.Location = New System.Drawing.Point(124, 39)
        Me.txtEmpName.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.txtEmpName.Name = "txtEmpName"
        Me.txtEmpName.ReadOnly = True
        Me.txtEmpName.Size = New System.Drawing.Size(332, 25)
        Me.txtEmpName.TabIndex = 144
        '
        'txtEmpNo
        '
        Me.txtEmpNo.BackColor = System.Drawing.Color.White
        Me.txtEmpNo.Location = New System.Drawing.Point(124, 6)
        Me.txtEmpNo.Margin = New System.Windows.Forms.Padding(5, 6, 23, 6)
        Me.txtEmpNo.Name = "txtEmpNo"
        Me.txtEmpNo.ReadOnly = True
        Me.txtEmpNo.Size = New System.Drawing.Size(332, 25)
        Me.txtEmpNo.TabIndex = 143
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 42)
        Me.Label5.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 18)
        Me.Label5.TabIndex = 142
        Me.Label5.Text = "Employee Name"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 9)
        Me.Label4.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 18)
        Me.Label4.TabIndex = 141
        Me.Label4.Text = "Employee No."
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.llSendSMS)
        Me.Panel2.Controls.Add(Me.btncancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 420)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(461, 45)
        Me.Panel2.TabIndex = 140
        '
        'llSendSMS
        '
        Me.llSendSMS.AutoSize = True
        Me.llSendSMS.Enabled = False
        Me.llSendSMS.Location = New System.Drawing.Point(5, 13)
        Me.llSendSMS.Name = "llSendSMS"
        Me.llSendSMS.Size = New System.Drawing.Size(141, 18)
        Me.llSendSMS.TabIndex = 39
        Me.llSendSMS.TabStop = True
        Me.llSendSMS.Text = "Send SMS Notification"
        '
        'txtBalance
        '
        Me.txtBalance.BackColor = System.Drawing.Color.White
        Me.txtBalance.Location = New System.Drawing.Point(336, 168)
        Me.txtBalance.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.txtBalance.Name = "txtBalance"
        Me.txtBalance.ReadOnly = True
        Me.txtBalance.Size = New System.Drawing.Size(120, 25)
        Me.txtBalance.TabIndex = 159
        Me.txtBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(265, 171)
        Me.Label8.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(54, 18)
        Me.Label8.TabIndex = 158
        Me.Label8.Text = "Balance"
        '
        'txtAmountPaid
        '
        Me.txtAmountPaid.BackColor = System.Drawing.Color.White
        Me.txtAmountPaid.Location = New System.Drawing.Point(336, 137)
        Me.txtAmountPaid.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.txtAmountPaid.Name = "txtAmountPaid"
        Me.txtAmountPaid.ReadOnly = True
        Me.txtAmountPaid.Size = New System.Drawing.Size(120, 25)
        Me.txtAmountPaid.TabIndex = 157
        Me.txtAmountPaid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(265, 140)
        Me.Label9.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 18)
        Me.Label9.TabIndex = 156
        Me.Label9.Text = "Paid"
        '
        'lstPayments
        '
        Me.lstPayments.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ScheduleDetailsNo, Me.PayMonth, Me.PayYear, Me.AmtRequired, Me.AmtPaid})
        Me.lstPayments.FullRowSelect = True
        Me.lstPayments.GridLines = True
        Me.lstPayments.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstPayments.Location = New System.Drawing.Point(0, 202)
        Me.lstPayments.MultiSelect = False
        Me.lstPayments.Name = "lstPayments"
        Me.lstPayments.Size = New System.Drawing.Size(461, 214)
        Me.lstPayments.TabIndex = 160
        Me.lstPayments.UseCompatibleStateImageBehavior = False
        Me.lstPayments.View = System.Windows.Forms.View.Details
        '
        'ScheduleDetailsNo
        '
        Me.ScheduleDetailsNo.Text = "ScheduleDetailsNo"
        Me.ScheduleDetailsNo.Width = 0
        '
        'PayMonth
        '
        Me.PayMonth.Text = "Month"
        Me.PayMonth.Width = 100
        '
        'PayYear
        '
        Me.PayYear.Text = "Year"
        Me.PayYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PayYear.Width = 80
        '
        'AmtRequired
        '
        Me.AmtRequired.Text = "Amt Required"
        Me.AmtRequired.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.AmtRequired.Width = 130
        '
        'AmtPaid
        '
        Me.AmtPaid.Text = "Amt Paid"
        Me.AmtPaid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.AmtPaid.Width = 120
        '
        'frmViewLoan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(461, 465)
        Me.Controls.Add(Me.lstPayments)
        Me.Controls.Add(Me.txtBalance)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtAmountPaid)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtMonthlyAmt)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtTotalAmt)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtYear)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboLoanItem)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboMonths)
        Me.Controls.Add(Me.txtEmpName)
        Me.Controls.Add(Me.txtEmpNo)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmViewLoan"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "View Loan"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtMonthlyAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTotalAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtYear As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboLoanItem As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboMonths As System.Windows.Forms.ComboBox
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents txtEmpName As System.Windows.Forms.TextBox
    Friend WithEvents txtEmpNo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtBalance As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtAmountPaid As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents llSendSMS As System.Windows.Forms.LinkLabel
    Friend WithEvents lstPayments As System.Windows.Forms.ListView
    Friend WithEvents ScheduleDetailsNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents PayMonth As System.Windows.Forms.ColumnHeader
    Friend WithEvents PayYear As System.Windows.Forms.ColumnHeader
    Friend WithEvents AmtRequired As System.Windows.Forms.ColumnHeader
    Friend WithEvents AmtPaid As System.Windows.Forms.ColumnHeader
End Class
