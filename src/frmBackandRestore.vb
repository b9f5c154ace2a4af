' Runs a Windows Forms screen that backs up and restores SQL Server databases. The server list is
' seeded by querying sysservers on the local default and SQLEXPRESS instances. The user chooses
' integrated or SQL login, and Connect builds the shared connection against master, then lists
' user databases and the files in the backup folder. Backup and restore each run on a
' BackgroundWorker whose DoWork reads the form's controls, sends T-SQL over the shared connection
' and posts text through ReportProgress. The progress handlers append that text to the log and
' step the bar, while the HasErrors flag set by the field checks gates connecting, backup and
' restore.
Imports System.Data.SqlClient
Imports System.IO
Imports System.IO.Path

Public Class frmBackandRestore
    ''' <summary>
    ''' Shared by ListServer, DBConnect, load_db_method and both workers; each caller opens it if
    ''' closed and closes it after its command.
    ''' </summary>
    Dim con As SqlConnection
    Dim cmd As SqlCommand
    ''' <summary>
    ''' Written by the two field-check helpers and read by the click handlers, so it reflects only
    ''' the most recently checked field.
    ''' </summary>
    Dim HasErrors As Boolean = False
    ''' <summary>
    ''' Counts log messages since the last reset; zero means the next message is written without a
    ''' leading line break.
    ''' </summary>
    Dim IntCount As Integer = 0
    ''' <summary>
    ''' Set by the backup worker and read in its completed handler, which runs only after DoWork has
    ''' returned.
    ''' </summary>
    Dim ResponseString As String = ""
    Public cProductName As String = "UpesiPay"
    ''' <summary>
    ''' These three paths are built once from cProductName when the form is constructed, so changing
    ''' cProductName afterwards does not change them.
    ''' </summary>
    Dim BackupFilePath As String = "C:\" & cProductName & "\Backup"
    Dim DataFilePath As String = "C:\" & cProductName & "\Data"
    Dim ZipBackupFilePath As String = "C:\" & cProductName & "\Backup\Compressed"

    Private Sub frmBackandRestore_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Lets the worker DoWork handlers read combo box and text box values from the background
        ' thread without raising the cross-thread exception.
        Control.CheckForIllegalCrossThreadCalls = False
        lblStatus.Text = "Not Connected To Server"

        txtBackupLocation.Text = BackupFilePath
        If Directory.Exists(BackupFilePath) = True Then
        Else
            Directory.CreateDirectory(BackupFilePath)
        End If
        If Directory.Exists(DataFilePath) = True Then
        Else
            Directory.CreateDirectory(DataFilePath)
        End If

        ' Both database boxes start with CurrentDatabase as free text, before any server list has
        ' been loaded.
        cboDatabaseName.Text = CurrentDatabase
        cboRestoreToDatabase.Text = CurrentDatabase

        ' Tries the default instance and then the SQLEXPRESS named instance on this machine; an
        ' instance that cannot be reached adds nothing.
        ListServer(".")
        ListServer(".\sqlexpress")

        ' Closes or hides other forms through their default instances, which leaves this form as
        ' the visible screen.
        MDIPayRoll.Close()
        frmServerDetails.Close()
        frmSelectCompany.Hide()
    End Sub

    Sub load_backup_files()
        For Each XFile In Directory.GetFiles(BackupFilePath)
            ' Each entry reads as the file name without extension, then " - ", then the file's
            ' creation time.
            cboBackupFile.Items.Add(GetFileNameWithoutExtension(XFile) & " - " & File.GetCreationTime(XFile))
        Next
    End Sub

    ''' <summary>
    ''' Connects to master on the given instance with Windows authentication and adds the third
    ''' column of each SQL Server row in sysservers to the server list. Any failure is swallowed.
    ''' </summary>
    Sub ListServer(ByVal str As String)
        Try
            con = New SqlConnection("Data Source=" + str + ";Database=Master;integrated security=SSPI;")
            Dim cmd As New SqlCommand("select *  from sysservers  where srvproduct='SQL Server'", con)
            con.Open()
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            While reader.Read()
                cboServerName.Items.Add(reader.Item(2))
            End While
            reader.Close()
            con.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Validates the connection fields, then only builds the connection string and the
    ''' SqlConnection without opening it, so a bad server or login first surfaces in load_db_method.
    ''' </summary>
    Sub DBConnect(ByVal dbName As String)
        CheckEmptycboField(cboServerName, ErrorProvider1, "Server Name is Required")
        If HasErrors = False Then
            CheckEmptycboField(cboServerName, ErrorProvider1, "Server Name is Required")
        End If
        If HasErrors = False Then
            CheckEmptycboField(cboAuth, ErrorProvider1, "Authentication Type is Required")
        End If
        ' Index 0 of cboAuth is the Windows (integrated) option, which needs no user name or
        ' password.
        If cboAuth.SelectedIndex = 0 Then
            'Service Account
        Else
            If HasErrors = False Then
                CheckEmptytxtField(txtUserName, ErrorProvider1, "User Name is Required")
            End If
            If HasErrors = False Then
                CheckEmptytxtField(txtPassword, ErrorProvider1, "Password is Required")
            End If
        End If

        ' Because each check overwrites HasErrors, the If guards stop at the first empty field and
        ' leave its error marker set.
        If HasErrors = False Then 'Save
            Try
                Dim ConStr As String = ""
                If cboAuth.SelectedIndex = 0 Then
                    'Service Account 
                    ConStr = "Data Source=" + cboServerName.Text + ";Database=" + dbName + ";integrated security=True;"
                Else
                    'SQL Server Account
                    Dim csb As New SqlConnectionStringBuilder With {.DataSource = cboServerName.Text, .InitialCatalog = dbName, .UserID = txtUserName.Text, .Password = txtPassword.Text, .IntegratedSecurity = False}
                    ConStr = csb.ConnectionString
                End If
                con = New SqlConnection(ConStr)
                lblStatus.Text = "Connected To Server"

                Exit Sub

            Catch ex As Exception
                lblStatus.Text = "Not Connected To Server"
                MsgBox(ex.Message)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Marks an empty combo box with the given message, or the default message if none is given,
    ''' and focuses it. A non-empty box clears every error shown by the provider, not just its own.
    ''' </summary>
    Public Sub CheckEmptycboField(ByRef cbo As System.Windows.Forms.ComboBox, ByRef MyError As System.Windows.Forms.ErrorProvider, ByVal Errormsg As String)
        If String.IsNullOrEmpty(cbo.Text) = True Then 'If Text Box is Empty
            HasErrors = True
            If String.IsNullOrEmpty(Errormsg) = True Then
                Errormsg = "This Field is Required"
            End If
            MyError.SetError(cbo, Errormsg)
            cbo.Focus()
        Else
            HasErrors = False
            MyError.Clear()
        End If
    End Sub
    Public Sub CheckEmptytxtField(ByRef txt As System.Windows.Forms.TextBox, ByRef MyError As System.Windows.Forms.ErrorProvider, ByVal Errormsg As String)
        If String.IsNullOrEmpty(txt.Text) = True Then 'If Text Box is Empty
            HasErrors = True
            If String.IsNullOrEmpty(Errormsg) = True Then
                Errormsg = "This Field is Required"
            End If
            MyError.SetError(txt, Errormsg)
            txt.Focus()
        Else
            HasErrors = False
            MyError.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Opens the shared connection built by DBConnect and lists every database except master,
    ''' tempdb, model and msdb into both database boxes. The tabs stay usable only if this succeeds.
    ''' </summary>
    Sub load_db_method() 'Sub Procedure To List Databases
        Try
            cboDatabaseName.Items.Clear()
            cboRestoreToDatabase.Items.Clear()
            If con.State = ConnectionState.Closed Then con.Open()
            Using cmd As New SqlCommand("SELECT name from sys.databases", con)
                Using reader As IDataReader = cmd.ExecuteReader
                    While reader.Read
                        If reader(0).ToString <> "master" And reader(0).ToString <> "tempdb" And reader(0).ToString <> "model" And reader(0).ToString <> "msdb" Then
                            cboDatabaseName.Items.Add(reader(0).ToString)
                            cboRestoreToDatabase.Items.Add(reader(0).ToString)
                        End If
                    End While
                End Using
            End Using
            con.Close()
            TabControl1.Enabled = True
        Catch ex As Exception
            lblStatus.Text = "Not Connected To Server"
            TabControl1.Enabled = False

            MsgBox(ex.Message, vbOKOnly + vbCritical, "Server Error")
        End Try
    End Sub

    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        cboDatabaseName.Items.Clear()
        cboRestoreToDatabase.Items.Clear()
        cboBackupFile.Items.Clear()

        ' Connects to master because listing databases and running BACKUP or RESTORE do not need a
        ' user database context.
        DBConnect("Master")
        If HasErrors = False Then load_db_method()
        ' The backup list is refreshed even when validation failed, since it reads only the local
        ' folder.
        If Directory.Exists(BackupFilePath) = True Then
            load_backup_files()
        Else
            Directory.CreateDirectory(BackupFilePath)
        End If
    End Sub

    ''' <summary>
    ''' Checks only the backup location; the database to back up is taken from cboDatabaseName as
    ''' typed.
    ''' </summary>
    Private Sub btnBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackup.Click
        CheckEmptytxtField(txtBackupLocation, ErrorProvider1, "Backup Location is Required")
        If HasErrors = False Then
            CheckEmptytxtField(txtBackupLocation, ErrorProvider1, "Backup Location is Required")
        End If
        If HasErrors = False Then
            ' Resets the log state so the first worker message starts the log without a blank
            ' line.
            IntCount = 0
            pbStatus.Value = 0
            rtbLog.Text = ""
            bwBackup.RunWorkerAsync()
        End If
    End Sub

    Private Sub btnRestoreDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreDB.Click
        CheckEmptycboField(cboRestoreToDatabase, ErrorProvider1, "Restore To Database is Required")
        If HasErrors = False Then
            CheckEmptycboField(cboRestoreToDatabase, ErrorProvider1, "Restore To Database is Required")
        End If
        If HasErrors = False Then
            IntCount = 0
            pbStatus.Value = 0
            rtbLog.Text = ""
            bwRestore.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Wraps a name as a bracketed identifier and doubles any closing bracket, so "My]DB" becomes
    ''' "[My]]DB]".
    ''' </summary>
    Private Function QuoteName(ByVal dbName As String) As String
        Return "[" & dbName.Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Restores RestoreDBFileName over RestoreDatabaseTo, moving its files into DataFilePath. The
    ''' target database must already exist, because it is set to single-user before the restore, and
    ''' the batch expects the backup to list exactly one data file and one log file.
    ''' </summary>
    Sub RestoreDB(ByVal DBName As String, ByVal RestoreDBFileName As String, ByVal RestoreDatabaseTo As String)
        Dim cmd As SqlCommand
        Dim Query As String
        Dim reader As IDataReader
        If Directory.Exists(DataFilePath) = True Then
        Else
            Directory.CreateDirectory(DataFilePath)
        End If

        bwRestore.ReportProgress(1, "Initializing Database Restore...")
        ' The table variable's columns line up with the result set of RESTORE FILELISTONLY so that
        ' INSERT ... EXEC can capture it. The backup path is passed as a parameter and its single
        ' quotes are doubled before it is embedded in the dynamic statement.
        Query = " DECLARE @Table TABLE (LogicalName varchar(128),[PhysicalName] varchar(128), [Type] varchar, [FileGroupName] " +
                    "varchar(128), [Size] varchar(128), [MaxSize] varchar(128), [FileId]varchar(128), [CreateLSN]varchar(128), " +
                    "[DropLSN]varchar(128), [UniqueId]varchar(128), [ReadOnlyLSN]varchar(128), [ReadWriteLSN]varchar(128), " +
                    "[BackupSizeInBytes]varchar(128), [SourceBlockSize]varchar(128), [FileGroupId]varchar(128), [LogGroupGUID]" +
                    "varchar(128), [DifferentialBaseLSN]varchar(128), [DifferentialBaseGUID]varchar(128), [IsReadOnly]varchar(128)" +
                    ", [IsPresent]varchar(128), [TDEThumbprint]varchar(128)) " +
                    "DECLARE @Path varchar(1000)=@RestoreFile " +
                    " DECLARE @LogicalNameData varchar(128),@LogicalNameLog varchar(128) " +
                    " DECLARE @FileListSql varchar(2000)='RESTORE FILELISTONLY FROM DISK=''' + REPLACE(@Path, '''', '''''') + '''' " +
                    " INSERT INTO @table EXEC(@FileListSql)" +
                    " SET @LogicalNameData=(SELECT LogicalName FROM @Table WHERE Type='D') " +
                    " SET @LogicalNameLog=(SELECT LogicalName FROM @Table WHERE Type='L') " +
                    " SELECT @LogicalNameData,@LogicalNameLog" +
                    " ALTER DATABASE " + QuoteName(RestoreDatabaseTo) + " SET SINGLE_USER WITH ROLLBACK IMMEDIATE " +
                    " RESTORE DATABASE " + QuoteName(RestoreDatabaseTo) + " FROM DISK = @Path WITH MOVE @LogicalNameData TO @DataFile, MOVE @LogicalNameLog TO @LogFile, REPLACE "
        cmd = New SqlCommand(Query, con)
        ' A timeout of zero lets a long restore run without the client giving up.
        cmd.CommandTimeout = 0
        cmd.Parameters.AddWithValue("@RestoreFile", RestoreDBFileName)
        ' For a target named Payroll, the data file goes to C:\UpesiPay\Data\Payroll.mdf and the
        ' log file goes to Payroll.ldf in the same folder.
        cmd.Parameters.AddWithValue("@DataFile", DataFilePath & "\" & RestoreDatabaseTo & ".mdf")
        cmd.Parameters.AddWithValue("@LogFile", DataFilePath & "\" & RestoreDatabaseTo & ".ldf")
        Try
            If con.State = ConnectionState.Closed Then con.Open()
            reader = cmd.ExecuteReader
            ' Which message is posted depends on the reader's RecordsAffected value; each row read
            ' posts one step.
            If reader.RecordsAffected > 0 Then
                While (reader.Read())
                    bwRestore.ReportProgress(1, "Restoring Database...")

                End While
            Else
                bwRestore.ReportProgress(1, "Not Data Found to Restore")
            End If
            If con.State = ConnectionState.Open Then con.Close()
            bwRestore.ReportProgress(1, "Database Restore Completed Successfully")
            Exit Sub
        Catch ex As Exception
            bwRestore.ReportProgress(1, ex.Message)
            bwRestore.ReportProgress(1, "Database Restore Completed with Errors")
        Finally
            ' Runs after success, after an error and after the Exit Sub, so the database is always
            ' asked to return to multi-user mode.
            If con.State = ConnectionState.Closed Then con.Open()
            Dim strsql As String = "ALTER DATABASE " & QuoteName(RestoreDatabaseTo) & " SET Multi_User"
            Dim cmdMultiUser As New SqlCommand(strsql, con)
            If con.State = ConnectionState.Closed Then con.Open()
            cmdMultiUser.ExecuteNonQuery()
            If con.State = ConnectionState.Open Then con.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling the dialog leaves FileName empty, the extension is then "", and the restore
    ''' button is disabled.
    ''' </summary>
    Private Sub btnBrowseFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseFile.Click
        OpenFileDialog1.InitialDirectory = BackupFilePath
        OpenFileDialog1.Filter = "Backup Files (.bak)|*.bak"
        OpenFileDialog1.Title = "Browse Backup File"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.ShowDialog()
        txtRestoreFile.Text = OpenFileDialog1.FileName
        Dim extension As String = GetExtension(OpenFileDialog1.FileName).ToString().ToLower()
        If extension.Trim = ".bak" Then
            btnRestoreDB.Enabled = True
        Else
            btnRestoreDB.Enabled = False
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' End stops the whole application after this form closes.
        Me.Close()
        End
    End Sub

    Private Sub bwBackupRestore_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwRestore.DoWork
        ' The third argument is the target database name as typed or chosen in
        ' cboRestoreToDatabase.
        RestoreDB("Master", txtRestoreFile.Text, cboRestoreToDatabase.Text)
    End Sub

    ''' <summary>
    ''' Raised on the UI thread for each ReportProgress call. Each message steps the bar once and is
    ''' appended to the log, which then scrolls to the caret.
    ''' </summary>
    Private Sub bwBackupRestore_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwRestore.ProgressChanged
        pbStatus.PerformStep()
        If IntCount = 0 Then
            rtbLog.AppendText(e.UserState.ToString)
        Else
            rtbLog.AppendText(Environment.NewLine & e.UserState.ToString)
        End If
        rtbLog.ScrollToCaret()
        IntCount += 1
    End Sub

    Private Sub bwBackupRestore_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwRestore.RunWorkerCompleted
        ' Fills the bar on completion, however many steps were reported.
        pbStatus.Value = pbStatus.Maximum
    End Sub

    ''' <summary>
    ''' Backs up the chosen database to a timestamped .bak file in the chosen folder. The path is
    ''' resolved by the SQL Server service, so it refers to the server's file system.
    ''' </summary>
    Private Sub bwBackup_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwBackup.DoWork
        ResponseString = ""
        bwBackup.ReportProgress(1, "Initializing Database Backup...")
        Try
            bwBackup.ReportProgress(1, "Database Backup in Progress...")
            Dim H As String = Date.Now.Second.ToString
            Dim F As String = Date.Now.Minute.ToString & Date.Now.Hour.ToString
            Dim D As String = Date.Now.Day.ToString
            Dim M As String = Date.Now.Month.ToString
            Dim Y As String = Date.Now.Year.ToString
            ' The stamp joins second, minute, hour, day, month and year without padding, so second
            ' 7, minute 5, hour 9, day 3 and month 4 give "75934" followed by the year.
            Dim DF As String = H & F & D & M & Y
            Dim FileNamePath As String = "backup database " & QuoteName(cboDatabaseName.Text.Trim) & " to disk=@BackupFile"
            cmd = New SqlCommand(FileNamePath, con)
            cmd.CommandTimeout = 0
            cmd.Parameters.AddWithValue("@BackupFile", txtBackupLocation.Text & "\" & cboDatabaseName.Text.Trim & "_" & DF & ".bak")
            con.Open()
            cmd.ExecuteNonQuery()
            con.Close()
            ' Only this message or the error text reaches the log; it is written by the completed
            ' handler.
            ResponseString = "Database backup completed successfully" & vbNewLine & "You can find the backup file in " & txtBackupLocation.Text & "\" & cboDatabaseName.Text.Trim & "_" & DF & ".bak"
        Catch ex As Exception
            If con.State = ConnectionState.Open Then con.Close()
            bwBackup.ReportProgress(1, ex.Message)
            ResponseString = "Database backup completed with Errors"
        End Try

    End Sub

    Private Sub bwBackup_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwBackup.ProgressChanged
        pbStatus.PerformStep()
        If IntCount = 0 Then
            rtbLog.AppendText(e.UserState.ToString)
        Else
            rtbLog.AppendText(Environment.NewLine & e.UserState.ToString)
        End If
        rtbLog.ScrollToCaret()
        IntCount += 1
    End Sub

    Private Sub bwBackup_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwBackup.RunWorkerCompleted
        pbStatus.Value = pbStatus.Maximum
        rtbLog.AppendText(Environment.NewLine & ResponseString)
    End Sub

    ''' <summary>
    ''' Clicking either tab page clears the log, progress bar and message count.
    ''' </summary>
    Private Sub TabPage2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage2.Click
        IntCount = 0
        pbStatus.Value = 0
        rtbLog.Text = ""
    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click
        IntCount = 0
        pbStatus.Value = 0
        rtbLog.Text = ""
    End Sub

    Sub CreateZipFile()

    End Sub

    Private Sub btnBrowseFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseFolder.Click
        Dim fdlg As New FolderBrowserDialog()
        fdlg.ShowNewFolderButton = True
        ' The folder dialog starts in the data folder, not the backup folder; only OK changes the
        ' backup location.
        fdlg.SelectedPath = DataFilePath
        If fdlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

            txtBackupLocation.Text = fdlg.SelectedPath
        End If
    End Sub

End Class
