<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportOptions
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
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboSaveAsType = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboReportName = New System.Windows.Forms.ComboBox()
        Me.cboPeriodFormat = New System.Windows.Forms.ComboBox()
        Me.chkShowEmployerCode = New System.Windows.Forms.CheckBox()
        Me.chkShowEmployerName = New System.Windows.Forms.CheckBox()
        Me.chkShowPeriod = New System.Windows.Forms.CheckBox()
        Me.chkShowColumnHeaders = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtEmployerCode = New System.Windows.Forms.TextBox()
        Me.txtHeaderColStart = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtHeaderRowStart = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDataRowStart = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDataColStart = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkShowFooter = New System.Windows.Forms.CheckBox()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnClose)
        Me.Panel2.Controls.Add(Me.btnSave)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 335)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(441, 42)
        Me.Panel2.TabIndex = 3
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(354, 3)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(81, 34)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Enabled = False
        Me.btnSave.Location = New System.Drawing.Point(268, 3)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(81, 34)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(5, 46)
        Me.Label12.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(85, 18)
        Me.Label12.TabIndex = 129
        Me.Label12.Text = "Save as Type"
        '
        'cboSaveAsType
        '
        Me.cboSaveAsType.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cboSaveAsType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSaveAsType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboSaveAsType.FormattingEnabled = True
        Me.cboSaveAsType.Items.AddRange(New Object() {"Excel 97-2003 Workbook (*.xls)|*.xls", "CSV (Comma delimited) (*.csv)|*.csv", "Excel Workbook (*.xlsx)|*.xlsx"})
        Me.cboSaveAsType.Location = New System.Drawing.Point(107, 43)
        Me.cboSaveAsType.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.cboSaveAsType.Name = "cboSaveAsType"
        Me.cboSaveAsType.Size = New System.Drawing.Size(329, 26)
        Me.cboSaveAsType.TabIndex = 128
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 83)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 18)
        Me.Label1.TabIndex = 131
        Me.Label1.Text = "Period Format"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 11)
        Me.Label2.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 18)
        Me.Label2.TabIndex = 133
        Me.Label2.Text = "Report Name"
        '
        'cboReportName
        '
        Me.cboReportName.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cboReportName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboReportName.FormattingEnabled = True
        Me.cboReportName.Items.AddRange(New Object() {"Excel 97-2003 Workbook (*.xls)", "CSV (Comma Delimited) (*.csv)"})
        Me.cboReportName.Location = New System.Drawing.Point(107, 8)
        Me.cboReportName.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.cboReportName.Name = "cboReportName"
        Me.cboReportName.Size = New System.Drawing.Size(329, 26)
        Me.cboReportName.TabIndex = 132
        '
        'cboPeriodFormat
        '
        Me.cboPeriodFormat.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cboPeriodFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPeriodFormat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboPeriodFormat.FormattingEnabled = True
        Me.cboPeriodFormat.Items.AddRange(New Object() {"{PeriodYear}-{PeriodMonth}", "{PeriodMonth}-{PeriodYear}"})
        Me.cboPeriodFormat.Location = New System.Drawing.Point(107, 80)
        Me.cboPeriodFormat.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.cboPeriodFormat.Name = "cboPeriodFormat"
        Me.cboPeriodFormat.Size = New System.Drawing.Size(329, 26)
        Me.cboPeriodFormat.TabIndex = 134
        '
        'chkShowEmployerCode
        '
        Me.chkShowEmployerCode.AutoSize = True
        Me.chkShowEmployerCode.Location = New System.Drawing.Point(108, 153)
        Me.chkShowEmployerCode.Name = "chkShowEmployerCode"
        Me.chkShowEmployerCode.Size = New System.Drawing.Size(155, 22)
        Me.chkShowEmployerCode.TabIndex = 135
        Me.chkShowEmployerCode.Text = "Show Employer Code"
        Me.chkShowEmployerCode.UseVisualStyleBackColor = True
        '
        'chkShowEmployerName
        '
        Me.chkShowEmployerName.AutoSize = True
        Me.chkShowEmployerName.Location = New System.Drawing.Point(108, 181)
        Me.chkShowEmployerName.Name = "chkShowEmployerName"
        Me.chkShowEmployerName.Size = New System.Drawing.Size(161, 22)
        Me.chkShowEmployerName.TabIndex = 136
        Me.chkShowEmployerName.Text = "Show Employer Name"
        Me.chkShowEmployerName.UseVisualStyleBackColor = True
        '
        'chkShowPeriod
        '
        Me.chkShowPeriod.AutoSize = True
        Me.chkShowPeriod.Location = New System.Drawing.Point(107, 209)
        Me.chkShowPeriod.Name = "chkShowPeriod"
        Me.chkShowPeriod.Size = New System.Drawing.Size(103, 22)
        Me.chkShowPeriod.TabIndex = 137
        Me.chkShowPeriod.Text = "Show Period"
        Me.chkShowPeriod.UseVisualStyleBackColor = True
        '
        'chkShowColumnHeaders
        '
        Me.chkShowColumnHeaders.AutoSize = True
        Me.chkShowColumnHeaders.Location = New System.Drawing.Point(107, 237)
        Me.chkShowColumnHeaders.Name = "chkShowColumnHeaders"
        Me.chkShowColumnHeaders.Size = New System.Drawing.Size(164, 22)
        Me.chkShowColumnHeaders.TabIndex = 138
        Me.chkShowColumnHeaders.Text = "Show Column Headers"
        Me.chkShowColumnHeaders.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 118)
        Me.Label3.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 18)
        Me.Label3.TabIndex = 139
        Me.Label3.Text = "Employer Code"
        '
        'txtEmployerCode
        '
        Me.txtEmployerCode.Location = New System.Drawing.Point(107, 115)
        Me.txtEmployerCode.Name = "txtEmployerCode"
        Me.txtEmployerCode.Size = New System.Drawing.Size(329, 25)
        Me.txtEmployerCode.TabIndex = 140
        '
        'txtHeaderColStart
        '
        Me.txtHeaderColStart.Location = New System.Drawing.Point(659, 23)
        Me.txtHeaderColStart.Name = "txtHeaderColStart"
        Me.txtHeaderColStart.Size = New System.Drawing.Size(71, 25)
        Me.txtHeaderColStart.TabIndex = 142
        Me.txtHeaderColStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHeaderColStart.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(521, 26)
        Me.Label4.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(135, 18)
        Me.Label4.TabIndex = 141
        Me.Label4.Text = "Header Column Start"
        Me.Label4.Visible = False
        '
        'txtHeaderRowStart
        '
        Me.txtHeaderRowStart.Location = New System.Drawing.Point(659, 54)
        Me.txtHeaderRowStart.Name = "txtHeaderRowStart"
        Me.txtHeaderRowStart.Size = New System.Drawing.Size(71, 25)
        Me.txtHeaderRowStart.TabIndex = 144
        Me.txtHeaderRowStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHeaderRowStart.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(521, 57)
        Me.Label5.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(115, 18)
        Me.Label5.TabIndex = 143
        Me.Label5.Text = "Header Row Start"
        Me.Label5.Visible = False
        '
        'txtDataRowStart
        '
        Me.txtDataRowStart.Location = New System.Drawing.Point(659, 116)
        Me.txtDataRowStart.Name = "txtDataRowStart"
        Me.txtDataRowStart.Size = New System.Drawing.Size(71, 25)
        Me.txtDataRowStart.TabIndex = 148
        Me.txtDataRowStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDataRowStart.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(536, 119)
        Me.Label6.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 18)
        Me.Label6.TabIndex = 147
        Me.Label6.Text = "Data Row Start"
        Me.Label6.Visible = False
        '
        'txtDataColStart
        '
        Me.txtDataColStart.Location = New System.Drawing.Point(659, 85)
        Me.txtDataColStart.Name = "txtDataColStart"
        Me.txtDataColStart.Size = New System.Drawing.Size(71, 25)
        Me.txtDataColStart.TabIndex = 146
        Me.txtDataColStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDataColStart.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(536, 88)
        Me.Label7.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 18)
        Me.Label7.TabIndex = 145
        Me.Label7.Text = "Data Column Start"
        Me.Label7.Visible = False
        '
        'chkShowFooter
        '
        Me.chkShowFooter.AutoSize = True
        Me.chkShowFooter.Location = New System.Drawing.Point(106, 265)
        Me.chkShowFooter.Name = "chkShowFooter"
        Me.chkShowFooter.Size = New System.Drawing.Size(102, 22)
        Me.chkShowFooter.TabIndex = 149
        Me.chkShowFooter.Text = "Show Footer"
        Me.chkShowFooter.UseVisualStyleBackColor = True
        '
        'frmExportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(441, 377)
        Me.Controls.Add(Me.chkShowFooter)
        Me.Controls.Add(Me.txtDataRowStart)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtDataColStart)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtHeaderRowStart)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtHeaderColStart)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtEmployerCode)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkShowColumnHeaders)
        Me.Controls.Add(Me.chkShowPeriod)
        Me.Controls.Add(Me.chkShowEmployerName)
        Me.Controls.Add(Me.chkShowEmployerCode)
        Me.Controls.Add(Me.cboPeriodFormat)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboReportName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.cboSaveAsType)
        Me.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExportOptions"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export Options"
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cboSaveAsType As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboReportName As System.Windows.Forms.ComboBox
    Friend WithEvents cboPeriodFormat As System.Windows.Forms.ComboBox
    Friend WithEvents chkShowEmployerCode As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowEmployerName As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowPeriod As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowColumnHeaders As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtEmployerCode As System.Windows.Forms.TextBox
    Friend WithEvents txtHeaderColStart As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtHeaderRowStart As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDataRowStart As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDataColStart As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkShowFooter As System.Windows.Forms.CheckBox
End Class
