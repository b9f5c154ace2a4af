''' <summary>
''' Organisation Info: the company's basic details and logo, job titles and departments.
''' </summary>
Public Class CompanyTests

    <Fact>
    Public Sub BasicInfoLoadsTheCompanySavesItsDetailsAndSetsALogo()
        Start.Database()
        ' The logo file goes in the temp folder, so each run overwrites the previous one instead
        ' of adding files.
        Dim logo = IO.Path.Combine(IO.Path.GetTempPath(), "ixdenor-logo.png")
        ' An 8 by 8 bitmap saved as PNG gives the Logo button a real image file to load.
        Using picture As New Drawing.Bitmap(8, 8)
            picture.Save(logo, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim shown, currency As String
        ' The dialog callback is handed each form the menu click opens: the company form first,
        ' then the file dialog its Logo button opens.
        Ui.Do(Sub()
                  Start.Login()
                  Forms.MDIPayRoll.BasicInfoToolStripMenuItem.PerformClick()
              End Sub,
              dialog:=Sub(f)
                          If TypeOf f Is frmCompany Then
                              Dim company = DirectCast(f, frmCompany)
                              ' The name and currency are read before any field is typed, so they
                              ' show what the form loaded from the database.
                              shown = company.txtCompanyName.Text
                              currency = company.cboCurrency.Text
                              company.txtPhone.Text = "020 555 0101"
                              company.txtPinNo.Text = "P051234567X"
                              company.txtCountry.Text = "Kenya"
                              ' Save comes before Logo, so the logo compared below is not part of
                              ' the values this Save writes.
                              company.btnSave.PerformClick()
                              company.btnLogo.PerformClick()
                              company.btnExit.PerformClick()
                          Else
                              ' Any form other than the company form is taken to be the file
                              ' dialog, which gets the temp logo path typed in and accepted.
                              EmployeesTests.ChooseFile(f, logo)
                          End If
                      End Sub)
        ' The main window is closed in a separate step, after the dialog callback has finished
        ' with the company form.
        Ui.Do(Sub() Forms.MDIPayRoll.Close())
        Assert.Equal("Sample Company Ltd", shown)
        Assert.Equal("Kenya Shilling (KES)", currency)
        ' Company 1 is the row the form is expected to have loaded and updated; Rows(0) throws if
        ' it is missing.
        Dim stored = Start.Query("SELECT Tel, PINNO, Country, Logo FROM prp_Companies WHERE Company_Id=1").Rows(0)
        Assert.Equal("020 555 0101", stored("Tel"))
        Assert.Equal("P051234567X", stored("PINNO"))
        ' The first 8 bytes of a PNG are its fixed signature, so matching them checks that the
        ' stored logo is the chosen PNG without comparing every byte.
        Assert.Equal(IO.File.ReadAllBytes(logo).Take(8), DirectCast(stored("Logo"), Byte()).Take(8))
    End Sub

    ''' <summary>
    ''' The values of one column of a grid, without the new-row placeholder.
    ''' </summary>
    Private Shared Function Names(grid As DataGridView, column As String) As List(Of String)
        ' The new-row placeholder is always a grid's last row, so skipping it leaves each list
        ' index equal to that row's index in the grid, which the tests below rely on when they
        ' index rows by name.
        Return grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(column).Value)).ToList()
    End Function

    <Fact>
    Public Sub JobTitlesAreListedAddedRenamedAndDeleted()
        Start.Database()
        Dim before, added, renamed, after As List(Of String)
        Ui.Do(Sub()
                  Start.Login()
                  Forms.MDIPayRoll.tsbJobTitles.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub, answer:=MsgBoxResult.Yes,
              dialog:=Sub(f)
                          Dim titles = DirectCast(f, frmJobTitles), grid = titles.dgvJobTitles
                          before = Names(grid, "FieldName")
                          ' Rows.Add returns the index of the row it adds, so the new title is
                          ' written into that row before Ok saves it.
                          grid.Rows(grid.Rows.Add()).Cells("FieldName").Value = "Payroll Auditor"
                          titles.btnok.PerformClick()
                          added = Names(grid, "FieldName")
                          ' The row is found again by name in the reloaded list, since the save
                          ' may reorder the grid.
                          grid.Rows(added.IndexOf("Payroll Auditor")).Cells("FieldName").Value = "Senior Payroll Auditor"
                          titles.btnok.PerformClick()
                          renamed = Names(grid, "FieldName")
                          ' Delete acts on the current cell's row, so the renamed title is made
                          ' current first.
                          grid.CurrentCell = grid.Rows(renamed.IndexOf("Senior Payroll Auditor")).Cells("FieldName")
                          titles.btnDelete.PerformClick()
                          after = Names(grid, "FieldName")
                          titles.btncancel.PerformClick()
                      End Sub)
        Assert.Contains("Accountant", before)
        Assert.Contains("Payroll Auditor", added)
        Assert.Contains("Senior Payroll Auditor", renamed)
        Assert.DoesNotContain("Payroll Auditor", renamed)
        Assert.DoesNotContain("Senior Payroll Auditor", after)
        Assert.Contains("Item Deleted Successfully", Ui.Messages)
        ' The pattern ends in "Payroll Auditor", so it matches both the first name and the renamed
        ' one; no rows means neither is left.
        Assert.Equal(0, Start.Query("SELECT JobPostID FROM prp_JobPosts WHERE JobPostName LIKE '%Payroll Auditor'").Rows.Count)
    End Sub

    <Fact>
    Public Sub AJobTitleThatEmployeesHoldIsNotDeleted()
        Start.Database()
        Ui.Do(Sub()
                  Start.Login()
                  Start.Query("INSERT INTO prp_JobPosts (JobPostName, AdminUnit) VALUES ('Cashier', 1)")
                  ' The employee is linked by the new post's JobPostID, so the Cashier title now
                  ' has an employee holding it.
                  Start.Query("INSERT INTO prp_employees (EmployeeNo, FirstName, Job_Title) SELECT 'C-100', 'TELLER', JobPostID FROM prp_JobPosts WHERE JobPostName='Cashier'")
                  Forms.MDIPayRoll.JobTitlesToolStripMenuItem.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub, answer:=MsgBoxResult.Yes,
              dialog:=Sub(f)
                          Dim titles = DirectCast(f, frmJobTitles), grid = titles.dgvJobTitles
                          grid.CurrentCell = grid.Rows(Names(grid, "FieldName").IndexOf("Cashier")).Cells("FieldName")
                          titles.btnDelete.PerformClick()
                          titles.btncancel.PerformClick()
                      End Sub)
        ' Exactly this one message is expected, so the refusal must come without any other message
        ' being recorded.
        Assert.Equal({"The Job Post Has Employees."}, Ui.Messages)
        Assert.Equal(1, Start.Query("SELECT JobPostID FROM prp_JobPosts WHERE JobPostName='Cashier'").Rows.Count)
        ' Only the employee is removed; the Cashier post stays in the table.
        Start.Query("DELETE FROM prp_employees WHERE EmployeeNo='C-100'")
    End Sub

    <Fact>
    Public Sub DepartmentsAreListedAddedAndRenamed()
        Start.Database()
        Dim before, added, renamed As List(Of String)
        Dim offered As Boolean
        Ui.Do(Sub()
                  Start.Login()
                  ' Available is read before the click, because it tells whether the menu offers
                  ' the item at all, which a click would not reveal.
                  offered = Forms.MDIPayRoll.DepartmentsToolStripMenuItem.Available
                  Forms.MDIPayRoll.DepartmentsToolStripMenuItem.PerformClick()
                  Forms.MDIPayRoll.Close()
              End Sub,
              dialog:=Sub(f)
                          Dim departments = DirectCast(f, frmDepartments), grid = departments.dgvDeparts
                          before = Names(grid, "DeptName")
                          grid.Rows(grid.Rows.Add()).Cells("DeptName").Value = "Logistics"
                          departments.btnok.PerformClick()
                          added = Names(grid, "DeptName")
                          grid.Rows(added.IndexOf("Logistics")).Cells("DeptName").Value = "Logistics and Transport"
                          departments.btnok.PerformClick()
                          renamed = Names(grid, "DeptName")
                          departments.btncancel.PerformClick()
                      End Sub)
        Assert.True(offered)
        Assert.Contains("Finance", before)
        Assert.Contains("Logistics", added)
        Assert.Contains("Logistics and Transport", renamed)
        Assert.DoesNotContain("Logistics", renamed)
        ' Both texts are expected: the first Ok inserts Logistics and the second saves its new
        ' name as an update.
        Assert.Contains("Department Details Saved Successfully", Ui.Messages)
        Assert.Contains("Department Details Updated Successfully", Ui.Messages)
    End Sub

End Class
