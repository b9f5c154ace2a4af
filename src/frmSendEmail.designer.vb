<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSendEmail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSendEmail))
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSubject = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.EmailBody = New System.Windows.Forms.TabPage()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.rtbSignature = New System.Windows.Forms.RichTextBox()
        Me.chkCheckAll = New System.Windows.Forms.CheckBox()
        Me.chkAllRecepients = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.AddEmail = New System.Windows.Forms.Button()
        Me.btnAddFiles = New System.Windows.Forms.Button()
        Me.btnRemoveFiles = New System.Windows.Forms.Button()
        Me.chklstFiles = New System.Windows.Forms.CheckedListBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.lstMessage = New System.Windows.Forms.ListBox()
        Me.chkRecepients = New System.Windows.Forms.CheckedListBox()
        Me.EmailSettings = New System.Windows.Forms.TabPage()
        Me.chkEnableSSl = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtFromName = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtEmailPassword = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtServerPort = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtServerHost = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFrom = New System.Windows.Forms.TextBox()
        Me.SendStatus = New System.Windows.Forms.TabPage()
        Me.btnTestConnection = New System.Windows.Forms.Button()
        Me.lstStatus = New System.Windows.Forms.ListBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.btnSendEmail = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TabControl1.SuspendLayout()
        Me.EmailBody.SuspendLayout()
        Me.EmailSettings.SuspendLayout()
        Me.SendStatus.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 15)
        Me.Label4.TabIndex = 138
        Me.Label4.Text = "Message"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 174)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 15)
        Me.Label2.TabIndex = 135
        Me.Label2.Text = "Recepients"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(417, 10)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 31)
        Me.btnCancel.TabIndex = 140
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 15)
        Me.Label3.TabIndex = 142
        Me.Label3.Text = "Subject"
        '
        'txtSubject
        '
        Me.txtSubject.Location = New System.Drawing.Point(102, 7)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(350, 20)
        Me.txtSubject.TabIndex = 141
        Me.txtSubject.TabStop = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.EmailBody)
        Me.TabControl1.Controls.Add(Me.EmailSettings)
        Me.TabControl1.Controls.Add(Me.SendStatus)
        Me.TabControl1.Location = New System.Drawing.Point(7, 26)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(487, 361)
        Me.TabControl1.TabIndex = 143
        '
        'EmailBody
        '
        Me.EmailBody.BackColor = System.Drawing.Color.Transparent
        Me.EmailBody.Controls.Add(Me.Label10)
        Me.EmailBody.Controls.Add(Me.rtbSignature)
        Me.EmailBody.Controls.Add(Me.chkCheckAll)
        Me.EmailBody.Controls.Add(Me.chkAllRecepients)
        Me.EmailBody.Controls.Add(Me.Label7)
        Me.EmailBody.Controls.Add(Me.AddEmail)
        Me.EmailBody.Controls.Add(Me.btnAddFiles)
        Me.EmailBody.Controls.Add(Me.btnRemoveFiles)
        Me.EmailBody.Controls.Add(Me.chklstFiles)
        Me.EmailBody.Controls.Add(Me.ProgressBar1)
        Me.EmailBody.Controls.Add(Me.RichTextBox1)
        Me.EmailBody.Controls.Add(Me.lstMessage)
        Me.EmailBody.Controls.Add(Me.chkRecepients)
        Me.EmailBody.Controls.Add(Me.Label3)
        Me.EmailBody.Controls.Add(Me.txtSubject)
        Me.EmailBody.Controls.Add(Me.Label2)
        Me.EmailBody.Controls.Add(Me.Label4)
        Me.EmailBody.Location = New System.Drawing.Point(4, 22)
        Me.EmailBody.Name = "EmailBody"
        Me.EmailBody.Padding = New System.Windows.Forms.Padding(3)
        Me.EmailBody.Size = New System.Drawing.Size(479, 335)
        Me.EmailBody.TabIndex = 0
        Me.EmailBody.Text = "Send Email"
        Me.EmailBody.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(6, 294)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(58, 15)
        Me.Label10.TabIndex = 160
        Me.Label10.Text = "Signature"
        '
        'rtbSignature
        '
        Me.rtbSignature.Location = New System.Drawing.Point(101, 292)
        Me.rtbSignature.Name = "rtbSignature"
        Me.rtbSignature.Size = New System.Drawing.Size(349, 38)
        Me.rtbSignature.TabIndex = 159
        Me.rtbSignature.Text = "Thank You for your Business"
        '
        'chkCheckAll
        '
        Me.chkCheckAll.AutoSize = True
        Me.chkCheckAll.Location = New System.Drawing.Point(67, 259)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Size = New System.Drawing.Size(15, 14)
        Me.chkCheckAll.TabIndex = 158
        Me.chkCheckAll.UseVisualStyleBackColor = True
        '
        'chkAllRecepients
        '
        Me.chkAllRecepients.AutoSize = True
        Me.chkAllRecepients.Location = New System.Drawing.Point(67, 196)
        Me.chkAllRecepients.Name = "chkAllRecepients"
        Me.chkAllRecepients.Size = New System.Drawing.Size(15, 14)
        Me.chkAllRecepients.TabIndex = 146
        Me.chkAllRecepients.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 234)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 15)
        Me.Label7.TabIndex = 157
        Me.Label7.Text = "Attachments"
        '
        'AddEmail
        '
        Me.AddEmail.Image = CType(resources.GetObject("AddEmail.Image"), System.Drawing.Image)
        Me.AddEmail.Location = New System.Drawing.Point(451, 175)
        Me.AddEmail.Name = "AddEmail"
        Me.AddEmail.Size = New System.Drawing.Size(22, 21)
        Me.AddEmail.TabIndex = 156
        Me.AddEmail.UseVisualStyleBackColor = True
        '
        'btnAddFiles
        '
        Me.btnAddFiles.Image = CType(resources.GetObject("btnAddFiles.Image"), System.Drawing.Image)
        Me.btnAddFiles.Location = New System.Drawing.Point(452, 234)
        Me.btnAddFiles.Name = "btnAddFiles"
        Me.btnAddFiles.Size = New System.Drawing.Size(22, 21)
        Me.btnAddFiles.TabIndex = 154
        Me.btnAddFiles.UseVisualStyleBackColor = True
        '
        'btnRemoveFiles
        '
        Me.btnRemoveFiles.Image = CType(resources.GetObject("btnRemoveFiles.Image"), System.Drawing.Image)
        Me.btnRemoveFiles.Location = New System.Drawing.Point(452, 255)
        Me.btnRemoveFiles.Name = "btnRemoveFiles"
        Me.btnRemoveFiles.Size = New System.Drawing.Size(22, 20)
        Me.btnRemoveFiles.TabIndex = 155
        Me.btnRemoveFiles.UseVisualStyleBackColor = True
        '
        'chklstFiles
        '
        Me.chklstFiles.CheckOnClick = True
        Me.chklstFiles.FormattingEnabled = True
        Me.chklstFiles.Location = New System.Drawing.Point(101, 233)
        Me.chklstFiles.Name = "chklstFiles"
        Me.chklstFiles.Size = New System.Drawing.Size(349, 49)
        Me.chklstFiles.TabIndex = 153
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(102, 155)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(348, 15)
        Me.ProgressBar1.TabIndex = 147
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(102, 33)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(350, 117)
        Me.RichTextBox1.TabIndex = 146
        Me.RichTextBox1.Text = ""
        '
        'lstMessage
        '
        Me.lstMessage.FormattingEnabled = True
        Me.lstMessage.Location = New System.Drawing.Point(6, 92)
        Me.lstMessage.Name = "lstMessage"
        Me.lstMessage.Size = New System.Drawing.Size(56, 30)
        Me.lstMessage.TabIndex = 145
        Me.lstMessage.Visible = False
        '
        'chkRecepients
        '
        Me.chkRecepients.CheckOnClick = True
        Me.chkRecepients.FormattingEnabled = True
        Me.chkRecepients.Location = New System.Drawing.Point(102, 176)
        Me.chkRecepients.Name = "chkRecepients"
        Me.chkRecepients.Size = New System.Drawing.Size(347, 49)
        Me.chkRecepients.TabIndex = 144
        '
        'EmailSettings
        '
        Me.EmailSettings.Controls.Add(Me.chkEnableSSl)
        Me.EmailSettings.Controls.Add(Me.Label9)
        Me.EmailSettings.Controls.Add(Me.txtFromName)
        Me.EmailSettings.Controls.Add(Me.Label8)
        Me.EmailSettings.Controls.Add(Me.txtEmailPassword)
        Me.EmailSettings.Controls.Add(Me.Label6)
        Me.EmailSettings.Controls.Add(Me.txtServerPort)
        Me.EmailSettings.Controls.Add(Me.Label5)
        Me.EmailSettings.Controls.Add(Me.txtServerHost)
        Me.EmailSettings.Controls.Add(Me.Label1)
        Me.EmailSettings.Controls.Add(Me.txtFrom)
        Me.EmailSettings.Location = New System.Drawing.Point(4, 22)
        Me.EmailSettings.Name = "EmailSettings"
        Me.EmailSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.EmailSettings.Size = New System.Drawing.Size(479, 335)
        Me.EmailSettings.TabIndex = 2
        Me.EmailSettings.Text = "Email Settings"
        Me.EmailSettings.UseVisualStyleBackColor = True
        '
        'chkEnableSSl
        '
        Me.chkEnableSSl.AutoSize = True
        Me.chkEnableSSl.Location = New System.Drawing.Point(107, 167)
        Me.chkEnableSSl.Name = "chkEnableSSl"
        Me.chkEnableSSl.Size = New System.Drawing.Size(82, 17)
        Me.chkEnableSSl.TabIndex = 146
        Me.chkEnableSSl.Text = "Enable SSL"
        Me.chkEnableSSl.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(9, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(67, 15)
        Me.Label9.TabIndex = 145
        Me.Label9.Text = "From Name"
        '
        'txtFromName
        '
        Me.txtFromName.Location = New System.Drawing.Point(105, 16)
        Me.txtFromName.Name = "txtFromName"
        Me.txtFromName.Size = New System.Drawing.Size(255, 20)
        Me.txtFromName.TabIndex = 144
        Me.txtFromName.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(9, 76)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 15)
        Me.Label8.TabIndex = 143
        Me.Label8.Text = "Email Password"
        '
        'txtEmailPassword
        '
        Me.txtEmailPassword.Location = New System.Drawing.Point(105, 74)
        Me.txtEmailPassword.Name = "txtEmailPassword"
        Me.txtEmailPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtEmailPassword.Size = New System.Drawing.Size(255, 20)
        Me.txtEmailPassword.TabIndex = 142
        Me.txtEmailPassword.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(9, 135)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 15)
        Me.Label6.TabIndex = 139
        Me.Label6.Text = "Server Port"
        '
        'txtServerPort
        '
        Me.txtServerPort.Location = New System.Drawing.Point(105, 133)
        Me.txtServerPort.Name = "txtServerPort"
        Me.txtServerPort.Size = New System.Drawing.Size(255, 20)
        Me.txtServerPort.TabIndex = 138
        Me.txtServerPort.TabStop = False
        Me.txtServerPort.Text = "25"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(9, 105)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 15)
        Me.Label5.TabIndex = 137
        Me.Label5.Text = "Server Host"
        '
        'txtServerHost
        '
        Me.txtServerHost.Location = New System.Drawing.Point(105, 103)
        Me.txtServerHost.Name = "txtServerHost"
        Me.txtServerHost.Size = New System.Drawing.Size(255, 20)
        Me.txtServerHost.TabIndex = 136
        Me.txtServerHost.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 15)
        Me.Label1.TabIndex = 135
        Me.Label1.Text = "From Email"
        '
        'txtFrom
        '
        Me.txtFrom.Location = New System.Drawing.Point(105, 45)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(255, 20)
        Me.txtFrom.TabIndex = 134
        Me.txtFrom.TabStop = False
        '
        'SendStatus
        '
        Me.SendStatus.BackColor = System.Drawing.Color.Transparent
        Me.SendStatus.Controls.Add(Me.btnTestConnection)
        Me.SendStatus.Controls.Add(Me.lstStatus)
        Me.SendStatus.Location = New System.Drawing.Point(4, 22)
        Me.SendStatus.Name = "SendStatus"
        Me.SendStatus.Padding = New System.Windows.Forms.Padding(3)
        Me.SendStatus.Size = New System.Drawing.Size(479, 335)
        Me.SendStatus.TabIndex = 1
        Me.SendStatus.Text = "Send Status"
        Me.SendStatus.UseVisualStyleBackColor = True
        '
        'btnTestConnection
        '
        Me.btnTestConnection.Location = New System.Drawing.Point(3, 298)
        Me.btnTestConnection.Name = "btnTestConnection"
        Me.btnTestConnection.Size = New System.Drawing.Size(116, 31)
        Me.btnTestConnection.TabIndex = 141
        Me.btnTestConnection.Text = "Test Connection"
        Me.btnTestConnection.UseVisualStyleBackColor = True
        '
        'lstStatus
        '
        Me.lstStatus.FormattingEnabled = True
        Me.lstStatus.Location = New System.Drawing.Point(3, 6)
        Me.lstStatus.Name = "lstStatus"
        Me.lstStatus.Size = New System.Drawing.Size(470, 264)
        Me.lstStatus.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(496, 25)
        Me.ToolStrip1.TabIndex = 144
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripButton1.Text = "Font"
        '
        'btnSendEmail
        '
        Me.btnSendEmail.Location = New System.Drawing.Point(336, 10)
        Me.btnSendEmail.Name = "btnSendEmail"
        Me.btnSendEmail.Size = New System.Drawing.Size(75, 31)
        Me.btnSendEmail.TabIndex = 145
        Me.btnSendEmail.Text = "Next"
        Me.btnSendEmail.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnCancel)
        Me.Panel2.Controls.Add(Me.btnSendEmail)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 393)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(496, 47)
        Me.Panel2.TabIndex = 145
        '
        'frmSendEmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(496, 440)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSendEmail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Send Email"
        Me.TabControl1.ResumeLayout(False)
        Me.EmailBody.ResumeLayout(False)
        Me.EmailBody.PerformLayout()
        Me.EmailSettings.ResumeLayout(False)
        Me.EmailSettings.PerformLayout()
        Me.SendStatus.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents EmailBody As System.Windows.Forms.TabPage
    Friend WithEvents SendStatus As System.Windows.Forms.TabPage
    Friend WithEvents lstStatus As System.Windows.Forms.ListBox
    Friend WithEvents EmailSettings As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtServerPort As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtServerHost As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtEmailPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtFromName As System.Windows.Forms.TextBox
    Friend WithEvents btnTestConnection As System.Windows.Forms.Button
    Friend WithEvents chkRecepients As System.Windows.Forms.CheckedListBox
    Friend WithEvents lstMessage As System.Windows.Forms.ListBox
    Friend WithEvents chkAllRecepients As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableSSl As System.Windows.Forms.CheckBox
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents btnAddFiles As System.Windows.Forms.Button
    Friend WithEvents btnRemoveFiles As System.Windows.Forms.Button
    Friend WithEvents chklstFiles As System.Windows.Forms.CheckedListBox
    Friend WithEvents AddEmail As System.Windows.Forms.Button
    Friend WithEvents chkCheckAll As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents rtbSignature As System.Windows.Forms.RichTextBox
    Friend WithEvents btnSendEmail As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
End Class
