' Edits one employee's loan schedule and its month-by-month breakdown against SQL Server. Load
' uses the LoanNo set by the caller to fill the header through a stored procedure. The ListCount
' that query returns decides whether saved breakdown rows are listed or the grid starts empty.
' btnView builds a projected breakdown with ScheduleBreakDown, which asks a database function how
' much each month already deducted. btnSchedule then deletes the stored rows for the employee and
' loan and writes the grid back row by row. The fields EmpIDs, LoanNo and ListCount carry state
' between these handlers, and editing the amount, year or start month clears the grid so that it
' must be rebuilt before saving.
Imports IxdeNor.ModConnect
Imports System.Data.SqlClient

Public Class frmLoanDetails
    ''' <summary>
    ''' Employee id used for every save. It is 0 when no employee is loaded, and then the OK button
    ''' does nothing and no breakdown rows are written.
    ''' </summary>
    Dim EmpIDs As Integer = 0
    ''' <summary>
    ''' Set by the caller before showing the form to open an existing schedule; 0 means a new one.
    ''' ClearCtls sets it back to 0, so a cleared form saves the header with schedule number 0.
    ''' </summary>
    Public LoanNo As Integer = 0
    ''' <summary>
    ''' Taken from the ListCount column of the schedule query and read only in Load to choose
    ''' between listing saved rows and leaving the grid empty.
    ''' </summary>
    Dim ListCount As Integer = 0


    Private Sub frmLoanDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblTotalAmount.Text = ""
        lblTotalPaid.Text = ""
        lblBaalnce.Text = ""
        ListMonths(cboMonths, cCurrentMonth)
        txtYear.Text = cCurrentYear
        ListDeductions(cboLoanItem)
        If LoanNo > 0 Then
            GetLoanScheduleDetails(LoanNo)
        Else
            btnSearch.Enabled = True
            ClearCtls()
        End If
        ' ListCount stays 0 unless GetLoanScheduleDetails found a row, so a new loan takes the
        ' else path. The listing passes 0 as the employee, and its query filters by loan number
        ' only.
        If ListCount > 0 Then
            ListLoanBreakDown(dgvSchedules, 0, LoanNo)
        Else
            ' Called only for its side effect of clearing the grid.
            txtTotalAmt_TextChanged(sender, e)
        End If
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        ClearCtls()
        Me.Close()
    End Sub

    Private Sub txtYear_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtYear.KeyPress
        onlynumbers(e)
    End Sub

    Private Sub txtYear_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtYear.TextChanged
        ' Year, monthly amount and start month changes all route here, so a breakdown built from
        ' old inputs is discarded and btnSchedule finds no rows until btnView runs again.
        txtTotalAmt_TextChanged(sender, e)
    End Sub

    Private Sub txtTotalAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTotalAmt.KeyPress
        OnlyDigits(txtTotalAmt, e)
    End Sub

    Private Sub txtTotalAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTotalAmt.TextChanged
        dgvSchedules.Rows.Clear()
    End Sub

    Private Sub txtMonthlyAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMonthlyAmt.KeyPress
        OnlyDigits(txtMonthlyAmt, e)
    End Sub

    Private Sub txtMonthlyAmt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMonthlyAmt.TextChanged
        txtTotalAmt_TextChanged(sender, e)
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' Clearing first drops the previous EmpIDs and resets LoanNo to 0 before another employee
        ' is chosen.
        ClearCtls()
        FormName = "frmLoanDetails"
        frmSearchEmployee.ShowDialog()
    End Sub

    ''' <summary>
    ''' Fills the employee number and full name for EmpNum. When a row is found it records EmpIDs
    ''' and enables OK, and otherwise it clears the form. The query runs only when the connected
    ''' flag is set, and the connection is closed on both paths.
    ''' </summary>
    Public Sub GetEmployeeDetails(ByVal EmpNum As Integer)
        Dim cmd As New SqlClient.SqlCommand()
        If connected Then
            Dim Drs As New SqlClient.SqlCommand()
            Dim dr As SqlClient.SqlDataReader = Nothing
            cmd.CommandText = "GetEmployeeDetails"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = Conn()
            cmd.Parameters.AddWithValue("@EmpID", EmpNum)
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read()
                    EmpIDs = EmpNum
                    txtEmpNo.Text = dr("EmployeeNo").ToString()
                    ' Names are joined with single spaces, so an empty middle name leaves two
                    ' spaces between first and last name.
                    txtEmpName.Text = dr("FirstName").ToString() + " " + dr("MiddleName").ToString() + " " + dr("LastName").ToString()
                End While
                btnok.Enabled = True
            Else
                ClearCtls()
                btnok.Enabled = False
            End If
        Else
            MsgBox("Error occured" & vbCrLf & "Database connection Could not be found", MsgBoxStyle.Critical)
        End If
        Conn().Close()
    End Sub

    ''' <summary>
    ''' Loads the schedule header into the controls. When several rows come back, the last one wins.
    ''' ListCount is zeroed first so that a missing schedule leaves Load on the empty-grid path, and
    ''' in that case ClearCtls also resets LoanNo to 0.
    ''' </summary>
    Public Sub GetLoanScheduleDetails(ByVal LoanNum As Integer)
        Dim cmd As New SqlClient.SqlCommand()
        Dim Drs As New SqlClient.SqlCommand()
        Dim dr As SqlClient.SqlDataReader = Nothing
        cmd.CommandText = "GetLoanScheduleDetails"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@LoanScheduleNo", LoanNum)
        ' ExecuteReader is outside the Try, so an error from the procedure call is not caught by
        ' this method's handler.
        dr = cmd.ExecuteReader
        ListCount = 0
        Try
            If dr.HasRows Then
                While dr.Read()
                    EmpIDs = CInt(dr("Id").ToString())
                    txtEmpNo.Text = dr("EmployeeNo").ToString()
                    txtEmpName.Text = dr("Names").ToString()

                    ' Setting the amount, year and monthly boxes fires their TextChanged handlers,
                    ' which clear the grid. Load lists the breakdown only after this method
                    ' returns.
                    txtTotalAmt.Text = dr("LoanAmt").ToString()

                    cboMonths.SelectedValue = dr("StartMonth")
                    txtYear.Text = dr("StartYear").ToString()

                    cboLoanItem.SelectedValue = dr("LoanItemNo")

                    txtMonthlyAmt.Text = dr("MonthlyAmt").ToString()

                    ' The integer flag maps straight onto CheckState: 0 is Unchecked, 1 is Checked
                    ' and 2 is Indeterminate. btnSchedule and btnView act only on Checked.
                    chkLoanIsPosted.CheckState = CType(CInt(dr("LoanIsPosted").ToString()), CheckState)
                    ListCount = CInt(dr("ListCount").ToString())
                End While
                ' The search stays disabled while an existing schedule is loaded, so its employee
                ' cannot be swapped.
                btnSearch.Enabled = False
                btnok.Enabled = True
            Else
                ClearCtls()
                btnSearch.Enabled = True
                btnok.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(vbNullString + ex.Message, vbOKOnly, "System Error")
        End Try
        Conn().Close()
    End Sub

    ''' <summary>
    ''' Resets the inputs and zeroes EmpIDs and LoanNo. The amount boxes become "0", which passes
    ''' the non-empty checks in btnok but fails the greater-than-zero check. These assignments also
    ''' fire the grid-clearing handlers.
    ''' </summary>
    Public Sub ClearCtls()
        EmpIDs = 0
        txtEmpNo.Text = ""
        txtEmpName.Text = ""
        txtMonthlyAmt.Text = 0
        txtTotalAmt.Text = 0
        txtYear.Text = cCurrentYear
        cboLoanItem.SelectedValue = -1
        cboMonths.SelectedValue = cCurrentMonth
        btnok.Enabled = False
        LoanNo = 0
    End Sub

    ''' <summary>
    ''' Sends the header to UpdateLoanSchedule with LoanScheduleNo, which is 0 for a new schedule.
    ''' Amount paid, total periods and the pre-tax flag are always sent as 0, and the amounts and
    ''' year are passed as the raw box text. On success it refreshes the grid on frmManageLoans,
    ''' clears and closes this form. On failure it shows the message and stays open.
    ''' </summary>
    Public Sub UpdateLoanDetails(ByVal EmpNum As Integer, ByVal LoanScheduleNo As Integer)
        Dim cmd As New SqlClient.SqlCommand()
        Dim Drs As New SqlClient.SqlCommand()
        Dim dr As SqlClient.SqlDataReader = Nothing

        cmd.CommandText = "UpdateLoanSchedule"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@LoanScheduleNo", LoanScheduleNo)
        cmd.Parameters.AddWithValue("@EmployeeNo", EmpNum)
        cmd.Parameters.AddWithValue("@LoanAmt", txtTotalAmt.Text)
        cmd.Parameters.AddWithValue("@AmtPaid", 0)
        cmd.Parameters.AddWithValue("@MonthlyAmt", txtMonthlyAmt.Text)
        cmd.Parameters.AddWithValue("@StartMonth", cboMonths.SelectedValue)
        cmd.Parameters.AddWithValue("@StartYear", txtYear.Text)
        cmd.Parameters.AddWithValue("@TotalPeriods", 0)
        cmd.Parameters.AddWithValue("@LoanItemNo", cboLoanItem.SelectedValue)
        cmd.Parameters.AddWithValue("@IsPreTax", 0)
        Try
            ' The reader's rows are not read; only whether the call throws decides the branch.
            dr = cmd.ExecuteReader

            With frmManageLoans
                .LoadLoanSchedules(.dgvLoanSchedules, 0, 0)
            End With
            MsgBox("Loan Schedule Details Saved", MsgBoxStyle.Information, "Loan Schedule Details")
            Call ClearCtls()
            Me.Close()
        Catch ex As Exception
            MsgBox(vbNullString + ex.Message)
        End Try
        Conn().Close()
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        ' With no employee loaded the click does nothing and shows no message. For example, a
        ' total of 1200, a monthly amount of 100 and a positive year pass both checks and save.
        If EmpIDs > 0 Then
            If txtYear.Text <> "" And txtTotalAmt.Text <> "" And txtMonthlyAmt.Text <> "" Then
                If CDbl(txtMonthlyAmt.Text) > 0 And CDbl(txtTotalAmt.Text) > 0 And CDbl(txtYear.Text) > 0 Then
                    'Save Details
                    Call UpdateLoanDetails(EmpIDs, LoanNo)
                Else
                    MsgBox("Loan Amount, Monthly Amount and Year shound be greater than 0", MsgBoxStyle.Critical, "System Error")
                End If
            Else
                MsgBox("Please fill all Required Fields", MsgBoxStyle.Critical, "System Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds an equal-instalment breakdown by cell position. It makes j rows, each holding the
    ''' monthly amount, starting at the selected month and year.
    ''' </summary>
    Public Sub ScheduleBreakDown33(ByRef dgv As DataGridView)
        Dim count As Integer = 0
        Dim txtTotalAmtVal As Decimal
        Dim txtMonthlyAmtVal As Decimal
        Dim cboMonthsVal As Integer
        Dim txtYearVal As Integer
        Dim j As Integer = 0

        txtTotalAmtVal = CDec(txtTotalAmt.Text)
        txtMonthlyAmtVal = CDec(txtMonthlyAmt.Text)
        cboMonthsVal = CInt(cboMonths.SelectedValue)
        txtYearVal = CInt(txtYear.Text)

        ' Convert.ToInt32 on a Decimal rounds to the nearest whole number with halves going to
        ' even. For example, 1000/300 = 3.33 gives 3 rows totalling 900, and 1250/500 = 2.5 gives
        ' 2 rows.
        j = Convert.ToInt32(Decimal.Divide(txtTotalAmtVal, txtMonthlyAmtVal))
        If dgvSchedules.RowCount > 0 Then
            dgvSchedules.Rows.Clear()
        End If
        For i As Integer = 1 To j
            count += 1
            Dim k As Integer = dgv.Rows.Add
            dgv.Rows.Item(k).Cells(0).Value = count.ToString
            dgv.Rows.Item(k).Cells(1).Value = ""
            dgv.Rows.Item(k).Cells(2).Value = cboMonthsVal

            dgv.Rows.Item(k).Cells(3).Value = txtYearVal
            dgv.Rows.Item(k).Cells(4).Value = txtMonthlyAmtVal
            dgv.Rows.Item(k).Cells(5).Value = ""
            ' Months 1 to 11 step forward, and 12 wraps to 1 and adds a year. Any other value is
            ' left unchanged, so every row repeats it.
            If cboMonthsVal > 0 And cboMonthsVal < 12 Then
                cboMonthsVal += 1
            ElseIf cboMonthsVal = 12 Then
                cboMonthsVal = 1
                txtYearVal += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Works only when the grid has rows and the loan is marked posted. A first pass checks that
    ''' Month, Year and AmountRequired are numeric in every row. Bad rows turn red and the click
    ''' ends before the database is touched. Rows that pass turn black.
    ''' </summary>
    Private Sub btnSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSchedule.Click
        Dim isFloated As Boolean = 0
        Dim countInvalids As Integer = 0

        If dgvSchedules.RowCount > 0 Then
            If chkLoanIsPosted.CheckState = CheckState.Checked Then
                For Each br As DataGridViewRow In Me.dgvSchedules.Rows
                    ' VB And evaluates all three IsNumeric calls for every row.
                    isFloated = IsNumeric(br.Cells("Month").Value) And IsNumeric(br.Cells("Year").Value) And IsNumeric(br.Cells("AmountRequired").Value)
                    If (isFloated) Then
                        br.DefaultCellStyle.ForeColor = Color.Black
                    Else
                        br.DefaultCellStyle.ForeColor = Color.Red
                        countInvalids += 1
                    End If
                Next
                If (countInvalids > 0) Then
                    Exit Sub
                Else
                    ' Existing breakdown rows for this employee and loan are deleted first, then
                    ' each grid row is written again. Rows with a blank or non-positive amount are
                    ' not written back. A row that fails to save ends the save with the form open.
                    DeleteLoanScheduleBreakdown(EmpIDs, LoanNo)
                    For Each itemRow As DataGridViewRow In Me.dgvSchedules.Rows
                        If CStr(itemRow.Cells("AmountRequired").Value) <> "" Then
                            If itemRow.Cells("AmountRequired").Value > 0 And LoanNo > 0 And EmpIDs > 0 Then
                                If Not UpdateLoanScheduleBreakdown(EmpIDs, LoanNo, itemRow) Then Exit Sub
                            End If
                        End If
                    Next
                    ' The manage-loans grid is refreshed only after every row was written.
                    With frmManageLoans
                        .LoadLoanSchedules(.dgvLoanSchedules, 0, 0)
                    End With

                    MsgBox("Loan Schedule Details Updated", MsgBoxStyle.Information, "Loan Schedule Details")
                    Me.Close()
                End If
            Else
                MsgBox("The Loan is Not Posted", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes one grid row through UpdateLoanScheduleBreakdown, always with IsPosted and
    ''' PayDetailNo set to 0 and the loan item from the combo box. The amounts are formatted strings
    ''' in the grid, and CDec turns them back into decimals. It returns False after showing the
    ''' error, which stops the caller's loop.
    ''' </summary>
    Public Function UpdateLoanScheduleBreakdown(ByVal EmpNum As Integer, ByVal LoanScheduleNo As Integer, ByVal rowItem As DataGridViewRow) As Boolean
        Dim cmd As New SqlClient.SqlCommand()
        Dim Drs As New SqlClient.SqlCommand()
        Dim dr As SqlClient.SqlDataReader = Nothing

        cmd.CommandText = "UpdateLoanScheduleBreakdown"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@LoanNo", LoanScheduleNo)
        cmd.Parameters.AddWithValue("@EmployeeNum", EmpNum)
        cmd.Parameters.AddWithValue("@PayMonth", rowItem.Cells("Month").Value)
        cmd.Parameters.AddWithValue("@PayYear", rowItem.Cells("Year").Value)
        cmd.Parameters.AddWithValue("@AmtRequired", CDec(rowItem.Cells("AmountRequired").Value))
        cmd.Parameters.AddWithValue("@AmtPaid", CDec(rowItem.Cells("AmountPaid").Value))
        cmd.Parameters.AddWithValue("@IsPosted", 0)
        cmd.Parameters.AddWithValue("@PayDetailNo", 0)
        cmd.Parameters.AddWithValue("@LoanItemNo", cboLoanItem.SelectedValue)
        Try
            dr = cmd.ExecuteReader
        Catch ex As System.Exception
            MsgBox(vbNullString + ex.Message)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Removes every stored breakdown row for this loan number and employee using parameterized SQL
    ''' text. Errors are reported only through a message box.
    ''' </summary>
    Public Sub DeleteLoanScheduleBreakdown(ByVal EmpNum As Integer, ByVal LoanScheduleNo As Integer)
        Dim cmd As New SqlClient.SqlCommand()
        Dim Drs As New SqlClient.SqlCommand()
        Dim dr As SqlClient.SqlDataReader = Nothing

        cmd.CommandText = "DELETE FROM prp_LoanScheduleBreakdown WHERE LoanNo=@LoanNo AND EmployeeNum=@EmployeeNum"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@LoanNo", LoanScheduleNo)
        cmd.Parameters.AddWithValue("@EmployeeNum", EmpNum)
        Try
            dr = cmd.ExecuteReader
        Catch ex As System.Exception
            MsgBox(vbNullString + ex.Message)
        End Try
    End Sub

    Private Sub cboMonths_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMonths.SelectedIndexChanged
        ' While the IsLoading flag is set, filling the month list does not clear the grid.
        If Not IsLoading Then
            txtTotalAmt_TextChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Row count is the monthly count rounded up. Each month's row uses the amount the database
    ''' says was already deducted if it is positive. Otherwise the last row gets the total minus the
    ''' earlier planned amounts and the other rows get the monthly amount. For example, total 1000
    ''' and monthly 300 with no deductions gives ceiling(3.33) = 4 rows of 300, 300, 300 and 100.
    ''' </summary>
    Public Sub ScheduleBreakDown(ByRef dgv As DataGridView)
        Dim count As Decimal
        Dim count2 As Integer
        Dim count3 As Integer = 0
        Dim txtTotalAmtVal As Decimal
        Dim LastDecimalTotal As Decimal
        Dim LastIntpartTotal As Decimal
        Dim RealPartTotal As Decimal = 0

        txtTotalAmtVal = CDec(txtTotalAmt.Text)
        Dim sumCounter As Decimal = 0.0
        Dim txtTotalAmtVal2 As Decimal = CDec(txtTotalAmt.Text)
        Dim txtMonthlyAmtVal As Decimal = CDec(txtMonthlyAmt.Text)
        Dim RecentNumFound As Integer = 0
        Dim cboMonthsVal As Integer = CInt(cboMonths.SelectedValue)
        Dim txtYearVal As Integer = CInt(txtYear.Text)

        ' A monthly amount of 0 would divide by zero, and btnView calls this only when it is
        ' positive.
        Dim maxAmountToGet As Decimal = Math.Ceiling(txtTotalAmtVal2 / txtMonthlyAmtVal)
        Dim IntPartQuatient As Decimal = Decimal.Divide(Decimal.Subtract(txtTotalAmtVal2, RealPartTotal), txtMonthlyAmtVal)

        If dgvSchedules.RowCount > 0 Then
            dgvSchedules.Rows.Clear()
        End If

        ' The loop variable is Decimal, so i equals maxAmountToGet exactly on the last pass and
        ' the last-row branch is taken.
        For i As Decimal = Decimal.One To maxAmountToGet
            count3 += 1
            Dim computedPayAmount As Decimal = 0
            'value for deducted amount
            Dim AmountAlreadyDeducted As Decimal = GetPayslipMonthlyLoanPaidAmount(EmpIDs, LoanNo, cboMonthsVal, txtYearVal, CInt(cboLoanItem.SelectedValue), txtMonthlyAmtVal)
            ' Once deductions have brought the remaining total below the monthly amount, the
            ' planned amount is capped to it. For example, with 300 deducted in each of three
            ' months from 1000, the fourth month plans 100.
            If (txtMonthlyAmtVal > txtTotalAmtVal2) Then
                txtMonthlyAmtVal = txtTotalAmtVal2
            End If
            If AmountAlreadyDeducted > 0 Then
                computedPayAmount = AmountAlreadyDeducted
            Else
                If (maxAmountToGet = i) Then
                    ' count holds the planned amounts of the earlier rows, so in the four-row
                    ' example this gives 1000 - 900 = 100.
                    computedPayAmount = Decimal.Subtract(txtTotalAmtVal, CDec(count))
                Else
                    computedPayAmount = txtMonthlyAmtVal
                End If
            End If
            ' count is the running sum of planned monthly amounts. It advances by the planned amount
            ' even in months where a different sum was actually deducted.
            count = Decimal.Add(CDec(count), txtMonthlyAmtVal)
            If AmountAlreadyDeducted > 0 Then
                txtTotalAmtVal2 = Decimal.Subtract(txtTotalAmtVal2, AmountAlreadyDeducted)
            End If

            ' The Balance cell drops only by amounts already deducted. With no deductions, every
            ' row shows the full total.
            Dim k As Integer = dgv.Rows.Add
            dgv.Rows.Item(k).Cells("CounterNo").Value = count3.ToString
            dgv.Rows.Item(k).Cells("No").Value = ""
            dgv.Rows.Item(k).Cells("Month").Value = cboMonthsVal
            dgv.Rows.Item(k).Cells("Year").Value = txtYearVal
            dgv.Rows.Item(k).Cells("AmountRequired").Value = FormatNumber(computedPayAmount, 2)
            dgv.Rows.Item(k).Cells("AmountPaid").Value = FormatNumber(AmountAlreadyDeducted, 2)
            dgv.Rows.Item(k).Cells("Balance").Value = txtTotalAmtVal2
            ' Month wrap rules are the same as in ScheduleBreakDown33.
            If cboMonthsVal > 0 And cboMonthsVal < 12 Then
                cboMonthsVal += 1
            ElseIf cboMonthsVal = 12 Then
                cboMonthsVal = 1
                txtYearVal += 1
            End If
        Next
        ' Totals are recomputed from the rows just added.
        DisplayTotals()
    End Sub

    ''' <summary>
    ''' Sums AmountRequired and AmountPaid over the grid, skipping blank and non-positive cells, and
    ''' shows their difference. The cells hold formatted strings that late-bound comparison and
    ''' addition turn back into numbers. For example, required 300, 300, 300 and 100 with 300 paid
    ''' gives 1000 to pay, 300 paid and a balance of 700.
    ''' </summary>
    Public Sub DisplayTotals()
        Dim TotalToPay As Decimal = 0.0
        Dim TotalPaid As Decimal = 0.0
        Dim Balance As Decimal = 0.0
        For Each itemRow As DataGridViewRow In Me.dgvSchedules.Rows
            If CStr(itemRow.Cells("AmountRequired").Value) <> "" Then
                If itemRow.Cells("AmountRequired").Value > 0 Then
                    TotalToPay = TotalToPay + itemRow.Cells("AmountRequired").Value
                End If
            End If
            If CStr(itemRow.Cells("AmountPaid").Value) <> "" Then
                If itemRow.Cells("AmountPaid").Value > 0 Then
                    TotalPaid = TotalPaid + itemRow.Cells("AmountPaid").Value
                End If
            End If
        Next
        Balance = TotalToPay - TotalPaid
        lblTotalAmount.Text = "Total to Pay " + FormatNumber(TotalToPay, 2)
        lblTotalPaid.Text = "Total Paid " + FormatNumber(TotalPaid, 2)
        lblBaalnce.Text = "Balance " + FormatNumber(Balance, 2)
    End Sub

    ''' <summary>
    ''' Calls a scalar database function with the six values and returns the last value read. It
    ''' returns 0 when no row comes back or when the call fails, after showing the error. A NULL
    ''' result becomes an empty string, which CDec rejects, so that case also returns 0 with a
    ''' message.
    ''' </summary>
    Public Function GetPayslipMonthlyLoanPaidAmount(ByVal EmpNum As Integer, ByVal LoanScheduleNo As Integer, ByVal Mon As Integer, ByVal Yr As Integer, _
                                      ByVal LoanItemNo As Integer, ByVal DeductAmts As Decimal) As Decimal
        Dim cmd As New SqlClient.SqlCommand()
        Dim Mcmd As New SqlClient.SqlCommand()
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim dd As Decimal = 0
        cmd.CommandText = "SELECT dbo.GetPayslipMonthlyLoanPaidAmount(@LoanNo, @EMPNO, @Month, @Year, @LoanItemNo,@DeductAmts)"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@LoanNo", LoanScheduleNo)
        cmd.Parameters.AddWithValue("@EMPNO", EmpNum)
        cmd.Parameters.AddWithValue("@Month", Mon)
        cmd.Parameters.AddWithValue("@Year", Yr)
        cmd.Parameters.AddWithValue("@LoanItemNo", LoanItemNo)
        cmd.Parameters.AddWithValue("@DeductAmts", DeductAmts)
        Try
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read()
                    dd = CDec(dr(0).ToString())
                End While
            End If
        Catch ex As System.Exception
            MsgBox(vbNullString + ex.Message)
        End Try
        Return dd
    End Function

    ''' <summary>
    ''' Lists the stored breakdown rows for LoanScheduleNo, with each row's balance computed as
    ''' required minus paid. EmpNum is added as a parameter, but the query text does not use it.
    ''' btnSchedule is enabled when rows are found and is not disabled otherwise. Totals are
    ''' refreshed even when the query returns no rows.
    ''' </summary>
    Public Sub ListLoanBreakDown(ByRef dgv As DataGridView, ByVal EmpNum As Integer, ByVal LoanScheduleNo As Integer)
        dgv.Rows.Clear()
        Dim count As Integer = 0
        Dim cmd As New SqlClient.SqlCommand()
        Dim dd As Decimal = 0
        Dim Mcmd As New SqlClient.SqlCommand()
        Dim dr As SqlClient.SqlDataReader = Nothing
        ' Without ORDER BY, the database sets the row order.
        cmd.CommandText = "SELECT ScheduleBreakdownID, PayMonth, PayYear, AmtRequired, TotalPaid FROM prp_LoanScheduleBreakdown WHERE LoanNo=@LoanNo"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@LoanNo", LoanScheduleNo)
        cmd.Parameters.AddWithValue("@EMPNO", EmpNum)
        Try
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read()
                    count += 1
                    Dim k As Integer = dgv.Rows.Add
                    dgv.Rows.Item(k).Cells("CounterNo").Value = count.ToString
                    dgv.Rows.Item(k).Cells("No").Value = dr("ScheduleBreakdownID").ToString()
                    dgv.Rows.Item(k).Cells("Month").Value = dr("PayMonth").ToString()
                    dgv.Rows.Item(k).Cells("Year").Value = dr("PayYear").ToString()
                    dgv.Rows.Item(k).Cells("AmountRequired").Value = FormatNumber(dr("AmtRequired").ToString(), 2)
                    dgv.Rows.Item(k).Cells("AmountPaid").Value = FormatNumber(dr("TotalPaid").ToString(), 2)
                    dgv.Rows.Item(k).Cells("Balance").Value = FormatNumber(CDbl(dr("AmtRequired").ToString()) - CDbl(dr("TotalPaid").ToString()), 2)
                End While
                btnSchedule.Enabled = True
            End If
            DisplayTotals()
        Catch ex As System.Exception
            MsgBox(vbNullString + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the grid and disables saving, then rebuilds the breakdown only when all inputs are
    ''' filled and positive and a month is selected. CInt rounds fractional amounts for these checks
    ''' only.
    ''' </summary>
    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click
        dgvSchedules.Rows.Clear()
        btnSchedule.Enabled = False
        If txtTotalAmt.Text <> "" And txtMonthlyAmt.Text <> "" And txtYear.Text <> "" Then
            If CInt(txtTotalAmt.Text) > 0 And CInt(txtMonthlyAmt.Text) > 0 And CInt(txtYear.Text) > 0 And cboMonths.SelectedValue > 0 Then
                If CInt(txtTotalAmt.Text) > 0 Then
                    ScheduleBreakDown(dgvSchedules)
                    ' Saving a breakdown needs an existing loan, a loaded employee and the posted
                    ' box checked, matching the checks btnSchedule repeats.
                    If dgvSchedules.RowCount > 0 And LoanNo > 0 And EmpIDs > 0 And chkLoanIsPosted.CheckState = CheckState.Checked Then
                        btnSchedule.Enabled = True
                    Else
                        btnSchedule.Enabled = False
                    End If
                End If
            End If
        End If
    End Sub
End Class
