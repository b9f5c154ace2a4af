<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmailPayslips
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
        Me.txtTestEmail = New System.Windows.Forms.TextBox
        Me.btnSend = New System.Windows.Forms.Button
        Me.chkSendTestEmail = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblTask = New System.Windows.Forms.Label
        Me.lblProgress = New System.Windows.Forms.Label
        Me.btnExit = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.clbRecepients = New System.Windows.Forms.CheckedListBox
        Me.clbAttachments = New System.Windows.Forms.CheckedListBox
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTestEmail
        '
        Me.txtTestEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTestEmail.BackColor = System.Drawing.Color.White
        Me.txtTestEmail.Font = New System.Drawing.Font("Palatino Linotype", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTestEmail.Location = New System.Drawing.Point(209, 308)
        Me.txtTestEmail.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTestEmail.Name = "txtTestEmail"
        Me.txtTestEmail.Size = New System.Drawing.Size(299, 25)
        Me.txtTestEmail.TabIndex = 233
        Me.txtTestEmail.Text = "testadmin@mailhost.example"
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.Enabled = False
        Me.btnSend.Location = New System.Drawing.Point(348, 5)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(82, 36)
        Me.btnSend.TabIndex = 3
        Me.btnSend.Text = "Send Email"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'chkSendTestEmail
        '
        Me.chkSendTestEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSendTestEmail.AutoSize = True
        Me.chkSendTestEmail.Checked = True
        Me.chkSendTestEmail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSendTestEmail.Location = New System.Drawing.Point(85, 309)
        Me.chkSendTestEmail.Name = "chkSendTestEmail"
        Me.chkSendTestEmail.Size = New System.Drawing.Size(103, 17)
        Me.chkSendTestEmail.TabIndex = 224
        Me.chkSendTestEmail.Text = "Send Test Email"
        Me.chkSendTestEmail.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblTask)
        Me.Panel1.Controls.Add(Me.lblProgress)
        Me.Panel1.Controls.Add(Me.btnExit)
        Me.Panel1.Controls.Add(Me.btnSend)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 336)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(510, 48)
        Me.Panel1.TabIndex = 232
        '
        'lblTask
        '
        Me.lblTask.AutoSize = True
        Me.lblTask.Font = New System.Drawing.Font("Palatino Linotype", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTask.Location = New System.Drawing.Point(3, 28)
        Me.lblTask.Name = "lblTask"
        Me.lblTask.Size = New System.Drawing.Size(36, 16)
        Me.lblTask.TabIndex = 5
        Me.lblTask.Text = "Task: "
        Me.lblTask.Visible = False
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.Location = New System.Drawing.Point(3, 6)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(70, 13)
        Me.lblProgress.TabIndex = 4
        Me.lblProgress.Text = "Select Period"
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.Location = New System.Drawing.Point(433, 5)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(73, 36)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 41)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 228
        Me.Label2.Text = "Recepients"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 253)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 226
        Me.Label1.Text = "Attachments"
        '
        'clbRecepients
        '
        Me.clbRecepients.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbRecepients.CheckOnClick = True
        Me.clbRecepients.FormattingEnabled = True
        Me.clbRecepients.Location = New System.Drawing.Point(85, 7)
        Me.clbRecepients.Margin = New System.Windows.Forms.Padding(4)
        Me.clbRecepients.Name = "clbRecepients"
        Me.clbRecepients.Size = New System.Drawing.Size(423, 199)
        Me.clbRecepients.TabIndex = 227
        '
        'clbAttachments
        '
        Me.clbAttachments.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbAttachments.CheckOnClick = True
        Me.clbAttachments.Enabled = False
        Me.clbAttachments.FormattingEnabled = True
        Me.clbAttachments.Location = New System.Drawing.Point(85, 219)
        Me.clbAttachments.Margin = New System.Windows.Forms.Padding(4)
        Me.clbAttachments.Name = "clbAttachments"
        Me.clbAttachments.Size = New System.Drawing.Size(423, 79)
        Me.clbAttachments.TabIndex = 225
        '
        'frmEmailPayslips
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(510, 384)
        Me.Controls.Add(Me.txtTestEmail)
        Me.Controls.Add(Me.chkSendTestEmail)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.clbRecepients)
        Me.Controls.Add(Me.clbAttachments)
        Me.Name = "frmEmailPayslips"
        Me.Text = "frmEmailPayslips"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTestEmail As System.Windows.Forms.TextBox
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents chkSendTestEmail As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblTask As System.Windows.Forms.Label
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents clbRecepients As System.Windows.Forms.CheckedListBox
    Friend WithEvents clbAttachments As System.Windows.Forms.CheckedListBox
End Class
