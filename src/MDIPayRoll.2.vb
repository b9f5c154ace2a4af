Imports System.ComponentModel

Partial Public Class MDIPayRoll
    Inherits System.Windows.Forms.Form

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ModConnect.FormName = "MDIPayRoll"
        frmSearchEmployee.ShowDialog()
    End Sub

    Private Sub rbPayslips_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPayslips.CheckedChanged
        SelectReportOptions()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both the button being cleared and the one being set, so this reads
    ''' whichever is now checked. If none is checked, TypeofReport keeps its previous value.
    ''' </summary>
    Sub SelectReportOptions()
        For Each Rpt As RadioButton In GroupBox1.Controls.OfType(Of RadioButton)()
            If Rpt.Checked = True Then _
            TypeofReport = Rpt.Name
        Next Rpt

        btnPreview.Enabled = True
        ' Any open preview is hidden whenever the report type changes.
        FrmReportViewer.Hide()
        Select Case TypeofReport
            Case "rbPayslips"
                ' Arguments: enable search, show search button, show and tick chkAll, combo style
                ' (0 Simple, 2 DropDownList), enable pay mode.
                EnableDisbleControls(True, True, False, 0, False)
            Case "rbPAYE"
                EnableDisbleControls(False, True, False, 2, False)
            Case "rbNHIF"
                EnableDisbleControls(False, True, False, 2, False)
            Case "rbNSSF"
                EnableDisbleControls(False, True, False, 2, False)
            Case "rbPayrollSummary"
                EnableDisbleControls(False, False, True, 2, False)
                ' Must follow EnableDisbleControls, which sets the combo's DataSource to Nothing;
                ' filling it first would be wiped.
                ModPayRoll.ListAdminUnits(cboSearchValue)
            Case "rbMusterRoll"
                EnableDisbleControls(False, False, True, 2, False)
                ModPayRoll.ListAdminUnits(cboSearchValue)
            Case "rbMusterRollDetailed"
                EnableDisbleControls(False, False, True, 2, False)
                ModPayRoll.ListAdminUnits(cboSearchValue)
            Case "rbBankTransfer"
                EnableDisbleControls(False, True, False, 2, True)
            ' Covers any other button in GroupBox1, including RadioButton6, 9 and 10 unless their
            ' Name is one of the labels above.
            Case Else
                EnableDisbleControls(False, False, False, 2, False)
        End Select
    End Sub

    ''' <summary>
    ''' DropDownStyle arrives as text and must convert with CInt to a ComboBoxStyle value, e.g. "2"
    ''' gives DropDownList; non-numeric text throws.
    ''' </summary>
    Sub EnableDisbleControls(ByVal ControlState As Boolean, ByVal ControlVisible1 As Boolean, ByVal ControlVisible2 As Boolean, ByVal DropDownStyle As String, ByVal ControlState2 As Boolean)
        btnSearch.Enabled = ControlState
        ' The text and data source are cleared before the style changes, so no value from the
        ' previous report carries over.
        cboSearchValue.Text = ""
        cboSearchValue.DataSource = Nothing
        cboSearchValue.DropDownStyle = CInt(DropDownStyle)
        cboSearchValue.Enabled = ControlState
        btnSearch.Visible = ControlVisible1
        chkAll.Visible = ControlVisible2
        ' Changing Checked raises chkAll_CheckedChanged, which resets cboSearchValue.Enabled and
        ' overrides the value set above. It fires only when Checked actually changes.
        chkAll.Checked = ControlVisible2
        cboPayMode.Enabled = ControlState2
        ' If this changes the selection, cboPayMode_SelectedIndexChanged can start a preview when
        ' bank transfer is checked.
        cboPayMode.SelectedValue = -1
    End Sub

    Private Sub rbPAYE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPAYE.CheckedChanged
        SelectReportOptions()
    End Sub

    Private Sub rbNHIF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbNHIF.CheckedChanged
        SelectReportOptions()
    End Sub

    Private Sub rbNSSF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbNSSF.CheckedChanged
        SelectReportOptions()
    End Sub

    Private Sub rbPayrollSummary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPayrollSummary.CheckedChanged
        SelectReportOptions()
    End Sub

    Private Sub rbMusterRoll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbMusterRoll.CheckedChanged
        SelectReportOptions()
    End Sub

    Private Sub rbBankTransfer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBankTransfer.CheckedChanged
        SelectReportOptions()
    End Sub

    Private Sub RadioButton9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton9.CheckedChanged
        SelectReportOptions()
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        SelectReportOptions()
    End Sub

    Private Sub RadioButton10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton10.CheckedChanged
        SelectReportOptions()
    End Sub

    ''' <summary>
    ''' Also runs from EnableDisbleControls whenever that call changes Checked.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        If chkAll.Checked = True Then
            cboSearchValue.Enabled = False
        Else
            cboSearchValue.Enabled = True
        End If
    End Sub

    Private Sub SplitContainer1_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
    End Sub

    ''' <summary>
    ''' RestoreBD and cProductName are set before Close so they are already in place while the
    ''' window closes.
    ''' </summary>
    Private Sub BackupDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackupDatabaseToolStripMenuItem.Click
        ModConfigureDB.RestoreBD = True
        frmBackandRestore.cProductName = Application.ProductName
        Me.Close()
    End Sub

    Private Sub tsbLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLogin.Click
        frmSelectCompany.ShowDialog()
    End Sub

    Private Sub btnSendEmails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendEmails.Click
        frmEmailPayslips.ShowDialog()

    End Sub

    Private Sub CloseMonthToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseMonthToolStripMenuItem.Click
        ' MdiChildren returns an array copy, so closing children inside the loop does not disturb
        ' it. A child that cancels its closing stays open.
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmSelectPeriod.ShowDialog()
    End Sub

    Private Sub cboPayMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPayMode.SelectedIndexChanged
        ' IsLoading keeps setup code that fills the combo from triggering a preview; only bank
        ' transfer reports use pay mode.
        If ModConnect.IsLoading = False And rbBankTransfer.Checked = True Then
            ModFunctions.CheckEmptycboField(cboPayMode, ErrorPayErr, "Select Payment Mode")
            btnPreview_Click(sender, e)
        End If
    End Sub

    Private Sub ReportsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportsToolStripMenuItem1.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        ' frmPayrollReports is the VB default instance; if the loop above closed and disposed it,
        ' the next reference creates a fresh form.
        frmPayrollReports.MdiParent = Me
        frmPayrollReports.Show()
    End Sub

    Private Sub LoanManagerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoanManagerToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmManageLoans.MdiParent = Me
        frmManageLoans.Show()
    End Sub

    Private Sub EmployeesToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmployeesToolStripMenuItem2.Click
        ' Opened as a separate window, not an MDI child, and other children stay open.
        frmPrintEmployees.Show()
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        If SendSMSNotification = True Then
            ' RunWorkerAsync throws if the worker is still running, so ticks during a send are
            ' skipped.
            If bgwsms.IsBusy = False Then
                bgwsms.RunWorkerAsync()
            End If
        End If
    End Sub

    Private Sub bgwsms_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwsms.DoWork
        ' SendSMSNotification is checked again because it can change between the tick and the
        ' start of work on the pool thread.
        If CheckForInternetConnection() And SendSMSNotification Then
            SendMessages(tstlsms)
            ' Set only after SendMessages returns, so "Connected" appears once sending has
            ' finished.
            ConnectStatus = "Internet Conection Status: Connected"
        Else
            ConnectStatus = "Internet Conection Status: Not Connected"
        End If
        tstlsms.Text = ConnectStatus
    End Sub

    Private Sub SendSMSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendSMSToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmSendSMS.ShowDialog()
    End Sub

    Private Sub SMSQueueToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMSQueueToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmScheduledSMS.ShowDialog()
    End Sub

    Private Sub ChangePeriodToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangePeriodToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmChangePeriod.ShowDialog()
    End Sub

    Private Sub UpdateDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateDatabaseToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmSystemUpdates.ShowDialog()
    End Sub

    Private Sub ResetDeductionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetDeductionsToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmResetDeductions.ShowDialog()
    End Sub

    Private Sub ManageEmployeesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManageEmployeesToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmManageEmployees.MdiParent = Me
        frmManageEmployees.Show()
    End Sub

    Private Sub ManagePeriodsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManagePeriodsToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmManagePayrolls.ShowDialog()
    End Sub

    Private Sub DepartmentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DepartmentsToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmDepartments.ShowDialog()
    End Sub

    Private Sub JobTitlesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JobTitlesToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmJobTitles.ShowDialog()
    End Sub

    ''' <summary>
    ''' Toolbar buttons call the menu handlers so both routes close children and open the same form
    ''' the same way.
    ''' </summary>
    Private Sub tsbEmployees_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEmployees.Click
        ManageEmployeesToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub tsbLoanManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLoanManager.Click
        LoanManagerToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub tsbDeductions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeductions.Click
        DeductionsToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub tsbPayheads_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPayheads.Click
        PayHeadsToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub tsbGeneratePayslips_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbGeneratePayslips.Click
        GeneratePayrollToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub tsbSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSMS.Click
        SendSMSToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub tsbSMSQueue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSMSQueue.Click
        SMSQueueToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub tsbJobTitles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbJobTitles.Click
        JobTitlesToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub tsbBackupRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BackupDatabaseToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub DefinedAllowancesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmDefinedAllowances.ShowDialog()
    End Sub

    Private Sub DefinedDeductionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmDefinedDeductions.ShowDialog()
    End Sub

    Private Sub PayHeadsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CloseMyContainers()
        frmProcessPayroll.ShowDialog()
    End Sub

    Private Sub AllowancesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CloseMyContainers()
        frmAllowances.ShowDialog()
    End Sub

    Private Sub PayVariablesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmPayVariables.ShowDialog()
    End Sub

    Private Sub ManageAbsenteeismToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmAbsenteeism.ShowDialog()
    End Sub

End Class
