Imports System.IO

''' <summary>
''' Utilities: Send SMS and the SMS queue (sent by the main window's timer through the gateway
''' stand-in), Clean Database, Backup and Restore, and Update Database.
''' </summary>
Public Class UtilitiesTests

    ''' <summary>
    ''' The company database, and its connection as choosing the company sets it, so that data can
    ''' be entered before the login.
    ''' </summary>
    Private Sub Database()
        Start.Database()
        ModConnect.GetCompanySettings("company", 1, "companies.xml")
    End Sub

    ''' <summary>Runs a test with the SMS switch of prp_CustomSettings on, then off again.</summary>
    Private Sub WithSmsOn(test As Action)
        ' The switch is turned off in Finally, even when the test throws, so tests that expect it
        ' off still find it off.
        Start.Query("UPDATE prp_CustomSettings SET TaskStatus=1 WHERE Task='SendSMSNotification'")
        Try
            test()
        Finally
            Start.Query("UPDATE prp_CustomSettings SET TaskStatus=0 WHERE Task='SendSMSNotification'")
        End Try
    End Sub

    Private Function GatewayLog() As String
        ' The gateway writes each message it is sent to the file this variable names. Without that
        ' file, or with no variable set, the result is "", and searches in it find nothing.
        Dim log = Environment.GetEnvironmentVariable("SMS_GATEWAY_LOG")
        Return If(File.Exists(log), File.ReadAllText(log), "")
    End Function

    <Fact>
    Public Sub SendSmsQueuesOneMessagePerEmployeeOfTheJobTitle()
        Database()
        ' A new job post keeps the recipients to exactly the two employees added here.
        Start.Query("INSERT INTO prp_JobPosts (JobPostName, AdminUnit) VALUES ('SMS Courier', 1)")
        Dim post = CInt(Start.Query("SELECT JobPostID FROM prp_JobPosts WHERE JobPostName='SMS Courier'").Rows(0)(0))
        ' The first mobile number is typed with spaces, which the queued destination must not
        ' keep.
        Start.Query("INSERT INTO prp_employees (EmployeeNo, FirstName, MiddleName, LastName, Mobile, Job_Title) VALUES ('SMS1', 'wanjiru', 'akinyi', 'otieno', '0711 222 333', @p0)", post)
        Start.Query("INSERT INTO prp_employees (EmployeeNo, FirstName, MiddleName, LastName, Mobile, Job_Title) VALUES ('SMS2', 'kamau', 'peter', 'njoroge', '0722333444', @p0)", post)
        Dim names As New List(Of String), statuses As New List(Of String), template = ""
        WithSmsOn(Sub()
                      Ui.Do(Sub()
                                Start.Login()
                                Forms.MDIPayRoll.tsbSMS.PerformClick()
                                Forms.MDIPayRoll.Close()
                            End Sub,
                            dialog:=Sub(f)
                                        Dim sms = DirectCast(f, frmSendSMS)
                                        ' Choosing the job post fills the recipient grid with that
                                        ' post's employees.
                                        sms.cboSearchValue.SelectedValue = post
                                        ' Read before Start, which replaces the {CONTACTNAMES}
                                        ' placeholder for each recipient in what it queues.
                                        template = sms.txtMessage.Text
                                        sms.btnStart.PerformClick()
                                        ' Start works in the background with its button disabled.
                                        ' WaitUntil pumps messages until the button is enabled
                                        ' again, which lets the grid's status cells fill.
                                        Ui.WaitUntil(Function() sms.btnStart.Enabled)
                                        For Each row As DataGridViewRow In sms.dgvRecepients.Rows
                                            names.Add(CStr(row.Cells("ContactName").Value))
                                            statuses.Add(CStr(row.Cells("status").Value))
                                        Next
                                        sms.btnClose.PerformClick()
                                    End Sub)
                  End Sub)
        ' Cleanup runs before the assertions, so a failed assertion still leaves no test employees
        ' or post behind.
        Start.Query("DELETE FROM prp_employees WHERE Job_Title=@p0; DELETE FROM prp_JobPosts WHERE JobPostID=@p0", post)
        Assert.Equal("Dear {CONTACTNAMES}, your payslip for this month is ready. Thank you.", template)
        ' Names are given last, first, middle, each word capitalised, although they were stored in
        ' lower case.
        Assert.Equal({"Otieno Wanjiru Akinyi", "Njoroge Kamau Peter"}, names)
        Assert.Equal({"Added to Message Queue", "Added to Message Queue"}, statuses)
        Dim queued = Start.Query("SELECT smsDest, smsContent FROM prp_bulksms WHERE ContactName LIKE '% Kamau %' OR ContactName LIKE '% Wanjiru %' ORDER BY smsid")
        Assert.Equal(2, queued.Rows.Count)
        ' The spaces are gone from the destination, and the second row's text has the placeholder
        ' replaced by that employee's full name.
        Assert.Equal("0711222333", queued.Rows(0)("smsDest"))
        Assert.Equal("Dear Njoroge Kamau Peter, your payslip for this month is ready. Thank you.", queued.Rows(1)("smsContent"))
    End Sub

    <Fact>
    Public Sub SendSmsIsRefusedWhileTheSettingIsOff()
        Database()
        Ui.Do(Sub()
                  Start.Login()
                  Forms.MDIPayRoll.tsbSMS.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub,
              dialog:=Sub(f)
                          DirectCast(f, frmSendSMS).btnStart.PerformClick()
                          DirectCast(f, frmSendSMS).btnClose.PerformClick()
                      End Sub)
        Assert.Equal({"SMS Module not Activated"}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub TheTimerSendsQueuedMessagesToTheGatewayButNotAShortNumber()
        Database()
        ' Ticks make the text unique to this run, so gateway lines and queue rows from earlier
        ' runs cannot match it.
        Dim text = "Queue test " & Date.Now.Ticks
        ModSMS.AddMessagesToBeSent("", 1, text, "0733444555", "", "0", "Queue Tester", "0")
        ' A five-digit destination, which the assertions expect to stay Pending and never reach
        ' the gateway.
        ModSMS.AddMessagesToBeSent("", 1, text & " short", "12345", "", "0", "Short Number", "0")
        Dim seen As New List(Of String)
        WithSmsOn(Sub()
                      Ui.Do(Sub()
                                Start.Login()
                                Forms.MDIPayRoll.tsbSMSQueue.PerformClick()
                                ' Waits up to 30 seconds, pumping messages so the main window's
                                ' timer can send, until the gateway log shows the message.
                                Ui.WaitUntil(Function() GatewayLog().Contains(text), 30)
                                Forms.MDIPayRoll.SMSQueueToolStripMenuItem.PerformClick()
                                Forms.MDIPayRoll.Close()
                            End Sub,
                            dialog:=Sub(f)
                                        Dim queue = DirectCast(f, frmScheduledSMS)
                                        For Each row As DataGridViewRow In queue.dgvSMS.Rows
                                            If CStr(row.Cells("smsContent").Value).StartsWith(text) Then seen.Add(row.Cells("smsDest").Value & " " & row.Cells("SmsStatus").Value)
                                        Next
                                        queue.btncancel.PerformClick()
                                    End Sub)
                  End Sub)
        ' Each message appears twice, so the queue dialog was shown twice. Both are pending at
        ' first, and after the wait only the valid number is Sent.
        Assert.Equal({"12345 Pending", "0733444555 Pending", "12345 Pending", "0733444555 Sent"}, seen)
        ' The leading 0 of the number is replaced by 254, so 0733444555 becomes 254733444555. Each
        ' gateway line holds the number, the sender and the text, separated by tabs and ended by a
        ' line feed.
        Assert.Contains("254733444555" & vbTab & "YOUR_SENDER_ID" & vbTab & text & vbLf, GatewayLog())
        Assert.DoesNotContain(text & " short", GatewayLog())
        Assert.Equal("Message Sent", Start.Query("SELECT Responsemsg FROM prp_bulksms WHERE smsContent=@p0", text).Rows(0)(0))
    End Sub

    <Fact>
    Public Sub CleanDatabaseEmptiesTheTickedTablesOnlyWhenConfirmed()
        Database()
        ModSMS.AddMessagesToBeSent("", 1, "Clean test", "0700000001", "", "0", "Clean Tester", "0")
        Start.Query("INSERT INTO prp_ActivityLog (ActivityLog) VALUES ('Clean test')")
        Dim tables As New List(Of String)
        ' The confirmation's answer is passed to Do, so the same steps run once refused and once
        ' accepted.
        Dim clean = Sub(answer As MsgBoxResult)
                        Ui.Do(Sub()
                                  Start.Login()
                                  Forms.MDIPayRoll.CleanDatabaseToolStripMenuItem.PerformClick()
                                  Forms.MDIPayRoll.Close()
                              End Sub, answer,
                              dialog:=Sub(f)
                                          Dim form = DirectCast(f, frmCleanDatabase)
                                          tables.Clear()
                                          For Each row As DataGridViewRow In form.dgvCleanTables.Rows
                                              tables.Add(CStr(row.Cells(1).Value))
                                              ' Column 0 holds the table, column 1 the name shown
                                              ' to the user and column 2 the tick. Only
                                              ' prp_bulksms is ticked.
                                              row.Cells(2).Value = (CStr(row.Cells(0).Value) = "prp_bulksms")
                                          Next
                                          form.btnCleanDatabase.PerformClick()
                                          form.Close()
                                      End Sub)
                    End Sub
        ' Answered No, the queued row must survive, and only the question is recorded.
        clean(MsgBoxResult.No)
        Assert.Equal({"Are You Sure You want to clean the Database?"}, Ui.Messages)
        Assert.Contains("SMS queue", tables)
        Assert.Equal(1, Start.Query("SELECT smsid FROM prp_bulksms WHERE smsContent='Clean test'").Rows.Count)
        clean(MsgBoxResult.Yes)
        Assert.Equal({"Are You Sure You want to clean the Database?", "Database Cleaned Successfully"}, Ui.Messages)
        Assert.Equal(0, Start.Query("SELECT smsid FROM prp_bulksms WHERE smsContent='Clean test'").Rows.Count)
        ' The activity log was not ticked, so its row survives the clean.
        Assert.Equal(1, Start.Query("SELECT * FROM prp_ActivityLog WHERE ActivityLog='Clean test'").Rows.Count)
    End Sub

    ''' <summary>
    ''' Logs in and clicks Backup And Restore: the main window closes and the backup form opens.
    ''' Connects to the listed server with Windows (0) or SQL Server (1) authentication.
    ''' </summary>
    Private Function OpenBackupAndConnect(auth As Integer) As frmBackandRestore
        Start.Login()
        Forms.MDIPayRoll.tsbBackupRestore.PerformClick()
        Dim form = Forms.frmBackandRestore
        ' Opening backup and restore closes the main window, so there is none left to close
        ' afterwards.
        Assert.False(Forms.MDIPayRoll.Visible)
        Assert.True(form.Visible)
        Assert.Contains(Environment.MachineName, form.cboServerName.Items.Cast(Of String))
        form.cboServerName.Text = Environment.MachineName
        ' Index 0 selects Windows authentication and index 1 SQL Server authentication.
        form.cboAuth.SelectedIndex = auth
        form.txtUserName.Text = "sa"
        form.txtPassword.Text = "backup"
        form.btnConnect.PerformClick()
        ' The tabs are enabled only after a successful connection.
        Assert.True(form.TabControl1.Enabled)
        Return form
    End Function

    ''' <summary>Restore: Browse picks the file (the dialog's OK), then Restore runs its worker.</summary>
    Private Function Restore(form As frmBackandRestore, file As String) As String
        form.TabControl1.SelectedTab = form.TabPage2
        form.cboRestoreToDatabase.Text = "IxdeNor"
        ' Called from within steps already on the forms thread, this Do runs at once with its own
        ' dialog step, and the outer run's dialog and answer come back after it.
        Ui.Do(Sub() form.btnBrowseFile.PerformClick(),
              dialog:=Sub(f)
                          form.OpenFileDialog1.FileName = file
                          f.DialogResult = DialogResult.OK
                      End Sub)
        form.btnRestoreDB.PerformClick()
        ' The restore runs on a BackgroundWorker, so the messages are pumped until it finishes and
        ' its log is complete.
        Ui.WaitUntil(Function() Not form.bwRestore.IsBusy)
        Return form.rtbLog.Text
    End Function

    <Fact>
    Public Sub BackupAndRestoreBringsBackTheDataOfTheBackup()
        Database()
        Start.Query("INSERT INTO prp_smsTemplates (TemplateTitle, msgBody) VALUES ('Backed up', 'Backed up')")
        Dim log = ""
        Ui.Do(Sub()
                  Dim form = OpenBackupAndConnect(0)
                  Assert.Contains("IxdeNor", form.cboDatabaseName.Items.Cast(Of String))
                  form.cboDatabaseName.Text = "IxdeNor"
                  form.btnBackup.PerformClick()
                  Ui.WaitUntil(Function() Not form.bwBackup.IsBusy)
                  log = form.rtbLog.Text
                  ' Added after the backup, so a working restore must remove it again.
                  Start.Query("INSERT INTO prp_smsTemplates (TemplateTitle, msgBody) VALUES ('After backup', 'After backup')")
                  ' The file the log names is on the server's disk: the stand-in's data folder.
                  Dim backup = log.Substring(log.IndexOf("C:\"))
                  ' The path from the log's first "C:\" to its end becomes folders under the data
                  ' folder. For example, "C:\X\a.bak" loses its colon, splits on backslashes into
                  ' C, X and a.bak, and is combined under IXDENOR_DATA.
                  Dim file = Path.Combine({Environment.GetEnvironmentVariable("IXDENOR_DATA")}.Concat(backup.Replace(":", "").Split("\"c)).ToArray())
                  log &= vbLf & Restore(form, file)
                  form.Close()
              End Sub)
        Assert.Contains("Database backup completed successfully", log)
        Assert.EndsWith("Database Restore Completed Successfully", log)
        Assert.Equal(1, Start.Query("SELECT * FROM prp_smsTemplates WHERE TemplateTitle='Backed up'").Rows.Count)
        Assert.Equal(0, Start.Query("SELECT * FROM prp_smsTemplates WHERE TemplateTitle='After backup'").Rows.Count)
    End Sub

    <Fact>
    Public Sub ARestoreFromAMissingFileFailsAndKeepsTheDatabase()
        Database()
        Start.Query("INSERT INTO prp_smsTemplates (TemplateTitle, msgBody) VALUES ('Kept', 'Kept')")
        Dim log = ""
        Ui.Do(Sub()
                  Dim form = OpenBackupAndConnect(1)
                  ' No backup exists at this path, so the restore must fail and leave the data in
                  ' place.
                  log = Restore(form, "C:\UpesiPay\Backup\missing.bak")
                  form.Close()
              End Sub)
        Assert.Contains("Cannot open backup device", log)
        Assert.EndsWith("Database Restore Completed with Errors", log)
        Assert.Equal(1, Start.Query("SELECT * FROM prp_smsTemplates WHERE TemplateTitle='Kept'").Rows.Count)
    End Sub

    ''' <summary>Ids of the running QueryExpress.exe stand-ins (run by mono).</summary>
    Private Function QueryToolProcesses() As List(Of Integer)
        ' Each numeric folder of /proc is a process id, and the command line tells which processes
        ' run QueryExpress.exe.
        Return Directory.GetDirectories("/proc").Select(Function(d) Path.GetFileName(d)).Where(Function(n) n.All(AddressOf Char.IsDigit)).
            Where(Function(n)
                      Try
                          Return File.ReadAllText("/proc/" & n & "/cmdline").Contains("QueryExpress.exe")
                      Catch
                          ' A process that exits between listing and reading makes the read fail,
                          ' and it is then skipped.
                          Return False
                      End Try
                  End Function).Select(Function(n) CInt(n)).ToList()
    End Function

    <Fact>
    Public Sub UpdateDatabaseListsObjectsRunsAScriptAndStartsTheQueryTool()
        Database()
        Dim table = "", definition = "", columns = "", func = ""
        ' Taken before the run, so only the process the update starts is counted afterwards.
        Dim queryTools = QueryToolProcesses()
        Dim password = ""
        Ui.Do(Sub()
                  Start.Login()
                  Forms.MDIPayRoll.UpdateDatabaseToolStripMenuItem.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub, MsgBoxResult.Yes,
              dialog:=Sub(f)
                          Dim form = TryCast(f, frmSystemUpdates)
                          ' A form that is not frmSystemUpdates is the password prompt of Update,
                          ' answered with whatever password the step set last.
                          If form Is Nothing Then
                              ' The password prompt of Update.
                              f.Controls.OfType(Of TextBox).First().Text = password
                              f.DialogResult = DialogResult.OK
                              Return
                          End If
                          ' Each selection shows the chosen object in rtbUpdates: the procedure's
                          ' definition, the table's columns, then the function. Each is read
                          ' before the next selection replaces it.
                          form.cboProcedures.SelectedIndex = form.cboProcedures.FindString("GetCompanyDetails")
                          definition = form.rtbUpdates.Text
                          form.cboTables.SelectedIndex = form.cboTables.FindString("prp_smsTemplates")
                          columns = form.rtbUpdates.Text
                          table = form.cboTables.Text
                          form.cboFunctions.SelectedIndex = form.cboFunctions.FindString("ProperCase")
                          func = form.rtbUpdates.Text
                          form.rtbUpdates.Text = "INSERT INTO prp_smsTemplates (TemplateTitle, msgBody) VALUES ('Scripted', 'Scripted')"
                          form.btnSave.PerformClick()
                          ' Update is pressed twice, first with a wrong password and then with the
                          ' right one. The expected messages hold one confirmation, one success
                          ' and one refusal, and a single inserted row.
                          password = "wrong"
                          form.btnUpdate.PerformClick()
                          password = "<admin-password>"
                          form.btnUpdate.PerformClick()
                          form.btnClose.PerformClick()
                      End Sub)
        ' The table combo's text carries today's date in the form dd MMM yyyy, formatted with the
        ' invariant culture.
        Assert.Equal("prp_smsTemplates - " & Date.Today.ToString("dd MMM yyyy", Globalization.CultureInfo.InvariantCulture), table)
        Assert.Contains("CREATE PROCEDURE", definition.ToUpper())
        Assert.Contains("GetCompanyDetails", definition)
        Assert.Contains("TemplateTitle - nvarchar", columns)
        Assert.Contains("FUNCTION", func.ToUpper())
        Dim started = QueryToolProcesses().Except(queryTools).ToList()
        ' Exactly one query tool must have been started by the update, and it is killed so it does
        ' not outlive the test.
        Assert.Single(started)
        Process.GetProcessById(started(0)).Kill()
        Assert.Equal({"Are you sure you want to Update the System?", "The System was Updated Successfully", "Wrong Password"}, Ui.Messages)
        Assert.Equal(1, Start.Query("SELECT * FROM prp_smsTemplates WHERE TemplateTitle='Scripted'").Rows.Count)
    End Sub

End Class
