' Drives a payroll processing form: it loads an employee's payslip for the current period,
' rebuilds the statutory deductions grid whenever basic pay changes, and resets the form when it
' opens and closes. A basic pay edit runs a fixed chain: total earnings, capped pre-tax
' deductions, taxable pay, a PAYE row, NHIF rows from one stored procedure and NSSF rows from
' another, then non-statutory or monthly deductions, and finally CalculateDeductions. Grid rows
' are written through PopulatedgvDeductions, which addresses cells by column name. Each rate
' lookup takes its connection from Conn(). CurrentEmployeeID, NSSFAmt, cCurrentMonth and
' cCurrentYear are read and written across these methods.
Imports System.Data.SqlClient
Partial Public Class frmProcessPayroll
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These controls are declared WithEvents so that handlers in this class can attach to them
    ''' through Handles clauses.
    ''' </summary>
    Friend WithEvents VoluntaryAmt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsPreTax_S As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtDaysAbsent As System.Windows.Forms.TextBox
    Friend WithEvents txtLoadLoan As System.Windows.Forms.Button
    Friend WithEvents btnExportToCsv As System.Windows.Forms.Button
    Friend WithEvents btnDays As System.Windows.Forms.Button
    Friend WithEvents DeductID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeductTypeName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeductionName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeductAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsPreTax As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IsEnabled As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IsDelete As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsLoan As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' ClearControl zeroes CurrentEmployeeID and every amount field when the form closes.
    ''' </summary>
    Private Sub frmProcessPayroll_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ClearControl()

    End Sub
    Private Sub frmProcessPayroll_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clearing runs first, so the relief and pre-tax values set below replace the zeros that
        ' ClearControl writes.
        ClearControl()

        ' IsLoading stays set while the relief, pre-tax, period, year and month fields are filled.
        IsLoading = True
        txtPersonalRelief.Text = FormatNumber(PersonalRelief, 2)
        txtPreTaxDeduct.Text = FormatNumber(PretaxDeductions, 2)

        InstalledPrinters(cboPrinter)
        ' DoEvents lets pending window messages run after the printer list is filled and before
        ' focus moves to the employee number box.
        System.Windows.Forms.Application.DoEvents()
        txtEmpNo.Text = ""
        txtEmpNo.Focus()
        With MDIPayRoll
            GetCurrentPeriodDetails(.tslPeriod)
        End With
        txtYear.Text = cCurrentYear
        txtMonth.Text = PayrollMonthText
        IsLoading = False

        ' ContainsKey guards each removal, so a load where a page is already gone carries on
        ' without error.
        If TabControl1.TabPages.ContainsKey("TabPage3") Then
            TabControl1.TabPages.Remove(TabControl1.TabPages("TabPage3"))
        End If
        If TabControl1.TabPages.ContainsKey("TabPage4") Then
            TabControl1.TabPages.Remove(TabControl1.TabPages("TabPage4"))
        End If
        If TabControl1.TabPages.ContainsKey("TabPage5") Then
            TabControl1.TabPages.Remove(TabControl1.TabPages("TabPage5"))
        End If
        If TabControl1.TabPages.ContainsKey("TabPage7") Then
            TabControl1.TabPages.Remove(TabControl1.TabPages("TabPage7"))
        End If

        IsLoading = False
    End Sub
    ''' <summary>
    ''' PAYE is passed in as an amount, formatted to two decimals, and stored with deduction ID 1.
    ''' It is the first row after the grid is cleared.
    ''' </summary>
    Public Sub LoadPAYE(ByVal TaxablePay As Decimal)
        Dim n As Integer
        n = dgvDeductions.Rows.Add()
        Call PopulatedgvDeductions(n, 1, "Statutory", "PAYE", TaxablePay, 0, 0)
    End Sub
    ''' <summary>
    ''' VoluntaryAmt is an Integer parameter, so a fractional value passed in is rounded by VB
    ''' conversion, for example 150.5 becomes 150. IsPreTax turns 1 into True and 0 into False.
    ''' </summary>
    Public Sub PopulatedgvDeductions(ByVal n As Integer, ByVal DeductsID As Integer, ByVal DeductType As String, ByVal DeductName As String, ByVal Amt As Decimal, ByVal VoluntaryAmt As Integer, ByVal IsPreTax As Boolean)
        dgvDeductions.Rows(n).Cells("DeductionID").Value = DeductsID
        dgvDeductions.Rows(n).Cells("DeductType").Value = DeductType
        dgvDeductions.Rows(n).Cells("DeductName").Value = DeductName
        dgvDeductions.Rows(n).Cells("DeductAmt").Value = FormatNumber(Amt, 2)
        dgvDeductions.Rows(n).Cells("VoluntaryAmt").Value = VoluntaryAmt
        dgvDeductions.Rows(n).Cells("IsPreTax_S").Value = IsPreTax
    End Sub

    Private Sub txtBasicPay_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBasicPay.TextChanged

        If CurrentEmployeeID > 0 Then
        End If
        ' Text that is not a number yet, such as "5a" or ".", changes nothing until it is one.
        If txtBasicPay.Text <> "" AndAlso Not IsNumeric(txtBasicPay.Text) Then Exit Sub
        ' NSSFAmt is zeroed here, so on the next lines the pre-tax total is just the pre-tax field
        ' until something else sets NSSFAmt.
        NSSFAmt = 0
        VoluntaryNSSFAmt = GetEmpVoluntaryNSSF(CurrentEmployeeID)
        Dim WorkingPretaxtDeduct As Decimal = 0
        ' The grid is emptied before the rows are rebuilt, so each edit replaces the earlier rows
        ' rather than adding to them.
        dgvDeductions.Rows.Clear()
        ' Empty text, "0" and negative amounts take the Else branch. For "5000" the string is
        ' converted for the > 0 test and the deductions are rebuilt.
        If Not String.IsNullOrEmpty(txtBasicPay.Text) AndAlso txtBasicPay.Text > 0 Then
            txtTotalEarnings.Text = CDec(txtBasicPay.Text) + CDec(txtOvertime.Text)
            WorkingPretaxtDeduct = CDbl(txtPreTaxDeduct.Text) + NSSFAmt
            ' The pre-tax deduction is capped, for example 25,000 against a cap of 20,000 leaves
            ' 20,000 to subtract from total earnings.
            If WorkingPretaxtDeduct > UpperLimitPension Then
                WorkingPretaxtDeduct = UpperLimitPension
            End If
            txtTaxablePay.Text = FormatNumber(CDbl(txtTotalEarnings.Text) - CDbl(WorkingPretaxtDeduct), 2)
            ' The grid row and the total PAYE box each call CalculatePAYE with the same taxable
            ' pay and relief.
            LoadPAYE(CDec(CalculatePAYE(txtTaxablePay.Text, txtPersonalRelief.Text)))
            txtTotalPAYE.Text = FormatNumber(CalculatePAYE(CDbl(txtTaxablePay.Text), CDbl(txtPersonalRelief.Text)), 2)
            ' NHIF and NSSF are based on basic pay alone, not on total earnings or taxable pay.
            LoadNHIF((CDec(txtBasicPay.Text)))
            LoadNSSF(CDec(txtBasicPay.Text), VoluntaryNSSFAmt)
            ' The CheckPayroll result picks the source: when False, non-statutory deductions come
            ' from the payslip ID for this employee and period; when True, the employee's monthly
            ' deductions are loaded.
            If Not CheckPayroll(CurrentEmployeeID, cCurrentMonth, cCurrentYear) Then
                Call LoadNonStatutoryDeducts(GetcPayslipID(CurrentEmployeeID, cCurrentMonth, cCurrentYear))
            Else
                LoadMonthlyDeducts(CurrentEmployeeID)
            End If
            ' CalculateDeductions runs only after every row is in place, so it sees PAYE, NHIF,
            ' NSSF and the other deductions together.
            CalculateDeductions()
        Else

            dgvDeductions.Rows.Clear()
            dgvNonStatutoryDeducts.Rows.Clear()

            ' Writing "0" raises this handler again, and "0" takes this same branch, which only
            ' clears the grids.
            txtBasicPay.Text = 0
        End If

    End Sub
    ''' <summary>
    ''' The text is rewritten with two decimals. FormatNumber raises an exception if the text is not
    ''' numeric.
    ''' </summary>
    Sub FormatToNo(ByRef txt As System.Windows.Forms.TextBox)
        Dim intOrigSelStart As Integer
        'Store original cursor location
        intOrigSelStart = txt.SelectionStart
        txt.Text = FormatNumber(txt.Text, 2)

    End Sub
    Private Sub txtEmpNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmpNo.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter runs the search handler directly, passing the key event arguments as its
                ' EventArgs.
                btnSearch_Click(sender, e)
        End Select
    End Sub
    Private Sub txtEmpNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmpNo.TextChanged
        ' The days button is usable only while an employee number is typed. ClearControl also
        ' disables it.
        If Not String.IsNullOrEmpty(txtEmpNo.Text) Then
            btnDays.Enabled = True
        Else
            btnDays.Enabled = False
        End If
    End Sub

    Public Sub LoadEmpPayRoll()
        NSSFAmt = 0
        If CurrentEmployeeID > 0 Then
            ' CheckPayroll2 runs before the first CheckPayroll test for the same employee, month
            ' and year.
            CheckPayroll2(CurrentEmployeeID, cCurrentMonth, cCurrentYear)
            If Not CheckPayroll(CurrentEmployeeID, cCurrentMonth, cCurrentYear) Then
                GetPaySlip(CurrentEmployeeID, cCurrentMonth, cCurrentYear)
                ' CheckPayroll is tested again after GetPaySlip, so this branch follows its result
                ' at that point rather than the earlier one.
                If Not CheckPayroll(CurrentEmployeeID, cCurrentMonth, cCurrentYear) Then
                    Call LoadNonStatutoryDeducts(GetcPayslipID(CurrentEmployeeID, cCurrentMonth, cCurrentYear))
                Else
                    LoadMonthlyDeducts(CurrentEmployeeID)
                    ' Loan repayments are loaded only together with monthly deductions, never with
                    ' the payslip's non-statutory deductions.
                    LoadLoanRepayment(CompanyLoanID, CompanyLoanText, CurrentEmployeeID)
                End If

            Else
                LoadMonthlyDeducts(CurrentEmployeeID)
                LoadLoanRepayment(CompanyLoanID, CompanyLoanText, CurrentEmployeeID)

            End If
        Else
            ' An employee ID of 0 or less resets the form instead of loading anything.
            ClearControl()
        End If
    End Sub
    Public Sub ClearControl()
        ' Basic pay is set before CurrentEmployeeID is zeroed. Its TextChanged handler, seeing
        ' "0", only clears the grids, so no rates are queried.
        txtBasicPay.Text = 0
        txtEmpName.Text = ""
        txtEmpNo.Text = ""
        CurrentEmployeeID = 0

        dgvDeductions.Rows.Clear()
        dgvNonStatutoryDeducts.Rows.Clear()
        txtTotalEarnings.Text = 0
        txtPreTaxDeduct.Text = 0
        txtTaxablePay.Text = 0
        ' Personal relief returns to the PersonalRelief value rather than to 0, unlike the other
        ' amount fields.
        txtPersonalRelief.Text = PersonalRelief
        txtTotalPAYE.Text = 0
        txtStatutoryPreTax.Text = 0
        txtStatutoryOthers.Text = 0
        txtNonStatutoryPreTax.Text = 0
        txtNonStatutoryOthers.Text = 0
        txtDaysAbsent.Text = 0
        TabControl1.SelectedTab = TabPage1
        btnDays.Enabled = False

    End Sub

    'A=0.1
    'B=0.15
    'C=0.2
    'D=0.25
    'E=0.3
    Function CalcPAYE(ByVal BasicPay As Double, ByVal PersonalRelief As Double) As Double
        ' Each band width after LowerLimit is compared with what remains above the bands before
        ' it. For 20,000: A = 11,180 × 0.1 = 1,118, and the 8,820 left is not above 21,714, so B =
        ' 8,820 × 0.15 = 1,323, giving 2,441 less relief.
        Dim ValueA As Double
        Dim ValueB As Double
        Dim ValueC As Double
        Dim ValueD As Double
        Dim ValueE As Double
        Dim LowerLimit As Decimal = 11180
        Dim BandB As Double = 21714
        Dim BandC As Double = 32248
        Dim BandD As Double = 42781
        Dim BandE As Double = 42782
        Dim TaxRateA As Double = 0.1
        Dim TaxRateB As Double = 0.15
        Dim TaxRateC As Double = 0.2
        Dim TaxRateD As Double = 0.25
        Dim TaxRateE As Double = 0.3

        If BasicPay > LowerLimit Then
            ValueA = LowerLimit * TaxRateA
            If BasicPay - LowerLimit > BandB Then
                ValueB = TaxRateB * BandB
                If BasicPay - (LowerLimit + BandB) > BandC Then
                    ValueC = TaxRateC * BandC
                    If BasicPay - (LowerLimit + BandB + BandC) > BandD Then
                        ValueD = TaxRateD * BandD
                        If BasicPay - (LowerLimit + BandB + BandC + BandD) > BandE Then
                            ValueE = (BasicPay - (LowerLimit + BandB + BandC + BandD)) * TaxRateE
                        Else
                            ValueE = (BasicPay - (LowerLimit + BandB + BandC + BandD)) * TaxRateE
                        End If
                    Else
                        ValueD = (BasicPay - (LowerLimit + BandB + BandC)) * TaxRateD
                    End If
                Else
                    ValueC = (BasicPay - (LowerLimit + BandB)) * TaxRateC
                End If
            Else
                ValueB = (BasicPay - LowerLimit) * TaxRateB
            End If
        Else
            ' At or below LowerLimit no tax accrues, so the result is minus PersonalRelief.
            ValueA = 0
        End If


        ' Relief is subtracted from the summed bands without a floor, so the result can be
        ' negative.
        CalcPAYE = (ValueA + ValueB + ValueC + ValueD + ValueE) - PersonalRelief
    End Function
    Public Sub LoadPAYERanges()
        'Load Tax Rates
        'LowerLimit, UpperLimit, TaxRate, PAYEGroup from prp_PAYERate
        Dim cmdX As New SqlCommand
        Dim drX As SqlDataReader = Nothing
        ' The reader fields are read by position in this SELECT: index 1 is UpperLimit and index 3
        ' is PAYEGroup.
        cmdX.CommandText = "SELECT LowerLimit, UpperLimit, TaxRate, PAYEGroup FROM prp_PAYERate"
        cmdX.CommandType = CommandType.Text
        cmdX.Connection = Conn()
        drX = cmdX.ExecuteReader
        If drX.HasRows Then
            Do While drX.Read
                ' Only groups A to E are stored, each in TaxAmount1 to TaxAmount5. If a later row
                ' has the same group, it overwrites the earlier value.
                If drX.Item(3).ToString = "A" Then
                    TaxAmount1 = CDbl(drX.Item(1).ToString)
                End If
                If drX.Item(3).ToString = "B" Then
                    TaxAmount2 = CDbl(drX.Item(1).ToString)
                End If
                If drX.Item(3).ToString = "C" Then
                    TaxAmount3 = CDbl(drX.Item(1).ToString)
                End If

                If drX.Item(3).ToString = "D" Then
                    TaxAmount4 = CDbl(drX.Item(1).ToString)
                End If

                If drX.Item(3).ToString = "E" Then
                    TaxAmount5 = CDbl(drX.Item(1).ToString)
                End If

            Loop
            Conn.Close()
        End If
    End Sub
    Sub LoadNHIF(ByVal BasicPayment As Decimal)

        Dim cmdX As New SqlCommand
        Dim drX As SqlDataReader = Nothing
        cmdX.CommandText = "GetNHIFRates"
        cmdX.CommandType = CommandType.StoredProcedure
        cmdX.Connection = Conn()

        ' The stored procedure receives basic pay and returns the amount in column 0 and an ID in
        ' column 1.
        cmdX.Parameters.AddWithValue("@BasicPay", BasicPayment)
        drX = cmdX.ExecuteReader
        If drX.HasRows Then
            Do While drX.Read
                Dim n As Integer
                n = dgvDeductions.Rows.Add()

                dgvDeductions.Rows(n).Cells(0).Value = drX.Item(1).ToString
                dgvDeductions.Rows(n).Cells(1).Value = "Statutory"
                dgvDeductions.Rows(n).Cells(2).Value = "NHIF"
                dgvDeductions.Rows(n).Cells(3).Value = drX.Item(0).ToString
                dgvDeductions.Rows(n).Cells("VoluntaryAmt").Value = 0
                ' PopulatedgvDeductions then writes the named cells, storing deduction ID 2 and
                ' column 0 as a two-decimal amount. CDec raises an exception if column 0 is null
                ' or not numeric.
                Call PopulatedgvDeductions(n, 2, "Statutory", "NHIF", CDec(drX.Item(0).ToString), 0, 0)
            Loop

        End If
        cmdX.Connection.Close()
    End Sub
    Sub LoadNSSF(ByVal BasicPayment As Decimal, ByVal VoluntaryNSSF As Decimal)

        Dim NSSFTotal As Decimal = 0
        Dim VoluntaryNSSFAmt As Decimal = 0
        Dim cmdX As New SqlCommand
        Dim drX As SqlDataReader = Nothing
        cmdX.CommandText = "NSSFRates"
        cmdX.CommandType = CommandType.StoredProcedure
        cmdX.Connection = Conn()

        ' Both basic pay and the employee's voluntary NSSF are sent to the procedure. Each row
        ' returned adds one grid line.
        cmdX.Parameters.AddWithValue("@BasicPay", BasicPayment)
        cmdX.Parameters.AddWithValue("@VoluntaryNSSF", VoluntaryNSSF)
        drX = cmdX.ExecuteReader
        If drX.HasRows Then
            Do While drX.Read
                Dim n As Integer
                n = dgvDeductions.Rows.Add()

                ' The amount comes from CalculateEmployeeNSSF, not from the row. The row supplies
                ' only the ID and the labels, and each returned row adds one grid line. The
                ' employee's voluntary NSSF is the VoluntaryNSSF argument, not the local above.
                Call PopulatedgvDeductions(n, CInt(drX.Item("ItemDeductID").ToString), drX.Item("StatutoryText").ToString, (drX.Item("NSSFText").ToString), ModPayRoll.CalculateEmployeeNSSF(BasicPayment, 1), VoluntaryNSSF, 1)

            Loop
            Conn.Close()

        Else
            ' When no rows come back, NSSFAmt is left at 0.
            NSSFAmt = 0

        End If
    End Sub
    Public Function TotalNSSF(ByVal BasicPayment As Decimal, ByVal MandatoryPercentage As Decimal, ByVal MandatoryUpperLimt As Decimal, ByVal VoluntaryPercentage As Decimal, ByVal VoluntaryUpperLimit As Decimal) As Decimal

        Dim NSSFTotal As Decimal = 0


    End Function
    Sub LoadNSSFasPercentage(ByVal BasicPayment As Decimal)
        Dim cmdX As New SqlCommand
        Dim drX As SqlDataReader = Nothing
        cmdX.CommandText = "SELECT MandatoryPercentage FROM prp_NSSFRates"
        cmdX.CommandType = CommandType.Text
        cmdX.Connection = Conn()
        drX = cmdX.ExecuteReader
        If drX.HasRows Then
            Dim VoluntaryNSSFAmt As Decimal = 0

            Do While drX.Read
                Dim CalNSSFAmount As Decimal
                ' The rate is a percentage, so 20,000 at 6 gives 20,000 × 0.06 = 1,200 for that
                ' line.
                CalNSSFAmount = BasicPayment * (CDbl(drX.Item(0).ToString) / 100)
                Dim n As Integer
                n = dgvDeductions.Rows.Add()

                dgvDeductions.Rows(n).Cells(0).Value = ""
                dgvDeductions.Rows(n).Cells(1).Value = "Statutory"
                dgvDeductions.Rows(n).Cells(2).Value = "NSSF"
                dgvDeductions.Rows(n).Cells(3).Value = CalNSSFAmount

            Loop
            Conn.Close()
            ' One Voluntary NSSF line follows the percentage lines, and it is added only when the
            ' query returned rows.
            Dim n_VNSSF As Integer
            n_VNSSF = dgvDeductions.Rows.Add()
            dgvDeductions.Rows(n_VNSSF).Cells(1).Value = "Statutory"
            dgvDeductions.Rows(n_VNSSF).Cells(2).Value = "Voluntary NSSF"
            dgvDeductions.Rows(n_VNSSF).Cells(3).Value = VoluntaryNSSFAmt
        End If
    End Sub
End Class
