' Rebuilds a SQL Server database on a background worker. Clicking Create disables the panel and
' hands the typed name to bwGenerate. Its DoWork drops any existing database of that name, creates
' it with fixed data and log files, then runs script files from numbered install folders in this
' order: functions (2), tables (1), procedures (3), data imports (4). Every step sends text
' through ReportProgress, which ProgressChanged appends to rtbLog, and RunWorkerCompleted
' re-enables the panel. SQL errors in any step are only logged, so the later steps still run.
Imports System.IO
Imports System.Data.SqlClient

Public Class frmCreateDatabase

    Private Sub frmCreateDatabase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        rtbLog.Text = ""
        frmSelectCompany.Close()
    End Sub

    ''' <summary>
    ''' End stops the whole process at once rather than closing only this form.
    ''' </summary>
    Private Sub btncancel_Click(sender As Object, e As EventArgs) Handles btncancel.Click
        End
    End Sub

    Private Sub btnCreate_Click(sender As Object, e As EventArgs) Handles btnCreate.Click
        ' Panel2 stays disabled until bwGenerate_RunWorkerCompleted turns it back on, which keeps
        ' the user from starting a second run.
        Panel2.Enabled = False

        ' Assigning Text rather than appending discards any log left from an earlier run.
        rtbLog.Text = " ###### Database Maintenance Started ###### "

        ' RunWorkerAsync throws if the worker is already running, so the call is skipped while it
        ' is busy.
        If Not bwGenerate.IsBusy Then
            ' The name is passed as the worker argument, so DoWork reads it from e.Argument
            ' instead of reading the textbox from the background thread.
            bwGenerate.RunWorkerAsync(txtDatabaseName.Text)
        End If
    End Sub

    ''' <summary>
    ''' Looks the name up in master.dbo.sysdatabases through a parameter. If it is found, the
    ''' database is dropped and then created; otherwise it is just created. Errors, including those
    ''' from the lookup itself, are reported rather than thrown.
    ''' </summary>
    Sub CheckDB(ByVal DBName As String)
        Dim sqlQuery As String = "SELECT * FROM master.dbo.sysdatabases WHERE name = @DBName "
        Dim cmdDr As SqlCommand = New SqlCommand(sqlQuery, myConn)
        cmdDr.Parameters.AddWithValue("@DBName", DBName)
        Dim dr As SqlDataReader = Nothing
        Try
            If myConn.State = ConnectionState.Closed Then myConn.Open()
            dr = cmdDr.ExecuteReader
            If dr.HasRows Then
                ' drop database
                ReportProgressDB(1, "Dropping Database")
                ' The data reader from the lookup is still open on myConn, and it would block
                ' another command on the same connection. Closing the connection releases it, and
                ' DropDB then reopens it.
                If myConn.State = ConnectionState.Open Then myConn.Close()
                DropDB(DBName) 'run query to drop db
                If myConn.State = ConnectionState.Open Then myConn.Close()

                'run query to create db 
                bwGenerate.ReportProgress(1, "Creating Database")
                ' CreateDB runs even if the drop failed, because DropDB only logs its errors.
                CreateDB(DBName)

            Else
                'run query to create db
                bwGenerate.ReportProgress(1, "Creating Database")
                If myConn.State = ConnectionState.Open Then myConn.Close()
                CreateDB(DBName)
            End If
        Catch ex As Exception
            ' The exception is swallowed here, so DoWork goes on to the script folders whatever
            ' happened.
            bwGenerate.ReportProgress(1, ex.Message)
        Finally
            If myConn.State = ConnectionState.Open Then myConn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Wraps a name in brackets and doubles any closing bracket so it stays one identifier; for
    ''' example, a]b becomes [a]]b].
    ''' </summary>
    Private Shared Function QuoteName(ByVal name As String) As String
        Return "[" & name.Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' DROP DATABASE is refused by SQL Server while the database is in use, and that error is only
    ''' reported through the progress log.
    ''' </summary>
    Sub DropDB(ByVal DBName As String)
        Dim sqlQuery As String = "DROP DATABASE " & QuoteName(DBName)
        Dim cmdDr As SqlCommand = New SqlCommand(sqlQuery, myConn)
        Dim dr As SqlDataReader = Nothing
        Try
            If myConn.State = ConnectionState.Closed Then myConn.Open()
            cmdDr.ExecuteNonQuery()
            bwGenerate.ReportProgress(1, "Database Dropped successfully")

        Catch ex As Exception
            bwGenerate.ReportProgress(1, ex.Message)
        Finally
            If myConn.State = ConnectionState.Open Then myConn.Close()
        End Try
    End Sub

    Sub CreateDB(ByVal DBName As String)
        ' The folder is created here if it does not exist; the data and log files are placed
        ' directly in it.
        Dim DB_Path As String = "C:\EzzyPay\"
        If Directory.Exists(DB_Path) = False Then
            Directory.CreateDirectory(DB_Path)
        End If

        ' For DBName Acme this gives logical names [Acme_Data] and [Acme_Log] and files Acme.mdf
        ' and Acme_Log.ldf under DB_Path. Single quotes are doubled because the file names sit
        ' inside string literals. The data file starts at 2MB with a 10MB cap, and the log starts
        ' at 1MB with a 5MB cap; both grow by 10%.
        Dim sqlQuery As String = "CREATE DATABASE " & QuoteName(DBName) & " ON PRIMARY " & _
        "(NAME = " & QuoteName(DBName & "_Data") & "," & _
        "  FILENAME = '" & DB_Path & DBName.Replace("'", "''") & ".mdf', " & _
        " SIZE = 2MB,  MAXSIZE = 10MB,  FILEGROWTH = 10%) " & _
        " LOG ON (NAME = " & QuoteName(DBName & "_Log") & ", " & _
        " FILENAME = '" & DB_Path & DBName.Replace("'", "''") & "_Log.ldf', " & _
        " SIZE = 1MB, " & _
        " MAXSIZE = 5MB, " & _
        " FILEGROWTH = 10%) "
        Dim cmdDr As SqlCommand = New SqlCommand(sqlQuery, myConn)
        Try
            If myConn.State = ConnectionState.Closed Then myConn.Open()
            cmdDr.ExecuteNonQuery()

            bwGenerate.ReportProgress(1, "Database Created Successfully")

            If myConn.State = ConnectionState.Open Then myConn.Close()

        Catch ex As Exception
            bwGenerate.ReportProgress(1, ex.Message)
        Finally
            If myConn.State = ConnectionState.Open Then myConn.Close()
        End Try
    End Sub

#Region "Create DB Tables"

    ''' <summary>
    ''' Wraps a table script in IF OBJECT_ID(...,'U') IS NULL BEGIN ... END, so an existing table is
    ''' left alone. The script text must therefore be valid inside a BEGIN...END block, which rules
    ''' out batch separators such as GO. j only numbers the log messages.
    ''' </summary>
    Sub NewTable(ByVal DBName As String, ByVal tblName As String, ByVal tblSQL As String, ByVal j As Integer)
        bwGenerate.ReportProgress(1, "Creating Table [" & j & "]")

        ' Each call opens its own unpooled connection to the local default instance under Windows
        ' authentication, with the new database as its catalog, separate from myConn.
        Dim conn As SqlConnection = New SqlConnection("Data Source=(local);Initial Catalog=" & DBName & ";Integrated Security=True;Pooling=False")

        Dim sqlQuery As String = "IF OBJECT_ID('dbo." & tblName & "', 'U') IS NULL "
        sqlQuery += "BEGIN "
        sqlQuery += tblSQL
        sqlQuery += " END"

        Dim cmdDr As SqlCommand = New SqlCommand(sqlQuery, conn)
        Dim dr As SqlDataReader = Nothing
        Try
            conn.Open()
            cmdDr.ExecuteNonQuery()
            bwGenerate.ReportProgress(1, "Table [" & j & "] Created Successfully")
        Catch ex As Exception
            bwGenerate.ReportProgress(1, ex.Message)
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs a data script only when the target table exists. If the table is missing, nothing
    ''' executes, yet the success message is still logged.
    ''' </summary>
    Sub ImportData(ByVal DBName As String, ByVal tblName As String, ByVal tblSQL As String, ByVal j As Integer)
        bwGenerate.ReportProgress(1, "Importing Table [" & j & "]")

        Dim conn As SqlConnection = New SqlConnection("Data Source=(local);Initial Catalog=" & DBName & ";Integrated Security=True;Pooling=False")

        Dim sqlQuery As String = "IF OBJECT_ID('dbo." & tblName & "', 'U') IS NOT NULL "
        sqlQuery += "BEGIN "
        sqlQuery += tblSQL
        sqlQuery += " END"

        Dim cmdDr As SqlCommand = New SqlCommand(sqlQuery, conn)
        Dim dr As SqlDataReader = Nothing
        Try
            conn.Open()
            cmdDr.ExecuteNonQuery()
            bwGenerate.ReportProgress(1, "Table [" & j & "] Imported Successfully")
        Catch ex As Exception
            bwGenerate.ReportProgress(1, ex.Message)
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the file text as given with no existence check, so an object that already exists
    ''' produces an error, which is only logged.
    ''' </summary>
    Sub ScriptFunctions(ByVal DBName As String, ByVal ScriptSQL As String, ByVal j As Integer)
        bwGenerate.ReportProgress(1, "Creating Database Function [" & j & "]")

        Dim conn As SqlConnection = New SqlConnection("Data Source=(local);Initial Catalog=" & DBName & ";Integrated Security=True;Pooling=False")

        Dim sqlQuery As String = ""
        sqlQuery += ScriptSQL

        Dim cmdDr As SqlCommand = New SqlCommand(sqlQuery, conn)
        Dim dr As SqlDataReader = Nothing
        Try
            conn.Open()
            cmdDr.ExecuteNonQuery()
            bwGenerate.ReportProgress(1, "Function [" & j & "] Created Successfully")
        Catch ex As Exception
            bwGenerate.ReportProgress(1, ex.Message)
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as ScriptFunctions, applied to procedure scripts.
    ''' </summary>
    Sub ScriptProcedures(ByVal DBName As String, ByVal ScriptSQL As String, ByVal j As Integer)
        bwGenerate.ReportProgress(1, "Creating Database Procedure [" & j & "]")

        Dim conn As SqlConnection = New SqlConnection("Data Source=(local);Initial Catalog=" & DBName & ";Integrated Security=True;Pooling=False")

        Dim sqlQuery As String = ""
        sqlQuery += ScriptSQL

        Dim cmdDr As SqlCommand = New SqlCommand(sqlQuery, conn)
        Dim dr As SqlDataReader = Nothing
        Try
            conn.Open()
            cmdDr.ExecuteNonQuery()
            bwGenerate.ReportProgress(1, "Procedure [" & j & "] Created Successfully")
        Catch ex As Exception
            bwGenerate.ReportProgress(1, ex.Message)
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub



    ''' <summary>
    ''' Creates a fixed CustomersTest table with an identity primary key if it is absent. Unlike the
    ''' other steps, it logs the full ex.ToString text on failure.
    ''' </summary>
    Sub CreateTable(ByVal DBName As String, ByVal tblName As String)
        bwGenerate.ReportProgress(1, "Creating Tables")

        Dim conn As SqlConnection = New SqlConnection("Data Source=(local);Initial Catalog=" & DBName & ";Integrated Security=True;Pooling=False")

        Dim sqlQuery As String = "IF OBJECT_ID('dbo.CustomersTest', 'U') IS NULL "
        sqlQuery += "BEGIN "
        sqlQuery += "CREATE TABLE [dbo].[CustomersTest]("
        sqlQuery += "[CustomerId] INT IDENTITY(1,1) NOT NULL CONSTRAINT pkCustomerId PRIMARY KEY,"
        sqlQuery += "[Name] VARCHAR(100) NOT NULL,"
        sqlQuery += "[Country] VARCHAR(50) NOT NULL"
        sqlQuery += ")"
        sqlQuery += " END"

        Dim cmdDr As SqlCommand = New SqlCommand(sqlQuery, conn)
        Dim dr As SqlDataReader = Nothing
        Try
            conn.Open()
            cmdDr.ExecuteNonQuery()
            bwGenerate.ReportProgress(1, "Table Created Successfully")
        Catch ex As Exception
            bwGenerate.ReportProgress(1, ex.ToString)
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub

#End Region

#Region "Background Worker tasks"

    ''' <summary>
    ''' Runs on the worker thread. The database must be rebuilt first, and the data imports come
    ''' last, after the tables they fill have been created.
    ''' </summary>
    Private Sub bwGenerate_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwGenerate.DoWork
        ReportProgressDB(1, vbCrLf & "- ---------------------- -" & vbCrLf)

        Dim DBName As String = CStr(e.Argument)
        CheckDB(DBName) 'drop db


        ReportProgressDB(1, vbCrLf & "- ---------------------- -" & vbCrLf)

        CreateFunctions(DBName)

        bwGenerate.ReportProgress(1, vbCrLf & "- ---------------------- -" & vbCrLf)

        CreateTables(DBName) 'create [tables]

        bwGenerate.ReportProgress(1, vbCrLf & "- ---------------------- -" & vbCrLf)

        CreateProcedures(DBName)

        bwGenerate.ReportProgress(1, vbCrLf & "- ---------------------- -" & vbCrLf)

        ImportTables(DBName)

        bwGenerate.ReportProgress(1, vbCrLf & "- ---------------------- -" & vbCrLf)

        bwGenerate.ReportProgress(1, " ###### End Database Maintenance ###### " & vbCrLf)

        System.Threading.Thread.Sleep(500)
    End Sub

    ''' <summary>
    ''' Runs every file in Help\Install\1 under App_Path() as a table script, numbering them from 1
    ''' in the order GetFiles returns them, which is not guaranteed to be sorted.
    ''' </summary>
    Sub CreateTables(ByVal DBName As String)
        Dim j As Integer = 0
        Try
            Dim theFolder As New DirectoryInfo(App_Path() & "Help\Install\1\")
            ' GetFiles throws if the folder is missing, before Exists is ever checked; the outer
            ' Catch then reports table [0].
            Dim arrFiles As FileInfo() = theFolder.GetFiles()
            If theFolder.Exists Then

            Else
            End If
            Dim arrFile As FileInfo
            For Each arrFile In arrFiles
                j += 1
                Dim sqlQuery As String = ""
                Using StreamReader As New StreamReader(arrFile.FullName)
                    sqlQuery = StreamReader.ReadToEnd()
                End Using
                Dim tblName As String = System.IO.Path.GetFileNameWithoutExtension(arrFile.FullName)
                ' The table name is the second dot-separated part of the file name without its
                ' extension. For dbo.Customers.Table.sql, GetFileNameWithoutExtension gives
                ' dbo.Customers.Table, and index 1 gives Customers; the next split leaves that
                ' unchanged. A name with no dot throws here.
                tblName = tblName.Split(".")(1)
                tblName = tblName.Split(".")(0)
                NewTable(DBName, tblName, sqlQuery, j)
            Next arrFile
        Catch ex As Exception
            ' The Catch sits outside the loop, so a file that cannot be read or named ends the
            ' whole folder. SQL errors never reach it because NewTable handles them.
            bwGenerate.ReportProgress(1, "There was a problem creating Database Table - [" & j & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Same file walk and naming rule as CreateTables, over Help\Install\4, feeding each script to
    ''' ImportData.
    ''' </summary>
    Sub ImportTables(ByVal DBName As String)
        Dim j As Integer = 0
        Try
            Dim theFolder As New DirectoryInfo(App_Path() & "Help\Install\4\")
            Dim arrFiles As FileInfo() = theFolder.GetFiles()
            If theFolder.Exists Then

            Else
            End If
            Dim arrFile As FileInfo
            For Each arrFile In arrFiles
                j += 1
                Dim sqlQuery As String = ""
                Using StreamReader As New StreamReader(arrFile.FullName)
                    sqlQuery = StreamReader.ReadToEnd()
                End Using
                Dim tblName As String = System.IO.Path.GetFileNameWithoutExtension(arrFile.FullName)
                tblName = tblName.Split(".")(1)
                tblName = tblName.Split(".")(0)
                ImportData(DBName, tblName, sqlQuery, j)
            Next arrFile
        Catch ex As Exception
            bwGenerate.ReportProgress(1, "There was a problem Importing Database Table - [" & j & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Runs every file in Help\Install\2 as a function script; no name is parsed from the file, so
    ''' any file in the folder is executed.
    ''' </summary>
    Sub CreateFunctions(ByVal DBName As String)
        Dim j As Integer = 0
        Try

            Dim theFolder As New DirectoryInfo(App_Path() & "Help\Install\2\")
            Dim arrFiles As FileInfo() = theFolder.GetFiles()
            Dim arrFile As FileInfo
            For Each arrFile In arrFiles
                j += 1
                Dim sqlQuery As String = ""
                Using StreamReader As New StreamReader(arrFile.FullName)
                    sqlQuery = StreamReader.ReadToEnd()
                End Using
                ScriptFunctions(DBName, sqlQuery, j)
            Next arrFile

        Catch ex As Exception
            bwGenerate.ReportProgress(1, "There was a problem creating Database Function [" & j & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Runs every file in Help\Install\3 as a procedure script; a read error stops the remaining
    ''' files, as in the other loops.
    ''' </summary>
    Sub CreateProcedures(ByVal DBName As String)
        Dim j As Integer = 0
        Try
            Dim theFolder As New DirectoryInfo(App_Path() & "Help\Install\3\")
            Dim arrFiles As FileInfo() = theFolder.GetFiles()
            Dim arrFile As FileInfo
            For Each arrFile In arrFiles
                j += 1
                Dim sqlQuery As String = ""
                Using StreamReader As New StreamReader(arrFile.FullName)
                    sqlQuery = StreamReader.ReadToEnd()
                End Using
                ScriptProcedures(DBName, sqlQuery, j)

            Next arrFile
        Catch ex As Exception
            bwGenerate.ReportProgress(1, "There was a problem creating Database Procedure [" & j & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Raised on the thread that started the worker, which lets it write to rtbLog directly. The
    ''' percentage value is ignored; only the UserState text is shown, each message on a new line.
    ''' </summary>
    Private Sub bwGenerate_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwGenerate.ProgressChanged
        rtbLog.AppendText(Environment.NewLine & e.UserState.ToString)
        ' Scrolls so the newest message stays visible.
        rtbLog.ScrollToCaret()
    End Sub

#End Region

#Region "Get files & folders"

    ''' <summary>
    ''' Treats each argument as a file, then as a directory, and shows a message box for anything
    ''' that is neither.
    ''' </summary>
    Shared Sub Main(ByVal args() As String)
        For Each path In args
            ' An explicitly specified file name... just process it.
            If File.Exists(path) Then
                ProcessFile(path)
            Else
                ' There is no file. Try it as a directory.
                If Directory.Exists(path) Then
                    ProcessDirectory(path)
                Else
                    MsgBox(String.Format("{0} is not a valid file or directory.", path))
                End If
            End If
        Next
    End Sub

    ' This method is used to process directories.
    Shared Sub ProcessDirectory(ByVal targetDirectory As String)
        ' Process all files in the directory passed in, recurse on any directories
        ' that are found, and process the files they contain.
        Dim fileEntries As String() = Directory.GetFiles(targetDirectory)
        ' Files in a directory are handled before descending into its subdirectories, giving a
        ' depth-first walk.
        Dim fileName As String
        For Each fileName In fileEntries
            ProcessFile(fileName)
        Next
        ' Recurse into subdirectories of this directory.
        Dim subdirectoryEntries As String() = Directory.GetDirectories(targetDirectory)
        For Each subdirectory In subdirectoryEntries
            ProcessDirectory(subdirectory)
        Next
    End Sub


    ' Insert logic for processing found files here.
    Shared Sub ProcessFile(ByVal path As String)
        ' Only shows the path in a message box.
        MsgBox(String.Format("Processed file '{0}'.", path))
    End Sub


#End Region

    Private Sub bwGenerate_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwGenerate.RunWorkerCompleted
        ' Runs after DoWork returns, whether the steps succeeded or not.
        Panel2.Enabled = True
    End Sub

    Sub ReportProgressDB(ByVal ProgressID As Integer, ByVal ProgressText As String)
        ' Forwards to bwGenerate.ReportProgress, so its text also ends up in rtbLog through
        ' ProgressChanged.
        bwGenerate.ReportProgress(ProgressID, ProgressText)
    End Sub

    Private Sub chkCreateDatabase_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateDatabase.CheckedChanged
        ' Create is enabled only when the box is fully checked; the indeterminate state counts as
        ' unchecked.
        If chkCreateDatabase.CheckState = CheckState.Checked Then
            btnCreate.Enabled = True
        Else
            btnCreate.Enabled = False
        End If
    End Sub
End Class
