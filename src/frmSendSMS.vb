Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Data.SqlClient
Imports System.Net
Imports System.IO
Imports System.Web
Imports System.Text

Public Class frmSendSMS
    Dim RowIndex As Integer = 0
    Dim msg As String = ""
    Private Sub frmSendSMS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The worker reads grid cells and txtMessage from a background thread; with this off,
        ' WinForms does not throw for those cross-thread accesses.
        Control.CheckForIllegalCrossThreadCalls = False
        ' While IsLoading is true, cboSearchValue_SelectedIndexChanged does nothing, so filling
        ' the combo does not reload the grid for every item added.
        ModConnect.IsLoading = True

        ''Initiatlize Controls with Initial Values
        txtSenderID.Text = "SENDERID"
        txtUsername.Text = "YOUR_USERNAME"
        txtPassword.Text = "YOUR_PASSWORD"
        txtHostName.Text = "http://smsgateway.mspace.co.ke/sms/websms.jsp?"


        ListJobPostsPrint(cboSearchValue, 1)
        cboSearchValue.SelectedValue = 0
        rtbFields.Text = MemberFields
        ModConnect.IsLoading = False
        ' Setting the same value again may not raise SelectedIndexChanged, so the handler is also
        ' called directly below to load the grid once.
        cboSearchValue.SelectedValue = 0
        cboSearchValue_SelectedIndexChanged(sender, e)
        Call SMSTemplateDetails1(1, txtMessage)

        ' The settings tab is only taken off the TabControl; its text boxes keep the values set
        ' above and are still read by Main2.
        If Me.TabControl1.TabPages.ContainsKey("TabPage2") Then
            Me.TabControl1.TabPages.Remove(Me.TabControl1.TabPages("TabPage2"))
        End If

    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click

    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        dgvRecepients.Cursor = Cursors.WaitCursor

        For Each row As DataGridViewRow In dgvRecepients.Rows

            ' Cells(0) is the hidden ID column, first in the designer's column order. Reordering
            ' columns by drag changes only DisplayIndex, so this index stays the ID. Rows with an
            ' empty ID are skipped and report no progress.
            If Not String.IsNullOrEmpty(row.Cells(0).Value) Then

                ' Cancellation is checked only between rows, so a row already queued stays queued.
                If (Me.BackgroundWorker1.CancellationPending) Then
                    Exit For
                End If

                ' An unticked cell, or one never set (Nothing), counts as False and the row gets
                ' "Not Sent".
                If row.Cells("ToSend").Value = True Then

                    ''Prepare Message to Send 

                    SMSMemberDetails(row.Cells("ID").Value)
                    ' The template is reloaded from txtMessage for every row so that the previous
                    ' recipient's name does not carry over.
                    smsTemplate = txtMessage.Text

                    ' Every occurrence of the placeholder is replaced, so a template that uses it
                    ' twice gets the name twice.
                    smsTemplate = smsTemplate.Replace(ContactNamesField, row.Cells("ContactName").Value)

                    Dim mob As String = row.Cells("Mobile").Value
                    ' Only spaces are removed, e.g. "0712 345 678" becomes "0712345678"; dashes
                    ' and other characters are kept.
                    mob = mob.Replace(" ", "")

                    '' send Message details to the outbox unless there is a better way of doing it
                    AddMessagesToBeSent("", 1, smsTemplate, mob, "", "0", row.Cells("ContactName").Value, row.Cells("ID").Value)
                    msg = "Added to Message Queue"
                Else
                    msg = "Not Sent"

                End If

                ' The row index is passed as the progress value and the row's status as the UserState.
                ' ProgressBar1.Maximum is RowCount - 1, so with 5 rows the last index, 4, fills
                ' the bar.
                Me.BackgroundWorker1.ReportProgress(row.Index, msg)
                Threading.Thread.Sleep(1)
            End If
        Next
    End Sub

    Public Sub SendSMS2()
        Dim mainUri As String
        Dim message As String = ""
        Dim recipients As String = ""
        Dim sender As String
        Dim username As String
        Dim password As String
        Dim req As HttpWebRequest
        Dim res As HttpWebResponse = Nothing

        Try
            mainUri = "http://127.0.0.1:9501"
            sender = "06201234567"
            username = "admin"
            password = "YOUR_PASSWORD"
            req = HttpWebRequest.Create(mainUri & "/api?" _
                    & "action=sendmessage" _
                    & "&username=" & HttpUtility.UrlEncode(username) _
                    & "&password=" & HttpUtility.UrlEncode(password) _
                    & "&recipient=" & HttpUtility.UrlEncode(recipients) _
                    & "&messagetype=SMS:TEXT" _
                    & "&messagedata=" & HttpUtility.UrlEncode(message) _
                    & "&originator=" & HttpUtility.UrlEncode(sender) _
                    & "&serviceprovider=GSMModem1" _
                    & "&responseformat=html")

            ' Any exception from creating the request or reading the response is caught below and
            ' its message is shown.
            res = req.GetResponse()
            MessageBox.Show("Response: " & res.StatusDescription)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If res IsNot Nothing Then res.Close()
        End Try
    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ProgressBar1.Value = e.ProgressPercentage
        ' ProgressPercentage is the row index and UserState the row's status from DoWork. The column
        ' lookup by name is case-insensitive, so "Status" finds the column named "status".
        dgvRecepients.Rows(e.ProgressPercentage).Cells("Status").Value = e.UserState
    End Sub


    ''' <summary>
    ''' This runs after normal completion, after cancellation, and after an exception in DoWork, so
    ''' Start is always re-enabled here.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        btnStart.Enabled = True
        btnCancel.Enabled = False
        msg = ""
        dgvRecepients.Cursor = Cursors.Default
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' CancelAsync only sets CancellationPending; the loop stops before its next row.
        BackgroundWorker1.CancelAsync()
        BackgroundWorker1.Dispose()
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click


        ' Nothing is queued unless SendSMSNotification is true.
        If SendSMSNotification Then
            msg = ""
            ' With an empty grid no worker starts and the buttons stay as they are.
            If dgvRecepients.RowCount > 0 Then
                ' RunWorkerAsync throws if the worker is already busy, so Start stays disabled
                ' until RunWorkerCompleted.
                btnStart.Enabled = False
                btnCancel.Enabled = True
                ProgressBar1.Value = 0
                ' The bar counts row indexes, not percent; with a single row Maximum is 0.
                ProgressBar1.Maximum = dgvRecepients.RowCount - 1

                Dim param As New Integer
                param = 1
                BackgroundWorker1.RunWorkerAsync(param)
            End If
        Else
            MsgBox("SMS Module not Activated", vbCritical, "SMS Module")

        End If

    End Sub

    Public Sub LoadRecepients()
        dgvRecepients.Rows.Clear()

        ''Populate our DataGridView 
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing

        cmd.CommandText = "SELECT Id, Mobile, dbo.ProperCase(LastName) as LastName,dbo.ProperCase(FirstName) as FirstName,dbo.ProperCase(MiddleName) as MiddleName,Mobile from [dbo].[prp_employees]"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()


        Try
        ''create a new instance of our datareader and execute a filling command
        dr = cmd.ExecuteReader()

        ''check if our code retrieved any data
        If dr.HasRows Then
            ''since we have data, loop through and fill our datagridview with the fetched fields
            While dr.Read

                ''add one row on each iteration in our datagridview
                Dim rowsCount As Integer = dgvRecepients.Rows.Add()

                ''assign values found in our returned data table to respective columns of the datagridview
                dgvRecepients.Rows(rowsCount).Cells("ID").Value = dr("Id").ToString
                ' The name is built as last, first and middle. A null MiddleName becomes "", which
                ' leaves a trailing space.
                dgvRecepients.Rows(rowsCount).Cells("ContactName").Value = dr("LastName").ToString + " " +
                                                                           dr("FirstName").ToString + " " +
                                                                           dr("MiddleName").ToString()
                dgvRecepients.Rows(rowsCount).Cells("Mobile").Value = dr("Mobile").ToString

            End While
            ''close our SqlConnection so that we dnt exhaust system memory
            Conn().Close()
        End If
        Finally
            If dr IsNot Nothing Then dr.Close()
            cmd.Connection.Close()
        End Try

    End Sub
    Private Sub txtSenderID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub txtSenderID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not String.IsNullOrEmpty(txtSenderID.Text) Then
            ' The sender ID is cut to 11 characters. Setting Text moves the caret to the start, so
            ' it is placed back at the end.
            If Len(txtSenderID.Text) > 11 Then
                txtSenderID.Text = txtSenderID.Text.Substring(0, 11)
                txtSenderID.Select(txtSenderID.Text.Length, 0)
            End If

        End If
    End Sub

    Private Sub txtMessage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not String.IsNullOrEmpty(txtMessage.Text) Then
            ' The limit applies to the template before names are filled in. A name longer than the
            ' placeholder can push the sent text past 160 characters.
            If Len(txtMessage.Text) > 160 Then
                txtMessage.Text = txtMessage.Text.Substring(0, 160)
                txtMessage.Select(txtMessage.Text.Length, 0)
            End If

        End If
    End Sub
    Public Sub Main()

        Dim request As WebRequest = WebRequest.Create("http://www.contoso.com/PostAccepter.aspx ")
        request.Method = "POST"
        Dim postData As String = "This is a test that posts this string to a Web server."
        Dim byteArray As Byte() = Encoding.UTF8.GetBytes(postData)
        request.ContentType = "application/x-www-form-urlencoded"
        request.ContentLength = byteArray.Length
        Dim dataStream As Stream = request.GetRequestStream()
        dataStream.Write(byteArray, 0, byteArray.Length)
        dataStream.Close()
        Dim response As WebResponse = request.GetResponse()
        msg = CType(response, HttpWebResponse).StatusDescription


        dataStream = response.GetResponseStream()
        Dim reader As New StreamReader(dataStream)
        Dim responseFromServer As String = reader.ReadToEnd()
        RichTextBox1.Text = msg + vbCr + vbLf + responseFromServer
        reader.Close()
        dataStream.Close()
        response.Close()
    End Sub
    Public Sub Main2()
        Dim request As WebRequest
        Dim response As WebResponse
        Dim reader As StreamReader
        Dim address As String
        Dim data As StringBuilder
        Dim byteData() As Byte
        Dim postStream As Stream
        Dim end_msg, page As String

        Dim p As String

        data = New StringBuilder()
        data.Append("uname=" + HttpUtility.UrlEncode(txtUsername.Text))
        data.Append("&passwd=" + HttpUtility.UrlEncode(txtPassword.Text))
        data.Append("&dest=" + HttpUtility.UrlEncode("254700000000"))
        data.Append("&source=" + HttpUtility.UrlEncode(txtSenderID.Text))
        data.Append("&msg=" + HttpUtility.UrlEncode(txtMessage.Text))

        p = data.ToString()


        Try

            ' Create a request using a URL that can receive a post. 
            request = WebRequest.Create(txtHostName.Text)
            ' Set the Method property of the request to POST.
            request.Method = "POST"
            ' Create POST data and convert it to a byte array.
            Dim postData As String = p
            ' ContentLength must be the UTF-8 byte count, not the string length; these differ when
            ' the text has non-ASCII characters.
            byteData = UTF8Encoding.UTF8.GetBytes(postData)
            ' Set the ContentType property of the WebRequest.
            request.ContentType = "application/x-www-form-urlencoded"
            ' Set the ContentLength property of the WebRequest.
            request.ContentLength = byteData.Length
            ' Get the request stream.
            postStream = request.GetRequestStream()
            ' Write the data to the request stream.
            postStream.Write(byteData, 0, byteData.Length)
            ' Close the Stream object.
            postStream.Close()
            ' Get the response.
            response = request.GetResponse()
            msg = CType(response, HttpWebResponse).StatusDescription

            ' Get the stream containing content returned by the server.
            postStream = response.GetResponseStream()
            ' Open the stream using a StreamReader for easy access.
            reader = New StreamReader(postStream)
            ' Read the content.
            end_msg = reader.ReadToEnd()
            RichTextBox1.Text = msg + vbCr + vbLf + end_msg

            ' Clean up the streams.
            reader.Close()
            postStream.Close()
            response.Close()


        Catch ex As Exception
            RichTextBox1.Text = ex.Message + vbCr + vbLf + txtHostName.Text + p
        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Unticking chkAll runs its handler, which re-enables cboSearchValue.
        chkAll.Checked = False
        Me.Close()

    End Sub


    Private Sub chkAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        If chkAll.Checked = True Then
            cboSearchValue.Enabled = False

        Else
            cboSearchValue.Enabled = True

        End If
    End Sub

    Private Sub cboSearchValue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSearchValue.SelectedIndexChanged
        If Not IsLoading Then
            LoadCommunityRecepients(CInt(cboSearchValue.SelectedValue))
            ' Setting CheckState raises CheckedChanged only when the state actually changes. The
            ' direct CheckAll call also ticks the rows when the box was already checked.
            chkCheckAll.CheckState = CheckState.Checked
            CheckAll(True)
        End If
    End Sub
    Public Sub LoadCommunityRecepients(ByVal CommunityID As Integer)
        Dim SQL As String
        dgvRecepients.Rows.Clear()

        ''Populate our DataGridView 
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing

        SQL = "SELECT Id, Mobile, dbo.ProperCase(LastName) as LastName,dbo.ProperCase(FirstName) as FirstName,dbo.ProperCase(MiddleName) as MiddleName,Mobile from [dbo].[prp_employees] WHERE Job_Title=@JobTitle"
        ' A value above 0 filters by job title, while 0 or less lists every employee. @JobTitle is
        ' added in both cases; the unfiltered query does not refer to it.
        If cboSearchValue.SelectedValue > 0 Then
            SQL = "SELECT Id, Mobile, dbo.ProperCase(LastName) as LastName,dbo.ProperCase(FirstName) as FirstName,dbo.ProperCase(MiddleName) as MiddleName,Mobile from [dbo].[prp_employees] WHERE Job_Title=@JobTitle"
        Else
            SQL = "SELECT Id, Mobile, dbo.ProperCase(LastName) as LastName,dbo.ProperCase(FirstName) as FirstName,dbo.ProperCase(MiddleName) as MiddleName,Mobile from [dbo].[prp_employees]"
        End If

        cmd.CommandText = SQL
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@JobTitle", cboSearchValue.SelectedValue)

        Try
            ''create a new instance of our datareader and execute a filling command
            dr = cmd.ExecuteReader()
            ''check if our code retrieved any data
            If dr.HasRows Then
                ''since we have data, loop through and fill our datagridview with the fetched fields
                While dr.Read

                    ''add one row on each iteration in our datagridview
                    Dim rowsCount As Integer = dgvRecepients.Rows.Add()

                    ''assign values found in our returned data table to respective columns of the datagridview
                    dgvRecepients.Rows(rowsCount).Cells("ID").Value = dr("Id").ToString
                    dgvRecepients.Rows(rowsCount).Cells("ContactName").Value = dr("LastName").ToString + " " +
                                                                               dr("FirstName").ToString + " " +
                                                                               dr("MiddleName").ToString()
                    dgvRecepients.Rows(rowsCount).Cells("Mobile").Value = dr("Mobile").ToString

                End While
                ''close our SqlConnection so that we dnt exhaust system memory
                Conn().Close()
            End If

        Catch ex As Exception
            ' Any load error, including a SelectedValue that is not numeric, ends here after the
            ' grid has already been cleared.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Select a Job Post")

        Finally
            If dr IsNot Nothing Then dr.Close()
            cmd.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Every row is set, including rows with an empty ID that DoWork skips.
    ''' </summary>
    Public Sub CheckAll(RowStatus As Boolean)
        For Each row As DataGridViewRow In dgvRecepients.Rows
            row.Cells("ToSend").Value = RowStatus
        Next

    End Sub
    Private Sub chkCheckAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckAll.CheckedChanged
        If chkCheckAll.Checked = True Then
            CheckAll(True)
        Else
            CheckAll(False)
        End If
    End Sub
End Class
