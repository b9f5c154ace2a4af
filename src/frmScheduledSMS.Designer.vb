<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScheduledSMS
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
        Me.dgvSMS = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btncancel = New System.Windows.Forms.Button()
        Me.smsid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContactName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.smsDest = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.smsContent = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateQueued = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateSent = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SmsStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvSMS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvSMS
        '
        Me.dgvSMS.AllowUserToAddRows = False
        Me.dgvSMS.AllowUserToDeleteRows = False
        Me.dgvSMS.ReadOnly = True
        Me.dgvSMS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSMS.AllowUserToResizeRows = False
        Me.dgvSMS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvSMS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSMS.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.smsid, Me.ContactName, Me.smsDest, Me.smsContent, Me.DateQueued, Me.DateSent, Me.SmsStatus})
        Me.dgvSMS.Location = New System.Drawing.Point(0, 0)
        Me.dgvSMS.RowHeadersVisible = False
        Me.dgvSMS.Size = New System.Drawing.Size(880, 418)
        Me.dgvSMS.TabIndex = 0
        Me.dgvSMS.Name = "dgvSMS"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btncancel)
        Me.Panel1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 418)
        Me.Panel1.Size = New System.Drawing.Size(880, 42)
        Me.Panel1.TabIndex = 1
        Me.Panel1.Name = "Panel1"
        '
        'btncancel
        '
        Me.btncancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btncancel.Location = New System.Drawing.Point(800, 6)
        Me.btncancel.Size = New System.Drawing.Size(77, 30)
        Me.btncancel.TabIndex = 0
        Me.btncancel.Text = "Close"
        Me.btncancel.UseVisualStyleBackColor = True
        Me.btncancel.Name = "btncancel"
        '
        'smsid
        '
        Me.smsid.HeaderText = "No"
        Me.smsid.ReadOnly = True
        Me.smsid.Visible = False
        Me.smsid.Name = "smsid"
        '
        'ContactName
        '
        Me.ContactName.HeaderText = "Name"
        Me.ContactName.ReadOnly = True
        Me.ContactName.Width = 150
        Me.ContactName.Name = "ContactName"
        '
        'smsDest
        '
        Me.smsDest.HeaderText = "Mobile"
        Me.smsDest.ReadOnly = True
        Me.smsDest.Width = 100
        Me.smsDest.Name = "smsDest"
        '
        'smsContent
        '
        Me.smsContent.HeaderText = "Message"
        Me.smsContent.ReadOnly = True
        Me.smsContent.Width = 300
        Me.smsContent.Name = "smsContent"
        '
        'DateQueued
        '
        Me.DateQueued.HeaderText = "Queued"
        Me.DateQueued.ReadOnly = True
        Me.DateQueued.Width = 120
        Me.DateQueued.Name = "DateQueued"
        '
        'DateSent
        '
        Me.DateSent.HeaderText = "Sent"
        Me.DateSent.ReadOnly = True
        Me.DateSent.Width = 120
        Me.DateSent.Name = "DateSent"
        '
        'SmsStatus
        '
        Me.SmsStatus.HeaderText = "Status"
        Me.SmsStatus.ReadOnly = True
        Me.SmsStatus.Width = 70
        Me.SmsStatus.Name = "SmsStatus"
        '
        'frmScheduledSMS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(880, 460)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.dgvSMS)
        Me.Name = "frmScheduledSMS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SMS Queue"
        CType(Me.dgvSMS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvSMS As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents smsid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ContactName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents smsDest As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents smsContent As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateQueued As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateSent As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SmsStatus As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
