Imports System.Reflection

''' <summary>
''' Users, passwords, groups, rights, logged users and the server settings, each reached as the
''' user reaches it: company, login, then the main window's menu (or the company screen's link).
''' </summary>
Public Class UsersTests

    ''' <summary>
    ''' A mouse click on a control that has no PerformClick (a list view, a link).
    ''' </summary>
    Private Shared Sub Click(c As Control, Optional e As EventArgs = Nothing)
        ' LinkLabel raises its click through OnLinkClicked, which takes
        ' LinkLabelLinkClickedEventArgs; every other control uses OnClick with plain EventArgs.
        ' Calling the protected method runs the same handlers a user's click would. A LinkLabel
        ' caller must therefore pass link event args, as the server settings test does, because
        ' EventArgs.Empty does not fit that parameter and Invoke would throw.
        Dim name = If(TypeOf c Is LinkLabel, "OnLinkClicked", "OnClick")
        ' Without DeclaredOnly, GetMethod also finds protected members inherited from base
        ' classes, so OnClick declared on Control is found for a ListView.
        c.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>
    ''' The company database, and its connection string read as the company screen reads it, for
    ''' the statements a test runs before it logs in.
    ''' </summary>
    Private Shared Sub Database()
        ' The database is prepared first, so that the settings read next, and every Start.Query
        ' before the login, run against it.
        Start.Database()
        ModConnect.GetCompanySettings("company", 1, "companies.xml")
    End Sub

    ''' <summary>
    ''' A user of the Administrators group stored directly, for the jobs that need one besides admin.
    ''' </summary>
    Private Shared Sub AddUser(name As String, password As String, Optional loggedIn As Integer = 0)
        ' Deleting first makes the insert repeatable, because a row left by an earlier run under
        ' the same name would otherwise be a second user with that name.
        Start.Query("DELETE FROM System_users WHERE UserName=@p0", name)
        ' The password is stored as the MD5 hash the program compares against, so tests log in
        ' with the plain text. @p0 fills both UserName and OtherNames. LoggedStation names another
        ' station, which lets the logged users test end that session.
        Start.Query("INSERT INTO System_users (UserName, Password, FirstName, OtherNames, UserGroup, UserGroupID, Enabled, LoggedIn, LoggedStation) " &
                    "VALUES (@p0, @p1, 'Test', @p0, 'Administrators', 1, 1, @p2, 'OTHER-STATION')", name, ModConnect.getMd5Hash(password), loggedIn)
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row as text, or Nothing when no row matches, so a
    ''' deleted row can be checked with Assert.Null. A database NULL reads as "" because
    ''' DBNull.ToString gives an empty string.
    ''' </summary>
    Private Shared Function Stored(sql As String, ParamArray values() As Object) As String
        Dim t = Start.Query(sql, values)
        Return If(t.Rows.Count = 0, Nothing, t.Rows(0)(0).ToString())
    End Function

    ''' <summary>
    ''' The menu opens the password form modally. The forms thread's timer hands it to the dialog
    ''' step, and PerformClick returns only after that step closes it. The success message box
    ''' inside OK is answered by the same timer and recorded, so the assertion right after the click
    ''' already sees it.
    ''' </summary>
    <Fact>
    Public Sub ChangePasswordStoresTheNewPasswordAndTheNextLoginTakesIt()
        Database()
        AddUser("i6pw", "old6")
        Ui.Do(Sub()
                  Start.Login("i6pw", "old6")
                  Forms.MDIPayRoll.ChangePasswordToolStripMenuItem.PerformClick()
                  ' Messages is cleared at the start of each outer Do, so this one-element list
                  ' also shows that the first login raised no message box.
                  Assert.Equal({"Password Changed Successfully"}, Ui.Messages)
                  Forms.MDIPayRoll.Close()
                  ' The second login reuses the default form instances of this same thread, and so
                  ' it tests the hash stored by the change rather than any state left in the form.
                  Start.Login("i6pw", "new6")
                  ' A visible main window is the sign of a successful login, and a refused login
                  ' leaves it hidden.
                  Assert.True(Forms.MDIPayRoll.Visible)
                  Forms.MDIPayRoll.Close()
              End Sub,
              dialog:=Sub(f)
                          Dim pw = DirectCast(f, frmsetpassword1)
                          pw.oldpass.Text = "old6"
                          pw.newpass.Text = "new6"
                          pw.confirmpass.Text = "new6"
                          pw.OK.PerformClick()
                      End Sub)
        ' The check runs on the test thread after Do has returned, when the dialog has closed and
        ' its update has been made.
        Assert.Equal(ModConnect.getMd5Hash("new6"), Stored("SELECT Password FROM System_users WHERE UserName=@p0", "i6pw"))
    End Sub

    <Fact>
    Public Sub AWrongOldPasswordOrAMismatchIsRefused()
        Database()
        AddUser("i6pw2", "old6")
        Ui.Do(Sub()
                  Start.Login("i6pw2", "old6")
                  Forms.MDIPayRoll.ChangePasswordToolStripMenuItem.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub,
              dialog:=Sub(f)
                          Dim pw = DirectCast(f, frmsetpassword1)
                          pw.oldpass.Text = "wrong"
                          pw.newpass.Text = "new6"
                          pw.confirmpass.Text = "new6"
                          pw.OK.PerformClick()
                          ' Only the old password is corrected, so the second refusal can come
                          ' from the mismatch alone, giving the two messages in the order they are
                          ' asserted.
                          pw.oldpass.Text = "old6"
                          pw.confirmpass.Text = "other"
                          pw.OK.PerformClick()
                          pw.Cancel.PerformClick()
                      End Sub)
        Assert.Equal({"The Old Password is wrong", "The New Password and its Confirmation do not match"}, Ui.Messages)
        ' The hash is still that of the old password, so neither refused attempt wrote anything.
        Assert.Equal(ModConnect.getMd5Hash("old6"), Stored("SELECT Password FROM System_users WHERE UserName=@p0", "i6pw2"))
    End Sub

    <Fact>
    Public Sub AUserAddedInTheUserListWithAPasswordLogsIn()
        Database()
        Start.Query("DELETE FROM System_users WHERE UserName='i6clerk'")
        Dim listed As Boolean
        Ui.Do(Sub()
                  Start.Login()
                  Forms.MDIPayRoll.UserListToolStripMenuItem.PerformClick()
                  Forms.MDIPayRoll.Close()
                  Start.Login("i6clerk", "clerk6")
                  Assert.True(Forms.MDIPayRoll.Visible)
                  Assert.Equal("Administrators", ModConnect.usergroup)
                  Forms.MDIPayRoll.Close()
              End Sub,
              dialog:=Sub(f)
                          If TypeOf f Is frmsetpassword1 Then
                              Dim pw = DirectCast(f, frmsetpassword1)
                              pw.newpass.Text = "clerk6"
                              pw.confirmpass.Text = "clerk6"
                              pw.OK.PerformClick()
                              Return
                          End If
                          Dim users = DirectCast(f, frmListUsers)
                          ' btnedit is pressed before the fields are filled, the same order the
                          ' test of refused saves uses.
                          users.btnedit.PerformClick()
                          users.txtUserName.Text = "i6clerk"
                          users.txtSurname.Text = "Wanjiru"
                          users.txtOtherNames.Text = "Clerk"
                          users.cboUserGroup.Text = "Administrators"
                          users.chkenabled.Checked = True
                          ' This returns only after the nested password dialog has set and
                          ' confirmed the password, so the save that follows includes it.
                          users.setpass.PerformClick()
                          users.btnadd.PerformClick()
                          ' The saved user must show in the list with the surname in the second
                          ' column and "Yes" in the fourth, the enabled column.
                          listed = users.ListView1.Items.Cast(Of ListViewItem).Any(Function(i) i.Text = "i6clerk" AndAlso i.SubItems(1).Text = "Wanjiru" AndAlso i.SubItems(3).Text = "Yes")
                          users.Close()
                      End Sub)
        Assert.True(listed)
        ' Stored returns text, so the group id of Administrators is compared as "1".
        Assert.Equal("1", Stored("SELECT UserGroupID FROM System_users WHERE UserName=@p0", "i6clerk"))
    End Sub

    <Fact>
    Public Sub AUserEditedAndDisabledCannotLogInAndIsThenDeleted()
        Database()
        AddUser("i6temp", "temp6")
        Ui.Do(Sub()
                  Start.Login()
                  Forms.MDIPayRoll.UserListToolStripMenuItem.PerformClick()
                  Forms.MDIPayRoll.Close()
                  Start.Login("i6temp", "temp6")
                  ' Contains is used because the answer Yes also goes to any other message box
                  ' raised during these steps.
                  Assert.Contains("This User Account is Disabled", Ui.Messages)
                  Assert.False(Forms.MDIPayRoll.Visible)
                  ' After a refused login the main window never opens, so the login form still
                  ' showing is what this step closes.
                  Forms.frmLogin.Close()
              End Sub,
              answer:=MsgBoxResult.Yes,
              dialog:=Sub(f)
                          Dim users = DirectCast(f, frmListUsers)
                          Dim item = users.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "i6temp")
                          item.Selected = True
                          ' Setting Selected raises no Click, so the click a user would make after
                          ' selecting is raised by hand for the form to react to.
                          Click(users.ListView1)
                          users.txtSurname.Text = "Otieno"
                          users.chkenabled.Checked = False
                          users.btnadd.PerformClick()
                          ' The cleared form then takes a new user, given no password.
                          users.txtUserName.Text = "i6temp2"
                          users.txtSurname.Text = "Achieng"
                          users.cboUserGroup.Text = "Administrators"
                          users.btnadd.PerformClick()
                          users.Close()
                      End Sub)
        ' The edit changed the first name and cleared Enabled, but kept the stored hash of the
        ' original password.
        Assert.Equal({"Otieno", "0", ModConnect.getMd5Hash("temp6")},
                     Start.Query("SELECT FirstName, Enabled, Password FROM System_users WHERE UserName='i6temp'").Rows(0).ItemArray.Select(Function(v) v.ToString()))
        ' A user saved with no password reads back as "", whether the column holds an empty string
        ' or NULL.
        Assert.Equal("", Stored("SELECT Password FROM System_users WHERE UserName='i6temp2'"))
        Ui.Do(Sub()
                  Start.Login()
                  Forms.MDIPayRoll.UserListToolStripMenuItem.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub,
              answer:=MsgBoxResult.Yes,
              dialog:=Sub(f)
                          Dim users = DirectCast(f, frmListUsers)
                          users.ListView1.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "i6temp").Selected = True
                          Click(users.ListView1)
                          users.btndelete.PerformClick()
                          users.Close()
                      End Sub)
        ' The deletion confirmation is answered Yes, and Contains allows for that confirmation
        ' being recorded too.
        Assert.Contains("Record deleted", Ui.Messages)
        Assert.Null(Stored("SELECT UserName FROM System_users WHERE UserName='i6temp'"))
    End Sub

    <Fact>
    Public Sub AUserWithoutANameOrAGroupIsNotSaved()
        Database()
        Ui.Do(Sub()
                  Start.Login()
                  Forms.MDIPayRoll.UserListToolStripMenuItem.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub,
              dialog:=Sub(f)
                          Dim users = DirectCast(f, frmListUsers)
                          users.btnedit.PerformClick()
                          users.txtSurname.Text = "Kamau"
                          users.cboUserGroup.Text = "Administrators"
                          users.btnadd.PerformClick()
                          ' The expected messages show the group is unset for the second attempt,
                          ' so that refusal comes from the group alone, after the first was
                          ' refused for the missing user name.
                          users.btnedit.PerformClick()
                          users.txtUserName.Text = "i6nogroup"
                          users.btnadd.PerformClick()
                          users.Close()
                      End Sub)
        Assert.Equal({"UserName is Required", "Please select the UserGroup"}, Ui.Messages)
        ' One query covers both attempts, so a row saved by either one would make it fail.
        Assert.Null(Stored("SELECT UserName FROM System_users WHERE FirstName='Kamau' OR UserName='i6nogroup'"))
    End Sub

    <Fact>
    Public Sub UserGroupsAreAddedRenamedAndDeleted()
        Database()
        Dim found As New List(Of Boolean)
        Ui.Do(Sub()
                  Start.Login()
                  Forms.MDIPayRoll.UserGroupsToolStripMenuItem.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub,
              answer:=MsgBoxResult.Yes,
              dialog:=Sub(f)
                          Dim groups = DirectCast(f, frmUserGroups)
                          Dim grid = groups.dgvUserGroups
                          ' Finds a row by its GroupName cell, or returns Nothing when none
                          ' matches. Each lookup reads the grid as it stands after the last button
                          ' press.
                          Dim row = Function(name As String) grid.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CStr(r.Cells("GroupName").Value) = name)
                          ' The name is typed in lower case but looked up as "I6 Auditors", so the
                          ' update must store it with each word capitalised and show it again in
                          ' the grid.
                          grid.Rows(grid.Rows.Add()).Cells("GroupName").Value = "i6 auditors"
                          groups.btnUpdate.PerformClick()
                          found.Add(row("I6 Auditors") IsNot Nothing)
                          ' Each step after the first is guarded by an earlier result, so a failed
                          ' step records False instead of throwing, and the final list assertion
                          ' reports which step went wrong.
                          If found(0) Then row("I6 Auditors").Cells("GroupName").Value = "i6 reviewers"
                          groups.btnUpdate.PerformClick()
                          ' Expected here: the old name gone (False) and the new name present
                          ' (True), at positions 1 and 2 of found.
                          found.AddRange({row("I6 Auditors") IsNot Nothing, row("I6 Reviewers") IsNot Nothing})
                          ' CurrentCell chooses the row btnDelete acts on.
                          If found(2) Then grid.CurrentCell = row("I6 Reviewers").Cells("GroupName")
                          If found(2) Then groups.btnDelete.PerformClick()
                          found.Add(row("I6 Reviewers") IsNot Nothing)
                          groups.Close()
                      End Sub)
        Assert.Equal({True, False, True, False}, found)
        ' The delete asks for confirmation, which is answered Yes, so the question is recorded
        ' ahead of the deleted message.
        Assert.Equal({"Usergroup Details Updated", "Usergroup Details Updated", "Are you sure you want to Delete the Selected Usergroup Details?", "Usergroup Details Deleted"}, Ui.Messages)
        Assert.Null(Stored("SELECT UserGroupID FROM prp_UserGroups WHERE GroupName IN ('I6 Auditors', 'I6 Reviewers')"))
    End Sub

    <Fact>
    Public Sub AGroupWithUsersIsNotDeleted()
        Database()
        Ui.Do(Sub()
                  Start.Login()
                  Forms.MDIPayRoll.UserGroupsToolStripMenuItem.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub,
              answer:=MsgBoxResult.Yes,
              dialog:=Sub(f)
                          Dim groups = DirectCast(f, frmUserGroups)
                          Dim grid = groups.dgvUserGroups
                          grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("GroupName").Value) = "Administrators").Cells("GroupName")
                          groups.btnDelete.PerformClick()
                          groups.Close()
                      End Sub)
        ' A single message shows the check on assigned users comes before any confirmation is
        ' asked.
        Assert.Equal({"You cannot a Usergroup which has user assigned to it."}, Ui.Messages)
        Assert.NotNull(Stored("SELECT UserGroupID FROM prp_UserGroups WHERE GroupName='Administrators'"))
    End Sub

    <Fact>
    Public Sub RightsAreSetPerGroupAndModuleAndANewModuleIsListed()
        Database()
        ' The group is recreated on each run, so it starts with no rights left over from an
        ' earlier run.
        Start.Query("DELETE FROM prp_UserGroups WHERE GroupName='I6 Rights'")
        Start.Query("INSERT INTO prp_UserGroups (GroupName) VALUES ('I6 Rights')")
        ' Read as an Integer, because SelectedValue is compared against the combo's values of that
        ' type.
        Dim group = CInt(Stored("SELECT UserGroupID FROM prp_UserGroups WHERE GroupName='I6 Rights'"))
        Dim newModuleListed As Boolean
        Ui.Do(Sub()
                  Start.Login()
                  Assert.True(Forms.MDIPayRoll.UserRightsToolStripMenuItem.Available)
                  Forms.MDIPayRoll.UserRightsToolStripMenuItem.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub,
              dialog:=Sub(f)
                          If TypeOf f Is frmAddModules Then
                              DirectCast(f, frmAddModules).txtModuleName.Text = "I6 Module"
                              DirectCast(f, frmAddModules).btnSave.PerformClick()
                              Return
                          End If
                          Dim rights = DirectCast(f, frmSetAccessLevel)
                          ' Choosing the group by SelectedValue is what the grid's rights rows are
                          ' then saved for.
                          rights.cboUserGroup.SelectedValue = group
                          Dim employees = rights.dgvAccessLevels.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("ModuleName").Value) = "Employees")
                          employees.Cells("cView").Value = True
                          employees.Cells("cEdit").Value = True
                          rights.btnok.PerformClick()
                          ' btnNewModule opens frmAddModules modally. The same dialog step handles
                          ' it in its first branch, and saving there records "Module Added".
                          rights.btnNewModule.PerformClick()
                          ' The grid is reloaded so the module just added can be looked for in it.
                          rights.btnUpdateModules.PerformClick()
                          newModuleListed = rights.dgvAccessLevels.Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells("ModuleName").Value) = "I6 Module")
                          rights.Close()
                      End Sub)
        Assert.Equal({"Settings Saved Successfully", "Module Added"}, Ui.Messages)
        ' Columns come in the order View, Read, Write, Edit, Delete. Only View and Edit were
        ' ticked, so the expected row is 1, 0, 0, 1, 0.
        Assert.Equal({"1", "0", "0", "1", "0"},
                     Start.Query("SELECT cView, cRead, cWrite, cEdit, cDelete FROM prp_AccessLevels a JOIN prp_Modules m ON m.ModuleID=a.ModuleID WHERE a.GroupID=@p0 AND m.ModuleName='Employees'", group).Rows(0).ItemArray.Select(Function(v) v.ToString()))
        Assert.True(newModuleListed)
    End Sub

    ''' <summary>
    ''' The main window's items that stand for each module, whose View right enables them.
    ''' </summary>
    Private Shared Function Enabled() As String
        ' Names the enabled items in a fixed order, joined by spaces, so one string comparison
        ' checks both which items are enabled and how many.
        Dim main = Forms.MDIPayRoll
        Return String.Join(" ", {main.FileToolStripMenuItem, main.EmployeesToolStripMenuItem, main.tsbEmployees, main.tsbLoanManager, main.GeneratePayrollToolStripMenuItem,
                                 main.SystemSettingsToolStripMenuItem, main.LoggedUsersToolStripMenuItem, main.tsbSMS, main.DatabaseToolStripMenuItem, main.tsbBackupRestore,
                                 main.tsbLogin, main.tsbLogOff}.Where(Function(i) i.Enabled).Select(Function(i) i.Name))
    End Function

    <Fact>
    Public Sub AGroupsViewRightsSetWhichMenusItsUsersGetAtLogin()
        Database()
        Start.Query("DELETE FROM prp_UserGroups WHERE GroupName='I17 Clerks'")
        Start.Query("INSERT INTO prp_UserGroups (GroupName) VALUES ('I17 Clerks')")
        Dim group = CInt(Stored("SELECT UserGroupID FROM prp_UserGroups WHERE GroupName='I17 Clerks'"))
        Start.Query("DELETE FROM System_users WHERE UserName='i17clerk'")
        ' The user has only a name, a hash and the new group, so its menus come from that group's
        ' rights alone.
        Start.Query("INSERT INTO System_users (UserName, Password, UserGroup, UserGroupID) VALUES ('i17clerk', @p0, 'I17 Clerks', @p1)", ModConnect.getMd5Hash("clerk17"), group)
        Dim all = "FileToolStripMenuItem EmployeesToolStripMenuItem tsbEmployees tsbLoanManager GeneratePayrollToolStripMenuItem SystemSettingsToolStripMenuItem " &
                  "LoggedUsersToolStripMenuItem tsbSMS DatabaseToolStripMenuItem tsbBackupRestore tsbLogin tsbLogOff"
        Ui.Do(Sub()
                  Start.Login()
                  Assert.Equal(all, Enabled())
                  ' The main window is left open here, because the following runs log off through
                  ' its toolbar button.
                  Forms.MDIPayRoll.UserRightsToolStripMenuItem.PerformClick()
              End Sub,
              dialog:=Sub(f)
                          Dim rights = DirectCast(f, frmSetAccessLevel)
                          rights.cboUserGroup.SelectedValue = group
                          ' Only View of the Employees module is ticked for the group.
                          rights.dgvAccessLevels.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("ModuleName").Value) = "Employees").Cells("cView").Value = True
                          rights.btnok.PerformClick()
                          rights.Close()
                      End Sub)
        Assert.Equal({"Settings Saved Successfully"}, Ui.Messages)
        Ui.Do(Sub() Forms.MDIPayRoll.tsbLogOff.PerformClick())
        Ui.Do(Sub()
                  Start.Login("i17clerk", "clerk17")
                  ' With only Employees viewable, three items besides login and log off are
                  ' enabled, and the other modules' items stay disabled.
                  Assert.Equal("EmployeesToolStripMenuItem tsbEmployees tsbLoanManager tsbLogin tsbLogOff", Enabled())
              End Sub)
        Ui.Do(Sub() Forms.MDIPayRoll.tsbLogOff.PerformClick())
        Ui.Do(Sub()
                  ' Logging in as admin again on the same default forms brings every item back, so
                  ' the clerk's restrictions do not remain on the shared main window.
                  Start.Login()
                  Assert.Equal(all, Enabled())
                  Forms.MDIPayRoll.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub LoggedUsersListsWhoIsLoggedInAndLogOutEndsAnotherSession()
        Database()
        ' The user is stored as logged in at another station, so it appears in the logged users
        ' list and may be logged out.
        AddUser("i6away", "away6", loggedIn:=1)
        Dim before, after As String()
        Ui.Do(Sub()
                  Start.Login()
                  Forms.MDIPayRoll.LoggedUsersToolStripMenuItem.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub,
              answer:=MsgBoxResult.Yes,
              dialog:=Sub(f)
                          Dim logged = DirectCast(f, frmLoggedUsers)
                          Dim grid = logged.dgvLoggedUsers
                          before = grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("UserNames").Value)).ToArray()
                          ' CurrentCell chooses the session btnLogout ends. The confirmation it
                          ' raises is answered Yes.
                          grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("UserNames").Value) = "i6away").Cells("UserNames")
                          logged.btnLogout.PerformClick()
                          ' Read again after the logout, so the grid must have been reloaded
                          ' without the logged-out user.
                          after = grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("UserNames").Value)).ToArray()
                          logged.Close()
                      End Sub)
        Assert.Contains("admin", before)
        Assert.Contains("i6away", before)
        Assert.Contains("admin", after)
        Assert.DoesNotContain("i6away", after)
        ' Logging out clears the flag to 0 and empties the station.
        Assert.Equal({"0", ""}, Start.Query("SELECT LoggedIn, LoggedStation FROM System_users WHERE UserName='i6away'").Rows(0).ItemArray.Select(Function(v) v.ToString()))
    End Sub

    <Fact>
    Public Sub TheLoginRecordsTheStationAndOwnSessionCannotBeLoggedOut()
        Database()
        Dim station As String = Nothing
        Ui.Do(Sub()
                  Start.Login()
                  ' Read while the session is still open, on the forms thread, right after the
                  ' login has written it.
                  station = Stored("SELECT LoggedStation FROM System_users WHERE UserName='admin'")
                  Forms.MDIPayRoll.LoggedUsersToolStripMenuItem.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub,
              answer:=MsgBoxResult.Yes,
              dialog:=Sub(f)
                          Dim logged = DirectCast(f, frmLoggedUsers)
                          Dim grid = logged.dgvLoggedUsers
                          grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("UserNames").Value) = "admin").Cells("UserNames")
                          ' Logging out one's own session is refused with the only message of this
                          ' run.
                          logged.btnLogout.PerformClick()
                          logged.Close()
                      End Sub)
        Assert.Equal({"Operation Denied"}, Ui.Messages)
        Assert.Equal(ModConnect.SerialNumber, station)
        ' Guards against the equality passing only because both values are empty.
        Assert.NotEqual("", station)
    End Sub

    <Fact>
    Public Sub ServerSettingsCorrectTheCompanysServerAndOkThenConnects()
        Database()
        ' The path is formed by concatenation, which works because the base folder is given a
        ' closing separator before the first run.
        Dim file = ModConnect.App_Path() & "companies.xml"
        Dim good = IO.File.ReadAllText(file)
        ' Pointing the company at another port makes the first connection fail. The Finally below
        ' restores the file, even when an assertion fails, so later tests read the working
        ' settings.
        IO.File.WriteAllText(file, good.Replace("127.0.0.1,1433", "127.0.0.1,1499"))
        Try
            Ui.Do(Sub()
                      Forms.frmSelectCompany.Show()
                      ' Waits until the company screen's refresh button is enabled, which lets its
                      ' loading finish first.
                      Ui.WaitUntil(Function() Forms.frmSelectCompany.btnRefresh.Enabled)
                      Start.RefreshCompanies()
                      Forms.frmSelectCompany.btnSelect.PerformClick()
                      ' After the failed connection the login form must stay hidden, with the
                      ' server error recorded.
                      Assert.False(Forms.frmLogin.Visible)
                      ' The link raises LinkClicked, so it needs event args for its first link.
                      Click(Forms.frmSelectCompany.LinkLabel1, New LinkLabelLinkClickedEventArgs(Forms.frmSelectCompany.LinkLabel1.Links(0)))
                      Dim settings = Forms.frmUserAccess
                      Assert.True(settings.Visible)
                      Assert.Contains("127.0.0.1,1499", settings.txtConnString.Text)
                      ' The port in the connection string is put back, and saving it must write
                      ' the file.
                      settings.txtConnString.Text = settings.txtConnString.Text.Replace("1499", "1433")
                      settings.btnSave.PerformClick()
                      Start.RefreshCompanies()
                      Forms.frmSelectCompany.btnSelect.PerformClick()
                      ' The same company now connects, which opens the login form. That form is
                      ' closed so no window from this test stays open.
                      Assert.True(Forms.frmLogin.Visible)
                      Forms.frmLogin.Close()
                  End Sub)
            ' The expected list gives the order: the connection error, the message raised on the
            ' way to the settings, then the saved message.
            Assert.Equal({"Server connection error" & vbCrLf & "Contact the System Administrator for asistance", "Select a Company to Open", "Server Settings Saved"},
                         Ui.Messages)
            Assert.Contains("127.0.0.1,1433", IO.File.ReadAllText(file))
        Finally
            IO.File.WriteAllText(file, good)
        End Try
    End Sub

End Class
