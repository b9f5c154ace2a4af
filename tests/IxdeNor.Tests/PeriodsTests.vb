''' <summary>
''' Payroll periods: Close Month (also from Pay Heads' Change Period), Change Period and Manage
''' Periods. Each test returns the active period to December 2026 (PeriodNo 1), where the others work.
''' </summary>
Public Class PeriodsTests

    ''' <summary>
    ''' Pay Heads' Change Period opens March 2031, leaving December 2026 open; Close Month then
    ''' closes March 2031 and offers the next month; Change Period goes back to December 2026. The
    ''' main window shows the active period after each.
    ''' </summary>
    <Fact>
    Public Sub CloseMonthClosesTheCurrentPeriodAndOpensTheNext()
        ' Each entry is the status bar text read after one menu click, so the final assertion
        ' follows the active period through Pay Heads, Close Month and Change Period in turn.
        Dim shown As New List(Of String)
        InProgram(Sub()
                      Dim status = Forms.MDIPayRoll.tslPeriod
                      Forms.MDIPayRoll.PayHeadsToolStripMenuItem.PerformClick()
                      shown.Add(status.Text)
                      Forms.MDIPayRoll.CloseMonthToolStripMenuItem.PerformClick()
                      shown.Add(status.Text)
                      Forms.MDIPayRoll.ChangePeriodToolStripMenuItem.PerformClick()
                      shown.Add(status.Text)
                  End Sub,
                  Sub(f)
                      ' In Pay Heads, Change brings up the picker answered by OpenPeriod(3, 2031,
                      ' False) in the next argument, and the month and year boxes then read March
                      ' 2031. Close shuts Pay Heads before Close Month is clicked.
                      Dim p = DirectCast(f, frmProcessPayroll)
                      p.btnChange.PerformClick()
                      Assert.Equal("March 2031", p.txtMonth.Text & " " & p.txtYear.Text)
                      p.btnClose.PerformClick()
                  End Sub,
                  OpenPeriod(3, 2031, False),
                  Sub(f)
                      Dim period = DirectCast(f, frmSelectPeriod)
                      Assert.Equal("Current Period : March 2031", period.lblCurrentPeriod.Text)
                      ' Close Month offers the month after the active one with Close Period
                      ' ticked. From March 2031 it offers month value 4 and year 2031, so OK
                      ' closes March and opens April.
                      Assert.Equal({"4", "2031", "True"}, {CStr(period.cboMonth.SelectedValue), period.txtYear.Text, CStr(period.chkClosePeriod.Checked)})
                      period.btnOk.PerformClick()
                  End Sub,
                  Sub(f)
                      Dim change = DirectCast(f, frmChangePeriod)
                      ' SelectedValue picks the period by its PeriodNo key rather than by the text
                      ' shown in the list.
                      change.cboPeriod.SelectedValue = 1
                      change.btnOk.PerformClick()
                  End Sub)
        Assert.Equal({"Current Period : March 2031", "Current Period : April 2031", "Current Period : December 2026"}, shown)
        Assert.Contains("Payroll Period has been Closed Successfully", Ui.Messages)
        ' Each row reads "PeriodDesc IsActive IsClosed IsDefault". December 2026 is active and
        ' default again, March 2031 is closed and inactive, and April 2031 remains neither active
        ' nor closed after Change Period moved away from it.
        Assert.Equal({"December 2026 1 0 1", "March 2031 0 1 0", "April 2031 0 0 0"},
                     Rows("SELECT PeriodDesc, IsActive, IsClosed, IsDefault FROM prp_PayRollPeriod WHERE PeriodNo IN (1, @p0, @p1) ORDER BY PeriodNo", PeriodNo(3, 2031), PeriodNo(4, 2031)))
    End Sub

    ''' <summary>
    ''' Manage Periods: Set as Active switches the period; Post and UnPost set and clear the posted
    ''' flag of the month's loan repayments.
    ''' </summary>
    <Fact>
    Public Sub ManagePeriodsSetsTheActivePeriodAndPostsAndUnpostsItsLoanRepayments()
        ' Stores the May 2032 loan repayment row before the program starts. The IsPosted queries
        ' below read that row, and indexing (0) fails if it is missing.
        Proc("UpdateMonthlyLoanAmt", "@PayMonth", 5, "@PayYear", 2032, "@ScheduleNo", 0, "@AmtRequired", 100)
        Dim posted As New List(Of String)
        Dim shown As New List(Of String)
        InProgram(Sub()
                      ' The Close Month picker is answered by OpenPeriod(5, 2032, False), so May
                      ' 2032 is the active period when Manage Periods opens.
                      Forms.MDIPayRoll.CloseMonthToolStripMenuItem.PerformClick()
                      Forms.MDIPayRoll.ManagePeriodsToolStripMenuItem.PerformClick()
                  End Sub,
                  OpenPeriod(5, 2032, False),
                  Sub(f)
                      Dim m = DirectCast(f, frmManagePayrolls)
                      ' pick makes a cell of the row whose PayID equals the given PeriodNo
                      ' current. Single throws if no such row exists or if two rows match.
                      Dim pick = Sub(no As Integer)
                                     m.dgvPayrolls.CurrentCell = m.dgvPayrolls.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("PayID").Value) = no).Cells("PayYear")
                                 End Sub
                      pick(PeriodNo(5, 2032))
                      m.PostPeriodToolStripMenuItem.PerformClick()
                      ' The flag is read back right after each action: "1" after Post and "0"
                      ' after UnPost, which the end of the test compares in order.
                      posted.Add(Rows("SELECT IsPosted FROM prp_LoanScheduleDetails WHERE PayMonth=5 AND PayYear=2032")(0))
                      pick(PeriodNo(5, 2032))
                      m.UnPostPeriodToolStripMenuItem.PerformClick()
                      posted.Add(Rows("SELECT IsPosted FROM prp_LoanScheduleDetails WHERE PayMonth=5 AND PayYear=2032")(0))
                      ' Posting and unposting leave the active period alone, so the status bar
                      ' still shows May 2032 until Set as Active is clicked on PayID 1.
                      shown.Add(Forms.MDIPayRoll.tslPeriod.Text)
                      pick(1)
                      m.SetAsActiveToolStripMenuItem.PerformClick()
                      shown.Add(Forms.MDIPayRoll.tslPeriod.Text)
                      Assert.Equal("True", CStr(m.dgvPayrolls.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("PayID").Value) = 1).Cells("IsActive").Value))
                      m.btncancel.PerformClick()
                  End Sub)
        Assert.Equal({"1", "0"}, posted)
        Assert.Equal({"Current Period : May 2032", "Current Period : December 2026"}, shown)
        Assert.Contains("The Payroll Period has been Posted", Ui.Messages)
    End Sub

    ''' <summary>
    ''' With no active period, Generate Payroll says so and opens Close Month, which sets one up.
    ''' </summary>
    <Fact>
    Public Sub WithoutAPeriodGeneratePayrollOpensCloseMonth()
        ' The program is started only after every period is made inactive, so the status bar shows
        ' nothing after the colon.
        Connect()
        Start.Query("UPDATE prp_PayRollPeriod SET IsActive=0")
        Try
            InProgram(Sub()
                          Assert.Equal("Current Period : ", Forms.MDIPayRoll.tslPeriod.Text)
                          Forms.MDIPayRoll.GeneratePayrollToolStripMenuItem.PerformClick()
                          Dim period = Forms.frmSelectPeriod
                          ' The wait succeeds only when the picker is showing and Generate Payroll
                          ' is not, meaning the question opened the picker in place of the payroll
                          ' form.
                          Assert.True(Ui.WaitUntil(Function() period.Visible AndAlso Not Forms.frmGeneratePayroll.Visible))
                          Assert.False(period.chkClosePeriod.Enabled)
                          ' OpenPeriod returns a form handler. Here it is applied directly to the
                          ' picker, which is already open inside this action.
                          OpenPeriod(12, 2026, False)(period)
                          Assert.Equal("Current Period : December 2026", Forms.MDIPayRoll.tslPeriod.Text)
                      End Sub)
            Assert.Equal("No Payroll Period has been Setup!!" & vbCrLf & "Would you want to Setup a New Period Now?", Ui.Messages(0))
        Finally
            ' This is in Finally so PeriodNo 1 becomes active again even when an assertion above
            ' fails, because later tests rely on it.
            Proc("SetMonthPeriod", "@PeriodNo", 1)
        End Try
    End Sub

    ''' <summary>
    ''' Closing a month closes its payslips: back in that month, Pay Heads shows the employee's
    ''' payslip but will not save it again.
    ''' </summary>
    <Fact>
    Public Sub APayslipOfAClosedPeriodCannotBeSavedAgain()
        ' PC100 gets a basic pay of 25000, and id is kept to read back its payslips.
        Dim id = AddEmployee("PC100", 25000)
        Dim saveEnabled As New List(Of Boolean)
        InProgram(Sub() Forms.MDIPayRoll.PayHeadsToolStripMenuItem.PerformClick(),
                  Sub(f)
                      Dim p = DirectCast(f, frmProcessPayroll)
                      ' Change and Search open September 2031 and pick PC100, whose payslip can
                      ' still be saved. The next Change closes September and opens October through
                      ' OpenPeriod(10, 2031, True). The one after returns to September, where
                      ' Search shows the saved slip with Save disabled. The final Change restores
                      ' December 2026.
                      p.btnChange.PerformClick()
                      p.btnSearch.PerformClick()
                      saveEnabled.Add(p.btnSave.Enabled)
                      p.btnSave.PerformClick()
                      p.btnChange.PerformClick()
                      p.btnChange.PerformClick()
                      p.btnSearch.PerformClick()
                      saveEnabled.Add(p.btnSave.Enabled)
                      p.btnChange.PerformClick()
                      p.btnClose.PerformClick()
                  End Sub,
                  OpenPeriod(9, 2031, False), PickEmployee("PC100"),
                  OpenPeriod(10, 2031, True), OpenPeriod(9, 2031, False), PickEmployee("PC100"),
                  OpenPeriod(12, 2026, False))
        Assert.Equal({True, False}, saveEnabled)
        ' A single row shows that the second visit saved nothing, and IsClosed 1 shows that
        ' closing September also closed the slip saved in it.
        Assert.Equal({"9 2031 1"}, Rows("SELECT PayMonth, PayYear, IsClosed FROM prp_Emp_PaySlips WHERE EMPNO=@p0", id))
        Assert.Equal("1", Rows("SELECT IsActive FROM prp_PayRollPeriod WHERE PeriodNo=1")(0))
    End Sub

End Class
