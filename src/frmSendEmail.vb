' Drives an email form whose tabs hold the sender settings, the message and a status log.
' btnSendEmail_Click moves through the tabs by index. It runs CheckEmailSettings to require a
' password and a connection before enabling the final send. SendEmailandDisplay then builds one
' MailMessage and sends it to each checked recipient in turn, logging each result to lstStatus.
' txtFrom_TextChanged fills the SMTP host and port from the sender address and blanks the
' password, so the sender must be set before the password.
Imports System.Net
Imports System.Net.Mail
Imports System.Net.Mime
Imports System.Configuration.ConfigurationSettings
Imports System.Web.UI
Public Class frmSendEmail
    Private Sub frmSendEmail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim rtbox As New RichTextBox
        rtbox.Dock = DockStyle.Fill

        If chkRecepients.Items.Count < 1 Then
        End If
        If chkRecepients.Items.Count < 1 Then
        End If

        ' Sender details come from the company settings. The password is copied after txtFrom
        ' because changing txtFrom raises txtFrom_TextChanged, which would otherwise wipe the
        ' password just set.
        txtFromName.Text = CurrentCompanyName
        txtFrom.Text = frmCompany.txtFrom.Text
        txtEmailPassword.Text = frmCompany.txtEmailPassword.Text


    End Sub
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Runs the same checks as CheckEmailSettings but never touches btnSendEmail's enabled
        ' state.
        Dim i As Integer = 0, strMessage As String

        'check that we have basic requirements
        If String.IsNullOrEmpty(txtEmailPassword.Text) Then
            TabControl1.SelectedTab = EmailSettings
            txtEmailPassword.BackColor = Color.Orange
            txtEmailPassword.Focus()
            Exit Sub
        Else
            txtEmailPassword.BackColor = Color.White
        End If
        TabControl1.SelectedTab = SendStatus
        lstStatus.Items.Clear()
        lstStatus.Items.Add("Checking for an available Internet Connection...")
        ' i is only a flag here: 0 means no connection and ends the check, 1 means it continues.
        If CheckInternetConnection() = False Then
            strMessage = "No internet connection!"
            i = 0
        Else
            strMessage = "Internet connection detected!"
            i = 1
        End If
        If i = 0 Then
            lstStatus.Items.Add(strMessage)
            lstStatus.Items.Add("Make sure you are connected to the Internet")
            Exit Sub
        End If
        lstStatus.Items.Add(strMessage)
        lstStatus.Items.Add("Ready to Send your Email...")

    End Sub
    ''' <summary>
    ''' This sends one message to all checked recipients together, with SSL as ticked in chkEnableSSl, and also attaches
    ''' each path listed in lstMessage.
    ''' </summary>
    Public Sub SendEmail()

        Try

            Dim sm As New SmtpClient
            Dim msg As New MailMessage

            'add settings
            sm.Credentials = New System.Net.NetworkCredential(txtFrom.Text, txtEmailPassword.Text)
            ' CInt throws on an empty or non-numeric port; the Try below catches it and reports it
            ' like a send error.
            sm.Port = CInt(txtServerPort.Text)
            sm.EnableSsl = chkEnableSSl.Checked
            sm.Host = txtServerHost.Text


            msg = New MailMessage
            msg.From = New MailAddress(Me.txtFrom.Text, Me.txtFromName.Text)
            ' Every checked recipient goes into the same To list, so each one sees the others'
            ' addresses.
            For Each recepient As Object In chkRecepients.CheckedItems
                msg.To.Add(recepient.ToString)
            Next

            'add subject
            msg.Subject = Me.txtSubject.Text

            msg.IsBodyHtml = True
            msg.Body = "Message sample"
            If Not lstMessage.Items.Count = 0 Then
                'add attachments
                For i As Integer = 0 To lstMessage.Items.Count - 1
                    msg.Attachments.Add(New Net.Mail.Attachment(lstMessage.Items(i)))
                Next i
            End If


            ' Checked files from chklstFiles are attached too, alongside the lstMessage paths.
            For Each fileattachment As Object In chklstFiles.CheckedItems
                msg.Attachments.Add(New Net.Mail.Attachment(fileattachment.ToString))
            Next

            'send message
            sm.Send(msg)

            lstStatus.Items.Add("Email Sent Successfully to: ")
        Catch ex As Exception
            ' Each failure is shown twice, once in the status list and once in a message box.
            lstStatus.Items.Add("Error Sending Email :" + ex.ToString)
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

    End Sub
    Private Sub btnAddFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strphoto As String

        ' OpenFile's result is treated as no choice when empty, and nothing is added then.
        strphoto = OpenFile()
        If strphoto = "" Then Exit Sub
        PopulateFiles(strphoto)
        chkCheckAll.Checked = True


    End Sub
    Sub PopulateFiles(ByVal strFileNameAndPath As String)
        chklstFiles.Items.Add(strFileNameAndPath)

    End Sub

    Private Sub txtFrom_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFrom.TextChanged
        If txtFrom.Text <> "" Then
            Dim strEmail As String = txtFrom.Text
            ' Only checks that an at-sign and a dot are present, not their order or position.
            If strEmail.Contains("@") And strEmail.Contains(".") Then
                'valid email format
                txtServerHost.Enabled = True
                txtServerPort.Enabled = True
                txtEmailPassword.Enabled = True
                ' The password is cleared on every change to a usable address, so it must be
                ' re-entered after editing the sender.
                txtEmailPassword.Text = ""
                If strEmail.Contains("gmail.com") Then
                    'gmail
                    txtServerHost.Text = "smtp." & strEmail.Substring(strEmail.IndexOf("@"c) + 1)
                    txtServerPort.Text = 587

                Else
                    txtServerHost.Text = strEmail.Substring(strEmail.IndexOf("@"c) + 1)
                    txtServerPort.Text = 25

                End If

            Else
                'invalid mail format
                txtServerHost.Enabled = False
                txtServerPort.Enabled = False
                txtEmailPassword.Enabled = False
                txtServerHost.Text = ""
                txtServerPort.Text = ""
                txtEmailPassword.Text = ""
            End If
        Else
            ' An empty sender disables and blanks the server fields, just as an invalid one does.
            txtServerHost.Enabled = False
            txtServerPort.Enabled = False
            txtEmailPassword.Enabled = False
            txtServerHost.Text = ""
            txtServerPort.Text = ""
            txtEmailPassword.Text = ""
        End If
    End Sub

    Private Sub btnTestConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestConnection.Click
        ' Shares the send flow's check, so a failed connection test also disables btnSendEmail.
        Call CheckEmailSettings()

    End Sub
    Sub SendEmailandDisplay()
        Dim total As Integer = 0
        ' total counts only checked recipients and serves as the denominator in the progress
        ' lines.
        For Each recepient As Object In chkRecepients.CheckedItems
            total = total + 1
        Next
        Dim i As Integer = 0
        Dim sm As New SmtpClient
        Dim msg As New MailMessage

        'add settings
        sm.Credentials = New System.Net.NetworkCredential(txtFrom.Text, txtEmailPassword.Text)
        ' As in SendEmail, a non-numeric port makes CInt throw. Here that happens outside any Try,
        ' so nothing is sent.
        sm.Port = CInt(txtServerPort.Text)
        If chkEnableSSl.Checked Then
            sm.EnableSsl = True
        Else
            sm.EnableSsl = False
        End If

        sm.Host = txtServerHost.Text


        msg = New MailMessage
        msg.From = New MailAddress(Me.txtFrom.Text, Me.txtFromName.Text)

        'add subject
        msg.Subject = Me.txtSubject.Text


        msg.IsBodyHtml = True
        Dim StrAttach As String = ""
        If Not lstMessage.Items.Count = 0 Then
            'add attachments

            For i = 0 To lstMessage.Items.Count - 1
                msg.Attachments.Add(New Net.Mail.Attachment(lstMessage.Items(i)))
            Next

        End If

        ' Line feeds become HTML breaks because IsBodyHtml is set. For example, a body of
        ' "Hi\nThanks" becomes "Hi<br>Thanks", and each signature line break becomes a double
        ' break after a leading "<br><br>".
        Dim emailSignature As String = "<br><br>" & rtbSignature.Text.Replace(vbLf, "<br><br>")
        Dim emailBody As String = RichTextBox1.Text.Replace(vbLf, "<br>")

        msg.Body = emailBody & emailSignature
        'send message

        For Each fileattachment As Object In chklstFiles.CheckedItems
            msg.Attachments.Add(New Net.Mail.Attachment(fileattachment.ToString))
        Next
        Dim msghash As String

        ' The same message object is reused. To holds one address per send and is cleared after
        ' every item, so each checked recipient gets a separate copy.
        For index As Integer = 0 To chkRecepients.Items.Count - 1
            If chkRecepients.GetItemChecked(index) Then
                i = i + 1
                Dim mID As Integer
                mID = 2 'bulk msg
                msghash = getMd5Hash(msg.Body)
                msg.To.Add(chkRecepients.Items(index))
                lstStatus.Items.Add("Sending Message " & i & " of " & total)
                ' A failure is logged and the loop moves on to the next recipient. SaveSentEmails
                ' is called only after a send succeeds.
                Try
                    sm.Send(msg)
                    lstStatus.Items.Add("Email Sent Succeffully to: " & chkRecepients.Items(index))
                    Call SaveSentEmails(mID, msg.Subject, 1, msg.Subject)
                Catch ex As Exception
                    lstStatus.Items.Add("Error Sending Email to: " & chkRecepients.Items(index))
                    lstStatus.Items.Add("Error Description: " & ex.Message)
                End Try
            End If
            msg.To.Clear()

        Next
        ' Disposing the message also disposes its attachments, which releases the files they
        ' opened.
        msg.Dispose()
        sm.Dispose()

    End Sub

    Private Sub chkAllRecepients_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllRecepients.CheckedChanged
        Dim i As Integer

        ' Only items whose state differs from the master box are changed, so every item ends up
        ' matching it.
        If chkAllRecepients.Checked Then
            For i = 0 To chkRecepients.Items.Count - 1
                If Not chkRecepients.GetItemChecked(i) Then chkRecepients.SetItemChecked(i, True)
            Next
        Else
            For i = 0 To chkRecepients.Items.Count - 1
                If chkRecepients.GetItemChecked(i) Then chkRecepients.SetItemChecked(i, False)
            Next
        End If

    End Sub


    Private Sub txtServerHost_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtServerHost.TextChanged

    End Sub

    Private Sub txtEmailPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmailPassword.TextChanged
        ' Orange marks an empty password, the same colour CheckEmailSettings uses when it refuses
        ' to continue.
        If String.IsNullOrEmpty(txtEmailPassword.Text) Then
            txtEmailPassword.BackColor = Color.Orange

        Else
            txtEmailPassword.BackColor = Color.White

        End If

    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The current tab's first control is assumed to be a RichTextBox; the chosen font
            ' applies to its current selection.
            Dim RichTextBox As RichTextBox = TabControl1.SelectedTab.Controls(0)
            RichTextBox.SelectionFont = FontDialog1.Font
        End If
    End Sub

    Private Sub btnAddEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmAddEmail.ShowDialog()
    End Sub

    Private Sub Attachments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub AddEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddEmail.Click
        frmAddEmail.ShowDialog()

    End Sub

    Private Sub btnSendEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendEmail.Click
        ' Each click moves one step through the tabs: index 0 opens the settings and index 1
        ' validates them. Index 2 does the actual send.
        Select Case TabControl1.SelectedIndex
            Case 0 'send 
                TabControl1.SelectedTab = EmailSettings

            Case 1 'send
                ' The button is disabled up front. CheckEmailSettings re-enables it only when a
                ' connection is found; with an empty password it is re-enabled here instead.
                btnSendEmail.Enabled = False
                Call CheckEmailSettings()
                If String.IsNullOrEmpty(txtEmailPassword.Text) Then
                    btnSendEmail.Enabled = True
                Else
                    TabControl1.SelectedTab = SendStatus
                End If
            Case 2
                lstStatus.Items.Add("Sending your Email...")
                Call SendEmailandDisplay()
        End Select
    End Sub

    Sub CheckEmailSettings()

        Dim i As Integer = 0, strMessage As String
        'check that we have basic requirements
        If String.IsNullOrEmpty(txtEmailPassword.Text) Then
            TabControl1.SelectedTab = EmailSettings
            txtEmailPassword.BackColor = Color.Orange
            txtEmailPassword.Focus()
            Exit Sub
        Else
            txtEmailPassword.BackColor = Color.White
        End If
        TabControl1.SelectedTab = SendStatus
        ' The status list is cleared on each check, so it shows only the latest attempt.
        lstStatus.Items.Clear()
        lstStatus.Items.Add("Checking for an available Internet Connection...")
        If CheckInternetConnection() = False Then
            strMessage = "No internet connection!"
            i = 0
        Else
            strMessage = "Internet connection detected!"
            i = 1
        End If
        If i = 0 Then
            lstStatus.Items.Add(strMessage)
            lstStatus.Items.Add("Make sure you are connected to the Internet")
            ' With no connection the send button stays disabled until a later check succeeds.
            btnSendEmail.Enabled = False
            Exit Sub
        End If
        lstStatus.Items.Add(strMessage)
        lstStatus.Items.Add("Ready to Send your Email...")
        btnSendEmail.Enabled = True
    End Sub

    Private Sub btnAddFiles_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFiles.Click
        Dim strphoto As String

        strphoto = OpenFile()
        If strphoto = "" Then Exit Sub
        PopulateFiles(strphoto)
        ' Setting Checked to True raises CheckedChanged only if it was false before, which then
        ' ticks every listed file, including earlier unticked ones.
        chkCheckAll.Checked = True

    End Sub

    Private Sub chkCheckAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckAll.CheckedChanged
        Dim i As Integer
        If chkCheckAll.Checked Then

            ' Same rule as the recipient list: every file is set to match chkCheckAll, changing
            ' only those that differ.
            For i = 0 To chklstFiles.Items.Count - 1
                If Not chklstFiles.GetItemChecked(i) Then chklstFiles.SetItemChecked(i, True)
            Next
        Else

            For i = 0 To chklstFiles.Items.Count - 1
                If chklstFiles.GetItemChecked(i) Then chklstFiles.SetItemChecked(i, False)
            Next
        End If
    End Sub
End Class
