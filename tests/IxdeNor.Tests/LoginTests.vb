''' <summary>
''' Drives the company screen, the login form and the main window through the Start and Ui helpers,
''' then checks what they leave behind. Most tests first call Start.Database and run their steps
''' inside Ui.Do. Results are read back through Start.Query, the ModConnect fields and Ui.Messages.
''' Tests that leave frmLogin or MDIPayRoll open close them before leaving Ui.Do.
''' </summary>
Public Class LoginTests

    <Fact>
    Public Sub TheFirstStartBuildsTheCompanyDatabaseWithoutErrors()
        Start.CreateDatabase()
        ' Splitting on both CR and LF with RemoveEmptyEntries turns a CRLF pair into one line and
        ' drops blank ones, so only lines with text are checked.
        Dim lines = Start.CreationLog.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) l.Trim())
        ' Any trimmed line that is not a comment, a separator, a progress line or a success line
        ' counts as an error. For example, "Creating prp_Banks" passes, while any other text stays
        ' in the list and is shown when Assert.Empty fails.
        Dim errors = lines.Where(Function(l) Not (l.StartsWith("#") OrElse l.StartsWith("- -") OrElse l.StartsWith("Creating") OrElse
                                                   l.StartsWith("Importing") OrElse l.EndsWith("Successfully") OrElse l.StartsWith("Dropping")))
        Assert.Empty(errors)
        ' Having no error lines is not enough on its own: this success line and a company row with
        ' code 1 show that the import actually ran.
        Assert.Contains("Table [1] Imported Successfully", lines)
        Assert.Equal("1", Start.Query("SELECT CompanyCode FROM prp_Companies").Rows(0)(0).ToString())
    End Sub

    <Fact>
    Public Sub TheCompanyScreenListsTheCompaniesAndOkOpensTheLogin()
        Start.Database()
        Ui.Do(Sub()
                  Forms.frmSelectCompany.Show()
                  ' The list is read only after btnRefresh becomes enabled, which the test takes
                  ' as the sign that the screen has finished filling.
                  Ui.WaitUntil(Function() Forms.frmSelectCompany.btnRefresh.Enabled)
                  Assert.Equal("IxdeNor Demo Company", Forms.frmSelectCompany.ListBox1.Text)
                  ' A second refresh must not add a duplicate, so the list still holds exactly one
                  ' company.
                  Start.RefreshCompanies()
                  Assert.Equal(1, Forms.frmSelectCompany.ListBox1.Items.Count)
                  Forms.frmSelectCompany.btnSelect.PerformClick()
                  Assert.True(Forms.frmLogin.Visible)
                  Assert.Equal("IxdeNor", ModConnect.CurrentDatabase)
                  Forms.frmLogin.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub ACompanyIdThatIsNotInTheFileIsNotOpened()
        Start.Database()
        ' Writes a copy of companies.xml in which Id="1" becomes Id="9", so the only listed
        ' company carries an id other than 1.
        IO.File.WriteAllText(ModConnect.App_Path() & "other-companies.xml",
                             IO.File.ReadAllText(ModConnect.App_Path() & "companies.xml").Replace("Id=""1""", "Id=""9"""))
        Ui.Do(Sub()
                  Forms.frmSelectCompany.Show()
                  Ui.WaitUntil(Function() Forms.frmSelectCompany.btnRefresh.Enabled)
                  ModConfigureDB.CompanyFileName = "other-companies.xml"
                  Start.RefreshCompanies()
                  Forms.frmSelectCompany.btnSelect.PerformClick()
                  ' The file name is restored right after the click and before the assertions, so
                  ' a failing assertion cannot leave later tests reading the altered copy.
                  ModConfigureDB.CompanyFileName = "companies.xml"
                  Assert.Contains("Select a Company to Open", Ui.Messages)
                  Assert.False(Forms.frmLogin.Visible)
              End Sub)
    End Sub

    <Fact>
    Public Sub LoginOpensTheMainWindowAndLogOffReturnsToTheCompanies()
        Start.Database()
        Ui.Do(Sub()
                  Start.Login()
                  Assert.True(Forms.MDIPayRoll.Visible)
                  Assert.True(Forms.MDIPayRoll.MenuStrip1.Enabled)
                  Assert.Equal("admin", ModConnect.username)
                  Assert.Equal("Current Period : December 2026", Forms.MDIPayRoll.tslPeriod.Text)
                  ' The LoggedIn flag is read straight from System_users: it must be 1 after login
                  ' and 0 again after log off.
                  Assert.Equal("1", Start.Query("SELECT LoggedIn FROM System_users WHERE UserName='admin'").Rows(0)(0).ToString())
                  Forms.MDIPayRoll.tsbLogOff.PerformClick()
                  Assert.False(Forms.MDIPayRoll.Visible)
                  Assert.True(Forms.frmSelectCompany.Visible)
                  Assert.Equal("0", Start.Query("SELECT LoggedIn FROM System_users WHERE UserName='admin'").Rows(0)(0).ToString())
              End Sub)
    End Sub

    <Fact>
    Public Sub AWrongPasswordIsRefused()
        Start.Database()
        Ui.Do(Sub()
                  Start.Login("admin", "wrong")
                  Assert.Contains("Invalid User Name or Password", Ui.Messages)
                  Assert.False(Forms.MDIPayRoll.Visible)
                  Forms.frmLogin.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub AnEmptyFieldIsRefused()
        ' Start.Database is not called here. Comparing with a one-element array means the refusal
        ' must be the only message shown.
        Ui.Do(Sub()
                  Forms.frmLogin.Show()
                  Forms.frmLogin.UsernameTextBox.Text = "admin"
                  Forms.frmLogin.PasswordTextBox.Text = ""
                  Forms.frmLogin.OK.PerformClick()
                  Assert.Equal({"Enter your User Name and Password"}, Ui.Messages)
                  Assert.False(Forms.MDIPayRoll.Visible)
                  Forms.frmLogin.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub TheLoginButtonOpensTheCompanyScreenForAnotherLogin()
        Start.Database()
        Ui.Do(Sub()
                  Start.Login()
                  ' Clearing the user name first means the later check for "admin" only passes if
                  ' the second login sets it again.
                  ModConnect.username = ""
                  Forms.MDIPayRoll.tsbLogin.PerformClick()
                  Assert.True(Forms.frmSelectCompany.Visible And Forms.frmSelectCompany.Enabled)
                  Start.Login()
                  Assert.Equal("admin", ModConnect.username)
                  Assert.False(Forms.frmSelectCompany.Visible)
                  Assert.True(Forms.MDIPayRoll.Visible)
                  Forms.MDIPayRoll.Close()
              End Sub)
    End Sub

End Class
