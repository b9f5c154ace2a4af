' Manages the deductions side of the payroll form: it loads non-statutory deductions and loan
' repayments into a grid, recalculates pre-tax totals, taxable pay and PAYE whenever that grid
' changes, and writes deductions and loan schedule amounts back through stored procedures. Grid
' edits, deletions and the Delete key all lead to CalculateDeductions, which reads both deduction
' grids, writes the PAYE row back into dgvDeductions and then refreshes the four total boxes. Most
' database work shares one pattern: a command is built on ModConnect.Conn(), run, and the
' connection is closed afterwards. Shared state such as cCurrentMonth, cCurrentYear,
' CurrentEmployeeID, IsLoading, PayrollError and HasDuplicate decides which period and employee
' each action applies to.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Partial Public Class frmProcessPayroll
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents cboPrinter As System.Windows.Forms.ComboBox
    Friend WithEvents txtNonStatutoryOthers As System.Windows.Forms.TextBox
    Friend WithEvents txtNonStatutoryPreTax As System.Windows.Forms.TextBox
    Friend WithEvents txtStatutoryOthers As System.Windows.Forms.TextBox
    Friend WithEvents txtStatutoryPreTax As System.Windows.Forms.TextBox
    Friend WithEvents DeductName As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Added on top of the non-statutory pre-tax total in Recalculate2 and PreTaxCalc2.
    ''' </summary>
    Private NSSFAmt As Decimal
    ''' <summary>
    ''' Posts a loan repayment amount against the employee's next unpaid schedule entry for the
    ''' current pay period.
    ''' </summary>
    Public Sub UpdateMonthlyLoanAmt(ByVal EmpID As Integer, ByVal CompanyDeductID As Integer, ByVal mDeductInfo As String, ByVal DeductAmt As Decimal)

        ' A result of zero or less means no schedule entry is due this period, and then no
        ' database call is made.
        Dim NextScheduleNo As Integer = GetPayMonthLoanScheduleNoToPay(EmpID, cCurrentMonth, cCurrentYear)
        If NextScheduleNo > 0 Then
            Dim Command11 As New SqlCommand
            Dim dr11 As SqlClient.SqlDataReader = Nothing
            Command11.CommandText = "UpdateMonthlyLoanAmt"
            Command11.CommandType = System.Data.CommandType.StoredProcedure
            Command11.Connection = ModConnect.Conn()
            Command11.Parameters.AddWithValue("@PayrollID", GetcPayslipID(CurrentEmployeeID, cCurrentMonth, cCurrentYear))
            Command11.Parameters.AddWithValue("@PayMonth", cCurrentMonth)
            Command11.Parameters.AddWithValue("@PayYear", cCurrentYear)
            ' The entry is written as not yet posted (0), so it is tied to this period's payslip
            ' without being marked final.
            Command11.Parameters.AddWithValue("@IsPosted", 0)
            Command11.Parameters.AddWithValue("@ScheduleNo", NextScheduleNo)
            Command11.Parameters.AddWithValue("@AmtRequired", DeductAmt)
            Try
                dr11 = Command11.ExecuteReader()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "System Error")
            End Try
            Conn.Close()
        Else

        End If

    End Sub
    ''' <summary>
    ''' Same stored-procedure call as UpdateMonthlyLoanAmt; the only difference is that it shows a
    ''' message box when no schedule entry is due.
    ''' </summary>
    Public Sub UpdateMonthlyLoanAmtNew(ByVal EmpID As Integer, ByVal CompanyDeductID As Integer, ByVal mDeductInfo As String, ByVal DeductAmt As Decimal)

        Dim NextScheduleNo As Integer = GetPayMonthLoanScheduleNoToPay(EmpID, cCurrentMonth, cCurrentYear)
        If NextScheduleNo > 0 Then
            Dim Command11 As New SqlCommand
            Dim dr11 As SqlClient.SqlDataReader = Nothing
            Command11.CommandText = "UpdateMonthlyLoanAmt"
            Command11.CommandType = System.Data.CommandType.StoredProcedure
            Command11.Connection = ModConnect.Conn()
            Command11.Parameters.AddWithValue("@PayrollID", GetcPayslipID(CurrentEmployeeID, cCurrentMonth, cCurrentYear))
            Command11.Parameters.AddWithValue("@PayMonth", cCurrentMonth)
            Command11.Parameters.AddWithValue("@PayYear", cCurrentYear)
            Command11.Parameters.AddWithValue("@IsPosted", 0)
            Command11.Parameters.AddWithValue("@ScheduleNo", NextScheduleNo)
            Command11.Parameters.AddWithValue("@AmtRequired", DeductAmt)
            Try
                dr11 = Command11.ExecuteReader()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "System Error")
            End Try
            Conn.Close()
        Else
            MsgBox(3)
        End If

    End Sub
    ''' <summary>
    ''' Saves one employee deduction through the UpdateEmpDeductions procedure; btnUpdate_Click
    ''' calls it once for each grid row that has an ID.
    ''' </summary>
    Public Sub SavecEmployeeDeductions(ByVal EmpID As Integer, ByVal CompanyDeductID As Integer, ByVal mDeductInfo As String, ByVal DeductAmt As Decimal)

        Dim Command11 As New SqlCommand
        Dim dr11 As SqlClient.SqlDataReader = Nothing
        Command11.CommandText = "UpdateEmpDeductions"
        Command11.CommandType = System.Data.CommandType.StoredProcedure
        Command11.Connection = ModConnect.Conn()
        Command11.Parameters.AddWithValue("@EmpID", EmpID)
        Command11.Parameters.AddWithValue("@CompanyDeductID", CompanyDeductID)
        Command11.Parameters.AddWithValue("@mDeductInfo", mDeductInfo)
        Command11.Parameters.AddWithValue("@DeductAmt", DeductAmt)
        Try
            dr11 = Command11.ExecuteReader()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "System Error")
        End Try
        Conn.Close()


    End Sub
    ''' <summary>
    ''' Removes one deduction for the employee through DeleteEmpDeductions and confirms with a
    ''' message box, so deleting several rows shows one box per row.
    ''' </summary>
    Public Sub DELETEcEmployeeDeductions(ByVal EmpID As Integer, ByVal CompanyDeductID As Integer)
        Dim Command11 As New SqlCommand
        Dim dr11 As SqlClient.SqlDataReader = Nothing
        Command11.CommandText = "DeleteEmpDeductions"
        Command11.CommandType = System.Data.CommandType.StoredProcedure
        Command11.Connection = ModConnect.Conn()
        Command11.Parameters.AddWithValue("@EmpID", EmpID)
        Command11.Parameters.AddWithValue("@CompanyDeductID", CompanyDeductID)
        Try
            dr11 = Command11.ExecuteReader()
            MsgBox("Record Updated Successfully")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "System Error")
        End Try
        Conn.Close()


    End Sub

    Private Sub btnAddDeduction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddDeduction.Click
        frmAddNonStatutoryDeduction.ShowDialog()
    End Sub
    Private Sub dgvNonStatutoryDeducts_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvNonStatutoryDeducts.CellContentClick

    End Sub
    ''' <summary>
    ''' Both the end of an edit and each value change recalculate, so totals and PAYE follow the
    ''' grid as it is edited.
    ''' </summary>
    Private Sub dgvNonStatutoryDeducts_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvNonStatutoryDeducts.CellEndEdit
        CalculateDeductions()
    End Sub
    Private Sub dgvNonStatutoryDeducts_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvNonStatutoryDeducts.CellValueChanged
        CalculateDeductions()
    End Sub
    ''' <summary>
    ''' Runs on every key press in the grid, not only Delete, so any key press refreshes the totals.
    ''' </summary>
    Private Sub dgvNonStatutoryDeducts_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvNonStatutoryDeducts.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' The placeholder row for new entries cannot be removed, so it is skipped.
            If dgvNonStatutoryDeducts.CurrentRow.IsNewRow = False Then
                dgvNonStatutoryDeducts.Rows.Remove(dgvNonStatutoryDeducts.CurrentRow)
            End If
        End If
        CalculateDeductions()
    End Sub
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        ' The form is cleared and the period checked first; the search dialog opens only when
        ' PayRollCheck leaves PayrollError False.
        ClearControl()
        PayRollCheck()


        If PayrollError = False Then
            FormName = "frmProcessPayroll"
            ' Modal, so control returns here only after the search dialog closes.
            frmSearchEmployee.ShowDialog()

        End If


    End Sub

    Private Sub cboYear_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub
    Private Sub cboYear_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub
    Private Sub cboYear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PayRollCheck()
    End Sub
    ''' <summary>
    ''' Validates the selected payroll period, unless the form is still loading.
    ''' </summary>
    Sub PayRollCheck()
        If IsLoading = False Then
            ' Both month and year must be below 1 to raise the error; for example month 3 with
            ' year 0 still passes and re-enables Search.
            If cCurrentMonth < 1 And cCurrentYear < 1 Then
                PayrollError = True
                btnSearch.Enabled = False
                ' On failure the Save button is hidden and the form cleared, so no data can be
                ' entered without a period.
                btnSave.Visible = False
                ClearControl()
                MsgBox("Payroll Period not Selected", MsgBoxStyle.Critical, "System Error")
            Else
                PayrollError = False
                btnSearch.Enabled = True
            End If
        End If
    End Sub
    Private Sub cboMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PayRollCheck()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ClearControl()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Prints nothing until an employee has been chosen (CurrentEmployeeID &gt; 0); the printer is
    ''' whatever name is typed or selected in cboPrinter.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim PrinterName As String = cboPrinter.Text
        If CurrentEmployeeID > 0 Then
            PrintPayRoll(CurrentEmployeeID, cCurrentMonth, cCurrentYear, "PayRoll\Payslip", PrinterName)
        End If

    End Sub
    ''' <summary>
    ''' Fills the payslip fields for one employee and period from the GetPayslip procedure; if
    ''' several rows come back, the last one read sets the fields.
    ''' </summary>
    Sub GetPaySlip(ByVal EmpID As Integer, ByVal PayMonth As Integer, ByVal PayYear As Integer)
        Dim Command2 As New SqlCommand
        Dim dr2 As SqlClient.SqlDataReader = Nothing
        Command2.CommandText = "GetPayslip"
        Command2.CommandType = System.Data.CommandType.StoredProcedure
        Command2.Connection = Conn()
        Command2.Parameters.AddWithValue("@EmpID", EmpID)
        Command2.Parameters.AddWithValue("@PayMonth", PayMonth)
        Command2.Parameters.AddWithValue("@PayYear", PayYear)
        dr2 = Command2.ExecuteReader()
        If dr2.HasRows Then
            Do While dr2.Read()
                dtpPayrollDate.Value = dr2("PayDate").ToString()
                txtBasicPay.Text = dr2("BasicPay").ToString()

                ' The stored Pension figure is shown as the pre-tax deduction total.
                txtPreTaxDeduct.Text = dr2("Pension").ToString()
                txtPersonalRelief.Text = dr2("PersonalRelief").ToString()
                txtTaxablePay.Text = dr2("TaxablePay").ToString()
                txtTotalPAYE.Text = dr2("PAYE").ToString()
                txtOvertime.Text = dr2("OverTime").ToString()
                txtOvertime.Text = dr2("OtherIncome").ToString()
                txtDaysAbsent.Text = dr2("PaySlipDaysAbsent").ToString()
            Loop
        End If
        dr2.Close()
        Command2.Connection.Close()


    End Sub
    Sub GetPaySlipStatutoryDeductions(ByVal EmpID As Integer, ByVal PayMonth As Integer, ByVal PayYear As Integer)

    End Sub
    Sub GetPaySlipNonStatutoryDeductions(ByVal EmpID As Integer, ByVal PayMonth As Integer, ByVal PayYear As Integer)

    End Sub
    Sub GetEmployeeDeductions(ByVal EmpID As Integer, ByVal PayMonth As Integer, ByVal PayYear As Integer)

    End Sub
    Private Sub txtPreTax_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNonStatutoryPreTax.TextChanged

    End Sub
    Private Sub txtPreTaxDeduct_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPreTaxDeduct.TextChanged
    End Sub
    ''' <summary>
    ''' Recomputes the non-statutory totals into the three boxes, then adds NSSFAmt to the pre-tax
    ''' total.
    ''' </summary>
    Sub Recalculate2()
        TotalNonStatutoryDeducts(txtPreTaxDeduct, txtNonStatutoryPreTax, txtNonStatutoryOthers, dgvNonStatutoryDeducts)
        ' An empty box is set to 0 first, so the CDbl conversion below does not fail on empty
        ' text.
        If String.IsNullOrEmpty(txtPreTaxDeduct.Text) Then
            txtPreTaxDeduct.Text = 0
        End If
        txtPreTaxDeduct.Text = CDbl(txtPreTaxDeduct.Text) + NSSFAmt
    End Sub
    ''' <summary>
    ''' Taxable pay and PAYE from the non-statutory pre-tax total plus NSSFAmt; unlike
    ''' CalculateDeductions it ignores the statutory grid's pre-tax rows.
    ''' </summary>
    Sub PreTaxCalc2()
        Dim mPreTaxp As Decimal = 0
        If String.IsNullOrEmpty(txtBasicPay.Text) Then
            txtBasicPay.Text = 0
        End If
        If String.IsNullOrEmpty(txtNonStatutoryPreTax.Text) Then
            txtNonStatutoryPreTax.Text = 0
        End If
        mPreTaxp = CDbl(txtNonStatutoryPreTax.Text) + NSSFAmt
        ' Relief for pre-tax deductions is capped at UpperLimitPension; any amount above the cap
        ' is still taxed.
        If mPreTaxp > UpperLimitPension Then
            mPreTaxp = UpperLimitPension
        End If
        txtTaxablePay.Text = CDbl(txtBasicPay.Text) - mPreTaxp
        If String.IsNullOrEmpty(txtPersonalRelief.Text) Then
            txtPersonalRelief.Text = 0
        End If
        txtTotalPAYE.Text = FormatNumber(CalculatePAYE(CDbl(txtTaxablePay.Text), CDbl(txtPersonalRelief.Text)), 2)
        UpdateDeductions("PAYE", dgvDeductions, "DeductName", "DeductAmt", CDec(txtTotalPAYE.Text))

    End Sub
    ''' <summary>
    ''' Main recalculation: pre-tax totals from both grids, then taxable pay, then PAYE, then the
    ''' total boxes, in that order.
    ''' </summary>
    Sub CalculateDeductions()
        Dim mPreTaxp As Decimal = 0
        If String.IsNullOrEmpty(txtBasicPay.Text) Then
            txtBasicPay.Text = 0
        End If
        'get the pretax deduction totals
        Dim NonStatutoryPreTotals = TotalNonStatutoryDeductsPretax(dgvNonStatutoryDeducts)
        Dim statutorypreTotal = TotalStatutoryDeductsPretax(dgvDeductions)

        mPreTaxp = NonStatutoryPreTotals + statutorypreTotal
        ' The box shows the uncapped total, while the cap below applies only to taxable pay. For
        ' example, with pre-tax rows of 3000 and 2000 and a cap of 4000, the box reads 5000 but
        ' taxable pay is basic pay minus 4000.
        txtPreTaxDeduct.Text = CDec(mPreTaxp)

        If mPreTaxp > UpperLimitPension Then
            mPreTaxp = UpperLimitPension
        End If
        'now we calculate taxable pay
        txtTaxablePay.Text = CDbl(txtBasicPay.Text) - mPreTaxp
        'now we handle the tax 
        If String.IsNullOrEmpty(txtPersonalRelief.Text) Then
            txtPersonalRelief.Text = 0
        End If
        ' PAYE is rounded to two decimals for display, and that rounded text is what goes into the
        ' PAYE row.
        txtTotalPAYE.Text = FormatNumber(CalculatePAYE(CDbl(txtTaxablePay.Text), CDbl(txtPersonalRelief.Text)), 2)
        ' The PAYE row in dgvDeductions is updated before the totals below are read, so the
        ' statutory totals include the new PAYE amount.
        UpdateDeductions("PAYE", dgvDeductions, "DeductName", "DeductAmt", CDec(txtTotalPAYE.Text))

        'finally we handle label totals

        txtStatutoryPreTax.Text = TotalStatutoryDeductsPretax(dgvDeductions)
        ' The statutory and non-statutory totals are each split into pre-tax and other boxes, so
        ' the grids and the boxes match after each change.
        txtStatutoryOthers.Text = TotalStatutoryDeductsNonPretax(dgvDeductions)
        txtNonStatutoryPreTax.Text = TotalNonStatutoryDeductsPretax(dgvNonStatutoryDeducts)
        txtNonStatutoryOthers.Text = TotalNonStatutoryDeductsNonPretax(dgvNonStatutoryDeducts)

    End Sub
    Private Sub btnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange.Click
        ClearControl()
        frmSelectPeriod.ShowDialog()
        ' The boxes show the period that is now active, as Load shows it.
        txtYear.Text = cCurrentYear
        ' Reads the shared period values only after the modal period dialog has closed.
        txtMonth.Text = PayrollMonthText
    End Sub
    Private Sub chkOvertime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub dtpPayrollDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpPayrollDate.ValueChanged
        If IsLoading = False Then
        End If


    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        frmGeneratePayroll.Show()
    End Sub
    Private Sub dgvDeductions_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDeductions.CellContentClick
    End Sub
    ''' <summary>
    ''' Saves every grid row that has a deduction ID; the empty new-entry row gives "" in cell 0 and
    ''' is skipped.
    ''' </summary>
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        If dgvNonStatutoryDeducts.Rows.Count > 0 And CurrentEmployeeID > 0 Then
            For Each row As DataGridViewRow In dgvNonStatutoryDeducts.Rows

                If CStr(row.Cells(0).Value) = "" Then
                Else
                    If CurrentEmployeeID > 0 Then
                        ' Cell 0 is the deduction ID, cell 2 the detail text, and cell 3 the
                        ' amount, converted to a number before saving.
                        SavecEmployeeDeductions(CurrentEmployeeID, row.Cells(0).Value, row.Cells(2).Value, CDbl(row.Cells(3).Value))
                        ' Rows added by LoadLoanRepaymentNew carry IsLoan = 1, so their amount is
                        ' also posted to the loan schedule.
                        If row.Cells("IsLoan").Value = 1 Then
                            ''update immediately
                            UpdateMonthlyLoanAmt(CurrentEmployeeID, row.Cells(0).Value, row.Cells(2).Value, CDbl(row.Cells(3).Value))
                        End If

                    End If
                End If
            Next
            ' Shown once after the loop, even if a save inside it reported an error.
            MsgBox("Deductions Updated Successfully", MsgBoxStyle.Information, "Employee Deductions")
        End If
    End Sub
    ''' <summary>
    ''' Deletes each selected row that has an ID from the database and reloads the employee's
    ''' deductions with LoadMonthlyDeductsB after each delete.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If dgvNonStatutoryDeducts.Rows.Count > 0 And CurrentEmployeeID > 0 Then
            If dgvNonStatutoryDeducts.SelectedRows.Count > 0 Then
                For Each row As DataGridViewRow In dgvNonStatutoryDeducts.SelectedRows

                    If CStr(row.Cells(0).Value) = "" Then
                    Else
                        If CurrentEmployeeID > 0 Then
                            DELETEcEmployeeDeductions(CurrentEmployeeID, row.Cells(0).Value)
                            LoadMonthlyDeductsB(CurrentEmployeeID)
                        End If
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Computes PAYE on five bands using the lengths below and the rates Percentage1 to
    ''' Percentage5, then takes off personal relief.
    ''' </summary>
    Function CalculatePAYE2(ByVal BasicPay As Double, ByVal PersonalRelief As Double) As Double
        Dim Band1Amt As Double = 0
        Dim Band2amt As Double = 0
        Dim Band3amt As Double = 0
        Dim Band4amt As Double = 0
        Dim Band5amt As Double = 0
        ' The band edges add up: the first band ends at 11180, the second at 21713.5, the third at
        ' 32247 and the fourth at 42780.5.
        Dim Band1Length As Double = 11180
        Dim Band2Length As Double = 10533.5
        Dim Band3Length As Double = 10533.5
        Dim Band4Length As Double = 10533.5
        Dim Band5Length As Double = 6139.5
        Dim PayeTotal As Double

        ' Pay at or below the first band length gives no tax from any band. For example, 10000
        ' returns 0.
        If BasicPay > Band1Length And BasicPay >= 0 Then

            Band1Amt = Band1Length * Percentage1
            ' Each nested test checks whether pay runs past the next band. For example, 15000 is
            ' over 11180 by 3820, which is not more than 10533.5, so Band2amt = 3820 * Percentage2
            ' and the higher bands stay 0.
            If BasicPay - Band1Length > Band2Length Then
                Band2amt = Percentage2 * Band2Length
                If BasicPay - (Band1Length + Band2Length) > Band3Length Then
                    Band3amt = Percentage3 * Band3Length
                    If BasicPay - (Band1Length + Band2Length + Band3Length) > Band4Length Then
                        Band4amt = Percentage4 * Band4Length
                        'fifth step
                        If BasicPay - (Band1Length + Band2Length + Band3Length + Band4Length) > Band5Length Then
                            ' Both branches tax everything above 42782 at Percentage5; Band5Length
                            ' does not limit the amount.
                            Band5amt = (BasicPay - 42782) * Percentage5
                        Else
                            Band5amt = (BasicPay - 42782) * Percentage5
                        End If
                    Else
                        Band4amt = (BasicPay - (Band1Length + Band2Length + Band3Length)) * Percentage4
                    End If
                Else
                    Band3amt = (BasicPay - (Band1Length + Band2Length)) * Percentage3
                End If
            Else
                Band2amt = (BasicPay - Band1Length) * Percentage2
            End If
        Else
            Band1Amt = 0
        End If
        ' Repeats the first-band amount under the same condition, so its value is unchanged.
        If BasicPay > Band1Length And BasicPay >= 0 Then
            Band1Amt = Band1Length * Percentage1
        End If

        PayeTotal = Band1Amt + Band2amt + Band3amt + Band4amt + Band5amt
        ' Relief larger than the band total gives zero tax, never a negative figure.
        If PayeTotal < PersonalRelief Then
            PayeTotal = 0
        Else
            If PayeTotal - PersonalRelief < 0 Then
                PayeTotal = 0
            Else
                PayeTotal -= PersonalRelief
            End If
        End If

        Return PayeTotal
    End Function
    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub
    Private Sub txtDaysAbsent_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDaysAbsent.KeyDown
    End Sub
    ''' <summary>
    ''' onlynumbers filters the key stroke as it is typed.
    ''' </summary>
    Private Sub txtDaysAbsent_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDaysAbsent.KeyPress
        onlynumbers(e)
    End Sub
    Private Sub txtDaysAbsent_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDaysAbsent.KeyUp

    End Sub
    Private Sub txtDaysAbsent_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDaysAbsent.TextChanged
    End Sub
    ''' <summary>
    ''' Looks up a non-statutory company deduction by its exact name and adds it to the grid, or
    ''' updates the amount of a row with the same ID.
    ''' </summary>
    Sub LoadNonStatutoryDeductsByName(ByVal NonStatutoryDeductName As String, ByVal DeductAmount As Decimal, ByVal TotalDaysAbsent As Integer)
        Dim Command2 As New SqlCommand
        Dim dr2 As SqlClient.SqlDataReader = Nothing
        ' Only deductions with IsStatutory = 0 can match, so a statutory deduction with the same
        ' name returns no rows and nothing is added.
        Command2.CommandText = "SELECT CompanyDeductsID, CompanyDeductTypeID, CompanyDeductName,IsPreTax FROM dbo.prp_CompanyDeducts WHERE dbo.prp_CompanyDeducts.IsStatutory = 0 " & _
                               "and CompanyDeductName=@NonStatutoryDeductName"
        Command2.CommandType = System.Data.CommandType.Text
        Command2.Connection = ModConnect.Conn
        Command2.Parameters.AddWithValue("@NonStatutoryDeductName", NonStatutoryDeductName)
        dr2 = Command2.ExecuteReader()
        If dr2.HasRows Then
            Do While dr2.Read()
                ' HasDuplicate is read straight after this call, so it decides from this lookup
                ' whether a new row is needed.
                CheckUpdateDeductDuplicates(dr2("CompanyDeductsID").ToString, dgvNonStatutoryDeducts, "DeductID", "DeductAmount", DeductAmount)
                ' A zero or negative amount never creates a row.
                If HasDuplicate = False And DeductAmount > 0 Then
                    Dim n As Integer = dgvNonStatutoryDeducts.Rows.Add()
                    dgvNonStatutoryDeducts.Rows(n).Cells("DeductID").Value = dr2("CompanyDeductsID").ToString
                    dgvNonStatutoryDeducts.Rows(n).Cells("DeductTypeName").Value = "Non-Statutory"
                    dgvNonStatutoryDeducts.Rows(n).Cells("DeductionName").Value = dr2("CompanyDeductName").ToString
                    dgvNonStatutoryDeducts.Rows(n).Cells("DeductAmount").Value = DeductAmount
                    ' The flag is read as text and compared with 0; a value of 0 marks the row as
                    ' not pre-tax, and any other value marks it as pre-tax.
                    If dr2("IsPreTax").ToString() = 0 Then
                        dgvNonStatutoryDeducts.Rows(n).Cells("IsPreTax").Value = False

                    Else
                        dgvNonStatutoryDeducts.Rows(n).Cells("IsPreTax").Value = True
                    End If
                    ' Days absent is written only when a new row is added.
                    txtDaysAbsent.Text = TotalDaysAbsent

                End If

            Loop
        Else

        End If
        dr2.Close()
        Command2.Connection.Close()
    End Sub
    ''' <summary>
    ''' Adds the employee's loan repayments due in the current pay period to the non-statutory grid,
    ''' one row per loan returned by GetLoanRepaymentDetails.
    ''' </summary>
    Sub LoadLoanRepaymentNew(ByVal LoanItemNo As Integer, ByVal LoanItemName As String, ByVal EmployeeNum As Integer)
        Dim Command2 As New SqlCommand
        Dim dr2 As SqlClient.SqlDataReader = Nothing
        Command2.CommandText = "GetLoanRepaymentDetails"
        Command2.CommandType = System.Data.CommandType.StoredProcedure
        Command2.Connection = ModConnect.Conn
        Command2.Parameters.AddWithValue("@PayMonth", cCurrentMonth)
        Command2.Parameters.AddWithValue("@PayYear", cCurrentYear)
        Command2.Parameters.AddWithValue("@EmployeeNo", EmployeeNum)
        dr2 = Command2.ExecuteReader()
        If dr2.HasRows Then
            Do While dr2.Read()
                Dim n As Integer
                Dim MonthlyRepayment As Decimal

                ' MonthlyAmt is the amount taken this period; a loan whose amount is zero or less
                ' adds no row.
                MonthlyRepayment = dr2("MonthlyAmt").ToString
                Dim BenefitAmt As Decimal = CDbl(dr2("LoanAmt").ToString) - CDbl(dr2("AmtPaid").ToString)

                ' The loan item number serves as the row's DeductID, so a loan already in the grid
                ' is matched by its ID and not added twice.
                CheckUpdateDeductDuplicates(dr2("LoanItemNo").ToString, dgvNonStatutoryDeducts, "DeductID", "DeductAmount", MonthlyRepayment)
                If HasDuplicate = False And MonthlyRepayment > 0 Then
                    n = dgvNonStatutoryDeducts.Rows.Add()

                    dgvNonStatutoryDeducts.Rows(n).Cells("DeductID").Value = dr2("LoanItemNo").ToString()
                    dgvNonStatutoryDeducts.Rows(n).Cells("DeductTypeName").Value = "Non-Statutory"
                    dgvNonStatutoryDeducts.Rows(n).Cells("DeductionName").Value = dr2("LoanItemName").ToString
                    dgvNonStatutoryDeducts.Rows(n).Cells("DeductAmount").Value = MonthlyRepayment
                    ' Marks the row as a loan so that btnUpdate_Click also posts its amount to the
                    ' loan schedule.
                    dgvNonStatutoryDeducts.Rows(n).Cells("IsLoan").Value = 1
                    If dr2("IsPreTax").ToString() = 0 Then
                        dgvNonStatutoryDeducts.Rows(n).Cells("IsPreTax").Value = False

                    Else
                        dgvNonStatutoryDeducts.Rows(n).Cells("IsPreTax").Value = True
                    End If

                End If

            Loop
        Else

        End If
        dr2.Close()
        Command2.Connection.Close()


    End Sub

End Class
