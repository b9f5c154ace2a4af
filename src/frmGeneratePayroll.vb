' Loads the active employees of the current payroll period into DataGridView1, then previews or
' saves their pay for the ticked rows, with each payslip's deduction lines. Form load reads the
' period and calls LoadList, which starts bwLoad; that worker reads each active employee, looks up
' any payslip stored for PayrollPeriodID, and hands a prepared row to AddDataRow on the UI thread.
' Preview and Save both rebuild the computed columns with ColToRemove and LoadColumnNames and then
' start bwGenerate. Its SavePayslips flag sends each ticked row through Invoke to either
' GeneratePaySlips or SaveEmployeePaySlipsMonthly. Deduction totals are summed from
' prp_CompanyDeducts and prp_Emp_MonthlyDeduct, with rows named NHIF and NSSF (and, when saving,
' PAYE) replaced by computed amounts. Several helpers share SQLText, cmd and dr, while those that
' loop over a reader and call further query helpers declare their own cmd and dr.
Imports System.IO
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Text
Public Class frmGeneratePayroll
    ''' <summary>
    ''' Count of ticked rows, recomputed by CheckRow on every edit or selection change.
    ''' PrepareGenerateRun uses it as the progress bar Maximum, and CalculatePayrollTest uses it in
    ''' its label.
    ''' </summary>
    Dim TotalEmpPaySlips As Integer = 0
    ''' <summary>
    ''' 1-based position of the row bwGenerate is on, counting unticked rows too. With ten rows and
    ''' only the third and eighth ticked, the reports carry 3 and 8. It is passed as the progress
    ''' value and shown followed by a percent sign.
    ''' </summary>
    Dim RecNum As Integer = 0
    ''' <summary>
    ''' Index of the first computed column. bwLoad fills cells 0 to 6 of each row, and every column
    ''' from this index on is right-aligned, made read-only and, after a run, formatted to two
    ''' decimals.
    ''' </summary>
    Dim StartCol As Integer = 7
    ''' <summary>
    ''' Chooses the per-row action in bwGenerate_DoWork (False previews, True saves) and which
    ''' button gets its text back when the run ends. RunWorkerCompleted resets it to False after
    ''' every run.
    ''' </summary>
    Dim SavePayslips As Boolean = False
    Dim DeductionType As String = "Deductions"
    ''' <summary>
    ''' When no period exists, both answers close the form; Yes opens period setup first. The close
    ''' is posted, as a form closed inside its Load is disposed before ShowDialog shows it (Mono).
    ''' </summary>
    Private Sub frmGeneratePayroll_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lbInActiveEmployees.Items.Clear()
        GetCurrentPeriodDetails(MDIPayRoll.tslPeriod)
        txtYear.Text = cCurrentYear
        txtMonth.Text = PayrollMonthText
        dtpPayrollDate.Value = CPayDate
        ' A PayrollPeriodID below 1 means no period is set up. In that case LoadList never starts,
        ' so bwLoad does not run while the posted close is pending.
        If PayrollPeriodID < 1 Then
            If MsgBox("No Payroll Period has been Setup!!" & vbCrLf & "Would you want to Setup a New Period Now?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "Start New Period") = MsgBoxResult.Yes Then
                frmSelectPeriod.Show()
                BeginInvoke(New MethodInvoker(AddressOf Close))
            Else
                BeginInvoke(New MethodInvoker(AddressOf Close))
            End If
        Else
            ' LoadList disables both panels and starts bwLoad. The panels are enabled again only
            ' in bwLoad_RunWorkerCompleted.
            LoadList()
            lblProgress.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Fills the given grid with every payslip that GetEmpPayslips returns for PayrollPeriodID.
    ''' Each row is ticked and its other income is set to 0, so allowances are not added here as
    ''' they are in bwLoad. It uses the shared cmd and dr.
    ''' </summary>
    Public Sub LoadPayrollTest(ByVal dgv As DataGridView)
        dgv.Rows.Clear()
        SQLText = "GetEmpPayslips"
        cmdString(SQLText)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@PayrollID", PayrollPeriodID)
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read
                Dim Row As Integer = dgv.Rows.Add
                dgv.Rows(Row).Cells("PayslipID").Value = dr.Item("PaySlipsID").ToString
                dgv.Rows(Row).Cells("IDs").Value = dr.Item("EMPNO").ToString
                dgv.Rows(Row).Cells("GeneratePay").Value = True
                dgv.Rows(Row).Cells("EmpNos").Value = dr.Item("EmployeeNo").ToString
                dgv.Rows(Row).Cells("Namess").Value = dr.Item("Names").ToString
                dgv.Rows(Row).Cells("BasicPays").Value = dr.Item("BasicPay").ToString
                ' Other income starts at 0 here, so any figure computed from this grid covers
                ' basic pay only until the cell is edited.
                dgv.Rows(Row).Cells("OtherIncomes").Value = 0
            Loop
            Conn.Close()
        Else
            dgv.Rows.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Fills dgvEmpPayroll with active employees (Status = 1). Every result cell starts at 0, ready
    ''' for CalculatePayroll to overwrite, and the PayslipID cell is 0 because nothing is looked up
    ''' for the period.
    ''' </summary>
    Public Sub LoadEmployees(ByVal dgv As DataGridView)
        dgvEmpPayroll.Rows.Clear()
        ' TOP 10 without ORDER BY lets SQL Server return any ten matching rows. Names are joined
        ' middle-first here, unlike the first-middle-last order used in bwLoad.
        SQLText = "SELECT top 10 Id, EmployeeNo, dbo.ProperCase(MiddleName+' '+FirstName+' '+LastName) as Names,BasicPay  FROM [prp_employees] WHERE Status = 1"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read

                Dim Row As Integer = dgvEmpPayroll.Rows.Add
                dgvEmpPayroll.Rows(Row).Cells("PayslipID").Value = 0
                dgvEmpPayroll.Rows(Row).Cells("ID").Value = dr.Item("Id").ToString
                dgvEmpPayroll.Rows(Row).Cells("EmpNo").Value = dr.Item("EmployeeNo").ToString
                dgvEmpPayroll.Rows(Row).Cells("EmpNames").Value = dr.Item("Names").ToString
                dgvEmpPayroll.Rows(Row).Cells("BasicPay").Value = dr.Item("BasicPay").ToString
                dgvEmpPayroll.Rows(Row).Cells("OtherIncome").Value = 0
                dgvEmpPayroll.Rows(Row).Cells("StatutoryDeductions").Value = 0
                dgvEmpPayroll.Rows(Row).Cells("NonStatutoryDeductions").Value = 0
                dgvEmpPayroll.Rows(Row).Cells("PAYE").Value = 0
                dgvEmpPayroll.Rows(Row).Cells("NetPay").Value = 0
            Loop
            Conn.Close()
        Else
            dgvEmpPayroll.Rows.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Toggle button. While its text is "Preview" a click starts a preview run; once the text is
    ''' "Cancel" a click asks bwGenerate to stop. The panels disabled here come back either in the
    ''' empty-grid branch below or in bwGenerate_RunWorkerCompleted.
    ''' </summary>
    Private Sub btnGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerate.Click
        Panel1.Enabled = False
        Panel2.Enabled = False
        If btnGenerate.Text = "Preview" Then
            btnGenerate.Text = "Cancel"
            AcceptButton = btnGenerate
            btnSave.Enabled = False
            btnCancel.Enabled = False

            If dgvEmpPayroll.Rows.Count > 0 Then
            End If
            ' An empty grid undoes every change made above and starts nothing.
            If DataGridView1.Rows.Count > 0 Then
                ' False makes bwGenerate_DoWork call GenerateRowPaySlip for each ticked row, and
                ' makes RunWorkerCompleted restore this button's text.
                SavePayslips = False
                lblProgress.Visible = True
                pbGenerate.Visible = True
                pbGenerate.Value = 0
                ' Removing before adding means each run starts with one fresh, empty set of the
                ' nine computed columns after the loaded ones. Values from an earlier run cannot
                ' survive into this one.
                ColToRemove(DataGridView1)
                LoadColumnNames(DataGridView1)
                ' RunWorkerAsync throws InvalidOperationException on a busy worker, so a second
                ' start is skipped instead.
                If bwGenerate.IsBusy <> True Then
                    bwGenerate.RunWorkerAsync()
                End If

            Else
                btnGenerate.Text = "Preview"
                AcceptButton = btnCancel
                btnSave.Enabled = True
                btnCancel.Enabled = True
                Panel1.Enabled = True
                Panel2.Enabled = True
            End If
        Else
            ' CancelAsync throws InvalidOperationException when cancellation is not supported. The
            ' worker only sees the request at its next row, and the row in progress finishes
            ' first.
            If bwGenerate.WorkerSupportsCancellation Then
                bwGenerate.CancelAsync()
            End If
            AcceptButton = btnCancel
        End If

    End Sub

    ''' <summary>
    ''' Removes the nine computed columns by name. The list matches LoadColumnNames column for
    ''' column, and the two must be kept in step. Names the grid does not hold are skipped by
    ''' DeleteColumns, so calling this on a grid that has never been computed does nothing.
    ''' </summary>
    Public Sub ColToRemove(ByRef dgv As DataGridView)

        Dim Cols As String() = {"TotalEarnings", "Statutory", "Non_Statutory", "PretaxDeduct", "TaxablePay", "PAYE", "T_Deduct", "NSSF", "NetPay"}
        For Each Statement In Cols

            If Not String.IsNullOrEmpty(Statement) Then
                DeleteColumns(dgv, Statement)
            End If

        Next Statement
    End Sub

    ''' <summary>
    ''' Remove by name throws ArgumentException for a missing column, so the Contains test comes
    ''' first.
    ''' </summary>
    Public Sub DeleteColumns(ByRef dgv As DataGridView, ByVal txt As String)
        If dgv.Columns.Contains(txt) Then
            dgv.Columns.Remove(txt)
        End If
    End Sub

    ''' <summary>
    ''' Recomputes every row of the grid through PayrollDetails, ticked or not, on the calling
    ''' thread. It then applies the StartCol formatting once more. The label count is whatever
    ''' CheckRow last stored.
    ''' </summary>
    Public Sub CalculatePayrollTest(ByRef dgv As DataGridView)
        lblProgress.Text = "Ready to process " & TotalEmpPaySlips & " Records"
        For Each row As DataGridViewRow In dgv.Rows
            PayrollDetails(dgv, row)
        Next
        For x As Integer = StartCol To dgv.Columns.Count - 1
            dgv.Columns(x).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv.Columns(x).ReadOnly = True
        Next
    End Sub
    ''' <summary>
    ''' Computes one row's figures. Suppose basic 50,000, other 5,000, statutory pre-tax 1,080,
    ''' non-statutory pre-tax 2,000, statutory non-pre-tax 1,700 and non-statutory non-pre-tax 500.
    ''' Pre-tax is then 3,080, under the cap, so taxable pay is 46,920. If CalculatePAYE returns
    ''' 8,000, T_Deduct is 3,080 + 2,200 + 8,000 = 13,280, and NetPay is 55,000 − 13,280 = 41,720.
    ''' </summary>
    Public Sub PayrollDetails(ByVal dgv As DataGridView, ByVal row As DataGridViewRow)
        Dim EMpNo As Integer = row.Cells("IDs").Value
        Dim BasicPayment As Decimal = row.Cells("BasicPays").Value
        Dim OtherIncome As Decimal = row.Cells("OtherIncomes").Value
        Dim NewIncome As Decimal = BasicPayment + OtherIncome
        Dim VoluntaryNSSF As Decimal = 0


        ' Both non-statutory totals come from the employee's prp_Emp_MonthlyDeduct rows. They are
        ' whole numbers, because those helpers sum into an Integer.
        Dim NonStatutoryPreTaxDeduction As Decimal = TotalNonStatutoryDeductsPreTax(EMpNo)
        Dim NonStatutoryNonPreTaxDeduction As Decimal = TotalNonStatutoryDeductsNonPreTax(EMpNo)
        Dim StatutoryPreTaxDeduction As Decimal = NewStatutoryDeductsPreTax(BasicPayment, 0)
        Dim StatutoryNonPreTaxDeduction As Decimal = NewStatutoryDeductsNonPreTax(BasicPayment, 0)

        Dim TotalPreTaxDeductions As Decimal = StatutoryPreTaxDeduction + NonStatutoryPreTaxDeduction
        Dim TotalNonPreTaxDeductions As Decimal = StatutoryNonPreTaxDeduction + NonStatutoryNonPreTaxDeduction
        Dim TotalDeductions As Decimal = StatutoryPreTaxDeduction + StatutoryNonPreTaxDeduction
        Dim NonStatutoryDeduction As Decimal = NonStatutoryPreTaxDeduction + NonStatutoryNonPreTaxDeduction

        Dim TotalDeductsTaxable As Decimal = 0
        Dim Taxable As Decimal = 0
        Dim PayeTax As Decimal = 0
        ' Only the combined pre-tax total is capped. With pre-tax 25,000 and a cap of 20,000,
        ' taxable pay becomes basic − 20,000, while the PretaxDeduct cell below still shows the
        ' uncapped 25,000.
        If TotalPreTaxDeductions > UpperLimitPension Then
            TotalPreTaxDeductions = UpperLimitPension
        End If
        ' Taxable pay starts from basic pay alone, so other income raises TotalEarnings and NetPay
        ' but not PAYE.
        Taxable = BasicPayment - TotalPreTaxDeductions

        ' FormatNumber rounds the tax to two decimals and returns text, which is converted back
        ' into the Decimal.
        PayeTax = FormatNumber(CalculatePAYE(Taxable, PersonalRelief), 2)

        ' The capped pre-tax total is the one subtracted, so T_Deduct matches what was taken off
        ' before tax.
        TotalDeductsTaxable = (TotalPreTaxDeductions + TotalNonPreTaxDeductions) + PayeTax

        row.Cells("TotalEarnings").Value = BasicPayment + OtherIncome
        row.Cells("Statutory").Value = TotalDeductions
        row.Cells("Statutory").ToolTipText = "Total Pretax = " & StatutoryPreTaxDeduction & vbCrLf & "Total Non-Pretax = " & StatutoryNonPreTaxDeduction
        row.Cells("Non_Statutory").Value = NonStatutoryDeduction
        row.Cells("Non_Statutory").ToolTipText = "Total Pretax = " & NonStatutoryPreTaxDeduction & vbCrLf & "Total Non-Pretax = " & NonStatutoryNonPreTaxDeduction
        row.Cells("TaxablePay").Value = Taxable
        row.Cells("PAYE").Value = PayeTax
        row.Cells("T_Deduct").Value = TotalDeductsTaxable
        row.Cells("PretaxDeduct").Value = NonStatutoryPreTaxDeduction + StatutoryPreTaxDeduction
        row.Cells("NetPay").Value = (BasicPayment + OtherIncome) - TotalDeductsTaxable
        ' Subtraction binds tighter than &, so the tooltip shows the net amount rather than
        ' concatenating the two totals.
        row.Cells("NetPay").ToolTipText = "Net Pay" & vbCrLf & (BasicPayment + OtherIncome) - TotalDeductsTaxable
        ' LoadColumnNames always adds NSSF, so this cell is filled whenever the columns have been
        ' rebuilt first. It shows CalculateEmployeeNSSF separately from the statutory totals that
        ' may already include it.
        If dgv.Columns.Contains("NSSF") Then
            row.Cells("NSSF").Value = CalculateEmployeeNSSF(BasicPayment, 1)
        End If
        For x As Integer = StartCol To dgv.Columns.Count - 1
            dgv.Columns(x).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv.Columns(x).ReadOnly = True
        Next
    End Sub

    ''' <summary>
    ''' Repeats the PayrollDetails calculation, then writes the payslip through SaveEmpPayslips and
    ''' its deduction lines through the helpers below. Unlike PayrollDetails, it writes the NSSF
    ''' cell without checking the column, so LoadColumnNames must have run first or the cell lookup
    ''' throws.
    ''' </summary>
    Public Sub SavePayrollDetails(ByVal dgv As DataGridView, ByVal row As DataGridViewRow)
        Dim RecordID As Integer = 0
        Dim EMpNo As Integer = row.Cells("IDs").Value
        Dim BasicPayment As Decimal = row.Cells("BasicPays").Value
        Dim OtherIncome As Decimal = row.Cells("OtherIncomes").Value
        Dim VoluntaryNSSF As Decimal = 0
        Dim NonStatutoryPreTaxDeduction As Decimal = TotalNonStatutoryDeductsPreTax(EMpNo)
        Dim NonStatutoryNonPreTaxDeduction As Decimal = TotalNonStatutoryDeductsNonPreTax(EMpNo)
        Dim StatutoryPreTaxDeduction As Decimal = NewStatutoryDeductsPreTax(BasicPayment, 0)
        Dim StatutoryNonPreTaxDeduction As Decimal = NewStatutoryDeductsNonPreTax(BasicPayment, 0)

        '---------------------------------------Calculate Totals------------------------------------------------------------------
        Dim NewBasicPayment As Decimal = BasicPayment
        Dim TotalPreTaxDeductions As Decimal = StatutoryPreTaxDeduction + NonStatutoryPreTaxDeduction
        Dim TotalNonPreTaxDeductions As Decimal = StatutoryNonPreTaxDeduction + NonStatutoryNonPreTaxDeduction
        Dim TotalDeductions As Decimal = StatutoryPreTaxDeduction + StatutoryNonPreTaxDeduction
        Dim NonStatutoryDeduction As Decimal = NonStatutoryPreTaxDeduction + NonStatutoryNonPreTaxDeduction
        Dim TotalDeductsTaxable As Decimal = 0
        Dim Taxable As Decimal = 0
        Dim PayeTax As Decimal = 0
        If TotalPreTaxDeductions > UpperLimitPension Then
            TotalPreTaxDeductions = UpperLimitPension
        End If
        Taxable = BasicPayment - TotalPreTaxDeductions
        PayeTax = FormatNumber(CalculatePAYE(Taxable, PersonalRelief), 2)
        TotalDeductsTaxable = (TotalPreTaxDeductions + TotalNonPreTaxDeductions) + PayeTax
        '---------------------------------------------------------------------------------------------------------------
        row.Cells("TotalEarnings").Value = BasicPayment + OtherIncome
        row.Cells("Statutory").Value = TotalDeductions
        row.Cells("Statutory").ToolTipText = "Total Pretax = " & StatutoryPreTaxDeduction & vbCrLf & "Total Non-Pretax = " & StatutoryNonPreTaxDeduction
        row.Cells("Non_Statutory").Value = NonStatutoryDeduction
        row.Cells("Non_Statutory").ToolTipText = "Total Pretax = " & NonStatutoryPreTaxDeduction & vbCrLf & "Total Non-Pretax = " & NonStatutoryNonPreTaxDeduction
        row.Cells("TaxablePay").Value = Taxable
        row.Cells("PAYE").Value = PayeTax
        row.Cells("T_Deduct").Value = TotalDeductsTaxable
        row.Cells("PretaxDeduct").Value = NonStatutoryPreTaxDeduction + StatutoryPreTaxDeduction
        ' NetPay is stored as text with two decimals, while the other computed cells hold numbers
        ' until RunWorkerCompleted formats them.
        row.Cells("NetPay").Value = FormatNumber(((BasicPayment + OtherIncome) - TotalDeductsTaxable), 2)
        row.Cells("NetPay").ToolTipText = "Net Pay" & vbCrLf & ((BasicPayment + OtherIncome) - TotalDeductsTaxable)
        row.Cells("NSSF").Value = CalculateEmployeeNSSF(BasicPayment, 1)

        Dim PayrollCommand As New SqlClient.SqlCommand
        Dim PayrollDR As SqlClient.SqlDataReader = Nothing

        PayrollCommand.CommandText = "SaveEmpPayslips"

        PayrollCommand.CommandType = CommandType.StoredProcedure
        PayrollCommand.Connection = Conn()
        ' Rows loaded without a stored payslip carry 0 here, and rows with one carry its
        ' PaySlipsID. The id the procedure returns then replaces the cell value.
        PayrollCommand.Parameters.AddWithValue("@PaySlipID", row.Cells("PayslipID").Value)
        PayrollCommand.Parameters.AddWithValue("@PayrollID", PayrollPeriodID)
        PayrollCommand.Parameters.AddWithValue("@EMPNO", row.Cells("IDs").Value)
        PayrollCommand.Parameters.AddWithValue("@PayMonth", 0)
        PayrollCommand.Parameters.AddWithValue("@PayYear", 0)
        PayrollCommand.Parameters.AddWithValue("@PayDate", dtpPayrollDate.Value)
        PayrollCommand.Parameters.AddWithValue("@PayFreq", 1)
        PayrollCommand.Parameters.AddWithValue("@PayMode", GetEmpPayMode(row.Cells("IDs").Value))
        PayrollCommand.Parameters.AddWithValue("@BranchID", 1)
        PayrollCommand.Parameters.AddWithValue("@AccountNo", "")
        PayrollCommand.Parameters.AddWithValue("@BasicPay", CDbl(BasicPayment))
        PayrollCommand.Parameters.AddWithValue("@OtherIncome", CDbl(row.Cells("OtherIncomes").Value))
        ' @Pension receives the capped pre-tax total, which can be lower than the PretaxDeduct
        ' cell.
        PayrollCommand.Parameters.AddWithValue("@Pension", CDbl(TotalPreTaxDeductions))
        PayrollCommand.Parameters.AddWithValue("@PersonalRelief", CDbl(PersonalRelief))
        PayrollCommand.Parameters.AddWithValue("@TaxablePay", CDbl(Taxable))
        PayrollCommand.Parameters.AddWithValue("@PAYE", CDbl(PayeTax))
        ' The same other-income amount is sent both as @OtherIncome and as @OverTime.
        PayrollCommand.Parameters.AddWithValue("@OverTime", CDbl(OtherIncome))
        PayrollCommand.Parameters.AddWithValue("@IsClosed", 0)
        PayrollCommand.Parameters.AddWithValue("@EmployerContributionsPension", CalculateEmployerNSSF(BasicPayment, 2))
        Try
            PayrollDR = PayrollCommand.ExecuteReader
            While PayrollDR.Read
                ' If the procedure returns several rows, the last one's first column wins. A value
                ' that is not numeric throws and ends up in the Catch.
                RecordID = PayrollDR.Item(0).ToString
                row.Cells("PayslipID").Value = RecordID
            End While
            ' When nothing comes back, RecordID stays 0. No deduction lines are written, yet the
            ' row is still unticked below.
            If RecordID > 0 Then
                SaveEmpStatutoryDeducts(RecordID, BasicPayment, 0, PayeTax)
                ' Statutory lines go first and receive the PAYE just computed, so a company deduct
                ' named PAYE records this payslip's tax. Non-statutory lines follow.
                SaveEmpNonStatutoryDeducts(row.Cells("IDs").Value, RecordID)
            End If
            ' Unticking the row means a later Save run skips it. A failure jumps past this line,
            ' so the row stays ticked.
            row.Cells("GeneratePay").Value = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Appends the nine computed columns after the loaded ones, so with StartCol = 7 exactly these
    ''' get the money formatting. RunWorkerCompleted later hides PretaxDeduct.
    ''' </summary>
    Public Sub LoadColumnNames(ByVal dgv As DataGridView)
        dgv.Columns.Add("TotalEarnings", "Total Earnings")
        dgv.Columns.Add("Statutory", "Statutory")
        dgv.Columns.Add("Non_Statutory", "Non_Statutory")
        dgv.Columns.Add("PretaxDeduct", "Pretax Deduct")
        dgv.Columns.Add("TaxablePay", "TaxablePay")
        dgv.Columns.Add("PAYE", "PAYE")
        dgv.Columns.Add("T_Deduct", "T_Deduct")
        dgv.Columns.Add("NSSF", "NSSF")
        dgv.Columns.Add("NetPay", "NetPay")

    End Sub

    ''' <summary>
    ''' Works on dgvEmpPayroll. It adds its result columns each time it is called, then fills one
    ''' row per employee of dgv, whose rows must carry ID and BasicPay cells. Taxable pay is basic
    ''' pay minus the capped pre-tax total, and NetPay is basic pay minus every deduction and PAYE.
    ''' </summary>
    Public Sub CalculatePayroll(ByRef dgv As DataGridView)
        dgvEmpPayroll.Columns.Add("OtherIncomes", "Other Incomes")
        dgvEmpPayroll.Columns.Add("P_Relief", "P_Relief")
        dgvEmpPayroll.Columns.Add("NonS_p", "NonS_p")
        dgvEmpPayroll.Columns.Add("NonS_Nonp", "NonS_Nonp")
        dgvEmpPayroll.Columns.Add("S_p", "S_p")
        dgvEmpPayroll.Columns.Add("S_Nonp", "S_Nonp")
        dgvEmpPayroll.Columns.Add("T_Deduct", "T_Deduct")
        dgvEmpPayroll.Columns.Add("TaxablePay", "TaxablePay")
        dgvEmpPayroll.Columns.Add("PAYE", "PAYE")
        dgvEmpPayroll.Columns.Add("NetPay", "NetPay")
        Dim BasicPayment As Decimal
        For Each Row As DataGridViewRow In dgv.Rows
            Dim EMpNo As Integer = Row.Cells("ID").Value
            BasicPayment = Row.Cells("BasicPay").Value

            Dim NonStatutoryPreTaxDeduction As Decimal = TotalNonStatutoryDeductsPreTax(EMpNo)
            Dim NonStatutoryNonPreTaxDeduction As Decimal = TotalNonStatutoryDeductsNonPreTax(EMpNo)
            Dim StatutoryPreTaxDeduction As Decimal = TotalStatutoryDeductsPreTax(EMpNo, BasicPayment)
            Dim StatutoryNonPreTaxDeduction As Decimal = TotalStatutoryDeductsNonPreTax(EMpNo, BasicPayment)

            ' Pre-tax total: statutory pre-tax amounts from NewStatutoryDeductsPreTax plus the
            ' employee's non-statutory pre-tax sum. This is the figure that gets capped.
            Dim TotalStatutoryDeductions As Decimal = NewStatutoryDeductsPreTax(BasicPayment, 0) + NonStatutoryPreTaxDeduction
            Dim TotalNonS_PreTax As Decimal = NewStatutoryDeductsNonPreTax(BasicPayment, 0) + NonStatutoryNonPreTaxDeduction
            Dim TotalDeductsTaxable As Decimal = 0
            Dim TotalStatutory As Decimal = TotalStatutoryDeductsPreTax(EMpNo, BasicPayment) + TotalStatutoryDeductsNonPreTax(EMpNo, BasicPayment)
            Dim TotalDeductsNonTax As Decimal = TotalNonStatutoryDeductsPreTax(EMpNo) + TotalNonStatutoryDeductsNonPreTax(EMpNo)
            Dim Taxable As Decimal = 0
            Dim PayeTax As Decimal = 0

            If TotalStatutoryDeductions > UpperLimitPension Then
                TotalStatutoryDeductions = UpperLimitPension
            End If
            ' Same cap rule as PayrollDetails, but other income is ignored throughout, including
            ' in NetPay.
            Taxable = BasicPayment - TotalStatutoryDeductions
            PayeTax = FormatNumber(CalculatePAYE(Taxable, PersonalRelief), 2)
            TotalDeductsTaxable = (TotalStatutoryDeductions + TotalNonS_PreTax) + PayeTax
            Row.Cells("StatutoryDeductions").Value = NewStatutoryDeductsPreTax(BasicPayment, 0) + NewStatutoryDeductsNonPreTax(BasicPayment, 0)
            Row.Cells("NonStatutoryDeductions").Value = TotalDeductsNonTax
            ' The PAYE cell holds text combining tax and taxable pay, for example "8000 - 46920".
            ' It is not a number.
            Row.Cells("PAYE").Value = PayeTax & " - " & Taxable
            Row.Cells("NetPay").Value = BasicPayment - TotalDeductsTaxable
            Dim iCell As Integer
            ' The column is added on the first row and found by name on later rows. Columns.Add
            ' returns the new column's index, which is used directly.
            If dgvEmpPayroll.Columns.Contains("TotalDeductions") Then
                iCell = dgvEmpPayroll.Columns("TotalDeductions").Index
            Else
                iCell = dgvEmpPayroll.Columns.Add("TotalDeductions", "TotalDeductions")
            End If

            Row.Cells(iCell).Value = TotalDeductsTaxable
        Next Row
    End Sub


    ''' <summary>
    ''' Sums the employee's prp_Emp_MonthlyDeduct amounts whose company deduct is non-statutory and
    ''' pre-tax. The total is held in an Integer, so it is rounded to a whole number: "1234.50"
    ''' becomes 1234 and "1235.50" becomes 1236.
    ''' </summary>
    Public Function TotalNonStatutoryDeductsPreTax(ByVal EmpID As Integer) As Decimal
        Dim NonStatutoryDeductsPreTax As Integer = 0
        SQLText = "SELECT SUM(DeductAmt) AS DeductAmt FROM dbo.prp_Emp_MonthlyDeduct INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.prp_Emp_MonthlyDeduct.CompanyDeductID WHERE IsStatutory = 0 AND IsPreTax=1 AND EmpID = @EmpNo"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@EmpNo", EmpID)
        dr = cmd.ExecuteReader
        ' An aggregate without GROUP BY gives one row, which is NULL when nothing matches. NULL
        ' prints as an empty string, and the test below turns it into 0.
        If dr.HasRows = True Then
            Do While dr.Read
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    NonStatutoryDeductsPreTax = 0
                Else
                    NonStatutoryDeductsPreTax = dr.Item("DeductAmt").ToString
                End If
            Loop
            Conn.Close()
        Else
            NonStatutoryDeductsPreTax = 0
        End If
        Return NonStatutoryDeductsPreTax
    End Function

    ''' <summary>
    ''' Same sum as above, limited to non-pre-tax company deducts (IsPreTax = 0). It is also rounded
    ''' through an Integer.
    ''' </summary>
    Public Function TotalNonStatutoryDeductsNonPreTax(ByVal EmpID As Integer) As Decimal
        Dim NonStatutoryDeductsPreTax As Integer = 0
        SQLText = "SELECT SUM(DeductAmt) AS DeductAmt FROM dbo.prp_Emp_MonthlyDeduct INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.prp_Emp_MonthlyDeduct.CompanyDeductID WHERE IsStatutory = 0 AND IsPreTax=0 AND EmpID = @EmpNo"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@EmpNo", EmpID)
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    NonStatutoryDeductsPreTax = 0
                Else
                    NonStatutoryDeductsPreTax = dr.Item("DeductAmt").ToString
                End If
            Loop
            Conn.Close()
        Else
            NonStatutoryDeductsPreTax = 0
        End If
        Return NonStatutoryDeductsPreTax
    End Function

    ''' <summary>
    ''' Only the second assignment reaches the command. It sums CompanyDeductAmt over every
    ''' recurring pre-tax row of prp_CompanyDeducts, whatever IsStatutory holds, so the result is
    ''' the same for each EmpID.
    ''' </summary>
    Public Function TotalNonStatutoryDeductsPreTaxNewRecurring(ByVal EmpID As Integer) As Decimal
        Dim NonStatutoryDeductsPreTax As Integer = 0
        SQLText = "SELECT SUM(DeductAmt) AS DeductAmt FROM dbo.prp_Emp_MonthlyDeduct INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.prp_Emp_MonthlyDeduct.CompanyDeductID WHERE IsStatutory = 0 AND IsPreTax=1 AND EmpID = @EmpNo"
        ' The @EmpNo parameter added below has no placeholder in this text.
        SQLText = "SELECT SUM(CompanyDeductAmt) AS DeductAmt FROM prp_CompanyDeducts where IsRecurring=1 and IsPreTax=1"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@EmpNo", EmpID)
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    NonStatutoryDeductsPreTax = 0
                Else
                    NonStatutoryDeductsPreTax = dr.Item("DeductAmt").ToString
                End If
            Loop
            Conn.Close()
        Else
            NonStatutoryDeductsPreTax = 0
        End If
        Return NonStatutoryDeductsPreTax
    End Function

    ''' <summary>
    ''' Sums the employee's non-recurring (IsRecurring = 0) non-statutory pre-tax monthly amounts.
    ''' PayrollDetailsNew adds this to the company-wide recurring pre-tax sum.
    ''' </summary>
    Public Function TotalNonStatutoryDeductsPreTaxNewNonRecurring(ByVal EmpID As Integer) As Decimal
        Dim NonStatutoryDeductsPreTax As Integer = 0
        SQLText = "SELECT SUM(DeductAmt) AS DeductAmt FROM dbo.prp_Emp_MonthlyDeduct INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.prp_Emp_MonthlyDeduct.CompanyDeductID WHERE IsStatutory = 0 AND IsPreTax=1 AND EmpID = @EmpNo and IsRecurring=0"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@EmpNo", EmpID)
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    NonStatutoryDeductsPreTax = 0
                Else
                    NonStatutoryDeductsPreTax = dr.Item("DeductAmt").ToString
                End If
            Loop
            Conn.Close()
        Else
            NonStatutoryDeductsPreTax = 0
        End If
        Return NonStatutoryDeductsPreTax
    End Function

    ''' <summary>
    ''' Only the second query runs. It sums CompanyDeductAmt over all recurring non-pre-tax company
    ''' deducts, not per employee, and statutory rows are included.
    ''' </summary>
    Public Function TotalNonStatutoryDeductsNonPreTaxNewRecurring(ByVal EmpID As Integer) As Decimal
        Dim NonStatutoryDeductsPreTax As Integer = 0
        SQLText = "SELECT SUM(DeductAmt) AS DeductAmt FROM dbo.prp_Emp_MonthlyDeduct INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.prp_Emp_MonthlyDeduct.CompanyDeductID WHERE IsStatutory = 0 AND IsPreTax=0 AND EmpID = @EmpNo"
        SQLText = "SELECT SUM(CompanyDeductAmt) AS DeductAmt FROM dbo.prp_CompanyDeducts WHERE IsRecurring=1 and IsPreTax=0"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@EmpNo", EmpID)
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    NonStatutoryDeductsPreTax = 0
                Else
                    NonStatutoryDeductsPreTax = dr.Item("DeductAmt").ToString
                End If
            Loop
            Conn.Close()
        Else
            NonStatutoryDeductsPreTax = 0
        End If
        Return NonStatutoryDeductsPreTax
    End Function

    ''' <summary>
    ''' Sums the employee's non-recurring (IsRecurring = 0) non-statutory non-pre-tax monthly
    ''' amounts. PayrollDetailsNew uses this variant.
    ''' </summary>
    Public Function TotalNonStatutoryDeductsNonPreTaxNewNonRecurring2(ByVal EmpID As Integer) As Decimal
        Dim NonStatutoryDeductsPreTax As Integer = 0
        SQLText = "SELECT SUM(DeductAmt) AS DeductAmt FROM dbo.prp_Emp_MonthlyDeduct INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.prp_Emp_MonthlyDeduct.CompanyDeductID WHERE IsStatutory = 0 AND IsPreTax=0 AND EmpID = @EmpNo and IsRecurring=0"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@EmpNo", EmpID)
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    NonStatutoryDeductsPreTax = 0
                Else
                    NonStatutoryDeductsPreTax = dr.Item("DeductAmt").ToString
                End If
            Loop
            Conn.Close()
        Else
            NonStatutoryDeductsPreTax = 0
        End If
        Return NonStatutoryDeductsPreTax
    End Function

    ''' <summary>
    ''' Sums the employee's recurring (IsRecurring = 1) non-statutory non-pre-tax monthly amounts,
    ''' rounded through an Integer.
    ''' </summary>
    Public Function TotalNonStatutoryDeductsNonPreTaxNewNonRecurring(ByVal EmpID As Integer) As Decimal
        Dim NonStatutoryDeductsPreTax As Integer = 0
        SQLText = "SELECT SUM(DeductAmt) AS DeductAmt FROM dbo.prp_Emp_MonthlyDeduct INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.prp_Emp_MonthlyDeduct.CompanyDeductID WHERE IsStatutory = 0 AND IsPreTax=0 AND EmpID = @EmpNo and IsRecurring=1"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@EmpNo", EmpID)
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    NonStatutoryDeductsPreTax = 0
                Else
                    NonStatutoryDeductsPreTax = dr.Item("DeductAmt").ToString
                End If
            Loop
            Conn.Close()
        Else
            NonStatutoryDeductsPreTax = 0
        End If
        Return NonStatutoryDeductsPreTax
    End Function


    ''' <summary>
    ''' Sums the statutory pre-tax company deducts. A row named NHIF is replaced by
    ''' TotalNHIF(BasicPay), a row named NSSF by NSSFRates(BasicPay, 0), and any other row adds its
    ''' stored amount. With NHIF 1,700, NSSF 1,080 and a flat 200, the result is 2,980. Each amount
    ''' and the sum are rounded through Integers.
    ''' </summary>
    Public Function TotalStatutoryDeductsPreTax(ByVal EmpID As Integer, ByVal BasicPay As Decimal) As Decimal
        ' Local cmd and dr keep this reader apart from the shared ones, which NSSFRates reassigns
        ' while the loop is still reading.
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim StatutoryDeductsPreTax As Integer = 0
        Dim StatutoryDeductsPreTaxSUM As Integer = 0

        SQLText = "SELECT CompanyDeductName, (CompanyDeductAmt) as DeductAmt FROM dbo.prp_CompanyDeducts WHERE dbo.prp_CompanyDeducts.IsStatutory = 1 AND dbo.prp_CompanyDeducts.IsPreTax = 1"
        cmd.CommandText = SQLText
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read
                ' An empty amount gives 0 before the name is checked, so an NHIF or NSSF row needs
                ' a value in CompanyDeductAmt to be computed at all.
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    StatutoryDeductsPreTax = 0
                Else
                    If dr.Item("CompanyDeductName").ToString = "NHIF" Then
                        StatutoryDeductsPreTax = TotalNHIF(BasicPay)
                    ElseIf dr.Item("CompanyDeductName").ToString = "NSSF" Then
                        StatutoryDeductsPreTax = NSSFRates(BasicPay, 0)
                    Else
                        StatutoryDeductsPreTax = dr.Item("DeductAmt").ToString
                    End If
                End If
                StatutoryDeductsPreTaxSUM = StatutoryDeductsPreTaxSUM + StatutoryDeductsPreTax
            Loop
            Conn.Close()
        Else
            StatutoryDeductsPreTaxSUM = 0
        End If

        Return StatutoryDeductsPreTaxSUM
    End Function

    ''' <summary>
    ''' The query has no IsPreTax filter, so this adds up every statutory company deduct, pre-tax
    ''' and non-pre-tax alike, with the same NHIF/NSSF substitution and Integer rounding as the
    ''' pre-tax version.
    ''' </summary>
    Public Function TotalStatutoryDeductsNonPreTax(ByVal EmpID As Integer, ByVal BasicPay As Decimal) As Decimal
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim StatutoryDeductsNonPreTax As Integer = 0
        Dim StatutoryDeductsPreTaxSUM As Integer = 0

        SQLText = "SELECT CompanyDeductName, (CompanyDeductAmt) as DeductAmt FROM dbo.prp_CompanyDeducts WHERE dbo.prp_CompanyDeducts.IsStatutory = 1"
        cmd.CommandText = SQLText
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    StatutoryDeductsNonPreTax = 0
                Else
                    If dr.Item("CompanyDeductName").ToString = "NHIF" Then
                        StatutoryDeductsNonPreTax = TotalNHIF(BasicPay)
                    ElseIf dr.Item("CompanyDeductName").ToString = "NSSF" Then
                        StatutoryDeductsNonPreTax = NSSFRates(BasicPay, 0)
                        ' Each NSSF row also writes the rate to the debug output.
                        System.Diagnostics.Debug.WriteLine(StatutoryDeductsNonPreTax)
                    Else
                        StatutoryDeductsNonPreTax = dr.Item("DeductAmt").ToString
                    End If
                End If
                StatutoryDeductsPreTaxSUM = StatutoryDeductsPreTaxSUM + StatutoryDeductsNonPreTax
            Loop
            Conn.Close()
        Else
            StatutoryDeductsPreTaxSUM = 0
        End If

        Return StatutoryDeductsPreTaxSUM
    End Function

    Public Sub TotalStatutoryDeducts(ByVal EmpID As Integer, ByVal BasicPay As Decimal)
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim StatutoryDeductsNonPreTax As Integer = 0
        Dim StatutoryDeductsPreTaxSUM As Integer = 0
        SQLText = "SELECT CompanyDeductName, (CompanyDeductAmt) as DeductAmt FROM dbo.prp_CompanyDeducts WHERE dbo.prp_CompanyDeducts.IsStatutory = 1"
        cmd.CommandText = SQLText
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read
            Loop
            Conn.Close()
        Else
            StatutoryDeductsPreTaxSUM = 0
        End If


    End Sub

    ''' <summary>
    ''' Sums the employee's statutory non-pre-tax prp_Emp_MonthlyDeduct amounts, rounded through an
    ''' Integer.
    ''' </summary>
    Public Function TotalStatutoryDeductsNonPreTaxOld(ByVal EmpID As Integer) As Decimal
        Dim StatutoryDeductsPreTax As Integer = 0
        SQLText = "SELECT SUM(DeductAmt) AS DeductAmt FROM dbo.prp_Emp_MonthlyDeduct INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.prp_Emp_MonthlyDeduct.CompanyDeductID WHERE IsStatutory = 1 AND IsPreTax=0 AND EmpID = @EmpNo"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@EmpNo", EmpID)
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    StatutoryDeductsPreTax = 0
                Else
                    StatutoryDeductsPreTax = dr.Item("DeductAmt").ToString
                End If
            Loop
            Conn.Close()
        Else
            StatutoryDeductsPreTax = 0
        End If

        Return StatutoryDeductsPreTax
    End Function

    ''' <summary>
    ''' Runs the NSSFRates procedure with basic pay and the voluntary amount. The TotalNSSF of the
    ''' last row returned wins, and no rows gives 0. It uses the shared cmd and dr.
    ''' </summary>
    Public Function TotalNSSF(ByVal BasicPayment As Decimal, ByVal VoluntaryNSSF As Decimal) As Decimal
        Dim NSSFTotal As Decimal = 0
        SQLText = "NSSFRates"
        cmdString(SQLText)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@BasicPay", BasicPayment)
        cmd.Parameters.AddWithValue("@VoluntaryNSSF", VoluntaryNSSF)
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read
                NSSFTotal = dr.Item("TotalNSSF").ToString
            Loop
            Conn.Close()
        Else
            NSSFTotal = 0
        End If

        Return NSSFTotal
    End Function


    Public Function TotalNSSF(ByVal BasicPayment As Decimal, ByVal MandatoryPercentage As Decimal, ByVal MandatoryUpperLimt As Decimal, ByVal VoluntaryPercentage As Decimal, ByVal VoluntaryUpperLimit As Decimal) As Decimal
        Dim NSSFTotal As Decimal = 0


        Return NSSFTotal
    End Function

    ''' <summary>
    ''' Refreshes the in-active employee list without deleting anything and without a message.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        CheckEmployeePayslips(False, False)
    End Sub


    ''' <summary>
    ''' Same call and result rule as the two-argument TotalNSSF. Because it reassigns the shared cmd
    ''' and dr, callers that loop over a reader keep their own.
    ''' </summary>
    Public Function NSSFRates(ByVal BasicPayment As Decimal, ByVal VoluntaryNSSF As Decimal) As Decimal
        Dim TotalNSSF As Decimal = 0
        Dim MandatoryNSSF As Decimal = 0
        SQLText = "NSSFRates"
        cmdString(SQLText)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@BasicPay", BasicPayment)
        cmd.Parameters.AddWithValue("@VoluntaryNSSF", VoluntaryNSSF)
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read
                TotalNSSF = dr.Item("TotalNSSF").ToString
            Loop
            Conn.Close()
        Else
            TotalNSSF = 0
        End If

        Return TotalNSSF
    End Function

    ''' <summary>
    ''' Decimal version of the statutory pre-tax sum, so nothing is rounded to whole numbers. NHIF
    ''' rows use TotalNHIF, NSSF rows use CalculateEmployeeNSSF(BasicPayment, 1), and every other
    ''' row adds its stored amount, including a row named PAYE.
    ''' </summary>
    Public Function NewStatutoryDeductsPreTax(ByVal BasicPayment As Decimal, ByVal VoluntaryNSSF As Decimal) As Decimal
        Dim StatutoryDeductsPreTaxSUM As Decimal = 0
        Dim StatutoryDeductsPreTax As Decimal = 0

        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        SQLText = "SELECT CompanyDeductName, (CompanyDeductAmt) as DeductAmt FROM dbo.prp_CompanyDeducts WHERE dbo.prp_CompanyDeducts.IsStatutory = 1 AND IsPreTax=1"
        cmd.CommandText = SQLText
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    StatutoryDeductsPreTax = 0
                Else
                    If dr.Item("CompanyDeductName").ToString = "NHIF" Then
                        StatutoryDeductsPreTax = TotalNHIF(BasicPayment)
                    ElseIf dr.Item("CompanyDeductName").ToString = "NSSF" Then
                        StatutoryDeductsPreTax = CalculateEmployeeNSSF(BasicPayment, 1)
                    Else
                        StatutoryDeductsPreTax = dr.Item("DeductAmt").ToString
                    End If
                End If
                StatutoryDeductsPreTaxSUM = StatutoryDeductsPreTaxSUM + StatutoryDeductsPreTax
            Loop
            Conn.Close()
        Else
            StatutoryDeductsPreTaxSUM = StatutoryDeductsPreTaxSUM + StatutoryDeductsPreTax
        End If

        Return StatutoryDeductsPreTaxSUM
    End Function


    ''' <summary>
    ''' Non-pre-tax counterpart of NewStatutoryDeductsPreTax, with the same per-row substitution.
    ''' PayrollDetails adds the two to form the Statutory cell.
    ''' </summary>
    Public Function NewStatutoryDeductsNonPreTax(ByVal BasicPayment As Decimal, ByVal VoluntaryNSSF As Decimal) As Decimal
        Dim StatutoryDeductsPreTaxSUM As Decimal = 0
        Dim StatutoryDeductsPreTax As Decimal = 0

        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        SQLText = "SELECT CompanyDeductName, (CompanyDeductAmt) as DeductAmt FROM dbo.prp_CompanyDeducts WHERE dbo.prp_CompanyDeducts.IsStatutory = 1 AND IsPreTax=0"
        cmd.CommandText = SQLText
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    StatutoryDeductsPreTax = 0
                Else
                    If dr.Item("CompanyDeductName").ToString = "NHIF" Then
                        StatutoryDeductsPreTax = TotalNHIF(BasicPayment)
                    ElseIf dr.Item("CompanyDeductName").ToString = "NSSF" Then
                        StatutoryDeductsPreTax = CalculateEmployeeNSSF(BasicPayment, 1)
                    Else
                        StatutoryDeductsPreTax = dr.Item("DeductAmt").ToString
                    End If
                End If
                StatutoryDeductsPreTaxSUM = StatutoryDeductsPreTaxSUM + StatutoryDeductsPreTax
            Loop
            Conn.Close()
        Else
            StatutoryDeductsPreTaxSUM = 0
        End If

        Return StatutoryDeductsPreTaxSUM
    End Function

    ''' <summary>
    ''' Each committed edit recounts the ticked rows and recolours every row.
    ''' </summary>
    Private Sub DataGridView1_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        CheckRow(DataGridView1)
    End Sub

    ''' <summary>
    ''' Commits a checkbox edit as soon as it is made, so CellValueChanged, and with it CheckRow,
    ''' fires on the click rather than when the cell loses focus.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellDirtyStateChanged
        If DataGridView1.IsCurrentCellDirty Then
            DataGridView1.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        CheckRow(DataGridView1)
    End Sub
    ''' <summary>
    ''' Counts ticked rows into TotalEmpPaySlips and colours each row. Ticked rows with a payslip
    ''' are orange, unticked rows with one are green, and any row whose PayslipID is 0 is red. The
    ''' label then reads, for example, "3 out of 10 Records Selected".
    ''' </summary>
    Public Sub CheckRow(ByRef dgv As DataGridView)
        TotalEmpPaySlips = 0
        For Each Row As DataGridViewRow In dgv.Rows
            If Row.Cells("GeneratePay").Value = True Then
                TotalEmpPaySlips = TotalEmpPaySlips + 1
                If Row.Cells("PayslipID").Value > 0 Then
                    Row.DefaultCellStyle.ForeColor = Color.Orange
                Else
                    Row.DefaultCellStyle.ForeColor = Color.Red
                End If
            Else
                If Row.Cells("PayslipID").Value > 0 Then
                    Row.DefaultCellStyle.ForeColor = Color.Green
                Else
                    Row.DefaultCellStyle.ForeColor = Color.Red
                End If
            End If
        Next
        lblTotal.Text = TotalEmpPaySlips & " out of " & dgv.RowCount & " Records Selected"
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Every grid change is marshalled to the UI thread through Invoke,
    ''' which waits, so each row is finished before the pause and progress report.
    ''' </summary>
    Private Sub bwGenerate_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) _
       Handles bwGenerate.DoWork
        ' PrepareGenerateRun sets the bar's Maximum before any progress is reported.
        Me.Invoke(New MethodInvoker(AddressOf PrepareGenerateRun))
        Try
            RecNum = 0
            If chkCheckAll.Checked = 1 Then
                If SavePayslips = True Then
                End If
            End If
            ' Every row is visited, and only ticked rows are processed.
            For Each row As DataGridViewRow In DataGridView1.Rows
                RecNum = RecNum + 1
                'If the user clicked the CancelAsync button do not continue.. 
                If bwGenerate.CancellationPending Then
                    ' The row in progress has already completed, so cancelling leaves earlier rows
                    ' generated or saved. e.Cancel makes RunWorkerCompleted see a cancelled run.
                    e.Cancel = True
                    Exit For
                End If
                If row.Cells("GeneratePay").Value = True Then
                    If SavePayslips = False Then
                        Me.Invoke(New SetDataRow(AddressOf GenerateRowPaySlip), New Object() {row})
                        ' Half a second per ticked row: 100 ticked rows take at least 50 seconds.
                        System.Threading.Thread.Sleep(500)
                        bwGenerate.ReportProgress(RecNum, "Generated")
                    Else
                        Me.Invoke(New SetDataRow(AddressOf SaveRowPaySlip), New Object() {row})
                        System.Threading.Thread.Sleep(500)
                        bwGenerate.ReportProgress(RecNum, "Saved")
                    End If
                End If

            Next row
        Catch ex As Exception
            ' Exceptions inside the Try end here with a message box and are thrown again, so
            ' they reach e.Error and RunWorkerCompleted reports the error.
            MsgBox(ex.ToString)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread before the loop. It deletes stored payslips, deduction lines and
    ''' allowance lines of in-active employees for this period, then sizes the bar to the number of
    ''' ticked rows; 12 ticked rows give a Maximum of 12.
    ''' </summary>
    Private Sub PrepareGenerateRun()
        btnTaskCancel.Enabled = True
        Panel2.Enabled = False
        dgvEmpPayroll.Enabled = False
        CheckEmployeePayslips(True, False)
        pbGenerate.Maximum = TotalEmpPaySlips
    End Sub

    ''' <summary>
    ''' Matches SetDataRow so bwGenerate can Invoke it with a row; it then runs on the UI thread.
    ''' </summary>
    Private Sub GenerateRowPaySlip(ByVal row As DataGridViewRow)
        GeneratePaySlips(DataGridView1, row)
    End Sub

    Private Sub SaveRowPaySlip(ByVal row As DataGridViewRow)
        SaveEmployeePaySlipsMonthly(DataGridView1, row)
    End Sub

    ''' <summary>
    ''' The label reads, for example, "Generated 5%", where 5 is RecNum. Step becomes half of it:
    ''' CInt rounds 2.5 to the even 2.
    ''' </summary>
    Private Sub bwGenerate_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwGenerate.ProgressChanged
        lblProgress.Text = e.UserState.ToString & " " & e.ProgressPercentage.ToString & "%"
        pbGenerate.Step = CInt(e.ProgressPercentage / 2)
        ' Assigning a Value above Maximum throws ArgumentOutOfRangeException. With three ticked
        ' rows out of ten, a report of 8 sets the bar to 3.
        pbGenerate.Value = Math.Min(e.ProgressPercentage, pbGenerate.Maximum)
    End Sub

    ''' <summary>
    ''' Each outcome restores the text of whichever button started the run, then shared clean-up
    ''' re-enables the controls and formats the results.
    ''' </summary>
    Private Sub bwGenerate_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwGenerate.RunWorkerCompleted
        If e.Cancelled = True Then
            lblProgress.Text = "Canceled!"
            If SavePayslips = False Then
                btnGenerate.Text = "Preview"
            Else
                btnSave.Text = "Save"
            End If

        ElseIf e.Error IsNot Nothing Then
            lblProgress.Text = "Error: " & e.Error.Message
            If SavePayslips = False Then
                btnGenerate.Text = "Preview"
            Else
                btnSave.Text = "Save"
            End If
        Else
            lblProgress.Text = "Done!"
            If SavePayslips = False Then
                btnGenerate.Text = "Preview"
            Else
                btnSave.Text = "Save"
            End If
        End If

        ' Resetting here makes the next run a preview unless btnSave sets the flag again.
        SavePayslips = False
        btnSave.Enabled = True
        btnCancel.Enabled = True
        btnGenerate.Enabled = True
        ' Every cell from StartCol on is replaced by FormatNumber text with two decimals, for
        ' example 41720 becomes "41,720.00". Later code that reads these cells gets strings.
        For x As Integer = StartCol To DataGridView1.Columns.Count - 1
            DataGridView1.Columns(x).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridView1.Columns(x).ReadOnly = True
            For Each Row As DataGridViewRow In DataGridView1.Rows
                Row.Cells(DataGridView1.Columns(x).Name).Value = FormatNumber(Row.Cells(DataGridView1.Columns(x).Name).Value, 2)
            Next
        Next
        Panel1.Enabled = True
        Panel2.Enabled = True
        btnTaskCancel.Enabled = False
        dgvEmpPayroll.Enabled = True
        chkCheckAll.Enabled = True
        DataGridView1.Columns("PretaxDeduct").Visible = False
        ' Only e.Error is tested, so a cancelled run also shows the success message.
        If e.Error Is Nothing Then
            MsgBox("Process has Completed Successfully", MsgBoxStyle.Information, "Generate Payroll")
        End If
    End Sub

    ''' <summary>
    ''' Same toggle as btnGenerate_Click, with SavePayslips set to True so each ticked row is saved.
    ''' The panels are not disabled here; PrepareGenerateRun disables Panel2 once the worker starts.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If btnSave.Text = "Save" Then
            btnSave.Text = "Cancel"
            AcceptButton = btnSave
            btnGenerate.Enabled = False
            btnCancel.Enabled = False
            If DataGridView1.Rows.Count > 0 Then
                SavePayslips = True
                lblProgress.Visible = True
                pbGenerate.Visible = True
                pbGenerate.Value = 0
                ColToRemove(DataGridView1)
                LoadColumnNames(DataGridView1)
                If bwGenerate.IsBusy <> True Then

                    bwGenerate.RunWorkerAsync()

                End If
            End If
        Else
            If bwGenerate.WorkerSupportsCancellation Then
                bwGenerate.CancelAsync()
            End If
            AcceptButton = btnCancel
        End If

    End Sub

    Public Sub UpdatecPaySlip(ByVal PaySlipID As Integer)
    End Sub

    ''' <summary>
    ''' Saves the chosen pay date only when a period is loaded.
    ''' </summary>
    Private Sub btnSavePayroll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePayroll.Click
        If PayrollPeriodID > 0 Then
            UpdatePayrollDetails(PayrollPeriodID)
        End If
    End Sub
    ''' <summary>
    ''' Sets PeriodDate on the active prp_PayRollPeriod row whose PeriodNo equals the given id. On
    ''' success CPayDate takes the new date. The local SQLText keeps the shared one untouched, and
    ''' the connection is closed whether or not the update failed.
    ''' </summary>
    Public Sub UpdatePayrollDetails(ByVal cPayroll As Integer)
        Dim UpdateDetails As String = "UPDATE prp_PayRollPeriod SET PeriodDate=@PeriodDate WHERE PeriodNo=@cPayroll AND IsActive=1"
        Dim Updatecmd As SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim SQLText As String = ""
        Updatecmd = New SqlClient.SqlCommand(UpdateDetails, Conn)
        Updatecmd.CommandType = CommandType.Text
        Updatecmd.Parameters.AddWithValue("@cPayroll", cPayroll)
        Updatecmd.Parameters.AddWithValue("@PeriodDate", dtpPayrollDate.Value)
        Try
            Updatecmd.ExecuteNonQuery()
            CPayDate = dtpPayrollDate.Value
            MsgBox("Record updated successfully", MsgBoxStyle.Information, "Payroll Details")
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & vbCrLf)
        End Try
        Updatecmd.Connection.Close()
    End Sub
    Public Sub UpdatecPayRoll(ByVal PayRoll As Integer)
    End Sub
    ''' <summary>
    ''' Writes one deduction line per statutory company deduct, pre-tax or not, for the payslip.
    ''' NHIF and NSSF rows are computed from basic pay, a row named PAYE takes the tax passed in,
    ''' and the rest use the stored amount. Rows with an empty amount are still written, with 0.
    ''' </summary>
    Public Sub SaveEmpStatutoryDeducts(ByVal EmpPaySlip As Integer, ByVal BasicPayment As Decimal, ByVal VoluntaryNSSF As Decimal, ByVal PAYE As Decimal)
        Dim DeductAmount As Decimal = 0
        ' Local cmd and dr, because the deduction helpers called inside the loop open their own
        ' commands.
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        SQLText = "SELECT CompanyDeductsID, CompanyDeductName, (CompanyDeductAmt) as DeductAmt FROM dbo.prp_CompanyDeducts WHERE dbo.prp_CompanyDeducts.IsStatutory = 1"
        cmd.CommandText = SQLText
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        Try
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                Do While dr.Read
                    If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                        DeductAmount = 0
                    Else
                        If dr.Item("CompanyDeductName").ToString = "NHIF" Then
                            DeductAmount = TotalNHIF(BasicPayment)
                        ElseIf dr.Item("CompanyDeductName").ToString = "NSSF" Then
                            DeductAmount = CalculateEmployeeNSSF(BasicPayment, 1)
                        ElseIf dr.Item("CompanyDeductName").ToString = "PAYE" Then
                            DeductAmount = PAYE
                        Else
                            DeductAmount = dr.Item("DeductAmt").ToString
                        End If
                    End If
                    ' CompanyDeductsID arrives as text and is converted to the Integer parameter.
                    UpdatecPaySlipDeductions(EmpPaySlip, dr.Item("CompanyDeductsID").ToString, dr.Item("CompanyDeductName").ToString, DeductAmount, 0)
                Loop
                Conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies each of the employee's non-statutory monthly deductions, pre-tax or not, onto the
    ''' payslip as a line. Amounts pass through an Integer, so 1,234.50 is written as 1,234.
    ''' </summary>
    Public Sub SaveEmpNonStatutoryDeducts(ByVal EmpID As Integer, ByVal EmpPaySlip As Integer)
        Dim DeductAmount As Integer = 0
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        SQLText = "SELECT dbo.prp_Emp_MonthlyDeduct.CompanyDeductID, dbo.prp_CompanyDeducts.CompanyDeductName, dbo.prp_Emp_MonthlyDeduct.DeductAmt AS DeductAmt FROM dbo.prp_Emp_MonthlyDeduct INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.prp_Emp_MonthlyDeduct.CompanyDeductID WHERE IsStatutory = 0 AND EmpID = @EmpNo"
        cmd.CommandText = SQLText
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@EmpNo", EmpID)
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    DeductAmount = 0
                Else
                    DeductAmount = dr.Item("DeductAmt").ToString
                End If
                UpdatecPaySlipDeductions(EmpPaySlip, dr.Item("CompanyDeductID").ToString, dr.Item("CompanyDeductName").ToString, DeductAmount, 0)
            Loop
            Conn.Close()
        End If
    End Sub


    ''' <summary>
    ''' Writes one line through the UpdatePayslipDeductions procedure. A failure shows a message and
    ''' returns normally, so the caller's loop goes on with the next line.
    ''' </summary>
    Public Sub UpdatecPaySlipDeductions(ByVal PaySlipID As Integer, ByVal DeductID As Integer, ByVal DeductInfo As String, ByVal DeductAmt As Decimal, ByVal VoluntaryAmt As Decimal)
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        cmd.CommandText = "UpdatePayslipDeductions"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@PaySlipID", PaySlipID)
        cmd.Parameters.AddWithValue("@CompanyDeductID", DeductID)
        cmd.Parameters.AddWithValue("@DeductType", DeductionType)
        cmd.Parameters.AddWithValue("@DeductInfo", DeductInfo)
        cmd.Parameters.AddWithValue("@DeductAmt", DeductAmt)
        cmd.Parameters.AddWithValue("@VoluntaryAmt", VoluntaryAmt)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "System Error")
        End Try
        Conn.Close()
    End Sub


    ''' <summary>
    ''' Converts TextBox1's text implicitly to a Decimal; text that is not a number throws.
    ''' </summary>
    Private Sub btnTestPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestPrint.Click
        MsgBox(CalculateEmployeeNSSF(TextBox1.Text, 1))
    End Sub
    ''' <summary>
    ''' Draws cells 3 and 4 of the given selected row, which bwLoad fills with employee number and
    ''' name. Each is centred horizontally at 25 and 50 pixels below nY.
    ''' </summary>
    Public Sub PrintIt(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal nRow As Integer, ByVal nY As Integer)
        Dim str, str1 As String

        str = DataGridView1.SelectedRows(nRow).Cells(3).Value
        str1 = DataGridView1.SelectedRows(nRow).Cells(4).Value

        ' Centring takes half the page width minus half the measured text width: a 200-pixel
        ' string on an 850-pixel page starts at 325.
        e.Graphics.DrawString(str, New System.Drawing.Font("Tahoma", 11), Brushes.Black, e.PageBounds.Width / 2 - e.Graphics.MeasureString(str, New Font("Tahoma", 11)).Width / 2, 25 + nY)
        e.Graphics.DrawString(str1, New System.Drawing.Font("Tahoma", 11), Brushes.Black, e.PageBounds.Width / 2 - e.Graphics.MeasureString(str1, New Font("Tahoma", 11)).Width / 2, 50 + nY)
    End Sub
    ''' <summary>
    ''' Draws a fixed 200 by 50 box at (150, 150) and writes the text inside it.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim text As String = "Sample Text"
        Dim font As Font = New Font("Arial", 16)
        Dim brush As SolidBrush = New SolidBrush(Color.Black)
        Dim x As Single = 150
        Dim y As Single = 150
        Dim width As Single = 200
        Dim height As Single = 50
        Dim rect As RectangleF = New RectangleF(x, y, width, height)
        Dim rectPen As Pen = New Pen(Color.Black)

        e.Graphics.DrawRectangle(rectPen, x, y, width, height)

        Dim format As New StringFormat()
        ' Only horizontal alignment is set, so the text sits at the top of the box.
        format.Alignment = StringAlignment.Center


        e.Graphics.DrawString(text, font, brush, rect, format)

    End Sub
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub


    ''' <summary>
    ''' Setting each cell fires CellValueChanged, so CheckRow recounts the whole grid once per row:
    ''' 200 rows cause 200 full recounts.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckAll.CheckedChanged
        If chkCheckAll.Checked Then
            CheckAll(True)
        Else
            CheckAll(False)
        End If
    End Sub

    Public Sub CheckAll(ByVal RowStatus As Boolean)
        For Each Row As DataGridViewRow In DataGridView1.Rows
            Row.Cells("GeneratePay").Value = RowStatus
        Next
    End Sub

    ''' <summary>
    ''' Same calculation as PayrollDetails, except the non-statutory totals. Each combines a
    ''' company-wide recurring sum from prp_CompanyDeducts with the employee's non-recurring monthly
    ''' amounts.
    ''' </summary>
    Public Sub PayrollDetailsNew(ByVal dgv As DataGridView, ByVal row As DataGridViewRow)
        Dim EMpNo As Integer = row.Cells("IDs").Value
        Dim BasicPayment As Decimal = row.Cells("BasicPays").Value
        Dim OtherIncome As Decimal = row.Cells("OtherIncomes").Value
        Dim NewIncome As Decimal = BasicPayment + OtherIncome
        Dim VoluntaryNSSF As Decimal = 0

        '------------------------------------------------------------------------New Tables
        Dim NonStatutoryPreTaxDeduction As Decimal = 0
        Dim NonStatutoryNonPreTaxDeduction As Decimal = 0

        ' Recurring pre-tax amounts are the same for every employee; only the non-recurring part
        ' depends on EMpNo.
        NonStatutoryPreTaxDeduction = TotalNonStatutoryDeductsPreTaxNewRecurring(EMpNo) + TotalNonStatutoryDeductsPreTaxNewNonRecurring(EMpNo)
        NonStatutoryNonPreTaxDeduction = TotalNonStatutoryDeductsNonPreTaxNewRecurring(EMpNo) + TotalNonStatutoryDeductsNonPreTaxNewNonRecurring2(EMpNo)

        '--------------------------------------------------------------------------------------

        Dim StatutoryPreTaxDeduction As Decimal = NewStatutoryDeductsPreTax(BasicPayment, 0)
        Dim StatutoryNonPreTaxDeduction As Decimal = NewStatutoryDeductsNonPreTax(BasicPayment, 0)

        Dim TotalPreTaxDeductions As Decimal = StatutoryPreTaxDeduction + NonStatutoryPreTaxDeduction
        Dim TotalNonPreTaxDeductions As Decimal = StatutoryNonPreTaxDeduction + NonStatutoryNonPreTaxDeduction
        Dim TotalDeductions As Decimal = StatutoryPreTaxDeduction + StatutoryNonPreTaxDeduction
        Dim NonStatutoryDeduction As Decimal = NonStatutoryPreTaxDeduction + NonStatutoryNonPreTaxDeduction

        Dim TotalDeductsTaxable As Decimal = 0
        Dim Taxable As Decimal = 0
        Dim PayeTax As Decimal = 0
        If TotalPreTaxDeductions > UpperLimitPension Then
            TotalPreTaxDeductions = UpperLimitPension
        End If
        Taxable = BasicPayment - TotalPreTaxDeductions

        PayeTax = FormatNumber(CalculatePAYE(Taxable, PersonalRelief), 2)

        TotalDeductsTaxable = (TotalPreTaxDeductions + TotalNonPreTaxDeductions) + PayeTax

        row.Cells("TotalEarnings").Value = BasicPayment + OtherIncome
        row.Cells("Statutory").Value = TotalDeductions
        row.Cells("Statutory").ToolTipText = "Total Pretax = " & StatutoryPreTaxDeduction & vbCrLf & "Total Non-Pretax = " & StatutoryNonPreTaxDeduction
        row.Cells("Non_Statutory").Value = NonStatutoryDeduction
        row.Cells("Non_Statutory").ToolTipText = "Total Pretax = " & NonStatutoryPreTaxDeduction & vbCrLf & "Total Non-Pretax = " & NonStatutoryNonPreTaxDeduction
        row.Cells("TaxablePay").Value = Taxable
        row.Cells("PAYE").Value = PayeTax
        row.Cells("T_Deduct").Value = TotalDeductsTaxable
        row.Cells("PretaxDeduct").Value = NonStatutoryPreTaxDeduction + StatutoryPreTaxDeduction
        row.Cells("NetPay").Value = (BasicPayment + OtherIncome) - TotalDeductsTaxable
        row.Cells("NetPay").ToolTipText = "Net Pay" & vbCrLf & (BasicPayment + OtherIncome) - TotalDeductsTaxable
        If dgv.Columns.Contains("NSSF") Then
            row.Cells("NSSF").Value = CalculateEmployeeNSSF(BasicPayment, 1)
        End If
        For x As Integer = StartCol To dgv.Columns.Count - 1
            dgv.Columns(x).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv.Columns(x).ReadOnly = True
        Next
    End Sub

    ''' <summary>
    ''' Calculates like SavePayrollDetails, using the employee's monthly non-statutory sums for the
    ''' figures. The lines it writes are different: statutory, every recurring company deduct, then
    ''' the employee's non-recurring rows. TotalEarnings holds basic pay only.
    ''' </summary>
    Public Sub SavePayrollDetailsNew(ByVal dgv As DataGridView, ByVal row As DataGridViewRow)
        Dim RecordID As Integer = 0
        Dim EMpNo As Integer = row.Cells("IDs").Value
        Dim BasicPayment As Decimal = row.Cells("BasicPays").Value
        Dim OtherIncome As Decimal = row.Cells("OtherIncomes").Value
        Dim VoluntaryNSSF As Decimal = 0


        Dim NonStatutoryPreTaxDeduction As Decimal = TotalNonStatutoryDeductsPreTax(EMpNo)
        Dim NonStatutoryNonPreTaxDeduction As Decimal = TotalNonStatutoryDeductsNonPreTax(EMpNo)

        Dim StatutoryPreTaxDeduction As Decimal = NewStatutoryDeductsPreTax(BasicPayment, 0)
        Dim StatutoryNonPreTaxDeduction As Decimal = NewStatutoryDeductsNonPreTax(BasicPayment, 0)

        '---------------------------------------Calculate Totals------------------------------------------------------------------
        Dim NewBasicPayment As Decimal = BasicPayment
        Dim TotalPreTaxDeductions As Decimal = StatutoryPreTaxDeduction + NonStatutoryPreTaxDeduction
        Dim TotalNonPreTaxDeductions As Decimal = StatutoryNonPreTaxDeduction + NonStatutoryNonPreTaxDeduction
        Dim TotalDeductions As Decimal = StatutoryPreTaxDeduction + StatutoryNonPreTaxDeduction
        Dim NonStatutoryDeduction As Decimal = NonStatutoryPreTaxDeduction + NonStatutoryNonPreTaxDeduction
        Dim TotalDeductsTaxable As Decimal = 0
        Dim Taxable As Decimal = 0
        Dim PayeTax As Decimal = 0
        If TotalPreTaxDeductions > UpperLimitPension Then
            TotalPreTaxDeductions = UpperLimitPension
        End If
        Taxable = BasicPayment - TotalPreTaxDeductions
        PayeTax = FormatNumber(CalculatePAYE(Taxable, PersonalRelief), 2)

        TotalDeductsTaxable = (TotalPreTaxDeductions + TotalNonPreTaxDeductions) + PayeTax
        '---------------------------------------------------------------------------------------------------------------
        row.Cells("TotalEarnings").Value = BasicPayment
        row.Cells("Statutory").Value = TotalDeductions
        row.Cells("Statutory").ToolTipText = "Total Pretax = " & StatutoryPreTaxDeduction & vbCrLf & "Total Non-Pretax = " & StatutoryNonPreTaxDeduction
        row.Cells("Non_Statutory").Value = NonStatutoryDeduction
        row.Cells("Non_Statutory").ToolTipText = "Total Pretax = " & NonStatutoryPreTaxDeduction & vbCrLf & "Total Non-Pretax = " & NonStatutoryNonPreTaxDeduction
        row.Cells("TaxablePay").Value = Taxable
        row.Cells("PAYE").Value = PayeTax
        row.Cells("T_Deduct").Value = TotalDeductsTaxable
        row.Cells("PretaxDeduct").Value = NonStatutoryPreTaxDeduction + StatutoryPreTaxDeduction
        row.Cells("NetPay").Value = FormatNumber(((BasicPayment + OtherIncome) - TotalDeductsTaxable), 2)
        ' This tooltip leaves out other income, while the NetPay cell above includes it.
        row.Cells("NetPay").ToolTipText = "Net Pay" & vbCrLf & (BasicPayment - TotalDeductsTaxable)
        row.Cells("NSSF").Value = CalculateEmployeeNSSF(BasicPayment, 1)

        Dim PayrollCommand As New SqlClient.SqlCommand
        Dim PayrollDR As SqlClient.SqlDataReader = Nothing

        PayrollCommand.CommandText = "SaveEmpPayslips"

        PayrollCommand.CommandType = CommandType.StoredProcedure
        PayrollCommand.Connection = Conn()
        PayrollCommand.Parameters.AddWithValue("@PaySlipID", row.Cells("PayslipID").Value)
        PayrollCommand.Parameters.AddWithValue("@PayrollID", PayrollPeriodID)
        PayrollCommand.Parameters.AddWithValue("@EMPNO", row.Cells("IDs").Value)
        PayrollCommand.Parameters.AddWithValue("@PayMonth", 0)
        PayrollCommand.Parameters.AddWithValue("@PayYear", 0)
        PayrollCommand.Parameters.AddWithValue("@PayDate", dtpPayrollDate.Value)
        PayrollCommand.Parameters.AddWithValue("@PayFreq", 1)
        PayrollCommand.Parameters.AddWithValue("@PayMode", GetEmpPayMode(row.Cells("IDs").Value))
        PayrollCommand.Parameters.AddWithValue("@BranchID", 1)
        PayrollCommand.Parameters.AddWithValue("@AccountNo", "")
        PayrollCommand.Parameters.AddWithValue("@BasicPay", CDbl(BasicPayment))
        PayrollCommand.Parameters.AddWithValue("@OtherIncome", CDbl(row.Cells("OtherIncomes").Value))
        PayrollCommand.Parameters.AddWithValue("@Pension", CDbl(TotalPreTaxDeductions))
        PayrollCommand.Parameters.AddWithValue("@PersonalRelief", CDbl(PersonalRelief))
        PayrollCommand.Parameters.AddWithValue("@TaxablePay", CDbl(Taxable))
        PayrollCommand.Parameters.AddWithValue("@PAYE", CDbl(PayeTax))
        PayrollCommand.Parameters.AddWithValue("@OverTime", CDbl(OtherIncome))
        PayrollCommand.Parameters.AddWithValue("@IsClosed", 0)
        PayrollCommand.Parameters.AddWithValue("@EmployerContributionsPension", CalculateEmployerNSSF(BasicPayment, 2))
        Try
            PayrollDR = PayrollCommand.ExecuteReader
            While PayrollDR.Read
                RecordID = PayrollDR.Item(0).ToString
                row.Cells("PayslipID").Value = RecordID
            End While
            If RecordID > 0 Then
                SaveEmpStatutoryDeducts(RecordID, BasicPayment, 0, PayeTax)
                ' Recurring lines come from prp_CompanyDeducts for every payslip, and
                ' non-recurring lines come from this employee's monthly rows.
                SaveEmpNonStatutoryDeductsRecurring(row.Cells("IDs").Value, RecordID)
                SaveEmpNonStatutoryDeductsNonRecurring(row.Cells("IDs").Value, RecordID)
            End If
            row.Cells("GeneratePay").Value = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub SaveEmpNonStatutoryDeductsRecurring(ByVal EmpID As Integer, ByVal EmpPaySlip As Integer)
        Dim DeductAmount As Integer = 0
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        SQLText = "SELECT dbo.prp_Emp_MonthlyDeduct.CompanyDeductID, dbo.prp_CompanyDeducts.CompanyDeductName, dbo.prp_Emp_MonthlyDeduct.DeductAmt AS DeductAmt FROM dbo.prp_Emp_MonthlyDeduct INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.prp_Emp_MonthlyDeduct.CompanyDeductID WHERE IsStatutory = 0 AND EmpID = @EmpNo"
        SQLText = "SELECT CompanyDeductsID, dbo.prp_CompanyDeducts.CompanyDeductName, (CompanyDeductAmt) AS DeductAmt FROM dbo.prp_CompanyDeducts WHERE IsStatutory = 0 AND IsRecurring=1"
        cmd.CommandText = SQLText
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@EmpNo", EmpID)
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    DeductAmount = 0
                Else
                    DeductAmount = dr.Item("DeductAmt").ToString
                End If
                UpdatecPaySlipDeductions(EmpPaySlip, dr.Item("CompanyDeductsID").ToString, dr.Item("CompanyDeductName").ToString, DeductAmount, 0)
            Loop
            Conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Writes a line for each of the employee's non-recurring non-statutory monthly deductions,
    ''' rounded through an Integer.
    ''' </summary>
    Public Sub SaveEmpNonStatutoryDeductsNonRecurring(ByVal EmpID As Integer, ByVal EmpPaySlip As Integer)
        Dim DeductAmount As Integer = 0
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        SQLText = "SELECT dbo.prp_Emp_MonthlyDeduct.CompanyDeductID, dbo.prp_CompanyDeducts.CompanyDeductName, dbo.prp_Emp_MonthlyDeduct.DeductAmt AS DeductAmt FROM dbo.prp_Emp_MonthlyDeduct INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.prp_Emp_MonthlyDeduct.CompanyDeductID WHERE IsStatutory = 0 AND EmpID = @EmpNo AND IsRecurring=0"
        cmd.CommandText = SQLText
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@EmpNo", EmpID)
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    DeductAmount = 0
                Else
                    DeductAmount = dr.Item("DeductAmt").ToString
                End If
                UpdatecPaySlipDeductions(EmpPaySlip, dr.Item("CompanyDeductID").ToString, dr.Item("CompanyDeductName").ToString, DeductAmount, 0)
            Loop
            Conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Exports dgvEmpPayroll as comma-separated text. Values are not quoted, so a name such as
    ''' "Doe, Jane" becomes two fields.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim headers As String() = dgvEmpPayroll.Columns.Cast(Of DataGridViewColumn).Select(Function(header) header.HeaderText).ToArray
        Dim lineStream As IEnumerable(Of String()) = dgvEmpPayroll.Rows.Cast(Of DataGridViewRow).Where(Function(row) Not row.IsNewRow).Select(Function(row) Array.ConvertAll(row.Cells.Cast(Of DataGridViewCell).ToArray, Function(c) If(c.Value IsNot Nothing, c.Value.ToString, "")))
        ' A relative path: the file lands in the current working directory and replaces any
        ' earlier export.
        Using writer = New StreamWriter("csv.txt")
            writer.WriteLine(String.Join(",", headers))
            For Each line As String() In lineStream

                writer.WriteLine(String.Join(",", line))
            Next
        End Using
        ' Opens the file with whatever the system associates with .txt.
        Process.Start("csv.txt")
    End Sub


    ''' <summary>
    ''' Writes the column headers of dt, each wrapped in Qualifier, then one line per row of
    ''' dgvEmpPayroll starting at its third cell. With a qualifier of " a header reads "Net Pay".
    ''' </summary>
    Private Sub DataGridToCSV(ByRef dt As DataGridView, ByVal Qualifier As String)

        Dim FilePath As String = "A temp Directory"
        ' CreateDirectory does nothing when the folder already exists, and the relative path lands
        ' under the working directory.
        Directory.CreateDirectory(FilePath)
        Dim FileName As String = "test.csv"

        ' CreateText overwrites any earlier test.csv.
        Dim sw As StreamWriter = System.IO.File.CreateText(FilePath & "\" & FileName)


        Dim sb As New StringBuilder
        Dim x As Integer = 1
        Dim sbCol As New StringBuilder

        For Each col As DataGridViewColumn In dt.Columns
            If x = 1 Then
                sbCol.Append(Qualifier & col.HeaderText.ToString & Qualifier)
            Else
                sbCol.Append("," & Qualifier & col.HeaderText.ToString & Qualifier)
            End If
            x = x + 1
        Next

        sw.WriteLine(sbCol.ToString)
        sw.Flush()

        Dim sbfirstCol As StringBuilder
        Dim firstCol As String
        For rowCount As Integer = 0 To dt.Rows.Count - 1
            sbfirstCol = New StringBuilder
            firstCol = ""
            For cols As Integer = 2 To dt.Columns.Count - 1
                If cols = 2 Then
                    firstCol = firstCol & (Qualifier & dgvEmpPayroll.Rows.Item(rowCount).Cells(cols).Value.ToString & Qualifier)
                Else
                    firstCol = firstCol & "," & Qualifier & dgvEmpPayroll.Rows.Item(rowCount).Cells(cols).Value.ToString & Qualifier
                End If
            Next
            sw.WriteLine(firstCol)
            sw.Flush()
        Next
        sw.Close()
        sw = Nothing

        System.Diagnostics.Process.Start(FilePath & "\" & FileName)
        System.GC.Collect()
    End Sub

    Private Sub btnResetDeductions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetDeductions.Click
        If MsgBox("Are you sure you want to Reset Employee Deductions?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ResetDeductions(DataGridView1, True)
        End If
    End Sub

    Private Sub btnGeneratePay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGeneratePay.Click
        GenerateEmployeesPay()
    End Sub
    ''' <summary>
    ''' Synchronous preview on the UI thread without the worker. It handles ticked rows whose first
    ''' cell is not empty and whose IDs value is positive, then formats the computed columns as
    ''' RunWorkerCompleted does.
    ''' </summary>
    Public Sub GenerateEmployeesPay()
        If DataGridView1.RowCount > 0 Then
            ColToRemove(DataGridView1)
            LoadColumnNames(DataGridView1)

            For Each row As DataGridViewRow In DataGridView1.Rows
                ' CStr of an empty cell gives "", so rows whose PayslipID cell was never set are
                ' skipped; the "0" of a row without a payslip passes.
                If row.Cells("GeneratePay").Value = True And Not CStr(row.Cells(0).Value) = "" Then
                    Dim EmpNo As Integer = row.Cells("IDs").Value
                    Dim BasicPay As Decimal = row.Cells("BasicPays").Value
                    Dim OtherIncomes As Decimal = row.Cells("OtherIncomes").Value
                    Dim TotalEarnings As Decimal = BasicPay + OtherIncomes
                    If EmpNo > 0 Then
                        GeneratePaySlips(DataGridView1, row)
                    End If
                End If
            Next
            For x As Integer = StartCol To DataGridView1.Columns.Count - 1
                DataGridView1.Columns(x).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DataGridView1.Columns(x).ReadOnly = True
                For Each Row As DataGridViewRow In DataGridView1.Rows
                    Row.Cells(DataGridView1.Columns(x).Name).Value = FormatNumber(Row.Cells(DataGridView1.Columns(x).Name).Value, 2)
                Next
            Next
            ' The message title reads "Reset Deductions" even though this routine generates pay.
            MsgBox("Completed Successfully", MsgBoxStyle.Information, "Reset Deductions")
        End If
    End Sub

    ''' <summary>
    ''' Needs at least one selected row to start, but processes every ticked row: one selected row
    ''' and five ticked rows give five employees. Rebuilding the computed columns first empties any
    ''' previewed figures.
    ''' </summary>
    Public Sub ResetDeductions(ByRef dgvPay As DataGridView, ByVal ClearDeductions As Boolean)
        If dgvPay.SelectedRows.Count > 0 Then
            ColToRemove(dgvPay)
            LoadColumnNames(dgvPay)

            If ClearDeductions = True Then
            End If

            For Each row As DataGridViewRow In dgvPay.Rows
                If row.Cells("GeneratePay").Value = True And Not CStr(row.Cells(0).Value) = "" Then
                    Dim EmpNo As Integer = row.Cells("IDs").Value
                    Dim BasicPay As Decimal = row.Cells("BasicPays").Value
                    Dim OtherIncomes As Decimal = row.Cells("OtherIncomes").Value
                    Dim TotalEarnings As Decimal = BasicPay + OtherIncomes
                    If ClearDeductions = True Then
                        ' Deletion comes before the loads below, so the employee's monthly
                        ' deductions afterwards hold only what those loads write.
                        Call DELETESELECTEDDETAILS("prp_Emp_MonthlyDeduct", "EmpID", EmpNo)
                    End If
                    If EmpNo > 0 Then

                        ' The five loads run in this order for each employee, all through
                        ' frmNewDeductions.dgvDeductions.
                        LoadAllDeductionsLatest(frmNewDeductions.dgvDeductions, EmpNo, BasicPay, 1, 0)
                        LoadAllDeductionsLatest(frmNewDeductions.dgvDeductions, EmpNo, BasicPay, 0, 0)
                        LoadAllDeductionsOnDemand(frmNewDeductions.dgvDeductions, EmpNo, BasicPay, 0, 1)
                        LoadAllEmployeeDefinedDeductions(frmNewDeductions.dgvDeductions, EmpNo, BasicPay, 0, 0)
                        LoadAllDeductionsLoans(frmNewDeductions.dgvDeductions, EmpNo, BasicPay, 0, 1)
                    End If
                End If
            Next

            MsgBox("Completed Successfully", MsgBoxStyle.Information, "Reset Deductions")
        End If
    End Sub

    ''' <summary>
    ''' Same pass as Reset, but existing monthly deductions are kept.
    ''' </summary>
    Private Sub btnCheckDeductions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckDeductions.Click
        If MsgBox("Are you sure you want to Check New Employee Deductions?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ResetDeductions(DataGridView1, False)
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread before loading. It refreshes the in-active list without deleting
    ''' payslips.
    ''' </summary>
    Private Sub PrepareLoadRun()
        Panel1.Enabled = False
        dgvEmpPayroll.Enabled = False
        CheckEmployeePayslips(False, False)
    End Sub

    ''' <summary>
    ''' Reads active employees, newest Id first, and builds one row per employee outside the grid.
    ''' Other income already includes GetEmployeePayAllowance. A payslip stored for the period
    ''' supplies the row values and leaves it unticked. Without one, the row is ticked with
    ''' PayslipID 0, so a run processes only unpaid employees unless more are ticked.
    ''' </summary>
    Private Sub bwLoad_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        Me.Invoke(New MethodInvoker(AddressOf PrepareLoadRun))
        Dim Row As DataGridViewRow = Nothing
        Dim iTotal As Integer = 0
        ' Threshold to reduce stress on the update function
        Dim iThreshold As Integer = 100
        Dim iProgress As Integer = 0
        Dim iCounter As Integer = 0

        Dim sqlcmd As New SqlClient.SqlCommand
        Dim sqldr As SqlClient.SqlDataReader = Nothing
        SQLText = "SELECT Id, EmployeeNo, dbo.ProperCase(FirstName+' '+MiddleName+' '+LastName) as Names,BasicPay,Status, (OtherIncome+(dbo.GetEmployeePayAllowance(Id))) AS OtherIncome  FROM [prp_employees] WHERE Status = 1 order by Id desc"

        sqlcmd.CommandText = SQLText
        sqlcmd.CommandType = CommandType.Text
        sqlcmd.Connection = Conn()
        sqldr = sqlcmd.ExecuteReader
        If sqldr.HasRows Then
            iTotal = sqldr.RecordsAffected
            Do While sqldr.Read

                iCounter += 1
                'If the user clicked the CancelAsync button do not continue.. 
                If Not bwLoad.CancellationPending Then

                    Dim spSQLText As String
                    Dim payrollSQLcmd As New SqlClient.SqlCommand
                    Dim payrollSQLDR As SqlClient.SqlDataReader = Nothing
                    ' Looks up this employee's payslip for PayrollPeriodID through its own
                    ' command, while sqldr is still open.
                    spSQLText = "GetSingleEmpPayslip"

                    payrollSQLcmd.CommandText = spSQLText
                    payrollSQLcmd.CommandType = CommandType.StoredProcedure
                    payrollSQLcmd.Connection = Conn()
                    payrollSQLcmd.Parameters.AddWithValue("@PayrollID", PayrollPeriodID)
                    payrollSQLcmd.Parameters.AddWithValue("@EmpNos", sqldr.Item("Id").ToString)
                    Row = New DataGridViewRow()
                    ' CreateCells gives the row DataGridView1's column layout, so indexes 0 to 6
                    ' match PayslipID, IDs, GeneratePay, EmpNos, Namess, BasicPays and
                    ' OtherIncomes.
                    Row.CreateCells(DataGridView1)
                    Try
                        payrollSQLDR = payrollSQLcmd.ExecuteReader
                        If payrollSQLDR.HasRows = True Then
                            Do While payrollSQLDR.Read
                                Row.Cells(0).Value = payrollSQLDR.Item("PaySlipsID").ToString
                                Row.Cells(1).Value = payrollSQLDR.Item("EMPNO").ToString
                                Row.Cells(2).Value = False
                                Row.Cells(3).Value = payrollSQLDR.Item("EmployeeNo").ToString
                                Row.Cells(4).Value = payrollSQLDR.Item("Names").ToString
                                Row.Cells(5).Value = payrollSQLDR.Item("BasicPay").ToString
                                ' For an existing payslip, other income is recomputed as the
                                ' allowance total plus the OtherIncome stored with the payslip.
                                Row.Cells(6).Value = CDbl(GetEmployeeAllowanceTotal(payrollSQLDR.Item("EMPNO").ToString)) + CDbl(payrollSQLDR.Item("OtherIncome").ToString)
                            Loop
                        Else
                            If CDbl(sqldr.Item("Status").ToString) = 1 Then
                                Row.Cells(0).Value = 0
                                Row.Cells(1).Value = sqldr.Item("Id").ToString
                                Row.Cells(2).Value = True
                                Row.Cells(3).Value = sqldr.Item("EmployeeNo").ToString
                                Row.Cells(4).Value = sqldr.Item("Names").ToString
                                Row.Cells(5).Value = sqldr.Item("BasicPay").ToString
                                ' The query's OtherIncome already holds the allowances.
                                Row.Cells(6).Value = CDbl(sqldr.Item("OtherIncome").ToString)
                            Else
                            End If
                        End If

                    Catch ex As Exception
                        ' After an error the row is still added with whatever cells were already
                        ' set.
                        MsgBox(ex.ToString, MsgBoxStyle.Critical, "System Error")
                    End Try
                    Conn.Close()
                    ' Hands the row to the UI thread and waits until it is in the grid.
                    AddDataRow(Row)
                    System.Threading.Thread.Sleep(1)
                Else
                    If bwLoad.CancellationPending Then
                        e.Cancel = True
                        Exit Do
                    End If
                End If
                iProgress = (iCounter / iTotal) * 100
                If iProgress < iThreshold Then
                    ' The value passed on is iCounter, the number of employees read so far;
                    ' bwLoad_ProgressChanged clamps it to the bar's Maximum.
                    bwLoad.ReportProgress(iCounter, DataGridView1)
                End If

            Loop
            Conn.Close()
        End If
    End Sub

    Private Sub bwLoad_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwLoad.ProgressChanged
        pbGenerate.Value = Math.Min(e.ProgressPercentage, pbGenerate.Maximum)
    End Sub

    Private Sub bwLoad_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        ' The bar is filled to its Maximum, which a Preview or Save run sets to the number of ticked
        ' rows: a Value above it throws, and the rest of this handler would not run.
        If pbGenerate.Value < pbGenerate.Maximum Then
            pbGenerate.Value = pbGenerate.Maximum
        End If
        ' Scrolls to, selects and focuses the last row, which is the lowest Id because the load
        ' reads newest first.
        If DataGridView1.RowCount > 0 Then
            DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
            DataGridView1.Rows(DataGridView1.RowCount - 1).Selected = True
            ' This runs while PayslipID is still visible: the grid refuses an invisible cell as
            ' CurrentCell, and the column is hidden only below.
            DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(0)
        End If
        ' Undoes the white text and visibility that LoadList set for the load.
        DataGridView1.Columns("PayslipID").DefaultCellStyle.ForeColor = Color.Black
        DataGridView1.Columns("IDs").DefaultCellStyle.ForeColor = Color.Black
        DataGridView1.Columns("PayslipID").Visible = False
        DataGridView1.Columns("IDs").Visible = False
        Panel1.Enabled = True
        Panel2.Enabled = True
        dgvEmpPayroll.Enabled = True
    End Sub

    ''' <summary>
    ''' Signature shared by AddDataRow, GenerateRowPaySlip and SaveRowPaySlip, so each can be
    ''' Invoked with one row.
    ''' </summary>
    Public Delegate Sub SetDataRow(DataRow As DataGridViewRow)

    Private Sub AddDataRow(DataRow As DataGridViewRow)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If DataGridView1.InvokeRequired Then
            Dim d As New SetDataRow(AddressOf AddDataRow)
            ' Invoke blocks the worker until the row is added, so rows keep the order the query
            ' returned.
            Me.Invoke(d, New Object() {DataRow})
        Else
            DataGridView1.Rows.Add(DataRow)
        End If
    End Sub


    ''' <summary>
    ''' Prepares DataGridView1 and starts bwLoad. Calling it while bwLoad is still running makes
    ''' RunWorkerAsync throw. The panels stay disabled until bwLoad_RunWorkerCompleted.
    ''' </summary>
    Public Sub LoadList()
        Panel1.Enabled = False
        Panel2.Enabled = False
        ' Clearing the current cell first means no cell is current while the rows are cleared and
        ' refilled.
        Me.DataGridView1.CurrentCell = Nothing
        ' The two key columns are shown during the load and hidden again in
        ' bwLoad_RunWorkerCompleted.
        DataGridView1.Columns("PayslipID").Visible = True
        DataGridView1.Columns("IDs").Visible = True
        ' As narrow as a column may be: .NET clips a width of 0 to MinimumWidth, Mono refuses it.
        DataGridView1.Columns("PayslipID").Width = DataGridView1.Columns("PayslipID").MinimumWidth
        DataGridView1.Columns("IDs").Width = DataGridView1.Columns("IDs").MinimumWidth
        DataGridView1.Columns("PayslipID").DefaultCellStyle.ForeColor = Color.White
        DataGridView1.Columns("IDs").DefaultCellStyle.ForeColor = Color.White
        DataGridView1.Rows.Clear()
        bwLoad.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Synchronous load into the given grid, row by row, on the calling thread. When DebugMode is
    ''' set it reads only ten employees. Other income comes from the employee or payslip column
    ''' without allowances, and new employees are ticked as in bwLoad.
    ''' </summary>
    Public Sub LoadEmployeesTest(ByVal dgv As DataGridView)
        dgv.Rows.Clear()

        If DebugMode = True Then
            SQLText = "SELECT top 10 Id, EmployeeNo, dbo.ProperCase(MiddleName+' '+FirstName+' '+LastName) as Names,BasicPay,Status, OtherIncome  FROM [prp_employees] WHERE Status = 1 order by Id desc"
        Else
            SQLText = "SELECT Id, EmployeeNo, dbo.ProperCase(MiddleName+' '+FirstName+' '+LastName) as Names,BasicPay,Status, OtherIncome  FROM [prp_employees] WHERE Status = 1 order by Id desc"
        End If

        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        dr = cmd.ExecuteReader
        If dr.HasRows = True Then
            Do While dr.Read
                ' The row is added before the payslip lookup, so a failed lookup leaves a blank
                ' row in the grid.
                Dim Row As Integer = dgv.Rows.Add


                Dim spSQLText As String
                Dim payrollSQLcmd As New SqlClient.SqlCommand
                Dim payrollSQLDR As SqlClient.SqlDataReader = Nothing
                spSQLText = "GetSingleEmpPayslip"

                payrollSQLcmd.CommandText = spSQLText
                payrollSQLcmd.CommandType = CommandType.StoredProcedure
                payrollSQLcmd.Connection = Conn()
                payrollSQLcmd.Parameters.AddWithValue("@PayrollID", PayrollPeriodID)
                payrollSQLcmd.Parameters.AddWithValue("@EmpNos", dr.Item("Id").ToString)
                Try
                    payrollSQLDR = payrollSQLcmd.ExecuteReader
                    If payrollSQLDR.HasRows = True Then
                        Do While payrollSQLDR.Read
                            dgv.Rows(Row).Cells("PayslipID").Value = payrollSQLDR.Item("PaySlipsID").ToString
                            dgv.Rows(Row).Cells("IDs").Value = payrollSQLDR.Item("EMPNO").ToString
                            dgv.Rows(Row).Cells("GeneratePay").Value = False
                            dgv.Rows(Row).Cells("EmpNos").Value = payrollSQLDR.Item("EmployeeNo").ToString
                            dgv.Rows(Row).Cells("Namess").Value = payrollSQLDR.Item("Names").ToString
                            dgv.Rows(Row).Cells("BasicPays").Value = payrollSQLDR.Item("BasicPay").ToString
                            dgv.Rows(Row).Cells("OtherIncomes").Value = payrollSQLDR.Item("OtherIncome").ToString
                        Loop
                    Else
                        If CDbl(dr.Item("Status").ToString) = 1 Then
                            dgv.Rows(Row).Cells("PayslipID").Value = 0
                            dgv.Rows(Row).Cells("IDs").Value = dr.Item("Id").ToString
                            dgv.Rows(Row).Cells("GeneratePay").Value = True
                            dgv.Rows(Row).Cells("EmpNos").Value = dr.Item("EmployeeNo").ToString
                            dgv.Rows(Row).Cells("Namess").Value = dr.Item("Names").ToString
                            dgv.Rows(Row).Cells("BasicPays").Value = dr.Item("BasicPay").ToString
                            dgv.Rows(Row).Cells("OtherIncomes").Value = dr.Item("OtherIncome").ToString
                        Else

                        End If
                    End If

                Catch ex As Exception
                    MsgBox(ex.ToString, MsgBoxStyle.Critical, "System Error")
                End Try
                Conn.Close()
            Loop
            Conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Cancels bwGenerate only, and only after the row in progress.
    ''' </summary>
    Private Sub btnTaskCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTaskCancel.Click
        If bwGenerate.WorkerSupportsCancellation Then
            bwGenerate.CancelAsync()
        End If
    End Sub

    ''' <summary>
    ''' Lists every in-active (Status = 0) employee, newest first, as "1. Name", "2. Name" and so
    ''' on. When DeletePayslip is True, it also removes each one's payslip, deduction lines and
    ''' allowance lines for the current period. The count is kept as text and converted on each
    ''' increment.
    ''' </summary>
    Public Sub CheckEmployeePayslips(ByVal DeletePayslip As Boolean, ByVal Showmsg As Boolean)
        lbInActiveEmployees.Items.Clear()
        Dim PreviousName As String = ""
        Dim SerialNum As String = 0
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        cmd.CommandText = "SELECT Id, EmployeeNo, dbo.ProperCase(FirstName+' '+MiddleName+' '+LastName) as Names FROM [prp_employees] WHERE Status =@Status order by Id desc"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@Status", 0)
        Try
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                Do While dr.Read
                    ' Looked up for every in-active employee, even when nothing will be deleted.
                    Dim PaySlipsID As Integer = GetEmployeePayslipNo(dr.Item("Id").ToString, PayrollPeriodID)
                    SerialNum = CDbl(SerialNum) + 1
                    lbInActiveEmployees.Items.Add(SerialNum & ". " & dr.Item("Names").ToString)

                    ' Payslip, deduction and allowance rows are removed by the same PaySlipsID.
                    If PaySlipsID > 0 And DeletePayslip = True Then
                        Call DELETESELECTEDDETAILS("prp_Emp_PaySlips", "PaySlipsID", PaySlipsID)
                        Call DELETESELECTEDDETAILS("prp_Emp_PaySlipsDeduct", "PaySlipsID", PaySlipsID)
                        Call DELETESELECTEDDETAILS("prp_Emp_PaySlipsAllowance", "PaySlipsID", PaySlipsID)
                    End If
                Loop
            End If
            cmd.Connection.Close()
            ' The message reports every in-active employee listed.
            If Showmsg = True Then
                MsgBox(SerialNum & " In-Active Employees have been removed from the Current payroll", MsgBoxStyle.Information, "Employees Check")
            End If

            ' The list gets the "0 In-Active Employees" line only when none were found.
            If CDbl(SerialNum) > 0 Then
            Else
                lbInActiveEmployees.Items.Add(SerialNum & " In-Active Employees")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, deletes in-active employees' payslips for the period and reports the
    ''' count.
    ''' </summary>
    Private Sub btnCheckEmployees_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckEmployees.Click
        If MsgBox("Are you sure you want to Check In-Active Employees?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            CheckEmployeePayslips(True, True)
        End If
    End Sub

    ''' <summary>
    ''' Opens the payslip report for the current row's employee in the maximised report viewer,
    ''' using PayrollPeriodID.
    ''' </summary>
    Private Sub btnPreviewPayslip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreviewPayslip.Click
        If DataGridView1.Rows.Count > 0 Then
            Dim EmpID As Integer = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells("IDs").Value
            If EmpID > 0 Then
                FrmReportViewer.MaximizeBox = True
                FrmReportViewer.MinimizeBox = True
                FrmReportViewer.WindowState = FormWindowState.Maximized
                FrmReportViewer.Show()
                ' The viewer is shown before the report is requested.
                PreviewInlinePayrollReport(EmpID, PayrollPeriodID, "PayRoll\Payslips", "Print on Screen")
            Else
                MsgBox("")
            End If
        End If
    End Sub

End Class
