<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewDeductions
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvDeductions = New System.Windows.Forms.DataGridView()
        Me.DeductionID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeductType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeductName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeductAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VoluntaryAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsPreTax_S = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IsActive = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.btnGeneratePay = New System.Windows.Forms.Button()
        CType(Me.dgvDeductions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvDeductions
        '
        Me.dgvDeductions.AllowUserToAddRows = False
        Me.dgvDeductions.AllowUserToDeleteRows = False
        Me.dgvDeductions.BackgroundColor = System.Drawing.Color.White
        Me.dgvDeductions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDeductions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DeductionID, Me.DeductType, Me.DeductName, Me.DeductAmt, Me.VoluntaryAmt, Me.IsPreTax_S, Me.IsActive})
        Me.dgvDeductions.Location = New System.Drawing.Point(2, 0)
        Me.dgvDeductions.Margin = New System.Windows.Forms.Padding(4)
        Me.dgvDeductions.Name = "dgvDeductions"
        Me.dgvDeductions.RowHeadersVisible = False
        Me.dgvDeductions.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDeductions.Size = New System.Drawing.Size(647, 187)
        Me.dgvDeductions.TabIndex = 36
        '
        'DeductionID
        '
        Me.DeductionID.HeaderText = "DeductionID"
        Me.DeductionID.Name = "DeductionID"
        Me.DeductionID.ReadOnly = True
        Me.DeductionID.Width = 80
        '
        'DeductType
        '
        Me.DeductType.HeaderText = "DeductType"
        Me.DeductType.Name = "DeductType"
        Me.DeductType.ReadOnly = True
        Me.DeductType.Width = 80
        '
        'DeductName
        '
        Me.DeductName.HeaderText = "Deduction Name"
        Me.DeductName.Name = "DeductName"
        Me.DeductName.ReadOnly = True
        Me.DeductName.Width = 150
        '
        'DeductAmt
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.DeductAmt.DefaultCellStyle = DataGridViewCellStyle1
        Me.DeductAmt.HeaderText = "Amount"
        Me.DeductAmt.Name = "DeductAmt"
        Me.DeductAmt.ReadOnly = True
        '
        'VoluntaryAmt
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.VoluntaryAmt.DefaultCellStyle = DataGridViewCellStyle2
        Me.VoluntaryAmt.HeaderText = "Voln.  Amt"
        Me.VoluntaryAmt.Name = "VoluntaryAmt"
        Me.VoluntaryAmt.ReadOnly = True
        '
        'IsPreTax_S
        '
        Me.IsPreTax_S.HeaderText = "IsPreTax"
        Me.IsPreTax_S.Name = "IsPreTax_S"
        Me.IsPreTax_S.ReadOnly = True
        Me.IsPreTax_S.Width = 60
        '
        'IsActive
        '
        Me.IsActive.HeaderText = "IsActive"
        Me.IsActive.Name = "IsActive"
        Me.IsActive.ReadOnly = True
        Me.IsActive.Width = 60
        '
        'btnGeneratePay
        '
        Me.btnGeneratePay.Location = New System.Drawing.Point(347, 194)
        Me.btnGeneratePay.Name = "btnGeneratePay"
        Me.btnGeneratePay.Size = New System.Drawing.Size(93, 31)
        Me.btnGeneratePay.TabIndex = 38
        Me.btnGeneratePay.Text = "Generate Pay"
        Me.btnGeneratePay.UseVisualStyleBackColor = True
        '
        'frmNewDeductions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 262)
        Me.Controls.Add(Me.btnGeneratePay)
        Me.Controls.Add(Me.dgvDeductions)
        Me.Name = "frmNewDeductions"
        Me.Text = "frmNewDeductions"
        CType(Me.dgvDeductions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvDeductions As System.Windows.Forms.DataGridView
    Friend WithEvents DeductionID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeductType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeductName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeductAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VoluntaryAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsPreTax_S As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IsActive As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents btnGeneratePay As System.Windows.Forms.Button
End Class
