' Loads an employee's pay details and deductions into the payroll form, and saves them as a
' payslip for the current month and year. GetEmpPayDetails reads the employee record and fills the
' text boxes. It then loads the employee's non-statutory monthly deductions into
' dgvNonStatutoryDeducts and disables saving when the period's payslip is closed. On save,
' btnSave_Click looks up a payslip ID for CurrentEmployeeID, cCurrentMonth and cCurrentYear, and
' UpdatecPaySlip or AddPaySlip writes the payslip header, then each statutory row, each
' non-statutory row and the employee's monthly deductions. Both deduction grids share a cell
' layout: 0 deduction ID, 2 name, 3 amount, and the loaders fill 4 with the pre-tax flag.
Imports System.Data.SqlClient
Imports IxdeNor.ModPayRoll

Partial Public Class frmProcessPayroll
    Inherits System.Windows.Forms.Form

    Friend WithEvents dtpPayrollDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtEmpNo As System.Windows.Forms.TextBox
    Friend WithEvents txtEmpName As System.Windows.Forms.TextBox
    Friend WithEvents txtOvertime As System.Windows.Forms.TextBox
    Friend WithEvents txtBasicPay As System.Windows.Forms.TextBox
    Friend WithEvents dgvDeductions As System.Windows.Forms.DataGridView
    Friend WithEvents txtPreTaxDeduct As System.Windows.Forms.TextBox
    Friend WithEvents txtTaxablePay As System.Windows.Forms.TextBox
    Friend WithEvents txtPersonalRelief As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalPAYE As System.Windows.Forms.TextBox
    Friend WithEvents dgvNonStatutoryDeducts As System.Windows.Forms.DataGridView
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents DeductType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeductAmt As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Set by CheckPayroll and returned from it: True when no matching row reports a count above
    ''' zero.
    ''' </summary>
    Dim NewPayslip As Boolean
    Dim DeductionType As String
    ''' <summary>
    ''' Payslip ID read back from AddPayslip. It keeps its last value between saves, so it only
    ''' matches the current payslip after a read that returned a row.
    ''' </summary>
    Dim NewPaySlipID As Integer
    ''' <summary>
    ''' Fills the non-statutory grid with the deductions already stored on one payslip (IsStatutory
    ''' = 0), in DeductOrdering order. The grid is cleared first, so an empty result leaves it
    ''' empty. Errors appear in a message box, and the reader and connection are closed in Finally.
    ''' </summary>
    Public Sub LoadNonStatutoryDeducts(PaySlip As Integer)

        dgvNonStatutoryDeducts.Rows.Clear()
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim DeductID As Integer

        cmd.CommandText = "SELECT CompanyDeductsID, CompanyDeductTypeID, CompanyDeductName, DeductAmt,IsPreTax FROM dbo.prp_Emp_PaySlipsDeduct INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.prp_Emp_PaySlipsDeduct.CompanyDeductID WHERE dbo.prp_CompanyDeducts.IsStatutory = 0 and PaySlipsID=@PaySlip order by DeductOrdering ASC"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()

        cmd.Parameters.AddWithValue("@PaySlip", PaySlip)
        Try
            dr = cmd.ExecuteReader()

            If dr.HasRows Then

                While dr.Read

                    DeductID = dgvNonStatutoryDeducts.Rows.Add()
                    dgvNonStatutoryDeducts.Rows(DeductID).Cells(0).Value = dr("CompanyDeductsID").ToString
                    dgvNonStatutoryDeducts.Rows(DeductID).Cells(1).Value = "Non-Statutory"
                    dgvNonStatutoryDeducts.Rows(DeductID).Cells(2).Value = dr("CompanyDeductName").ToString
                    dgvNonStatutoryDeducts.Rows(DeductID).Cells(3).Value = dr("DeductAmt").ToString
                    ' The string is converted to a number for this comparison, so a stored 0
                    ' unticks the pre-tax cell and any other number ticks it.
                    If dr("IsPreTax").ToString = 0 Then
                        dgvNonStatutoryDeducts.Rows(DeductID).Cells(4).Value = False
                    Else
                        dgvNonStatutoryDeducts.Rows(DeductID).Cells(4).Value = True
                    End If

                    ' Absenteeism turns its amount back into days: amount divided by the daily
                    ' rate, which is basic pay over the days in the current month. For example,
                    ' basic pay 30,000 in a 30-day month is 1,000 a day, so a deduction of 3,000
                    ' shows 3 days. txtBasicPay must already hold the basic pay when this runs.
                    If dr("CompanyDeductName").ToString = AbsentismText Then
                        Dim NumOfDays As Integer = DateTime.DaysInMonth(cCurrentYear, cCurrentMonth)
                        ' FormatNumber with 0 digits rounds to whole days, so 2,600 at 1,000 a day
                        ' shows 3.
                        txtDaysAbsent.Text = FormatNumber(dr("DeductAmt").ToString / (txtBasicPay.Text / NumOfDays), 0)
                    End If

                End While

            Else
                dgvNonStatutoryDeducts.Rows.Clear()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If dr IsNot Nothing Then dr.Close()
            cmd.Connection.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Fills the grid with the employee's non-statutory monthly deductions, recurring or not, and
    ''' also sets the named IsLoan cell. The type label carries the employee ID, for example
    ''' "Non-Statutory (42)". There is no Catch, so a failure reaches the caller after Finally
    ''' closes the reader and connection.
    ''' </summary>
    Public Sub LoadMonthlyDeductsB(EmpID As Integer)

        dgvNonStatutoryDeducts.Rows.Clear()
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim DeductID As Integer

        cmd.CommandText = "SELECT CompanyDeductsID, CompanyDeductTypeID, CompanyDeductName, DeductAmt, IsPreTax, IsLoan FROM dbo.prp_Emp_MonthlyDeduct INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.prp_Emp_MonthlyDeduct.CompanyDeductID WHERE IsStatutory = 0 AND EmpID = @EmpNo ORDER BY DeductOrdering ASC"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()

        cmd.Parameters.AddWithValue("@EmpNo", EmpID)
        Try
            dr = cmd.ExecuteReader()

        If dr.HasRows Then

            While dr.Read

                DeductID = dgvNonStatutoryDeducts.Rows.Add()
                dgvNonStatutoryDeducts.Rows(DeductID).Cells(0).Value = dr("CompanyDeductsID").ToString
                dgvNonStatutoryDeducts.Rows(DeductID).Cells(1).Value = "Non-Statutory (" & EmpID & ")"
                dgvNonStatutoryDeducts.Rows(DeductID).Cells(2).Value = dr("CompanyDeductName").ToString
                dgvNonStatutoryDeducts.Rows(DeductID).Cells(3).Value = dr("DeductAmt").ToString
                If dr("IsPreTax").ToString = 0 Then
                    dgvNonStatutoryDeducts.Rows(DeductID).Cells(4).Value = False
                Else
                    dgvNonStatutoryDeducts.Rows(DeductID).Cells(4).Value = True
                End If
                ' IsLoan is stored as text, such as "1"; UpdatecEmployeeDeductions compares it
                ' with the number 1 when saving.
                dgvNonStatutoryDeducts.Rows(DeductID).Cells("IsLoan").Value = dr("IsLoan").ToString
            End While

        Else
            dgvNonStatutoryDeducts.Rows.Clear()
        End If
        Finally
            If dr IsNot Nothing Then dr.Close()
            cmd.Connection.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Same fill as LoadMonthlyDeductsB, but only for deductions with IsRecurring = 0, and it sets
    ''' no IsLoan cell. Errors are not caught here and go to the caller.
    ''' </summary>
    Public Sub LoadMonthlyDeducts(EmpID As Integer)

        dgvNonStatutoryDeducts.Rows.Clear()
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim DeductID As Integer

        cmd.CommandText = "SELECT CompanyDeductsID, CompanyDeductTypeID, CompanyDeductName, DeductAmt, IsPreTax FROM dbo.prp_Emp_MonthlyDeduct INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.prp_Emp_MonthlyDeduct.CompanyDeductID WHERE IsStatutory = 0 AND EmpID = @EmpNo AND dbo.prp_CompanyDeducts.IsRecurring=0 ORDER BY DeductOrdering ASC"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()

        cmd.Parameters.AddWithValue("@EmpNo", EmpID)
        dr = cmd.ExecuteReader()

        If dr.HasRows Then

            While dr.Read

                DeductID = dgvNonStatutoryDeducts.Rows.Add()
                dgvNonStatutoryDeducts.Rows(DeductID).Cells(0).Value = dr("CompanyDeductsID").ToString
                dgvNonStatutoryDeducts.Rows(DeductID).Cells(1).Value = "Non-Statutory (" & EmpID & ")"
                dgvNonStatutoryDeducts.Rows(DeductID).Cells(2).Value = dr("CompanyDeductName").ToString
                dgvNonStatutoryDeducts.Rows(DeductID).Cells(3).Value = dr("DeductAmt").ToString
                If dr("IsPreTax").ToString = 0 Then
                    dgvNonStatutoryDeducts.Rows(DeductID).Cells(4).Value = False
                Else
                    dgvNonStatutoryDeducts.Rows(DeductID).Cells(4).Value = True
                End If

            End While

        Else
            dgvNonStatutoryDeducts.Rows.Clear()
        End If
        dr.Close()
        cmd.Connection.Close()

    End Sub
    ''' <summary>
    ''' Runs the CheckPayroll stored procedure with IsClosed fixed at 0 and reads the first column
    ''' of each row. Each row overwrites NewPayslip, so the last row decides. For example, a value
    ''' of 1 returns False, meaning a payslip exists, while 0 or no rows returns True.
    ''' </summary>
    Public Function CheckPayroll(EmpID As Integer, PayMonth As Integer, PayYear As Integer) As Boolean


        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing

        cmd.CommandText = "CheckPayroll"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Conn()

        cmd.Parameters.AddWithValue("@EmpID", EmpID)
        cmd.Parameters.AddWithValue("@PayMonth", PayMonth)
        cmd.Parameters.AddWithValue("@PayYear", PayYear)
        cmd.Parameters.AddWithValue("@IsClosed", 0)
        dr = cmd.ExecuteReader()


        If dr.HasRows Then

            While dr.Read

                If dr(0).ToString > 0 Then
                    NewPayslip = False
                Else
                    NewPayslip = True
                End If

            End While

        Else
            NewPayslip = True
        End If
        dr.Close()
        cmd.Connection.Close()

        Return NewPayslip

    End Function
    ''' <summary>
    ''' Sets btnSave from the IsClosed value of the matching payslip, and the last row wins. When no
    ''' payslip exists, the button keeps its current state, which is why GetEmpPayDetails enables it
    ''' before calling this.
    ''' </summary>
    Public Sub CheckPayroll2(EmpID As Integer, PayMonth As Integer, PayYear As Integer)


        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing

        cmd.CommandText = "SELECT IsClosed FROM prp_Emp_PaySlips WHERE EMPNO=@EmpID AND PayMonth=@PayMonth AND PayYear=@PayYear"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()

        cmd.Parameters.AddWithValue("@EmpID", EmpID)
        cmd.Parameters.AddWithValue("@PayMonth", PayMonth)
        cmd.Parameters.AddWithValue("@PayYear", PayYear)
        dr = cmd.ExecuteReader()


        If dr.HasRows Then

            While dr.Read

                If dr(0).ToString > 0 Then
                    btnSave.Enabled = False
                Else
                    btnSave.Enabled = True
                End If

            End While

        End If
        dr.Close()
        cmd.Connection.Close()


    End Sub
    ''' <summary>
    ''' A payslip ID above zero means the period already has a payslip, so it is updated; otherwise
    ''' a new one is added. GetcPayslipID is called again to get the ID passed to the update.
    ''' </summary>
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click

        If GetcPayslipID(CurrentEmployeeID, cCurrentMonth, cCurrentYear) > 0 Then
            If MsgBox("Are you sure you want to Update Employee Payheads?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                UpdatecPaySlip(GetcPayslipID(CurrentEmployeeID, cCurrentMonth, cCurrentYear))
            End If
        Else
            If MsgBox("Are you sure you want to Create Employee Payheads?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                AddPaySlip()
            End If
        End If

        ' Runs even when the user answers No. It reloads the grid from the employee's monthly
        ' deductions, so grid edits that were not saved are discarded.
        LoadMonthlyDeductsB(CurrentEmployeeID)

    End Sub
    ''' <summary>
    ''' Loads the row for CurrentEmployeeID into the text boxes. IsLoading is True while the boxes
    ''' are filled and is reset at the end, also after an error, because the Catch does not rethrow.
    ''' </summary>
    Public Sub GetEmpPayDetails(EmpNum As Integer)

        IsLoading = True
        Dim Basics As Decimal, sQuery As String
        Dim cmd As SqlCommand, dr As SqlDataReader
        sQuery = "SELECT BasicPay,FirstName,MiddleName,LastName,EmployeeNo,EmpDaysAbsent, OtherIncome FROM dbo.prp_employees WHERE Id=@EMPNO"
        dr = Nothing

        cmd = New SqlCommand(sQuery, Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@EMPNO", CurrentEmployeeID)

        Try
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                Do While dr.Read
                    ' The BasicPay text is converted to Decimal, then shown with two decimals.
                    Basics = dr("BasicPay").ToString
                    ' A String plus a Double is numeric addition here, so the box shows other
                    ' income plus allowances. For example, OtherIncome "500" with allowances of
                    ' 1,200 gives 1700. OtherIncome must convert to a number.
                    ' It is set before the basic pay, whose TextChanged works out the earnings from it.
                    txtOvertime.Text = dr("OtherIncome").ToString + Convert.ToDouble(GetEmployeeAllowanceTotal(CurrentEmployeeID))
                    txtBasicPay.Text = FormatNumber(Basics, 2)
                    ' The three name parts are joined with single spaces, so an empty middle name
                    ' gives two spaces, for example "Jane  Doe".
                    txtEmpName.Text = dr("FirstName").ToString & " " & dr("MiddleName").ToString & " " & dr("LastName").ToString
                    txtEmpNo.Text = dr("EmployeeNo").ToString
                    txtDaysAbsent.Text = dr("EmpDaysAbsent").ToString
                Loop


                ' The grid is filled only when the employee row exists. Any error from the loader
                ' is shown by the Catch below, and the button settings after it are then skipped.
                LoadMonthlyDeductsB(CurrentEmployeeID)
                btnDays.Enabled = True
                ' A payslip of a closed period cannot be saved again; any other can.
                btnSave.Enabled = True
                CheckPayroll2(CurrentEmployeeID, cCurrentMonth, cCurrentYear)
            Else

                ' No matching employee clears the form instead of leaving the previous employee's
                ' values.
                ClearControl()
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Closes the connection whether or not the read succeeded.
        Conn.Close()
        IsLoading = False
    End Sub
    ''' <summary>
    ''' Rewrites an existing payslip header, then its statutory rows, its non-statutory rows and the
    ''' employee's monthly deductions, in that order. PayFreq and BranchID are sent as 1 and
    ''' AccountNo as empty. PayMode comes from GetEmpPayMode, while AddPaySlip always sends 1.
    ''' </summary>
    Public Sub UpdatecPaySlip(PaySlipID As Integer)

        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing

        cmd.CommandText = "UpdatePayslip"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Conn()

        cmd.Parameters.AddWithValue("@PaySlipID", PaySlipID)
        cmd.Parameters.AddWithValue("@EMPNO", CurrentEmployeeID)
        cmd.Parameters.AddWithValue("@PayMonth", cCurrentMonth)
        cmd.Parameters.AddWithValue("@PayYear", cCurrentYear)
        cmd.Parameters.AddWithValue("@PayDate", dtpPayrollDate.Value)
        cmd.Parameters.AddWithValue("@PayFreq", 1)
        cmd.Parameters.AddWithValue("@PayMode", GetEmpPayMode(CurrentEmployeeID))
        cmd.Parameters.AddWithValue("@BranchID", 1)
        cmd.Parameters.AddWithValue("@AccountNo", "")
        ' These CDbl conversions run before the Try, so a box that does not hold a number raises
        ' the error to the caller instead of showing the message box.
        cmd.Parameters.AddWithValue("@BasicPay", CDbl(txtBasicPay.Text))
        cmd.Parameters.AddWithValue("@Pension", CDbl(txtPreTaxDeduct.Text))
        cmd.Parameters.AddWithValue("@PersonalRelief", CDbl(txtPersonalRelief.Text))
        cmd.Parameters.AddWithValue("@TaxablePay", CDbl(txtTaxablePay.Text))
        cmd.Parameters.AddWithValue("@PAYE", CDbl(txtTotalPAYE.Text))
        cmd.Parameters.AddWithValue("@OverTime", CDbl(txtOvertime.Text))
        cmd.Parameters.AddWithValue("@PaySlipDaysAbsent", txtDaysAbsent.Text)
        cmd.Parameters.AddWithValue("@IsClosed", 0)


        Try
            dr = cmd.ExecuteReader()

            ' Statutory rows are written when cell 0 holds an ID. A failing row rethrows, which
            ' stops the remaining rows and shows the error below.
            If dgvDeductions.Rows.Count > 0 Then
                For Each row As DataGridViewRow In dgvDeductions.Rows
                    If CStr(row.Cells(0).Value) <> "" Then
                        UpdatecPaySlipStatutoryDeductions(PaySlipID, row)
                    End If
                Next
            End If

            If dgvNonStatutoryDeducts.Rows.Count > 0 Then
                For Each row1 As DataGridViewRow In dgvNonStatutoryDeducts.Rows
                    ' On update, only rows with an ID and an amount of zero or more are written to
                    ' the payslip, while AddPaySlip writes every row that has an ID. The employee's
                    ' standing deductions below are still updated for every row with an ID, zero
                    ' amounts included.
                    If (CStr(row1.Cells(0).Value) <> "") And (row1.Cells(3).Value >= 0) And (CStr(row1.Cells(3).Value) <> "") Then
                        UpdatecPaySlipNonStatutoryDeductions(PaySlipID, row1)
                    End If
                Next
            End If

            ' Each non-statutory row with an ID is also saved as the employee's monthly deduction,
            ' so the amount on the payslip carries forward to later months.
            If dgvNonStatutoryDeducts.Rows.Count > 0 Then
                For Each row2 As DataGridViewRow In dgvNonStatutoryDeducts.Rows
                    If CStr(row2.Cells(0).Value) <> "" Then
                        UpdatecEmployeeDeductions(CurrentEmployeeID, row2)
                    End If
                Next
            End If

            MsgBox("Record Saved Successfully")

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "System Error")

        End Try

        Conn.Close()

    End Sub
    ''' <summary>
    ''' Inserts a new payslip header through AddPayslip, then writes the deduction rows against the
    ''' returned ID, using the same three loops as UpdatecPaySlip.
    ''' </summary>
    Public Sub AddPaySlip()

        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing

        cmd.CommandText = "AddPayslip"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Conn()

        cmd.Parameters.AddWithValue("@EMPNO", CurrentEmployeeID)
        cmd.Parameters.AddWithValue("@PayMonth", cCurrentMonth)
        cmd.Parameters.AddWithValue("@PayYear", cCurrentYear)
        cmd.Parameters.AddWithValue("@PayDate", dtpPayrollDate.Value)
        cmd.Parameters.AddWithValue("@PayFreq", 1)
        cmd.Parameters.AddWithValue("@PayMode", 1)
        cmd.Parameters.AddWithValue("@BranchID", 1)
        cmd.Parameters.AddWithValue("@AccountNo", "")
        cmd.Parameters.AddWithValue("@BasicPay", CDbl(txtBasicPay.Text))
        cmd.Parameters.AddWithValue("@Pension", CDbl(txtPreTaxDeduct.Text))
        cmd.Parameters.AddWithValue("@PersonalRelief", CDbl(txtPersonalRelief.Text))
        cmd.Parameters.AddWithValue("@TaxablePay", CDbl(txtTaxablePay.Text))
        cmd.Parameters.AddWithValue("@PAYE", CDbl(txtTotalPAYE.Text))
        cmd.Parameters.AddWithValue("@OverTime", CDbl(txtOvertime.Text))
        cmd.Parameters.AddWithValue("@PaySlipDaysAbsent", txtDaysAbsent.Text)
        cmd.Parameters.AddWithValue("@IsClosed", 0)

        Try
            dr = cmd.ExecuteReader()
            Do While dr.Read
                ' The new ID is read from the first column of the result set, and the last row
                ' wins. If no row comes back, NewPaySlipID keeps its previous value, and the
                ' deductions are written against that value.
                NewPaySlipID = dr(0).ToString
            Loop
            If dgvDeductions.Rows.Count > 0 Then
                For Each row As DataGridViewRow In dgvDeductions.Rows
                    If CStr(row.Cells(0).Value) <> "" Then
                        UpdatecPaySlipStatutoryDeductions(NewPaySlipID, row)
                    End If
                Next
            End If

            If dgvNonStatutoryDeducts.Rows.Count > 0 Then
                For Each row1 As DataGridViewRow In dgvNonStatutoryDeducts.Rows
                    ' Unlike the update path, any row with an ID is written here, whatever its
                    ' amount.
                    If CStr(row1.Cells(0).Value) <> "" Then
                        UpdatecPaySlipNonStatutoryDeductions(NewPaySlipID, row1)
                    End If
                Next
            End If

            If dgvNonStatutoryDeducts.Rows.Count > 0 Then
                For Each row2 As DataGridViewRow In dgvNonStatutoryDeducts.Rows
                    If CStr(row2.Cells(0).Value) <> "" Then
                        UpdatecEmployeeDeductions(CurrentEmployeeID, row2)
                    End If
                Next
            End If

            MsgBox("Record Saved Successfully")

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "System Error")

        End Try

        Conn.Close()

    End Sub
    ''' <summary>
    ''' Writes one statutory row through UpdatePayslipDeductions, sending the amount and the named
    ''' VoluntaryAmt cell. CDbl turns an empty (Nothing) cell into 0, but empty text or other
    ''' non-numeric text throws. Errors are rethrown to the saving loop, and the connection is
    ''' closed either way.
    ''' </summary>
    Public Sub UpdatecPaySlipStatutoryDeductions(PaySlipID As Integer, row As DataGridViewRow)
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing

        cmd.CommandText = "UpdatePayslipDeductions"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Conn()

        cmd.Parameters.AddWithValue("@PaySlipID", PaySlipID)
        cmd.Parameters.AddWithValue("@CompanyDeductID", row.Cells(0).Value)
        cmd.Parameters.AddWithValue("@DeductType", DeductionType)
        cmd.Parameters.AddWithValue("@DeductInfo", row.Cells(2).Value)
        cmd.Parameters.AddWithValue("@DeductAmt", CDbl(row.Cells(3).Value))
        cmd.Parameters.AddWithValue("@VoluntaryAmt", CDbl(row.Cells("VoluntaryAmt").Value))

        Try
            dr = cmd.ExecuteReader()

        Catch ex As Exception
            Throw
        Finally
            cmd.Connection.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Writes one non-statutory row through the same stored procedure as the statutory rows, with
    ''' the voluntary amount fixed at 0.
    ''' </summary>
    Public Sub UpdatecPaySlipNonStatutoryDeductions(PaySlipID As Integer, row As DataGridViewRow)
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing

        cmd.CommandText = "UpdatePayslipDeductions"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Conn()

        cmd.Parameters.AddWithValue("@PaySlipID", PaySlipID)
        cmd.Parameters.AddWithValue("@CompanyDeductID", row.Cells(0).Value)
        cmd.Parameters.AddWithValue("@DeductType", DeductionType)
        cmd.Parameters.AddWithValue("@DeductInfo", row.Cells(2).Value)
        cmd.Parameters.AddWithValue("@DeductAmt", CDbl(row.Cells(3).Value))
        cmd.Parameters.AddWithValue("@VoluntaryAmt", 0)

        Try
            dr = cmd.ExecuteReader()

        Catch ex As Exception
            Throw
        Finally
            cmd.Connection.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Nothing is saved unless EmpID is above zero. Otherwise, the row's ID, name and amount are
    ''' passed to SavecEmployeeDeductions, and loan rows also go to UpdateMonthlyLoanAmt with the
    ''' same values.
    ''' </summary>
    Public Sub UpdatecEmployeeDeductions(EmpID As Integer, row As DataGridViewRow)
        If EmpID > 0 Then
            SavecEmployeeDeductions(EmpID, CInt(row.Cells(0).Value), CStr(row.Cells(2).Value), CDbl(row.Cells(3).Value))

            ' Only rows whose IsLoan cell equals 1 touch the loan balance. LoadMonthlyDeductsB and
            ' Reload Loan (LoadLoanRepaymentNew) fill that cell. Rows from the other loaders leave
            ' it empty, so they never reach UpdateMonthlyLoanAmt.
            If row.Cells("IsLoan").Value = 1 Then
                UpdateMonthlyLoanAmt(EmpID, CInt(row.Cells(0).Value), CStr(row.Cells(2).Value), CDbl(row.Cells(3).Value))
            End If
        End If
    End Sub

End Class
