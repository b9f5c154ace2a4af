' Event handlers for the main MDI payroll window. Most menu items close every open MDI child, then
' open a modal dialog or a new MDI child, and most toolbar buttons forward to the matching menu
' handler. The Reports menu sets up an embedded report panel in SplitContainer1. The radio buttons
' store the chosen report's name in TypeofReport: SelectReportOptions uses it to prepare the
' search combo, and btnPreview_Click later dispatches on it. Timer3 starts the bgwsms worker,
' which sets the shared ConnectStatus string that its completion handler copies to a label.
' Closing the window logs the user out and then shows either the company screen or the backup
' form, depending on RestoreBD.
Imports System.ComponentModel

Partial Public Class MDIPayRoll
    Inherits System.Windows.Forms.Form

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' FormName is set before the dialog opens, so anything that reads it while the modal
        ' search runs sees this window's name.
        ModConnect.FormName = "MDIPayRoll"
        frmSearchEmployee.ShowDialog()
    End Sub

    ''' <summary>
    ''' Each report radio button's CheckedChanged handler calls SelectReportOptions. The event fires
    ''' for the button being cleared as well as the one being set, so the routine runs twice per
    ''' change. Because it reads whichever button is checked now, both runs give the same result.
    ''' </summary>
    Private Sub rbPayslips_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPayslips.CheckedChanged
        SelectReportOptions()
    End Sub

    Sub SelectReportOptions()
        ' Only RadioButtons placed directly in GroupBox1 are scanned, and the Name of the checked
        ' one is kept. If none is checked, TypeofReport keeps its previous value.
        For Each Rpt As RadioButton In GroupBox1.Controls.OfType(Of RadioButton)()
            If Rpt.Checked = True Then _
            TypeofReport = Rpt.Name
        Next Rpt

        ' The viewer is hidden so the last report is not shown against the new options;
        ' btnPreview_Click shows it again.
        btnPreview.Enabled = True
        FrmReportViewer.Hide()
        ' EnableDisbleControls takes, in order: whether the search button and combo are enabled,
        ' whether the search button is visible, whether chkAll is visible and ticked, the combo
        ' style, and whether the pay-mode combo is enabled. Style 0 is ComboBoxStyle.Simple, so an
        ' employee number can be typed for payslips. Style 2 is DropDownList, so only listed items
        ' can be picked.
        Select Case TypeofReport
            Case "rbPayslips"
                EnableDisbleControls(True, True, False, 0, False)
            Case "rbPAYE"
                EnableDisbleControls(False, True, False, 2, False)
            Case "rbNHIF"
                EnableDisbleControls(False, True, False, 2, False)
            Case "rbNSSF"
                EnableDisbleControls(False, True, False, 2, False)
            Case "rbPayrollSummary"
                EnableDisbleControls(False, False, True, 2, False)
                ' The units are loaded after EnableDisbleControls because that call clears
                ' DataSource. chkAll comes up ticked, so the combo stays disabled and UnitID stays
                ' 0 until chkAll is cleared.
                ModPayRoll.ListAdminUnits(cboSearchValue)
            Case "rbMusterRoll"
                EnableDisbleControls(False, False, True, 2, False)
                ModPayRoll.ListAdminUnits(cboSearchValue)
            Case "rbMusterRollDetailed"
                EnableDisbleControls(False, False, True, 2, False)
                ModPayRoll.ListAdminUnits(cboSearchValue)
            ' Only bank transfer enables the pay-mode combo. Picking a pay mode there runs a
            ' preview at once through cboPayMode_SelectedIndexChanged.
            Case "rbBankTransfer"
                EnableDisbleControls(False, True, False, 2, True)
            ' A checked name that matches none of the cases leaves the search controls disabled
            ' and hidden. Preview stays enabled, and btnPreview_Click then reports that no option
            ' is selected.
            Case Else
                EnableDisbleControls(False, False, False, 2, False)
        End Select
    End Sub

    ''' <summary>
    ''' DropDownStyle arrives as a string and goes through CInt, so it must hold a numeric
    ''' ComboBoxStyle value such as "0" or "2". Text and DataSource are cleared before the style
    ''' changes, so no choice from the previous report carries over.
    ''' </summary>
    Sub EnableDisbleControls(ByVal ControlState As Boolean, ByVal ControlVisible1 As Boolean, ByVal ControlVisible2 As Boolean, ByVal DropDownStyle As String, ByVal ControlState2 As Boolean)
        btnSearch.Enabled = ControlState
        cboSearchValue.Text = ""
        cboSearchValue.DataSource = Nothing
        cboSearchValue.DropDownStyle = CInt(DropDownStyle)
        cboSearchValue.Enabled = ControlState
        btnSearch.Visible = ControlVisible1
        chkAll.Visible = ControlVisible2
        ' chkAll is ticked exactly when it is shown. A hidden chkAll is therefore never ticked,
        ' and btnPreview_Click then reads UnitID from the combo's SelectedValue when there is one.
        chkAll.Checked = ControlVisible2
        cboPayMode.Enabled = ControlState2
        ' If this changes the selection, cboPayMode_SelectedIndexChanged runs. That handler does
        ' nothing unless loading is off and bank transfer is checked.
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

    ''' <summary>
    ''' RadioButton9, RadioButton6 and RadioButton10 route through SelectReportOptions too. Their
    ''' names match no Case there, so if one of them is the checked button found, the Case Else
    ''' branch applies.
    ''' </summary>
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
    ''' When chkAll is ticked, btnPreview_Click ignores the combo and passes UnitID 0, so the combo
    ''' is disabled to match.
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
    ''' This handler does not open the backup form itself. RestoreBD must be set before Close,
    ''' because MDIPayRoll_FormClosing reads it after logging out to decide which form to show.
    ''' </summary>
    Private Sub BackupDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackupDatabaseToolStripMenuItem.Click
        ModConfigureDB.RestoreBD = True
        frmBackandRestore.cProductName = Application.ProductName
        Me.Close()
    End Sub

    Private Sub tsbLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLogin.Click
        ' Shown modeless: under Mono a form that was shown before comes back disabled from
        ' ShowDialog, so OK could not be clicked. The login hides it again.
        frmSelectCompany.Show()
    End Sub

    Private Sub btnSendEmails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendEmails.Click
        frmEmailPayslips.ShowDialog()

    End Sub

    ''' <summary>
    ''' Form.MdiChildren returns a fresh array each time it is read, so closing children inside this
    ''' loop does not disturb the iteration. The same loop appears before many dialogs below. The
    ''' label refresh happens in MDIPayRoll_Activated once this modal dialog returns.
    ''' </summary>
    Private Sub CloseMonthToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseMonthToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmSelectPeriod.ShowDialog()
    End Sub

    ''' <summary>
    ''' IsLoading is True while ReportsToolStripMenuItem_Click fills this combo, so filling it does
    ''' not trigger previews. For bank transfer, an empty pay mode is flagged on ErrorPayErr before
    ''' the preview runs. The preview then checks HasErrors again itself.
    ''' </summary>
    Private Sub cboPayMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPayMode.SelectedIndexChanged
        If ModConnect.IsLoading = False And rbBankTransfer.Checked = True Then
            ModFunctions.CheckEmptycboField(cboPayMode, ErrorPayErr, "Select Payment Mode")
            btnPreview_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' This opens the standalone report form as an MDI child. ReportsToolStripMenuItem_Click
    ''' instead uses the panel embedded in this window.
    ''' </summary>
    Private Sub ReportsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportsToolStripMenuItem1.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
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
        ' This form opens modeless, with no MdiParent and without closing the children, so it
        ' appears as a separate window beside whatever is open.
        frmPrintEmployees.Show()
    End Sub

    ''' <summary>
    ''' A run starts only when SMS sending is on and the previous run has finished. RunWorkerAsync
    ''' throws if it is called while the worker is busy, so the IsBusy test also keeps runs from
    ''' overlapping.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        If SendSMSNotification = True Then
            If bgwsms.IsBusy = False Then
                bgwsms.RunWorkerAsync()
            End If
        End If
    End Sub

    Private Sub bgwsms_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwsms.DoWork
        ' This runs on a background thread, so the result goes into the shared ConnectStatus
        ' string instead of the label. SendSMSNotification is read again here because it may have
        ' changed since the tick.
        If CheckForInternetConnection() And SendSMSNotification Then
            SendMessages(tstlsms)
            ConnectStatus = "Internet Conection Status: Connected"
        Else
            ConnectStatus = "Internet Conection Status: Not Connected"
        End If
    End Sub

    Private Sub bgwsms_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwsms.RunWorkerCompleted
        ' RunWorkerCompleted runs on the thread that started the worker, here the UI thread
        ' through the timer, so the label can be set directly.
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

    Private Sub tsbEmployees_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEmployees.Click
        ' The toolbar buttons call the menu handlers, so each button behaves exactly like its menu
        ' item, including closing the MDI children.
        ManageEmployeesToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub tsbLoanManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLoanManager.Click
        LoanManagerToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub tsbDeductions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeductions.Click
        DeductionsToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub tsbPayheads_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPayheads.Click
        ' This goes to the handler shared by Pay Heads and Process Payroll, which opens the
        ' process-payroll dialog.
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

    Private Sub tsbBackupRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbBackupRestore.Click
        BackupDatabaseToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub DefinedAllowancesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefinedAllowancesToolStripMenuItem.Click
        ' This dialog opens without closing MDI children or the report panel, so it appears over
        ' whatever is already open.
        frmDefinedAllowances.ShowDialog()
    End Sub

    Private Sub DefinedDeductionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefinedDeductionsToolStripMenuItem.Click
        frmDefinedDeductions.ShowDialog()
    End Sub

    Private Sub PayHeadsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PayHeadsToolStripMenuItem.Click, ProcessPayrollToolStripMenuItem.Click
        ' Instead of closing MDI children, CloseMyContainers clears the search combo, disposes the
        ' embedded viewer and hides the report panel before the modal dialog opens.
        CloseMyContainers()
        frmProcessPayroll.ShowDialog()
    End Sub

    Private Sub AllowancesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllowancesToolStripMenuItem.Click
        CloseMyContainers()
        frmAllowances.ShowDialog()
    End Sub

    Private Sub PayVariablesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PayVariablesToolStripMenuItem.Click
        frmPayVariables.ShowDialog()
    End Sub

    Private Sub ManageAbsenteeismToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManageAbsenteeismToolStripMenuItem.Click
        frmAbsenteeism.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shows the active period. The SMS switch is read from prp_CustomSettings once a company is open.
    ''' </summary>
    Private Sub MDIPayRoll_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        GetCurrentPeriodDetails(tslPeriod)
        ' Any value above zero turns SMS sending on. Zero or less leaves every Timer3 tick doing
        ' nothing.
        SendSMSNotification = CheckCustomSettingStatus("SendSMSNotification") > 0
    End Sub

    ''' <summary>
    ''' Dialogs such as Close Month change the active period, so the label is read again whenever
    ''' the window comes back to the front.
    ''' </summary>
    Private Sub MDIPayRoll_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        GetCurrentPeriodDetails(tslPeriod)
    End Sub

    ''' <summary>
    ''' Closing the main window logs the user off. Backup and Restore closes it with RestoreBD set,
    ''' and then the backup form opens instead of the company screen.
    ''' </summary>
    Private Sub MDIPayRoll_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        LoggedIn(username, "Logout")
        If ModConfigureDB.RestoreBD Then
            ' The flag is reset before the backup form opens, so the next close of this window
            ' goes back to the company screen.
            ModConfigureDB.RestoreBD = False
            frmBackandRestore.Show()
        Else
            frmSelectCompany.Show()
        End If
    End Sub

    Private Sub tsbLogOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLogOff.Click
        Me.Close()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' The logout is recorded here because End stops the process at once, and
        ' MDIPayRoll_FormClosing does not run.
        LoggedIn(username, "Logout")
        End
    End Sub

    ''' <summary>
    ''' Shows the report panel with the viewer embedded on its right, as frmPayrollReports does. Its
    ''' combos are filled the way frmPayrollReports_Load fills its own, each time it is shown, so
    ''' the periods saved since the login are listed.
    ''' </summary>
    Private Sub ReportsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportsToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        ' IsLoading stays True while the combos are filled, so the binding of cboPayMode does not
        ' start a preview through its SelectedIndexChanged handler.
        IsLoading = True
        PopulateYears(Me.cboYear, cCurrentYear)
        PopulateMonths(Me.cboMonth, cCurrentMonth)
        PopulatePayRollPaymodes(Me.cboPayMode)
        InstalledPrinters(Me.cboPrinter)
        IsLoading = False
        Me.SplitContainer1.Visible = True
        ' A form must have TopLevel False before it can be added to another control's Controls
        ' collection; adding a top-level form raises an error.
        FrmReportViewer.TopLevel = False
        FrmReportViewer.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        FrmReportViewer.Dock = DockStyle.Fill
        Me.SplitContainer1.Panel2.Controls.Add(FrmReportViewer)
    End Sub

    ''' <summary>
    ''' The report dispatch of frmPayrollReports.btnPreview_Click, for the reports this panel offers.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Try
            ' Both month and year must carry a positive SelectedValue. Otherwise the period
            ' message shows and no report runs.
            If Me.cboMonth.SelectedValue > 0 And Me.cboYear.SelectedValue > 0 Then
                ' Only the payslip branch checks for a PayrollID of 0. The other reports receive
                ' whatever value comes back.
                Dim PayrollID As Integer = GetPayrollID(Me.cboMonth.SelectedValue, Me.cboYear.SelectedValue)
                Dim UnitID As Integer = 0
                ' UnitID stays 0 when chkAll is ticked or nothing is selected. It reaches the
                ' summary and muster roll reports as the UnitId argument.
                If Not Me.chkAll.Checked And Me.cboSearchValue.SelectedValue IsNot Nothing Then
                    UnitID = Me.cboSearchValue.SelectedValue
                End If
                Select Case TypeofReport
                    Case "rbPayslips"
                        ' As frmPayrollReports.Payslips: the payslip of the employee number entered,
                        ' or with none entered every payslip of a period that has any.
                        If PayrollID = 0 Then
                            MsgBox("You have not selected any Payroll Period")
                        ElseIf Me.cboSearchValue.Text <> "" Then
                            ' The typed employee number is looked up in prp_employees to get its
                            ' Id. If no employee has that number, no report is built and no
                            ' message appears.
                            If GetValueID("prp_employees", "EmployeeNo", "Id", Me.cboSearchValue.Text) > 0 Then
                                PreviewInlinePayrollReport(GetValueID("prp_employees", "EmployeeNo", "Id", Me.cboSearchValue.Text), PayrollID, "PayRoll\Payslips", Me.cboPrinter.Text)
                            End If
                        Else
                            ' This stored procedure is used only to learn whether the period has
                            ' any employee with a payslip. For example, for PayrollID 5 with no
                            ' rows, "No Records Found" is shown. Otherwise the report is built
                            ' with employee 0 for the whole period.
                            cmd2 = New SqlClient.SqlCommand("GetEmpWithPaySlip2", Conn()) With {.CommandType = CommandType.StoredProcedure}
                            cmd2.Parameters.AddWithValue("@PayrollID", PayrollID)
                            dr2 = cmd2.ExecuteReader()
                            If dr2.HasRows Then
                                PreviewInlinePayrollReport(0, PayrollID, "PayRoll\Payslips", Me.cboPrinter.Text)
                            Else
                                MsgBox("No Records Found")
                            End If
                            cmd2.Connection.Close()
                        End If
                    Case "rbPAYE"
                        ' PAYE and bank transfer share this routine. The last argument is 0 for
                        ' PAYE and the chosen pay mode for bank transfer.
                        PreviewInlinePayrollReport1(PayrollID, "PayRoll\PAYE", Me.cboPrinter.Text, 0)
                    Case "rbNHIF"
                        ' NHIF and NSSF share one routine. They differ only in the report path and
                        ' the two text arguments.
                        PreviewInlinePayrollReport2(PayrollID, "PayRoll\NHIF", "NHIFText", "NHIF", Me.cboPrinter.Text)
                    Case "rbNSSF"
                        PreviewInlinePayrollReport2(PayrollID, "PayRoll\NSSF", "NSSFText", "NSSF", Me.cboPrinter.Text)
                    Case "rbPayrollSummary"
                        PreviewInlinePayrollReport3(PayrollID, "PayRoll\PayRollSummary", "UnitId", UnitID, Me.cboPrinter.Text)
                    Case "rbMusterRoll"
                        PreviewInlinePayrollReport3B(PayrollID, "PayRoll\MusterRollb", "UnitId", UnitID, Me.cboPrinter.Text, Me.cboSearchValue.Text)
                    Case "rbBankTransfer"
                        CheckEmptycboField(Me.cboPayMode, ErrorPayErr, "Select Payment Mode")
                        ' The report runs only if HasErrors is clear after the pay-mode check.
                        If Not HasErrors Then
                            PreviewInlinePayrollReport1(PayrollID, "PayRoll\BankTransferb", Me.cboPrinter.Text, Me.cboPayMode.SelectedValue)
                        End If
                    Case Else
                        MsgBox("You have not selected any option", MsgBoxStyle.Exclamation, "PayRoll Reports")
                End Select
                ' The viewer is shown after every branch, including those that only display a
                ' message.
                FrmReportViewer.Show()
            Else
                MsgBox("Select Payroll Period", MsgBoxStyle.Critical, "Payroll Period")
            End If
        Catch ex As Exception
            ' Any error, for example from the database, is shown as a message, and the panel stays
            ' as it was.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        CloseMyContainers()
    End Sub

    ''' <summary>
    ''' Clears the employee selection, disposes the embedded viewer and hides the report panel, as
    ''' frmPayrollReports.CloseMyContainers does, before a dialog opens over the main window.
    ''' </summary>
    Sub CloseMyContainers()
        CurrentEmployeeID = 0
        Me.cboSearchValue.DataSource = Nothing
        Me.cboSearchValue.Enabled = False
        FrmReportViewer.Dispose()
        FrmReportViewer.Close()
        Me.SplitContainer1.Visible = False
    End Sub

    Private Sub BasicInfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BasicInfoToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmCompany.ShowDialog()
    End Sub

    Private Sub DeductionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeductionsToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmDeductions.ShowDialog()
    End Sub

    Private Sub GeneratePayrollToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeneratePayrollToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmGeneratePayroll.ShowDialog()
    End Sub

    Private Sub BanksToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BanksToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmBanks.ShowDialog()
    End Sub

    Private Sub BankBranchesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BankBranchesToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmBankBranches.ShowDialog()
    End Sub

    Private Sub PaymentModesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PaymentModesToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmPayModes.ShowDialog()
    End Sub

    Private Sub PersonalDetailsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PersonalDetailsToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmEmployees.ShowDialog()
    End Sub

    Private Sub EmployeesToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmployeesToolStripMenuItem1.Click
        ' The list is loaded on this thread into a form that is not shown, then exported as
        ' Manage Employees exports it.
        Dim Employees As New frmManageEmployees
        Employees.LoadEmployees(Employees.dgvEmployees, 0)
        ' The last two arguments are 2 and the index of the grid's last column. Count - 1 gives 9
        ' for a grid of ten columns.
        ExportToExcel("EMPLOYEES", Employees.dgvEmployees, Employees.SaveFileDialog1, cCurrentMonth, cCurrentYear, 2, Employees.dgvEmployees.Columns.Count - 1)
    End Sub

    Private Sub ImportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        ' This opens as a modeless MDI child, so the main menus stay usable while it is open.
        frmImports.MdiParent = Me
        frmImports.Show()
    End Sub

    Private Sub ChangePasswordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangePasswordToolStripMenuItem.Click
        ' setpass is cleared each time before the dialog opens, so a value left from an earlier
        ' use does not carry over.
        frmsetpassword1.setpass = ""
        frmsetpassword1.ShowDialog()
    End Sub

    Private Sub UserListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserListToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmListUsers.ShowDialog()
    End Sub

    Private Sub UserGroupsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserGroupsToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmUserGroups.ShowDialog()
    End Sub

    Private Sub UserRightsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserRightsToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmSetAccessLevel.ShowDialog()
    End Sub

    Private Sub LoggedUsersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoggedUsersToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmLoggedUsers.ShowDialog()
    End Sub

    Private Sub CleanDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CleanDatabaseToolStripMenuItem.Click
        For Each Child As Form In Me.MdiChildren
            Child.Close()
        Next
        frmCleanDatabase.ShowDialog()
    End Sub

End Class
