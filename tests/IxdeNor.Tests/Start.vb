Imports System.Data.SqlClient

''' <summary>
''' Brings the program to where a job starts: the company database built by the program's own first
''' start (once per test run), then the company chosen and the user logged in to the main window.
''' </summary>
Public Module Start
    Public CreationLog As String

    ''' <summary>
    ''' Tests that need the company database call this first: it is built once per test run.
    ''' </summary>
    Public Sub Database()
        If CreationLog Is Nothing Then CreateDatabase()
    End Sub

    ''' <summary>
    ''' Drops the company database, then runs the program's start-up event, which finds it missing
    ''' and opens frmCreateDatabase: the box is ticked and Create clicked, as a user would.
    ''' </summary>
    Public Sub CreateDatabase()
        Using master As New SqlConnection("Data Source=(local);Initial Catalog=master;Integrated Security=True;Pooling=False")
            master.Open()
            Call New SqlCommand("IF EXISTS (SELECT name FROM sysdatabases WHERE name='IxdeNor') DROP DATABASE IxdeNor", master).ExecuteNonQuery()
        End Using
        Ui.Do(Sub()
                  Dim startup = GetType(IxdeNor.My.MyApplication).GetMethod("MyApplication_Startup", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                  startup.Invoke(New IxdeNor.My.MyApplication(), {Nothing, Nothing})
              End Sub,
              dialog:=Sub(f)
                          Dim create = DirectCast(f, frmCreateDatabase)
                          create.chkCreateDatabase.Checked = True
                          create.btnCreate.PerformClick()
                          Ui.WaitUntil(Function() create.Panel2.Enabled, 300)
                          CreationLog = create.rtbLog.Text
                          create.Close()
                      End Sub)
    End Sub

    ''' <summary>
    ''' Company screen, OK, then the login: the main window opens when the password is right.
    ''' Runs inside Ui.Do.
    ''' </summary>
    Public Sub Login(Optional user As String = "admin", Optional password As String = "admin")
        Forms.frmSelectCompany.Show()
        Ui.WaitUntil(Function() Forms.frmSelectCompany.btnRefresh.Enabled)
        Forms.frmSelectCompany.btnSelect.PerformClick()
        Forms.frmLogin.UsernameTextBox.Text = user
        Forms.frmLogin.PasswordTextBox.Text = password
        Forms.frmLogin.OK.PerformClick()
    End Sub

    ''' <summary>
    ''' Refresh on the company screen, waited out. Its worker swaps the list's data binding from its
    ''' own thread, and a paint of the list in the middle of the swap reads a row of the old list
    ''' through the new one (the program's design, left as written), so the forms' thread waits
    ''' without painting until the list is filled again. Runs inside Ui.Do.
    ''' </summary>
    Public Sub RefreshCompanies()
        Dim before = Forms.frmSelectCompany.ListBox1.DataSource
        Forms.frmSelectCompany.btnRefresh.PerformClick()
        Dim limit = Date.Now.AddSeconds(10)
        Do Until (Forms.frmSelectCompany.ListBox1.DataSource IsNot before AndAlso Not ModConnect.IsLoading) OrElse Date.Now > limit
            Threading.Thread.Sleep(20)
        Loop
        Ui.WaitUntil(Function() Forms.frmSelectCompany.btnRefresh.Enabled)
    End Sub

    ''' <summary>
    ''' Runs one statement against the company database, for a test to read back what a job stored.
    ''' </summary>
    Public Function Query(sql As String, ParamArray values() As Object) As DataTable
        Dim table As New DataTable
        Using db As New SqlConnection(ModConnect.DbConnString)
            Dim cmd As New SqlCommand(sql, db)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Call New SqlDataAdapter(cmd).Fill(table)
        End Using
        Return table
    End Function
End Module
