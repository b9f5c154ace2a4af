''' <summary>
''' A payroll report screen where the user picks a report type from the radio buttons in GroupBox1,
''' a month and year, a printer and, for some reports, an employee, unit or list item. The chosen
''' report is shown in FrmReportViewer, which is embedded without a border in the right panel of
''' SplitContainer1. Each radio change calls SelectReportOptions, which stores the checked button's
''' Name in TypeofReport and sets up the buttons and the search combo through EnableDisbleControls.
''' btnPreview_Click reads the same name and calls one report method; each one turns the month and
''' year into a payroll ID and passes it to a shared preview helper. Export embeds frmNHIF in the
''' same panel instead and hands it TypeofReport.
''' </summary>
Public Class frmPayrollReports
    ''' <summary>
    ''' Holds the Name of the checked radio button in GroupBox1, so the Select Case blocks match
    ''' control names such as "rbPAYE". It keeps its last value when no button is checked.
    ''' </summary>
    Dim TypeofReport As String = ""

    Private Sub frmPayrollReports_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CurrentEmployeeID = 0
        Me.WindowState = FormWindowState.Maximized
        Me.ControlBox = False
        lblTasks.Text = ""


        ' IsLoading stays raised while the combos are filled so that the cboPayMode, cboMonth and
        ' cboYear SelectedIndexChanged handlers skip their work; without it the pay mode handler
        ' could start a preview during population.
        IsLoading = True

        'Populate different Combos
        PopulateYears(Me.cboYear, cCurrentYear)
        PopulateMonths(Me.cboMonth, cCurrentMonth)
        PopulatePayRollPaymodes(Me.cboPayMode)
        'Populate printers
        InstalledPrinters(Me.cboPrinter)

        IsLoading = False
        'Deselect all radio buttons at load time
        For Each rdb As RadioButton In Me.GroupBox1.Controls.OfType(Of RadioButton)()
            If rdb.Checked Then
                rdb.Checked = False
            End If
        Next
        ' The starting layout matches the payslip layout: search enabled, style 0 (Simple) so an
        ' employee number can be typed, chkAll hidden and unchecked, pay mode locked.
        Me.EnableDisbleControls(True, True, False, 0, False, False)
        Me.SplitContainer1.Visible = True

        ' TopLevel must be False before a form can be added to Panel2 as a child control; without
        ' the border and with Dock Fill, the viewer looks like part of this screen.
        FrmReportViewer.TopLevel = False
        FrmReportViewer.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        'Hide print button
        FrmReportViewer.CrystalReportViewer1.ShowPrintButton = False
        'Refresh CrystalViewer so that the print button will dissapear
        FrmReportViewer.CrystalReportViewer1.Refresh()
        FrmReportViewer.Dock = DockStyle.Fill
        Me.SplitContainer1.Panel2.Controls.Add(FrmReportViewer)
        FrmReportViewer.Show()
    End Sub


    ''' <summary>
    ''' Sets up the search area for one report type. ControlState enables both btnSearch and
    ''' cboSearchValue, ControlVisible1 shows btnSearch, ControlVisible2 both shows and checks
    ''' chkAll, and ControlState2 enables cboPayMode. DropDownStyle is converted to ComboBoxStyle,
    ''' so callers pass 0 (Simple, free text) or 2 (DropDownList, choose from the bound list).
    ''' </summary>
    Public Sub EnableDisbleControls(ByVal ControlState As Boolean, ByVal ControlVisible1 As Boolean, ByVal ControlVisible2 As Boolean, ByVal DropDownStyle As String, _
                                    ByVal ControlState2 As Boolean, ByVal ControlState3 As Boolean)
        Me.btnSearch.Enabled = ControlState
        ' Text and DataSource are cleared before the style changes, so callers that bind a new
        ' list afterwards start from an empty combo.
        Me.cboSearchValue.Text = ""
        Me.cboSearchValue.DataSource = Nothing
        Me.cboSearchValue.DropDownStyle = CType(DropDownStyle, ComboBoxStyle)
        Me.cboSearchValue.Enabled = ControlState

        Me.btnSearch.Visible = ControlVisible1
        Me.chkAll.Visible = ControlVisible2
        ' Changing chkAll fires chkAll_CheckedChanged, which sets cboSearchValue.Enabled again;
        ' turning chkAll off here enables the combo after the line above has set it.
        Me.chkAll.Checked = ControlVisible2
        Me.cboPayMode.Enabled = ControlState2
        Me.cboPayMode.SelectedValue = -1
        Me.cboSearchValue.SelectedValue = 0

    End Sub
    ''' <summary>
    ''' Each radio handler fires both when its button is checked and when it is unchecked;
    ''' SelectReportOptions reads whichever button is checked at that moment.
    ''' </summary>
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
    ''' The Handles clause decides which control these handlers serve, whatever the method name
    ''' says.
    ''' </summary>
    Private Sub RadioButton9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbMusterRollDetailed.CheckedChanged
        SelectReportOptions()
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbP9A.CheckedChanged
        SelectReportOptions()
    End Sub

    Private Sub RadioButton10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAllowances.CheckedChanged
        SelectReportOptions()
    End Sub

    ''' <summary>
    ''' With chkAll on, the report methods pass DeptID 0 instead of the selected unit. The combo is
    ''' locked so that no single item can be picked at the same time.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        Me.cboSearchValue.SelectedValue = 0

        If Me.chkAll.Checked Then
            Me.cboSearchValue.Enabled = False
        Else
            Me.cboSearchValue.Enabled = True
        End If
    End Sub

    Private Sub cboPayMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPayMode.SelectedIndexChanged
        ' Only the bank transfer report depends on pay mode, so a new pay mode rebuilds the
        ' preview at once.
        If Not IsLoading And Me.rbBankTransfer.Checked = True Then
            CheckEmptycboField(Me.cboPayMode, ErrorPayErr, "Select Payment Mode")

            ' The preview runs whatever the check above finds; btnPreview_Click repeats the check
            ' and builds the report only when HasErrors is False.
            btnPreview_Click(sender, e)
        End If

    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' FormName is set before the modal search dialog opens, so frmSearchEmployee can read
        ' which form opened it.
        FormName = "frmPayrollReports"
        frmSearchEmployee.ShowDialog()
    End Sub

    Private Sub rbPayslips_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPayslips.CheckedChanged
        SelectReportOptions()
    End Sub

    ''' <summary>
    ''' Applies the checked radio button: records its name, clears any export form and hidden
    ''' viewer, then turns each action button on or off and reshapes the search combo for that
    ''' report type.
    ''' </summary>
    Public Sub SelectReportOptions()
        'Get the selected Report type
        For Each rdb As RadioButton In Me.GroupBox1.Controls.OfType(Of RadioButton)()
            If rdb.Checked Then
                TypeofReport = rdb.Name
            End If
        Next

        'If a month and year are selected then enable btn preview
        If Me.cboMonth.SelectedValue > 0 And Me.cboYear.SelectedValue > 0 Then
            Me.btnPreview.Enabled = True
        Else
            Me.btnPreview.Enabled = False
        End If
        ' Clearing frmNHIF's report type and closing it keeps an export view for an earlier type
        ' out of the panel.
        frmNHIF.TypeofReport = ""
        frmNHIF.Close()

        Me.btnExport.Enabled = False
        Me.btnpdf.Enabled = False
        Me.btnSendEmails.Enabled = False
        Me.btnPreview.Enabled = True
        Me.btnExport.Enabled = False
        Me.btnpdf.Enabled = False
        Me.btnSendEmails.Enabled = False
        Me.cboMonth.Enabled = True


        ' The viewer is hidden so a report built for the old type is not shown next to options for
        ' the new one.
        FrmReportViewer.Hide()
        Select Case TypeofReport
            Case "rbPayslips"
                Me.btnpdf.Enabled = True
                Me.btnSendEmails.Enabled = True
                Me.EnableDisbleControls(True, True, False, 0, False, False)
            ' PAYE, NHIF and NSSF are export-only here: preview is off, search is disabled as a
            ' DropDownList, and chkAll is hidden.
            Case "rbPAYE"

                Me.btnExport.Enabled = True
                Me.EnableDisbleControls(False, True, False, 2, False, True)
                Me.btnPreview.Enabled = False
            Case "rbNHIF"

                Me.btnExport.Enabled = True
                Me.EnableDisbleControls(False, True, False, 2, False, True)
                Me.btnPreview.Enabled = False
            Case "rbNSSF"

                Me.btnExport.Enabled = True
                Me.EnableDisbleControls(False, True, False, 2, False, True)
                Me.btnPreview.Enabled = False
            ' Payroll summary shows chkAll already checked, meaning all units, and fills the combo
            ' with units; unchecking chkAll lets the user pick one unit.
            Case "rbPayrollSummary"

                Me.btnExport.Enabled = False
                Me.EnableDisbleControls(False, False, True, 2, False, True)
                ListJobPosts(Me.cboSearchValue, 1)
            ' The muster roll and its detailed and allowance variants enable the combo for
            ' choosing from a list but hide btnSearch.
            Case "rbMusterRoll"

                Me.btnExport.Enabled = False

                Me.EnableDisbleControls(True, False, False, 2, False, True)
                ListJobPostsPrint(Me.cboSearchValue, 1)
            Case "rbMusterRollDetailed"

                Me.btnExport.Enabled = False
                Me.EnableDisbleControls(True, False, False, 2, False, True)
                ListDeductionsPrint(Me.cboSearchValue)

            Case "rbAllowances"

                Me.btnExport.Enabled = False
                Me.EnableDisbleControls(True, False, False, 2, False, True)
                ListAllowancesPrint(Me.cboSearchValue)
            ' Bank transfer is the only case that unlocks cboPayMode.
            Case "rbBankTransfer"

                Me.btnExport.Enabled = False
                Me.EnableDisbleControls(False, True, False, 2, True, True)
            ' P9A is yearly, so the month combo is locked while the Simple style lets an employee
            ' number be typed.
            Case "rbP9A"

                Me.btnExport.Enabled = False
                Me.cboMonth.Enabled = False
                Me.EnableDisbleControls(True, True, False, 0, False, False)
            Case Else
                Me.EnableDisbleControls(False, False, False, 2, False, False)
        End Select


    End Sub

    ''' <summary>
    ''' The viewer is taken out of the panel and SplitContainer1 is disabled while the report is
    ''' built, then both are restored. The Catch re-enables SplitContainer1 so an error does not
    ''' leave the screen locked.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Try
            Me.SplitContainer1.Panel2.Controls.Remove(FrmReportViewer)

            If Me.cboMonth.SelectedValue > 0 And Me.cboYear.SelectedValue > 0 Then
                FrmReportViewer.CrystalReportViewer1.ShowTextSearchButton = False
                SplitContainer1.Enabled = False

                For Each rdb As RadioButton In Me.GroupBox1.Controls.OfType(Of RadioButton)()
                    If rdb.Checked Then
                        TypeofReport = rdb.Name
                    End If
                Next
                ' Text search was switched off above; only payslips and the muster roll switch it
                ' back on.
                Select Case TypeofReport
                    Case "rbPayslips"
                        FrmReportViewer.CrystalReportViewer1.ShowTextSearchButton = True
                        Payslips()


                    Case "rbP9A"
                        P9AForm()
                    Case "rbPAYE"
                        PAYE()

                    Case "rbNHIF"
                        NHIF()

                    Case "rbNSSF"
                        NSSF()


                    Case "rbPayrollSummary"
                        PayrollSummary()

                    Case "rbMusterRoll"
                        FrmReportViewer.CrystalReportViewer1.ShowTextSearchButton = True

                        MusterRoll()


                    Case "rbMusterRollDetailed"
                        MusterRollDetailed()

                    Case "rbAllowances"

                        AllowancesPrint()
                    Case "rbBankTransfer"

                        ' Pay mode is checked here as well because a click on btnPreview bypasses
                        ' the pay mode handler.
                        CheckEmptycboField(Me.cboPayMode, ErrorPayErr, "Select Payment Mode")
                        If Not HasErrors Then
                            BankTransfer()
                        End If


                    Case Else
                        MsgBox("You have not selected any option", MsgBoxStyle.Exclamation, "PayRoll Reports")
                End Select
                ' Any embedded export form is closed so it does not stay in the panel alongside
                ' the viewer.
                frmNHIF.Close()

                ' The viewer is embedded again the same way as in Load, because it was removed at
                ' the start of this method.
                FrmReportViewer.TopLevel = False
                FrmReportViewer.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                'Hide print button
                FrmReportViewer.CrystalReportViewer1.ShowPrintButton = False
                'Refresh CrystalViewer so that the print button will dissapear
                FrmReportViewer.CrystalReportViewer1.Refresh()
                FrmReportViewer.Dock = DockStyle.Fill
                Me.SplitContainer1.Panel2.Controls.Add(FrmReportViewer)


                FrmReportViewer.Show()


                SplitContainer1.Enabled = True
                ' The print and export buttons are shown only once a report has been built; Load
                ' and the steps above keep print hidden.
                FrmReportViewer.CrystalReportViewer1.ShowPrintButton = True
                FrmReportViewer.CrystalReportViewer1.ShowExportButton = True
            Else
                MsgBox("Select Payroll Period", MsgBoxStyle.Critical, "Payroll Period")
            End If
        Catch ex As Exception
            SplitContainer1.Enabled = True
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Builds the BankTransferb report for the period's payroll ID and passes the selected pay mode
    ''' value as the last argument.
    ''' </summary>
    Sub BankTransfer()
        If Me.cboPayMode.Text = "Bank Transfer" Then

            PreviewInlinePayrollReport1(GetPayrollID(Me.cboMonth.SelectedValue, Me.cboYear.SelectedValue), "PayRoll\BankTransferb", Me.cboPrinter.Text, Me.cboPayMode.SelectedValue)
        Else
            PreviewInlinePayrollReport1(GetPayrollID(Me.cboMonth.SelectedValue, Me.cboYear.SelectedValue), "PayRoll\BankTransferb", Me.cboPrinter.Text, Me.cboPayMode.SelectedValue)
        End If
    End Sub


    ''' <summary>
    ''' Builds the muster roll filtered by the "UnitId" parameter. With chkAll checked, DeptID is 0;
    ''' otherwise it is the selected item's value, so an item with value 7 gives UnitId 7.
    ''' </summary>
    Sub MusterRoll()
        Dim DeptID As Integer = 0
        Dim sFormular As String
        If Me.chkAll.Checked Then
            DeptID = 0
        Else
            DeptID = Me.cboSearchValue.SelectedValue
        End If
        sFormular = "PayRoll\MusterRollb"
        PreviewInlinePayrollReport3B(GetPayrollID(Me.cboMonth.SelectedValue, Me.cboYear.SelectedValue), sFormular, "UnitId", DeptID, Me.cboPrinter.Text)
    End Sub
    Sub MusterRollDetailed()
        Dim DeptID As Integer = 0
        If Me.chkAll.Checked Then
            DeptID = 0
        Else
            DeptID = Me.cboSearchValue.SelectedValue
        End If
        PreviewInlinePayrollReport3B(GetPayrollID(Me.cboMonth.SelectedValue, Me.cboYear.SelectedValue), "PayRoll\MusterRollDetailed", "UnitId", DeptID, Me.cboPrinter.Text)
    End Sub
    ''' <summary>
    ''' Builds the allowances report, passing the month as text, the year value and the combo's
    ''' selected allowance value directly as the last argument.
    ''' </summary>
    Sub AllowancesPrint()
        Dim DeptID As Integer = 0
        If Me.chkAll.Checked Then
            DeptID = 0
        Else
            DeptID = Me.cboSearchValue.SelectedValue
        End If
        PreviewInlinePayrollAllowances("PayRoll\EmployeeDefinedAllowances", "PayrollNo", GetPayrollID(Me.cboMonth.SelectedValue, Me.cboYear.SelectedValue), Me.cboPrinter.Text, Me.cboMonth.Text, Me.cboYear.SelectedValue, Me.cboSearchValue.SelectedValue)
    End Sub
    Sub PayrollSummary()
        Dim DeptID As Integer = 0
        If Me.chkAll.Checked Then
            DeptID = 0
        Else
            DeptID = Me.cboSearchValue.SelectedValue
        End If
        PreviewInlinePayrollReport3(GetPayrollID(Me.cboMonth.SelectedValue, Me.cboYear.SelectedValue), "PayRoll\PayRollSummary", "UnitId", DeptID, Me.cboPrinter.Text)
    End Sub

    ''' <summary>
    ''' NSSF and NHIF share one helper and differ only in report path and the two name arguments.
    ''' </summary>
    Sub NSSF()
        PreviewInlinePayrollReport2(GetPayrollID(Me.cboMonth.SelectedValue, Me.cboYear.SelectedValue), "PayRoll\NSSF", "NSSFText", "NSSF", Me.cboPrinter.Text)
    End Sub
    Sub NHIF()
        PreviewInlinePayrollReport2(GetPayrollID(Me.cboMonth.SelectedValue, Me.cboYear.SelectedValue), "PayRoll\NHIF", "NHIFText", "NHIF", Me.cboPrinter.Text)
    End Sub
    Sub PAYE()
        PreviewInlinePayrollReport1(GetPayrollID(Me.cboMonth.SelectedValue, Me.cboYear.SelectedValue), "PayRoll\PAYE", Me.cboPrinter.Text, 0)
    End Sub
    ''' <summary>
    ''' Resolves the typed employee number to an Id through prp_employees. It does nothing without a
    ''' year above 0 and a non-empty number, and it passes whatever month value the locked combo
    ''' still holds.
    ''' </summary>
    Sub P9AForm()
        If Me.cboYear.SelectedValue > 0 Then
            If Not String.IsNullOrEmpty(Me.cboSearchValue.Text) Then

                PrintP9A(GetValueID("prp_employees", "EmployeeNo", "Id", Me.cboSearchValue.Text), Me.cboMonth.SelectedValue, Me.cboYear.SelectedValue, "PayRoll\P9A", Me.cboPrinter.Text)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds payslips for one employee when a number is typed and resolves to an Id above 0.
    ''' Otherwise GetEmpWithPaySlip2 is run only to see whether any payslip rows exist for the
    ''' payroll, and the preview is called with employee ID 0.
    ''' </summary>
    Sub Payslips()
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim i As Integer = 0
        If GetPayrollID(Me.cboMonth.SelectedValue, Me.cboYear.SelectedValue) > 0 Then
            If Not String.IsNullOrEmpty(Me.cboSearchValue.Text) Or Me.cboSearchValue.Text <> "" Then
                If GetValueID("prp_employees", "EmployeeNo", "Id", Me.cboSearchValue.Text) > 0 Then
                    PreviewInlinePayrollReport(GetValueID("prp_employees", "EmployeeNo", "Id", Me.cboSearchValue.Text), GetPayrollID(Me.cboMonth.SelectedValue, Me.cboYear.SelectedValue), _
                                  "PayRoll\Payslips", Me.cboPrinter.Text)
                End If
            Else
                cmd.CommandText = "GetEmpWithPaySlip2"
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Connection = Conn()
                cmd.Parameters.AddWithValue("@PayrollID", GetPayrollID(Me.cboMonth.SelectedValue, Me.cboYear.SelectedValue))
                ' With CloseConnection, closing dr also closes its connection.
                dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                i = 0
                If dr.HasRows Then

                    PreviewInlinePayrollReport(i, GetPayrollID(Me.cboMonth.SelectedValue, Me.cboYear.SelectedValue), _
                                 "PayRoll\Payslips", Me.cboPrinter.Text)
                    Conn.Close()
                Else
                    MsgBox("No Records Found")
                End If
                dr.Close()

            End If

        Else
            MsgBox("You have not selected any Payroll Period")
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        CloseMyContainers()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Clears the shared employee ID and the search combo, and disposes the embedded viewer before
    ''' this form closes.
    ''' </summary>
    Sub CloseMyContainers()
        CurrentEmployeeID = 0
        Me.cboSearchValue.DataSource = Nothing
        Me.cboSearchValue.Enabled = False
        FrmReportViewer.Dispose()
        FrmReportViewer.Close()
        Me.SplitContainer1.Visible = False
    End Sub

    ''' <summary>
    ''' Turns the typed employee number into an Id and produces that employee's PDF payslip for the
    ''' selected period, passing the month name and the typed number as well.
    ''' </summary>
    Private Sub btnSendEmails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendEmails.Click
        PDFPayslip(GetValueID("prp_employees", "EmployeeNo", "Id", Me.cboSearchValue.Text), GetPayrollID(Me.cboMonth.SelectedValue, Me.cboYear.SelectedValue), "PayRoll\Payslip", "", "", Me.cboMonth.Text, Me.cboSearchValue.Text)
    End Sub

    Private Sub btnpdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnpdf.Click
        frmPDFPayslips.ShowDialog()
    End Sub
    ''' <summary>
    ''' The folder name joins year and month with no separator: year 2014 and "Mar" give
    ''' C:\Pribevex_Pay_Payslips\pdf\2014Mar. dirName is set before the folder exists, even when
    ''' creation fails.
    ''' </summary>
    Sub CreateDir(ByVal MonthName As String)
        Dim strPath As String
        strPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        ' The Documents path found above is replaced, so the folder is created under the root of
        ' drive C.
        strPath = "C:\"
        ' The year comes from cCurrentYear, not from cboYear.
        strPath = System.IO.Path.Combine(strPath, "Pribevex_Pay_Payslips\pdf\" & cCurrentYear & MonthName)
        dirName = strPath

        If Not System.IO.Directory.Exists(strPath) Then
            Try
                System.IO.Directory.CreateDirectory(strPath)
            Catch ex As Exception
                ' On failure, HasPDFErrors is raised for the caller and SplitContainer1 is
                ' re-enabled.
                SplitContainer1.Enabled = True
                HasPDFErrors = True
                MsgBox(ex.Message)
                Exit Sub
            End Try
        Else
            Try
                ' An existing folder is emptied first, so PDFs from an earlier run for the same
                ' month do not mix with new ones.
                DeleteFilesFromFolder(strPath)
                System.IO.Directory.CreateDirectory(strPath)
            Catch ex As Exception
                SplitContainer1.Enabled = True
                HasPDFErrors = True
                MsgBox(ex.Message)
                Exit Sub
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Export closes the viewer and any export form, then embeds frmNHIF for the checked report
    ''' type; frmNHIF receives TypeofReport and handles the export from there.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        FrmReportViewer.Close()
        frmNHIF.Close()
        If Me.cboMonth.SelectedValue > 0 And Me.cboYear.SelectedValue > 0 Then
            For Each rdb As RadioButton In Me.GroupBox1.Controls.OfType(Of RadioButton)()
                If rdb.Checked Then
                    TypeofReport = rdb.Name
                End If
            Next
            If Not String.IsNullOrEmpty(TypeofReport) Then
                frmNHIF.TypeofReport = TypeofReport
                Me.SplitContainer1.Visible = True
                frmNHIF.TopLevel = False
                frmNHIF.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                frmNHIF.Dock = DockStyle.Fill
                Me.SplitContainer1.Panel2.Controls.Add(frmNHIF)
                frmNHIF.Show()
                Select Case TypeofReport
                    Case "rbPayslips"
                    Case "rbPAYE", "rbNHIF", "rbNSSF", "rbPayrollSummary", "rbMusterRoll", "rbBankTransfer"
                End Select
            End If


            If frmNHIF.Visible Then
            End If
        Else
            MsgBox("Select Year and the Month", MsgBoxStyle.Critical, "Select Period")
        End If


    End Sub

    ''' <summary>
    ''' A new month or year has no effect here; the period is read again by SelectReportOptions,
    ''' btnPreview_Click and btnExport_Click.
    ''' </summary>
    Private Sub cboMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMonth.SelectedIndexChanged
        If Not IsLoading Then
            If Me.cboMonth.SelectedValue > 0 And Me.cboYear.SelectedValue > 0 Then

            Else

            End If
        End If
    End Sub

    Private Sub cboYear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboYear.SelectedIndexChanged
        If Not IsLoading Then
            If Me.cboMonth.SelectedValue > 0 And Me.cboYear.SelectedValue > 0 Then

            Else

            End If
        End If
    End Sub

End Class
