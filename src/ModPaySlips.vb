''' <summary>
''' Works out one employee row of a payroll grid and saves the deduction rows, payslip and payslip
''' lines behind it. The LoadAllDeductions* routines write the employee's current deductions into
''' the monthly deductions table, one row per company deduction. NHIF, NSSF and PAYE are worked out
''' from pay, and loan amounts come from the loan schedule breakdown. GeneratePaySlips and
''' SaveEmployeePaySlipsMonthly read those rows back as pretax and non-pretax totals, cap the pretax
''' sum at UpperLimitPension, compute taxable pay and PAYE, and fill the row's cells.
''' SaveEmployeePaySlipsMonthly also saves the payslip through a stored procedure and, once it has
''' an ID, writes the statutory, non-statutory and allowance lines. Several routines share the
''' Conn() connection and, through cmdString, a shared cmd and dr.
''' </summary>
Module ModPaySlips
    ''' <summary>
    ''' Grid columns from this index on are treated as computed figures: right-aligned and
    ''' read-only.
    ''' </summary>
    Private StartCol As Integer = 7
    ''' <summary>
    ''' Every SaveMonthlyDeductions* insert targets whatever table this holds at call time. The read
    ''' queries below name prp_Emp_MonthlyDeduct directly, so pointing this elsewhere sends writes
    ''' to one table while reads still come from the other.
    ''' </summary>
    Public DeductionsTableName As String = "prp_Emp_MonthlyDeduct"
    Dim DeductionType As String = "Deductions"
    Dim AllowanceType As String = "Allowances"
    ''' <summary>
    ''' Collects the raw DeductAmt text of each non-empty total read by
    ''' GetTotalStatutoryDeductsPreTaxNew and GetTotalNonStatutoryDeductsNew, one per line.
    ''' </summary>
    Dim AmtsList As String = ""
    ''' <summary>
    ''' Fills one grid row from deductions already saved in prp_Emp_MonthlyDeduct. The
    ''' LoadAllDeductions* routines must run first, or every total reads 0.
    ''' </summary>
    Public Sub GeneratePaySlips(ByVal dgv As DataGridView, ByVal row As DataGridViewRow)
        ' The IDs cell must hold a value CInt can convert. An empty cell throws before any query
        ' runs. empNo keys all four deduction lookups below.
        Dim empNo As Integer = CInt(row.Cells("IDs").Value)

        ' BasicPays is the pay figure that tax and NSSF are based on, after the allowance is added
        ' below.
        Dim EmpBasicPay As Decimal = CDec(row.Cells("BasicPays").Value)

        ' A scalar database function gives the non-pretax allowance total, so each row generated
        ' costs one extra round trip.
        Dim mAllowance As Decimal = GetEmployeeAllowanceTotalNonPretax(CInt(row.Cells("IDs").Value))
        ' In this method OtherIncomes feeds TotalEarnings and net pay, but not taxable pay or
        ' NSSF.
        Dim OtherIncome As Decimal = CDec(row.Cells("OtherIncomes").Value)
        Dim TotalEarnings As Decimal = EmpBasicPay + OtherIncome
        ' The allowance is added after TotalEarnings is taken, so the TotalEarnings cell counts it
        ' once, through OtherIncome. Taxable pay, the NSSF cell and the deduction lookups below all
        ' include it; net pay is taken from TotalEarnings, so it is not counted twice there.
        EmpBasicPay += mAllowance

        ''load statutory deductions total 
        Dim TotalNonStatDeduct As Decimal = GetTotalNonStatutoryDeductsNew(empNo, EmpBasicPay, 1)
        ' The third argument is the IsPreTax flag bound into the query: 1 above for the pretax
        ' non-statutory sum, 0 here for the non-pretax sum. Both come back in whole units, because
        ' GetTotalNonStatutoryDeductsNew rounds through an Integer.
        Dim TotalNonStatDeductNonPretax As Decimal = GetTotalNonStatutoryDeductsNew(empNo, EmpBasicPay, 0)
        ' The statutory pair binds its own fixed IsPreTax value, pretax for this one and
        ' non-pretax for the next, so their last two arguments do not change what is read.
        Dim TotalStatDeduct As Decimal = GetTotalStatutoryDeductsPreTaxNew(empNo, EmpBasicPay, 0, 1)
        Dim TotalStatDeductNonPretax As Decimal = GetTotalStatutoryDeductsNonPreTaxNew(empNo, EmpBasicPay, 0, 0)

        ' Only pretax amounts, statutory plus non-statutory, reduce taxable pay. This pair is the
        ' sum the pension cap below applies to.
        Dim AllDeducts As Decimal = TotalStatDeduct + TotalNonStatDeduct
        ' Non-pretax amounts are never capped and go straight into the total deduction.
        Dim TotalNonPreTaxDeducts As Decimal = TotalStatDeductNonPretax + TotalNonStatDeductNonPretax

        ' These display sums split by statutory status rather than by tax treatment, and they use
        ' the uncapped pretax figures.
        Dim TotalStatPrtxNonPrtx As Decimal = TotalStatDeduct + TotalStatDeductNonPretax
        Dim TotalNonStatPrtxNonPrtx As Decimal = TotalNonStatDeduct + TotalNonStatDeductNonPretax

        Dim mTotalDeduct As Decimal = 0
        Dim TaxablePay As Decimal = 0
        Dim cPAYE As Decimal = 0

        ' Only the pretax sum is capped. Say pretax statutory is 1,080, pretax non-statutory is
        ' 20,000 and UpperLimitPension were 20,000: AllDeducts becomes 20,000, not 21,080.
        If AllDeducts > ModPayRoll.UpperLimitPension Then
            AllDeducts = ModPayRoll.UpperLimitPension
        End If


        ' OtherIncome is not taxed here. Example: basic 50,000 plus allowance 5,000 is 55,000;
        ' minus capped pretax 3,000 gives TaxablePay 52,000.
        TaxablePay = EmpBasicPay - AllDeducts
        ' FormatNumber returns a string that converts back to Decimal, leaving PAYE rounded to 2
        ' places.
        cPAYE = FormatNumber(CalculatePAYE(TaxablePay, PersonalRelief), 2)
        ' The capped AllDeducts feeds the total, so any pretax amount above the cap is not in
        ' T_Deduct or NetPay. The PretaxDeduct cell shows the uncapped sum.
        mTotalDeduct = AllDeducts + TotalNonPreTaxDeducts + cPAYE

        row.Cells("TotalEarnings").Value = EmpBasicPay + OtherIncome
        ' This second assignment is the one that stays, so the cell ends as basic plus
        ' OtherIncome.
        row.Cells("TotalEarnings").Value = TotalEarnings

        ' The Statutory cell adds the pretax and non-pretax statutory totals before any capping.
        ' The tooltip shows the two parts on separate lines.
        row.Cells("Statutory").Value = TotalStatPrtxNonPrtx
        row.Cells("Statutory").ToolTipText = "Total Pretax = " & TotalStatDeduct & vbCrLf & "Total Non-Pretax = " & TotalStatDeductNonPretax
        ' Same split for non-statutory amounts. Both parts here are the whole-unit figures from
        ' GetTotalNonStatutoryDeductsNew.
        row.Cells("Non_Statutory").Value = TotalNonStatPrtxNonPrtx
        row.Cells("Non_Statutory").ToolTipText = "Total Pretax = " & TotalNonStatDeduct & vbCrLf & "Total Non-Pretax = " & TotalNonStatDeductNonPretax

        row.Cells("TaxablePay").Value = TaxablePay
        ' The PAYE cell holds the same two-place value that went into T_Deduct, so the two cells
        ' agree.
        row.Cells("PAYE").Value = cPAYE

        row.Cells("T_Deduct").Value = mTotalDeduct

        row.Cells("PretaxDeduct").Value = TotalNonStatDeduct + TotalStatDeduct
        ' Worked through: basic 50,000 and OtherIncome 5,000 give TotalEarnings 55,000. With
        ' capped pretax 3,000, non-pretax 500 and PAYE p, T_Deduct is 3,500 + p and NetPay is
        ' 51,500 - p.
        row.Cells("NetPay").Value = TotalEarnings - mTotalDeduct
        ' & binds more loosely than -, so the subtraction is done before the text is joined, and
        ' the tooltip shows the same figure as the cell.
        row.Cells("NetPay").ToolTipText = "Net Pay" & vbCrLf & TotalEarnings - mTotalDeduct

        ' The NSSF column is optional in this grid, so it is filled only when it exists.
        If dgv.Columns.Contains("NSSF") Then
            ' NSSF here is worked out on basic plus allowance, with OtherIncome left out.
            row.Cells("NSSF").Value = ModPayRoll.CalculateEmployeeNSSF(EmpBasicPay, 1)
        End If

        ' This runs on every call. Columns from StartCol on become right-aligned and read-only,
        ' and earlier columns keep their settings.
        For i = StartCol To dgv.Columns.Count - 1
            dgv.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv.Columns(i).ReadOnly = True
        Next
    End Sub
    ''' <summary>
    ''' Unlike GeneratePaySlips, the allowance is not added. Taxable pay includes OtherIncome
    ''' whenever basic pay is above 0.
    ''' </summary>
    Public Sub GeneratePaySlipsOLD(ByVal dgv As DataGridView, ByVal row As DataGridViewRow)
        Dim empNo As Integer = CInt(row.Cells("IDs").Value)

        Dim EmpBasicPay As Decimal = CDec(row.Cells("BasicPays").Value)
        Dim EmpBasicPayFull As Decimal = CDec(row.Cells("BasicPays").Value)
        Dim OtherIncome As Decimal = CDec(row.Cells("OtherIncomes").Value)
        Dim TotalEarnings As Decimal = EmpBasicPay + OtherIncome
        ' Neither assignment changes a value: EmpBasicPayFull already equals EmpBasicPay, and
        ' nothing is added to basic pay in this method.
        EmpBasicPay = EmpBasicPay
        EmpBasicPayFull = EmpBasicPay

        ''load statutory deductions total 
        Dim TotalNonStatDeduct As Decimal = GetTotalNonStatutoryDeductsNew(empNo, EmpBasicPay, 1)
        ' Same four lookups as GeneratePaySlips. These readers sum saved monthly rows, so the
        ' basic pay passed in does not affect their result.
        Dim TotalNonStatDeductNonPretax As Decimal = GetTotalNonStatutoryDeductsNew(empNo, EmpBasicPay, 0)
        Dim TotalStatDeduct As Decimal = GetTotalStatutoryDeductsPreTaxNew(empNo, EmpBasicPay, 0, 1)
        Dim TotalStatDeductNonPretax As Decimal = GetTotalStatutoryDeductsNonPreTaxNew(empNo, EmpBasicPay, 0, 0)

        Dim AllDeducts As Decimal = TotalStatDeduct + TotalNonStatDeduct
        Dim TotalNonPreTaxDeducts As Decimal = TotalStatDeductNonPretax + TotalNonStatDeductNonPretax

        Dim TotalStatPrtxNonPrtx As Decimal = TotalStatDeduct + TotalStatDeductNonPretax
        Dim TotalNonStatPrtxNonPrtx As Decimal = TotalNonStatDeduct + TotalNonStatDeductNonPretax

        Dim mTotalDeduct As Decimal = 0
        Dim TaxablePay As Decimal = 0
        Dim cPAYE As Decimal = 0

        ' Same cap as GeneratePaySlips: only the pretax sum is limited.
        If AllDeducts > ModPayRoll.UpperLimitPension Then
            AllDeducts = ModPayRoll.UpperLimitPension
        End If

        ' Example: basic 30,000, other income 2,000 and capped pretax 1,500 give TaxablePay
        ' 30,500.
        If EmpBasicPay > 0 Then
            TaxablePay = TotalEarnings - AllDeducts
        Else
            ' With basic 0 or below, OtherIncome is left out and taxable pay can fall below zero.
            ' For example, basic 0 and capped pretax 200 give -200.
            TaxablePay = EmpBasicPay - AllDeducts
        End If

        cPAYE = FormatNumber(CalculatePAYE(TaxablePay, PersonalRelief), 2)
        ' The total deduction is capped pretax plus non-pretax plus PAYE rounded to two places.
        mTotalDeduct = AllDeducts + TotalNonPreTaxDeducts + cPAYE

        ' No allowance is added here, so this equals TotalEarnings.
        row.Cells("TotalEarnings").Value = EmpBasicPay + OtherIncome
        row.Cells("Statutory").Value = TotalStatPrtxNonPrtx
        row.Cells("Statutory").ToolTipText = "Total Pretax = " & TotalStatDeduct & vbCrLf & "Total Non-Pretax = " & TotalStatDeductNonPretax
        row.Cells("Non_Statutory").Value = TotalNonStatPrtxNonPrtx
        row.Cells("Non_Statutory").ToolTipText = "Total Pretax = " & TotalNonStatDeduct & vbCrLf & "Total Non-Pretax = " & TotalNonStatDeductNonPretax

        row.Cells("TaxablePay").Value = TaxablePay
        row.Cells("PAYE").Value = cPAYE

        row.Cells("T_Deduct").Value = mTotalDeduct

        row.Cells("PretaxDeduct").Value = TotalNonStatDeduct + TotalStatDeduct
        ' Net pay is basic plus OtherIncome minus the total deduction. It is written as a raw
        ' Decimal, not as formatted text.
        row.Cells("NetPay").Value = EmpBasicPay + OtherIncome - mTotalDeduct
        row.Cells("NetPay").ToolTipText = "Net Pay" & vbCrLf & EmpBasicPay + OtherIncome - mTotalDeduct

        ' NSSF uses basic pay only, because no allowance is added in this method.
        If dgv.Columns.Contains("NSSF") Then
            row.Cells("NSSF").Value = ModPayRoll.CalculateEmployeeNSSF(EmpBasicPay, 1)
        End If

        ' Same column styling as GeneratePaySlips, repeated on every call.
        For i = StartCol To dgv.Columns.Count - 1
            dgv.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv.Columns(i).ReadOnly = True
        Next
    End Sub

    ''' <summary>
    ''' Works from the company's statutory settings. NHIF and NSSF are computed from BasicPayment,
    ''' and any other row uses its configured amount.
    ''' </summary>
    Public Function GetTotalStatutoryDeducts(BasicPayment As Decimal, VoluntaryNSSF As Decimal, IsPreTax As Integer) As Decimal
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim TotalDeducts As Decimal = 0
        Dim Amt As Decimal = 0

        ' Reads company-wide statutory settings for one tax treatment, with nothing per employee.
        ' Two employees with the same basic pay therefore get the same total.
        SQLText = "SELECT CompanyDeductName, (CompanyDeductAmt) as DeductAmt FROM dbo.prp_CompanyDeducts WHERE dbo.prp_CompanyDeducts.IsStatutory = 1 AND IsPreTax=@IsPreTax"
        cmd.CommandText = SQLText
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        ' IsPreTax is compared with the flag column, so callers pass 1 or 0.
        cmd.Parameters.AddWithValue("@IsPreTax", IsPreTax)
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            ' Example: rows NHIF, NSSF and one fixed item of 200 give TotalNHIF(basic) +
            ' CalculateEmployeeNSSF(basic, 1) + 200. Names are matched exactly as stored.
            While dr.Read
                ' The empty check comes first, so a NHIF or NSSF row with no configured amount
                ' adds 0 instead of a computed figure.
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    Amt = 0
                ElseIf dr.Item("CompanyDeductName").ToString = "NHIF" Then
                    Amt = TotalNHIF(BasicPayment)
                ElseIf dr.Item("CompanyDeductName").ToString = "NSSF" Then
                    Amt = CalculateEmployeeNSSF(BasicPayment, 1)
                Else
                    ' Any other statutory row adds its configured amount as given. CDec throws if
                    ' that text is not numeric.
                    Amt = CDec(dr.Item("DeductAmt").ToString)
                End If
                TotalDeducts += Amt
            End While
            Conn.Close()
        Else
            ' Amt is still 0 here, so a query with no rows returns a total of 0.
            TotalDeducts += Amt
        End If
        Return TotalDeducts
    End Function

    Public Function GetTotalNonStatutoryDeducts(EmpID As Integer, BasicPayment As Decimal, IsPreTax As Integer) As Decimal
        Dim TotalNonStatutoryDeducts As Integer = 0
        SQLText = "SELECT SUM(DeductAmt) AS DeductAmt FROM dbo.prp_Emp_MonthlyDeduct INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.prp_Emp_MonthlyDeduct.CompanyDeductID WHERE IsStatutory = 0 AND IsPreTax=1 AND EmpID = @EmpNo"
        ' Only this second query text runs. It keeps active, non-loan rows with a positive
        ' configured amount.
        SQLText = "SELECT CompanyDeductName, (CompanyDeductAmt) AS DeductAmt FROM prp_CompanyDeducts where dbo.prp_CompanyDeducts.IsStatutory = 0 AND IsActive=1 and IsLoan=0 and CompanyDeductAmt>0 and IsPreTax=@IsPreTax"
        ' cmd and dr are not locals here. They are shared with the other routines that use them,
        ' and each call replaces whatever dr held.
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@IsPreTax", IsPreTax)
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            While dr.Read
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    TotalNonStatutoryDeducts = 0
                ElseIf dr.Item("CompanyDeductName").ToString = "NHIF" Then
                    ' CInt rounds each computed or configured amount on its own before the sum.
                    ' For example, 1,080.40 adds 1,080.
                    TotalNonStatutoryDeducts += CInt(TotalNHIF(BasicPayment))
                ElseIf dr.Item("CompanyDeductName").ToString = "NSSF" Then
                    TotalNonStatutoryDeducts += CInt(ModPayRoll.CalculateEmployeeNSSF(BasicPayment, 1))
                Else
                    TotalNonStatutoryDeducts += CInt(dr.Item("DeductAmt").ToString)
                End If
            End While
            Conn.Close()
        Else
            TotalNonStatutoryDeducts = 0
        End If
        Return TotalNonStatutoryDeducts
    End Function
    ''' <summary>
    ''' Inserts unconditionally, with IsActive=1. Callers that want one row per deduction call
    ''' DeleteSinglePayrollDeduction first.
    ''' </summary>
    Public Sub SaveMonthlyDeductions(EmpID As Integer, CompanyDeductID As Integer, mDeductInfo As String, DeductAmt As Decimal)
        Dim MonDeductcmd As New SqlClient.SqlCommand
        Dim MonDeductdr As SqlClient.SqlDataReader = Nothing
        ' A table name cannot be a parameter, so whatever DeductionsTableName holds at call time
        ' is the target table.
        MonDeductcmd.CommandText = "INSERT INTO " & DeductionsTableName & " ([CompanyDeductID],[EmpID],[mDeductInfo],[DeductAmt], IsActive) values(@CompanyDeductID, @EmpID, @mDeductInfo, @DeductAmt,1)"
        MonDeductcmd.CommandType = CommandType.Text
        MonDeductcmd.Connection = Conn()
        ' Parameters are bound by name, so the order they are added in need not match the column
        ' list.
        MonDeductcmd.Parameters.AddWithValue("@EmpID", EmpID)
        MonDeductcmd.Parameters.AddWithValue("@CompanyDeductID", CompanyDeductID)
        MonDeductcmd.Parameters.AddWithValue("@mDeductInfo", mDeductInfo)
        MonDeductcmd.Parameters.AddWithValue("@DeductAmt", DeductAmt)
        Try
            ' ExecuteReader runs the INSERT. A failure is shown and swallowed, and the connection
            ' is closed either way.
            MonDeductdr = MonDeductcmd.ExecuteReader
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "System Error")
        End Try
        Conn.Close()
    End Sub

    ''' <summary>
    ''' Same insert as SaveMonthlyDeductions, but the row is tied to a loan schedule breakdown.
    ''' LoanScheduleNo goes into the LoanNum column.
    ''' </summary>
    Public Sub SaveMonthlyDeductionsNew(EmpID As Integer, CompanyDeductID As Integer, mDeductInfo As String, DeductAmt As Decimal, LoanScheduleBreakdownNo As Integer, LoanScheduleNo As Integer)
        Dim MonDeductcmd As New SqlClient.SqlCommand
        Dim MonDeductdr As SqlClient.SqlDataReader = Nothing

        ' LoanScheduleBreakdownNo ties the row to one due breakdown, and LoanNum ties it to the
        ' schedule that breakdown belongs to.
        MonDeductcmd.CommandText = "INSERT INTO " & DeductionsTableName & " ([CompanyDeductID],[EmpID],[mDeductInfo],[DeductAmt], IsActive, LoanScheduleBreakdownNo, LoanNum) values(@CompanyDeductID, @EmpID, @mDeductInfo, @DeductAmt,1, @LoanScheduleBreakdownNo, @LoanNum)"

        MonDeductcmd.CommandType = CommandType.Text
        MonDeductcmd.Connection = Conn()
        MonDeductcmd.Parameters.AddWithValue("@EmpID", EmpID)
        MonDeductcmd.Parameters.AddWithValue("@CompanyDeductID", CompanyDeductID)
        MonDeductcmd.Parameters.AddWithValue("@mDeductInfo", mDeductInfo)
        MonDeductcmd.Parameters.AddWithValue("@DeductAmt", DeductAmt)
        MonDeductcmd.Parameters.AddWithValue("@LoanScheduleBreakdownNo", LoanScheduleBreakdownNo)
        MonDeductcmd.Parameters.AddWithValue("@LoanNum", LoanScheduleNo)
        ' A failed insert is reported and swallowed. The caller then goes on to update the loan
        ' amount as though the row had been saved.
        Try
            MonDeductdr = MonDeductcmd.ExecuteReader
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "System Error")
        End Try
        Conn.Close()
    End Sub

    ''' <summary>
    ''' Same insert as SaveMonthlyDeductions, but linked through LoanScheduleDetailNo, which is
    ''' passed as a Decimal.
    ''' </summary>
    Public Sub SaveMonthlyDeductionsAuto(EmpID As Integer, CompanyDeductID As Integer, mDeductInfo As String, DeductAmt As Decimal, LoanScheduleDetailNo As Decimal)
        Dim MonDeductcmd As New SqlClient.SqlCommand
        Dim MonDeductdr As SqlClient.SqlDataReader = Nothing
        ' This variant fills LoanScheduleDetailNo instead of the breakdown and loan number
        ' columns.
        MonDeductcmd.CommandText = "INSERT INTO " & DeductionsTableName & " ([CompanyDeductID],[EmpID],[mDeductInfo],[DeductAmt], IsActive, LoanScheduleDetailNo) values(@CompanyDeductID, @EmpID, @mDeductInfo, @DeductAmt,1, @LoanScheduleDetailNo)"
        MonDeductcmd.CommandType = CommandType.Text
        MonDeductcmd.Connection = Conn()
        MonDeductcmd.Parameters.AddWithValue("@EmpID", EmpID)
        MonDeductcmd.Parameters.AddWithValue("@CompanyDeductID", CompanyDeductID)
        MonDeductcmd.Parameters.AddWithValue("@mDeductInfo", mDeductInfo)
        MonDeductcmd.Parameters.AddWithValue("@DeductAmt", DeductAmt)
        MonDeductcmd.Parameters.AddWithValue("@LoanScheduleDetailNo", LoanScheduleDetailNo)
        ' Errors are shown and swallowed, as in the other inserts.
        Try
            MonDeductdr = MonDeductcmd.ExecuteReader
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "System Error")
        End Try
        Conn.Close()
    End Sub

    ''' <summary>
    ''' Saves one monthly deduction per posted breakdown row due in cCurrentMonth/cCurrentYear with
    ''' AmtRequired above 0. It also calls UpdateMonthlyLoanAmt for each.
    ''' </summary>
    Public Sub LoadLoanRepaymentAmountNew(ByRef dgv As DataGridView, LoanItemNo As Integer, LoanItemType As String, LoanItemName As String, EmployeeNum As Integer)
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        ' MonthlyAmt and LoanAmt both alias AmtRequired. The amount saved is the breakdown's
        ' required amount, not a balance.
        cmd.CommandText = "SELECT prp_LoanSchedules.LoanItemNo, IsPreTax, (prp_LoanScheduleBreakdown.AmtRequired) AS MonthlyAmt, (prp_LoanScheduleBreakdown.AmtRequired) AS LoanAmt, (prp_LoanScheduleBreakdown.AmtPaid) AS AmtPaid, ScheduleBreakdownID, LoanScheduleID FROM  dbo.prp_LoanSchedules INNER JOIN dbo.prp_LoanScheduleBreakdown ON dbo.prp_LoanSchedules.LoanScheduleID = dbo.prp_LoanScheduleBreakdown.LoanNo WHERE PayMonth=@PayMonth AND PayYear=@PayYear AND prp_LoanSchedules.LoanItemNo=@LoanItemNo AND LoanIsPosted=1 AND AmtRequired>0 and EmployeeNo=@EmployeeNo"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        ' The period comes from the shared cCurrentMonth and cCurrentYear, so they must hold the
        ' month being processed before this runs.
        cmd.Parameters.AddWithValue("@PayMonth", cCurrentMonth)
        cmd.Parameters.AddWithValue("@PayYear", cCurrentYear)
        cmd.Parameters.AddWithValue("@EmployeeNo", EmployeeNum)
        cmd.Parameters.AddWithValue("@LoanItemNo", LoanItemNo)
        ' The join keeps only breakdowns of posted schedules for this employee and loan item, due
        ' in the current month, with an amount still required.
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            While dr.Read
                Dim MonthlyAmt As Decimal = CDec(dr.Item("MonthlyAmt").ToString)
                Dim LoanAmt As Decimal = CDbl(dr.Item("LoanAmt").ToString) - CDbl(dr.Item("AmtPaid").ToString)


                ' The query already requires AmtRequired above 0, so this check passes for every
                ' row returned.
                If MonthlyAmt > 0 Then
                    ' The schedule's LoanItemNo equals the LoanItemNo argument because of the
                    ' query filter. It is stored as the monthly row's CompanyDeductID.
                    Dim DeductionID As Integer = CInt(dr.Item("LoanItemNo").ToString)
                    Dim DeductionType As String = LoanItemType
                    Dim DeductionName As String = LoanItemName
                    Dim DeductionAmt As Decimal = MonthlyAmt

                    Dim VoluntaryAmt As Decimal = 0
                    Dim IsPreTax As Boolean = CBool(dr.Item("IsPreTax").ToString)
                    Dim IsActive As Boolean = True
                    Dim LoanScheduleBreakdownNo As Integer = CInt(dr.Item("ScheduleBreakdownID").ToString)
                    Dim LoanScheduleNo As Integer = CInt(dr.Item("LoanScheduleID").ToString)
                    ' Nothing is deleted here. Several breakdown rows for the same loan item in
                    ' one month each add their own deduction row.
                    SaveMonthlyDeductionsNew(EmployeeNum, DeductionID, DeductionName, DeductionAmt, LoanScheduleBreakdownNo, LoanScheduleNo)
                    ' Runs once for each saved row, after the insert, with the amount converted to
                    ' Double.
                    Call frmProcessPayroll.UpdateMonthlyLoanAmt(EmployeeNum, DeductionID, DeductionName, CDbl(DeductionAmt))
                End If
            End While
            Conn.Close()
        Else

        End If
    End Sub
    ''' <summary>
    ''' Takes MonthlyAmt from prp_LoanSchedules itself. A loan qualifies only while LoanAmt minus
    ''' dbo.TotalLoanAmtPaidWithNotPosted is above 0.
    ''' </summary>
    Public Sub LoadLoanRepaymentAmount(ByRef dgv As DataGridView, LoanItemNo As Integer, LoanItemType As String, LoanItemName As String, EmployeeNum As Integer)
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        ' A schedule is due once its start year and month are on or before the current period.
        cmd.CommandText = "SELECT * FROM dbo.prp_LoanSchedules WHERE LoanItemNo=@LoanItemNo AND (StartYear<@StartYear OR (StartYear=@StartYear AND StartMonth<=@StartMonth)) AND EmployeeNo=@EmployeeNo and LoanIsPosted=1 AND (LoanAmt-(dbo.TotalLoanAmtPaidWithNotPosted([LoanScheduleID],0,0)))>0"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        ' StartMonth and StartYear are bound to the current period, so a schedule qualifies from
        ' its start month onward. A schedule starting in month 11 of year Y is due in month 11 of
        ' Y and in month 2 of Y+1, but not in month 10 of Y.
        cmd.Parameters.AddWithValue("@StartMonth", cCurrentMonth)
        cmd.Parameters.AddWithValue("@StartYear", cCurrentYear)
        cmd.Parameters.AddWithValue("@EmployeeNo", EmployeeNum)
        cmd.Parameters.AddWithValue("@LoanItemNo", LoanItemNo)
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            While dr.Read
                ' MonthlyAmt is the schedule's fixed instalment. The same amount is saved each
                ' month until the paid-amount function shows the loan cleared.
                Dim MonthlyAmt As Decimal = CDec(dr.Item("MonthlyAmt").ToString)
                Dim LoanAmt As Decimal = CDbl(dr.Item("LoanAmt").ToString) - CDbl(dr.Item("AmtPaid").ToString)


                ' A schedule with MonthlyAmt of 0 or below saves nothing, even while a balance
                ' remains.
                If MonthlyAmt > 0 Then
                    Dim DeductionID As Integer = CInt(dr.Item("LoanItemNo").ToString)
                    Dim DeductionType As String = LoanItemType
                    Dim DeductionName As String = LoanItemName
                    Dim DeductionAmt As Decimal = MonthlyAmt

                    Dim VoluntaryAmt As Decimal = 0
                    Dim IsPreTax As Boolean = CBool(dr.Item("IsPreTax").ToString)
                    Dim IsActive As Boolean = True
                    ' The row saved here has no loan schedule link, unlike
                    ' LoadLoanRepaymentAmountNew.
                    SaveMonthlyDeductions(EmployeeNum, DeductionID, DeductionName, DeductionAmt)
                    ' Same loan update as the breakdown version, once per schedule row.
                    Call frmProcessPayroll.UpdateMonthlyLoanAmt(EmployeeNum, DeductionID, DeductionName, CDbl(DeductionAmt))
                End If
            End While
            Conn.Close()
        Else

        End If
    End Sub

    ''' <summary>
    ''' Returns 0 when no breakdown is due this month, when the procedure returns no rows, or when
    ''' it fails. Otherwise it returns the first column of the last row.
    ''' </summary>
    Public Function UpdateMonthlyLoanAmtAuto(EmpID As Integer, CompanyDeductID As Integer, mDeductInfo As String, DeductAmt As Decimal) As Integer
        ' The schedule number to pay comes from EmpID and the current period. 0 or below means
        ' nothing is due, and the procedure is not called.
        Dim upperLoanBreakDown As Integer = GetPayMonthLoanScheduleNoToPay(EmpID, cCurrentMonth, cCurrentYear)
        Dim LoanScheduleBrkDwnNo As Integer = 0
        If upperLoanBreakDown > 0 Then
            Dim cmd As New SqlClient.SqlCommand
            Dim dr As SqlClient.SqlDataReader = Nothing
            cmd.CommandText = "UpdateMonthlyLoanAmt"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = Conn()
            ' The payslip is looked up for CurrentEmployeeID. EmpID only drives the schedule
            ' lookup.
            cmd.Parameters.AddWithValue("@PayrollID", GetcPayslipID(CurrentEmployeeID, cCurrentMonth, cCurrentYear))
            cmd.Parameters.AddWithValue("@PayMonth", cCurrentMonth)
            cmd.Parameters.AddWithValue("@PayYear", cCurrentYear)
            ' From here @IsPosted is always 0, and DeductAmt is sent as @AmtRequired.
            cmd.Parameters.AddWithValue("@IsPosted", 0)
            cmd.Parameters.AddWithValue("@ScheduleNo", upperLoanBreakDown)
            cmd.Parameters.AddWithValue("@AmtRequired", DeductAmt)
            Try
                dr = cmd.ExecuteReader
                If dr.HasRows Then
                    While dr.Read
                        LoanScheduleBrkDwnNo = CInt(dr.Item(0).ToString)
                    End While
                End If
            Catch ex As Exception
                MsgBox(ex.Message, vbCritical, "System Error")
            End Try
            ' The connection is closed after the Try, whether or not the procedure succeeded.
            Conn.Close()
        End If
        Return LoanScheduleBrkDwnNo
    End Function
    ''' <summary>
    ''' Reads active non-loan company deductions matching the statutory and on-demand flags. Rows
    ''' come statutory first, then pretax before non-pretax.
    ''' </summary>
    Public Sub LoadAllDeductionsOnDemand(ByRef dgv As DataGridView, EmpID As Integer, BasicPayment As Decimal, IsStatutory As Integer, OnDemand As Integer)
        Dim IsPreTaxStatutoryDeducts As Integer = 0
        ' Same selection as LoadAllDeductionsLatest. There is no amount filter, so rows configured
        ' at 0 are read too.
        SQLText = "SELECT CompanyDeductsID, CompanyDeductTypeID, CompanyDeductName, CompanyDeductAmt, IsStatutory, IsPreTax, IsActive, IsLoan FROM dbo.prp_CompanyDeducts WHERE IsActive=1 AND IsLoan=0 AND IsStatutory=@IsStatutory AND OnDemand=@OnDemand order by IsStatutory DESC, IsPreTax DESC"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@IsStatutory", IsStatutory)
        cmd.Parameters.AddWithValue("@OnDemand", OnDemand) ''Demand

        ' Reads through the shared cmd and dr. The absenteeism lookup below uses its own cmdV and
        ' drV, so this outer reader is not replaced.
        dr = cmd.ExecuteReader

        Dim TotalDeductAmt As Decimal = 0
        If dr.HasRows Then
            While dr.Read
                Dim DeductsID As Integer = 0
                Dim DeductID As Integer = CInt(dr.Item("CompanyDeductsID").ToString)
                Dim DeductType As String = dr.Item("IsStatutory").ToString
                Dim DeductName As String = dr.Item("CompanyDeductName").ToString
                Dim DeductAmt As Decimal = CDec(dr.Item("CompanyDeductAmt").ToString)
                ' One database call per deduction row, although the value is the same for every
                ' row of an employee.
                Dim VoluntaryNSSF As Decimal = GetEmpVoluntaryNSSF(EmpID)
                Dim IsPreTax As Boolean = CBool(dr.Item("IsPreTax").ToString)
                Dim IsActive As Boolean = CBool(dr.Item("IsActive").ToString)

                Dim NonStatutoryNonPretaxDeducts As Decimal = 0
                Dim NonStatutoryNonPretaxNSSFDeducts As Decimal = 0
                If CDbl(dr.Item("IsStatutory").ToString) = 1 Then
                    DeductType = "Statutory"
                Else
                    DeductType = "Non-Statutory"
                End If

                ' PAYE's base is BasicPayment minus the smaller of (TotalDeductAmt + voluntary
                ' NSSF) and UpperLimitPension. Example: basic 40,000 and voluntary 1,000 give
                ' ExcessAmt 39,000.
                NonStatutoryNonPretaxDeducts = TotalDeductAmt + VoluntaryNSSF

                If NonStatutoryNonPretaxDeducts > UpperLimitPension Then
                    NonStatutoryNonPretaxDeducts = UpperLimitPension
                End If


                If dr.Item("CompanyDeductName").ToString = "NHIF" Then
                    DeductAmt = TotalNHIF(BasicPayment)
                ElseIf dr.Item("CompanyDeductName").ToString = "NSSF" Then
                    ' The NSSF local is set to 0 at the top of each pass and is read here before
                    ' it is assigned below. TotalDeductAmt therefore gains 0 either way, and the
                    ' PAYE base reduces to basic minus the capped voluntary NSSF.
                    If CDbl(dr.Item("IsPreTax").ToString) = 1 Then
                        ' GetDeductNSSF returning 0 means the employee is not charged NSSF, so the
                        ' amount becomes 0.
                        If GetDeductNSSF(EmpID) = 0 Then
                            TotalDeductAmt += 0
                        Else
                            TotalDeductAmt += NonStatutoryNonPretaxNSSFDeducts
                        End If
                    End If
                    DeductAmt = CalculateEmployeeNSSF(BasicPayment, 1)
                    ' NSSF is computed first, then replaced by 0 when GetDeductNSSF returns 0.
                    ' This makes a second query for the same flag.
                    If GetDeductNSSF(EmpID) = 0 Then
                        DeductAmt = 0
                        NonStatutoryNonPretaxNSSFDeducts = 0
                    Else
                        NonStatutoryNonPretaxNSSFDeducts = DeductAmt
                    End If

                ElseIf dr.Item("CompanyDeductName").ToString = "PAYE" Then
                    ' FormatNumber rounds the base to two places as text. The text converts back
                    ' to Decimal before CalculatePAYE gets it.
                    Dim ExcessAmt As Decimal = FormatNumber(BasicPayment - NonStatutoryNonPretaxDeducts, 2)
                    DeductAmt = CalculatePAYE(ExcessAmt, PersonalRelief)
                End If
                ' DeductsID and DeductID hold the same CompanyDeductsID value.
                DeductsID = CInt(dr.Item("CompanyDeductsID").ToString)

                ' Only this branch saves anything. With OnDemand other than 1, rows are read and
                ' worked out but nothing is written.
                If OnDemand = 1 Then
                    ' Only posted absenteeism for this employee, this deduction and the current
                    ' period counts.
                    Dim sqlV As String = "SELECT * FROM prp_Absenteeism WHERE  EmpNo=@EmployeeNo AND PayMonth=@PayMonth AND PayYear=@PayYear AND DeductNum=@DeductNum and IsPosted=1"
                    Dim drV As SqlClient.SqlDataReader = Nothing
                    Dim cmdV As New SqlClient.SqlCommand(sqlV, Conn)
                    cmdV.CommandType = CommandType.Text
                    ''Add the parameters.
                    cmdV.Parameters.AddWithValue("@EmployeeNo", EmpID)
                    cmdV.Parameters.AddWithValue("@PayMonth", cCurrentMonth)
                    cmdV.Parameters.AddWithValue("@PayYear", cCurrentYear)
                    cmdV.Parameters.AddWithValue("@DeductNum", DeductsID)
                    Try
                        ' When there is no absence row, nothing is written for this deduction, and
                        ' any monthly row already saved for it is kept.
                        drV = cmdV.ExecuteReader
                        If drV.HasRows Then
                            While drV.Read
                                ' The posted absenteeism amount replaces any computed figure. Each
                                ' absence row deletes and reinserts, so with several rows only the
                                ' last AbsentAmt remains.
                                DeductAmt = CDec(drV.Item("AbsentAmt").ToString)
                                Call DeleteSinglePayrollDeduction(DeductID, EmpID)
                                SaveMonthlyDeductions(EmpID, DeductID, DeductName, DeductAmt)
                            End While
                        Else

                        End If
                        cmdV.Connection.Close()
                    Catch ex As Exception
                        MsgBox(ex.Message, vbCritical, "System Error")
                    End Try
                End If
            End While
            Conn.Close()
        Else
            IsPreTaxStatutoryDeducts = 0
        End If
    End Sub

    ''' <summary>
    ''' Unlike LoadAllDeductions, this has no CompanyDeductAmt&gt;0 filter, so deductions configured
    ''' at 0 are also saved.
    ''' </summary>
    Public Sub LoadAllDeductionsLatest(ByRef dgv As DataGridView, EmpID As Integer, BasicPayment As Decimal, IsStatutory As Integer, OnDemand As Integer)
        Dim IsPreTaxStatutoryDeducts As Integer = 0
        SQLText = "SELECT CompanyDeductsID, CompanyDeductTypeID, CompanyDeductName, CompanyDeductAmt, IsStatutory, IsPreTax, IsActive, IsLoan FROM dbo.prp_CompanyDeducts WHERE IsActive=1 AND IsLoan=0 AND IsStatutory=@IsStatutory AND OnDemand=@OnDemand order by IsStatutory DESC, IsPreTax DESC"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@IsStatutory", IsStatutory)
        cmd.Parameters.AddWithValue("@OnDemand", OnDemand) ''Demand

        dr = cmd.ExecuteReader

        Dim TotalDeductAmt As Decimal = 0

        If dr.HasRows Then
            While dr.Read
                Dim DeductID As Integer = CInt(dr.Item("CompanyDeductsID").ToString)
                Dim DeductType As String = dr.Item("IsStatutory").ToString
                Dim DeductName As String = dr.Item("CompanyDeductName").ToString
                Dim DeductAmt As Decimal = CDec(dr.Item("CompanyDeductAmt").ToString)
                Dim VoluntaryNSSF As Decimal = GetEmpVoluntaryNSSF(EmpID)
                Dim IsPreTax As Boolean = CBool(dr.Item("IsPreTax").ToString)
                Dim IsActive As Boolean = CBool(dr.Item("IsActive").ToString)

                Dim NonStatutoryNonPretaxDeducts As Decimal = 0
                Dim NonStatutoryNonPretaxNSSFDeducts As Decimal = 0
                If CDbl(dr.Item("IsStatutory").ToString) = 1 Then
                    DeductType = "Statutory"
                Else
                    DeductType = "Non-Statutory"
                End If

                If GetDeductNSSF(EmpID) = 0 Then
                    NonStatutoryNonPretaxNSSFDeducts = 0
                End If

                NonStatutoryNonPretaxDeducts = TotalDeductAmt + VoluntaryNSSF

                If NonStatutoryNonPretaxDeducts > UpperLimitPension Then
                    NonStatutoryNonPretaxDeducts = UpperLimitPension
                End If


                If dr.Item("CompanyDeductName").ToString = "NHIF" Then
                    DeductAmt = TotalNHIF(BasicPayment)
                ElseIf dr.Item("CompanyDeductName").ToString = "NSSF" Then
                    If CDbl(dr.Item("IsPreTax").ToString) = 1 Then
                        ' As in the other loaders, this adds the per-pass local, which is still 0
                        ' here. The PAYE base is therefore basic minus the capped voluntary NSSF.
                        TotalDeductAmt += NonStatutoryNonPretaxNSSFDeducts
                    End If
                    DeductAmt = CalculateEmployeeNSSF(BasicPayment, 1)
                    ' The computed NSSF is kept unless GetDeductNSSF returns 0, in which case an
                    ' NSSF row of 0 is saved.
                    NonStatutoryNonPretaxNSSFDeducts = DeductAmt
                    If GetDeductNSSF(EmpID) = 0 Then
                        DeductAmt = 0

                        NonStatutoryNonPretaxNSSFDeducts = 0
                    End If

                ElseIf dr.Item("CompanyDeductName").ToString = "PAYE" Then
                    ' Example: basic 40,000 and voluntary NSSF 1,000 give a base of 39,000.00. The
                    ' saved row is named PAYE, which the total readers leave out.
                    Dim ExcessAmt As Decimal = FormatNumber(BasicPayment - NonStatutoryNonPretaxDeducts, 2)
                    DeductAmt = CalculatePAYE(ExcessAmt, PersonalRelief)
                End If

                ' Delete then insert keeps one monthly row per deduction, so rerunning for the
                ' same employee does not stack duplicates.
                Call DeleteSinglePayrollDeduction(DeductID, EmpID)
                SaveMonthlyDeductions(EmpID, DeductID, DeductName, DeductAmt)
            End While
            Conn.Close()
        Else
            IsPreTaxStatutoryDeducts = 0
        End If
    End Sub
    ''' <summary>
    ''' Saves one monthly row for each active non-loan company deduction that matches the statutory
    ''' and on-demand flags and has a positive configured amount, replacing any earlier row for that
    ''' deduction. NHIF, NSSF and PAYE amounts are worked out from BasicPayment, and every other row
    ''' saves its configured amount.
    ''' </summary>
    Public Sub LoadAllDeductions(ByRef dgv As DataGridView, EmpID As Integer, BasicPayment As Decimal, IsStatutory As Integer, OnDemand As Integer)
        Dim IsPreTaxStatutoryDeducts As Integer = 0
        ' CompanyDeductAmt>0 also applies to NHIF, NSSF and PAYE. A row configured at 0 is skipped
        ' even though its amount would be computed from pay.
        SQLText = "SELECT CompanyDeductsID, CompanyDeductTypeID, CompanyDeductName, CompanyDeductAmt, IsStatutory, IsPreTax, IsActive, IsLoan FROM dbo.prp_CompanyDeducts WHERE IsActive=1 AND IsLoan=0 AND IsStatutory=@IsStatutory AND OnDemand=@OnDemand and CompanyDeductAmt>0 order by IsStatutory DESC, IsPreTax DESC"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@IsStatutory", IsStatutory)
        cmd.Parameters.AddWithValue("@OnDemand", OnDemand) ''Demand

        dr = cmd.ExecuteReader

        ' TotalDeductAmt carries across rows but only ever gains the per-pass NSSF local, which is
        ' 0 when it is read, so it stays 0 for the whole loop.
        Dim TotalDeductAmt As Decimal = 0

        If dr.HasRows Then
            While dr.Read
                Dim DeductID As Integer = CInt(dr.Item("CompanyDeductsID").ToString)
                Dim DeductType As String = dr.Item("IsStatutory").ToString
                Dim DeductName As String = dr.Item("CompanyDeductName").ToString
                Dim DeductAmt As Decimal = CDec(dr.Item("CompanyDeductAmt").ToString)
                Dim VoluntaryNSSF As Decimal = GetEmpVoluntaryNSSF(EmpID)
                Dim IsPreTax As Boolean = CBool(dr.Item("IsPreTax").ToString)
                Dim IsActive As Boolean = CBool(dr.Item("IsActive").ToString)

                Dim NonStatutoryNonPretaxDeducts As Decimal = 0
                Dim NonStatutoryNonPretaxNSSFDeducts As Decimal = 0
                If CDbl(dr.Item("IsStatutory").ToString) = 1 Then
                    DeductType = "Statutory"
                Else
                    DeductType = "Non-Statutory"
                End If

                ' This is therefore the voluntary NSSF alone, capped. If the limit were 20,000,
                ' voluntary 25,000 would give 20,000.
                NonStatutoryNonPretaxDeducts = TotalDeductAmt + VoluntaryNSSF

                If NonStatutoryNonPretaxDeducts > UpperLimitPension Then
                    NonStatutoryNonPretaxDeducts = UpperLimitPension
                End If


                If dr.Item("CompanyDeductName").ToString = "NHIF" Then
                    DeductAmt = TotalNHIF(BasicPayment)
                ElseIf dr.Item("CompanyDeductName").ToString = "NSSF" Then
                    If CDbl(dr.Item("IsPreTax").ToString) = 1 Then
                        If GetDeductNSSF(EmpID) = 0 Then
                            TotalDeductAmt += 0
                        Else
                            TotalDeductAmt += NonStatutoryNonPretaxNSSFDeducts
                        End If
                    End If
                    DeductAmt = CalculateEmployeeNSSF(BasicPayment, 1)
                    ' Employees with GetDeductNSSF = 0 get an NSSF row of 0 rather than none.
                    If GetDeductNSSF(EmpID) = 0 Then
                        DeductAmt = 0
                        NonStatutoryNonPretaxNSSFDeducts = 0
                    Else
                        NonStatutoryNonPretaxNSSFDeducts = DeductAmt
                    End If

                ElseIf dr.Item("CompanyDeductName").ToString = "PAYE" Then
                    ' The PAYE base is basic minus that capped figure, rounded to two places.
                    Dim ExcessAmt As Decimal = FormatNumber(BasicPayment - NonStatutoryNonPretaxDeducts, 2)
                    DeductAmt = CalculatePAYE(ExcessAmt, PersonalRelief)
                End If

                Call DeleteSinglePayrollDeduction(DeductID, EmpID)
                ' DeductName becomes mDeductInfo, so the row saved for PAYE is the one the
                ' statutory totals leave out by name.
                SaveMonthlyDeductions(EmpID, DeductID, DeductName, DeductAmt)
            End While
            Conn.Close()
        Else
            IsPreTaxStatutoryDeducts = 0
        End If
    End Sub
    ''' <summary>
    ''' Loan deductions (IsLoan=1). The amounts saved come from the loan breakdown, not from the
    ''' DeductAmt worked out in this loop.
    ''' </summary>
    Public Sub LoadAllDeductionsLoans(ByRef dgv As DataGridView, EmpID As Integer, BasicPayment As Decimal, IsStatutory As Integer, OnDemand As Integer)
        Dim IsPreTaxStatutoryDeducts As Integer = 0
        ' Selects active loan deductions. Each matching item is cleared and then refilled from its
        ' due breakdowns.
        SQLText = "SELECT CompanyDeductsID, CompanyDeductTypeID, CompanyDeductName, CompanyDeductAmt, IsStatutory, IsPreTax, IsActive, IsLoan FROM dbo.prp_CompanyDeducts WHERE IsActive=1 AND IsLoan=1 AND IsStatutory=@IsStatutory AND OnDemand=@OnDemand order by IsStatutory DESC, IsPreTax DESC"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@IsStatutory", IsStatutory)
        cmd.Parameters.AddWithValue("@OnDemand", OnDemand) ''Demand

        dr = cmd.ExecuteReader

        Dim TotalDeductAmt As Decimal = 0

        If dr.HasRows Then
            While dr.Read
                Dim DeductID As Integer = CInt(dr.Item("CompanyDeductsID").ToString)
                Dim DeductType As String = dr.Item("IsStatutory").ToString
                Dim DeductName As String = dr.Item("CompanyDeductName").ToString
                Dim DeductAmt As Decimal = CDec(dr.Item("CompanyDeductAmt").ToString)
                Dim VoluntaryNSSF As Decimal = GetEmpVoluntaryNSSF(EmpID)
                Dim IsPreTax As Boolean = CBool(dr.Item("IsPreTax").ToString)
                Dim IsActive As Boolean = CBool(dr.Item("IsActive").ToString)

                Dim NonStatutoryNonPretaxDeducts As Decimal = 0
                Dim NonStatutoryNonPretaxNSSFDeducts As Decimal = 0
                If CDbl(dr.Item("IsStatutory").ToString) = 1 Then
                    DeductType = "Statutory"
                Else
                    DeductType = "Non-Statutory"
                End If

                ' The local added here is 0 on every pass, so TotalDeductAmt stays 0.
                If CDbl(dr.Item("IsPreTax").ToString) = 1 Then
                    TotalDeductAmt += NonStatutoryNonPretaxNSSFDeducts
                End If

                NonStatutoryNonPretaxDeducts = TotalDeductAmt + VoluntaryNSSF

                If NonStatutoryNonPretaxDeducts > UpperLimitPension Then
                    NonStatutoryNonPretaxDeducts = UpperLimitPension
                End If


                If dr.Item("CompanyDeductName").ToString = "NHIF" Then
                    DeductAmt = TotalNHIF(BasicPayment)
                ElseIf dr.Item("CompanyDeductName").ToString = "NSSF" Then
                    DeductAmt = CalculateEmployeeNSSF(BasicPayment, 1)
                    NonStatutoryNonPretaxNSSFDeducts = DeductAmt
                ElseIf dr.Item("CompanyDeductName").ToString = "PAYE" Then
                    Dim ExcessAmt As Decimal = FormatNumber(BasicPayment - NonStatutoryNonPretaxDeducts, 2)
                    DeductAmt = CalculatePAYE(ExcessAmt, PersonalRelief)
                End If

                ' This clears the loan item's existing monthly rows once, before one row per due
                ' breakdown is inserted.
                Call DeleteSinglePayrollDeduction(DeductID, EmpID)
                ' The text Statutory or Non-Statutory is passed on as the loan item type, and
                ' DeductName becomes the mDeductInfo of each saved breakdown row. A loan item with
                ' no breakdown due this month ends with no monthly row, because the delete above
                ' has already run.
                LoadLoanRepaymentAmountNew(dgv, DeductID, DeductType, DeductName, EmpID)

            End While
            Conn.Close()
        Else
            IsPreTaxStatutoryDeducts = 0
        End If
    End Sub

    ''' <summary>
    ''' Row n must already exist. DeductAmt receives the string from FormatNumber, while the other
    ''' cells get raw values.
    ''' </summary>
    Public Sub PopulateEmployeeDeductions(ByRef dgv As DataGridView, n As Integer, DeductsID As Integer, DeductType As String, DeductName As String, Amt As Decimal, VoluntaryAmt As Decimal, IsPreTax As Boolean, IsActive As Boolean)
        ' Each named column must exist on dgv. Cells throws for an unknown column name.
        dgv.Rows(n).Cells("DeductionID").Value = DeductsID
        dgv.Rows(n).Cells("DeductType").Value = DeductType
        dgv.Rows(n).Cells("DeductName").Value = DeductName
        dgv.Rows(n).Cells("DeductAmt").Value = FormatNumber(Amt, 2)
        dgv.Rows(n).Cells("VoluntaryAmt").Value = VoluntaryAmt
        dgv.Rows(n).Cells("IsPreTax_S").Value = IsPreTax
        dgv.Rows(n).Cells("IsActive").Value = IsActive
    End Sub

    ''' <summary>
    ''' Returns the employee's saved pretax statutory monthly total, with PAYE rows excluded. Two
    ''' pretax statutory rows of 1,080 and 500 return 1,580, and no rows return 0.
    ''' </summary>
    Public Function GetTotalStatutoryDeductsPreTaxNew(EmpID As Integer, BasicPayment As Decimal, VoluntaryNSSF As Decimal, IsPreTax As Integer) As Decimal
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim TotalDeducts As Decimal = 0
        Dim Amt As Decimal = 0

        ' SUM returns one row even when nothing matches. Its NULL reads as an empty string, which
        ' the loop turns into 0.
        SQLText = "SELECT SUM(DeductAmt) as DeductAmt FROM [dbo].[prp_Emp_MonthlyDeduct] INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.[prp_Emp_MonthlyDeduct].CompanyDeductID WHERE dbo.prp_CompanyDeducts.IsStatutory = 1 AND IsPreTax=@IsPreTax AND EmpID = @EmpNo AND [mDeductInfo]<>'PAYE'"
        cmd.CommandText = SQLText
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        ' IsPreTax is always bound to 1 here, whatever the IsPreTax argument holds.
        cmd.Parameters.AddWithValue("@IsPreTax", 1)
        cmd.Parameters.AddWithValue("@EmpNo", EmpID)

        ' The aggregate yields one row, so the loop runs once and Amt ends as that sum.
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            While dr.Read
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    Amt = 0
                Else
                    Amt = CDec(dr.Item("DeductAmt").ToString)
                    ' AmtsList is module-level and only grows. Nothing in this module resets it.
                    AmtsList += dr.Item("DeductAmt").ToString & vbCrLf
                End If
            End While
            Conn.Close()
        Else
            Amt = 0
        End If
        Return Amt
    End Function

    ''' <summary>
    ''' Non-pretax counterpart of GetTotalStatutoryDeductsPreTaxNew. Its result goes into T_Deduct
    ''' uncapped and keeps its decimals.
    ''' </summary>
    Public Function GetTotalStatutoryDeductsNonPreTaxNew(EmpID As Integer, BasicPayment As Decimal, VoluntaryNSSF As Decimal, IsPreTax As Integer) As Decimal
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim TotalDeducts As Decimal = 0
        Dim Amt As Decimal = 0

        ' Rows whose name is PAYE are left out so a saved tax line is never fed back into taxable
        ' pay.
        SQLText = "SELECT SUM(DeductAmt) as DeductAmt FROM [dbo].[prp_Emp_MonthlyDeduct] INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.[prp_Emp_MonthlyDeduct].CompanyDeductID WHERE dbo.prp_CompanyDeducts.IsStatutory = 1 AND IsPreTax=@IsPreTax AND EmpID = @EmpNo AND [mDeductInfo]<>'PAYE'"
        cmd.CommandText = SQLText
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        ' IsPreTax is always bound to 0 here, whatever the argument holds.
        cmd.Parameters.AddWithValue("@IsPreTax", 0)
        cmd.Parameters.AddWithValue("@EmpNo", EmpID)

        dr = cmd.ExecuteReader
        If dr.HasRows Then
            While dr.Read
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    Amt = 0
                Else
                    ' Unlike the pretax reader, this one does not append to AmtsList.
                    Amt = CDec(dr.Item("DeductAmt").ToString)
                End If
            End While
            Conn.Close()
        Else
            Amt = 0
        End If
        Return Amt
    End Function

    Public Function GetTotalNonStatutoryDeductsNew(EmpID As Integer, BasicPayment As Decimal, IsPreTax As Integer) As Decimal
        ' The total is held in an Integer, so CInt rounds the SUM to whole units. Example:
        ' 1,250.50 becomes 1,250 under banker's rounding, and 1,251.50 becomes 1,252.
        Dim TotalNonStatutoryDeducts As Integer = 0
        ' PAYE is left out by name. Loan rows saved against non-statutory loan items are counted,
        ' because IsLoan is not filtered.
        SQLText = "SELECT SUM(DeductAmt) as DeductAmt FROM [dbo].[prp_Emp_MonthlyDeduct] INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.[prp_Emp_MonthlyDeduct].CompanyDeductID WHERE IsStatutory = 0 AND IsPreTax=@IsPreTax AND EmpID = @EmpNo AND [mDeductInfo]<>'PAYE'"
        ' Runs through the shared cmd and dr, like the loaders.
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        ' Unlike the statutory readers, the IsPreTax argument is bound as given.
        cmd.Parameters.AddWithValue("@IsPreTax", IsPreTax)
        cmd.Parameters.AddWithValue("@EmpNo", EmpID)

        dr = cmd.ExecuteReader
        If dr.HasRows Then
            While dr.Read
                If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                    TotalNonStatutoryDeducts = 0
                Else
                    ' CInt rounds to even on .5. Any fraction in the stored amounts is lost here.
                    TotalNonStatutoryDeducts = CInt(dr.Item("DeductAmt").ToString)
                    AmtsList += dr.Item("DeductAmt").ToString & vbCrLf

                End If
            End While
            Conn.Close()
        Else
            TotalNonStatutoryDeducts = 0
        End If
        Return TotalNonStatutoryDeducts
    End Function

    ''' <summary>
    ''' Runs the same calculation as GeneratePaySlips, then saves the payslip and its deduction and
    ''' allowance lines.
    ''' </summary>
    Public Sub SaveEmployeePaySlipsMonthly(ByVal dgv As DataGridView, ByVal row As DataGridViewRow)
        Dim empNo As Integer = CInt(row.Cells("IDs").Value)
        Dim DeductNSSF As Integer = GetDeductNSSF(empNo)


        Dim EmpBasicPay As Decimal = CDec(row.Cells("BasicPays").Value)
        Dim EmpBasicPayFull As Decimal = CDec(row.Cells("BasicPays").Value)
        Dim mAllowance As Decimal = GetEmployeeAllowanceTotalNonPretax(CInt(row.Cells("IDs").Value))
        Dim OtherIncome As Decimal = CDec(row.Cells("OtherIncomes").Value)
        ' EmpBasicPayReal keeps basic pay before the allowance, for TotalEarnings and NetPay.
        ' EmpBasicPay, with the allowance, drives tax, NSSF and the saved statutory lines.
        Dim EmpBasicPayReal As Decimal = EmpBasicPay
        EmpBasicPay += mAllowance

        ''load statutory deductions total 
        Dim TotalNonStatDeduct As Decimal = GetTotalNonStatutoryDeductsNew(empNo, EmpBasicPay, 1)
        Dim TotalNonStatDeductNonPretax As Decimal = GetTotalNonStatutoryDeductsNew(empNo, EmpBasicPay, 0)
        Dim TotalStatDeduct As Decimal = GetTotalStatutoryDeductsPreTaxNew(empNo, EmpBasicPay, 0, 1)
        Dim TotalStatDeductNonPretax As Decimal = GetTotalStatutoryDeductsNonPreTaxNew(empNo, EmpBasicPay, 0, 0)

        Dim AllDeducts As Decimal = TotalStatDeduct + TotalNonStatDeduct
        Dim TotalNonPreTaxDeducts As Decimal = TotalStatDeductNonPretax + TotalNonStatDeductNonPretax

        Dim TotalStatPrtxNonPrtx As Decimal = TotalStatDeduct + TotalStatDeductNonPretax
        Dim TotalNonStatPrtxNonPrtx As Decimal = TotalNonStatDeduct + TotalNonStatDeductNonPretax

        Dim mTotalDeduct As Decimal = 0
        Dim TaxablePay As Decimal = 0
        Dim cPAYE As Decimal = 0

        ' Same cap as GeneratePaySlips. The capped figure is also saved as @Pension.
        If AllDeducts > ModPayRoll.UpperLimitPension Then
            AllDeducts = ModPayRoll.UpperLimitPension
        End If


        ' Example: basic 50,000 plus allowance 5,000, less capped pretax 3,000, gives TaxablePay
        ' 52,000, as in GeneratePaySlips.
        TaxablePay = EmpBasicPay - AllDeducts
        cPAYE = FormatNumber(CalculatePAYE(TaxablePay, PersonalRelief), 2)
        mTotalDeduct = AllDeducts + TotalNonPreTaxDeducts + cPAYE

        ' This is the same TotalEarnings figure GeneratePaySlips ends with: basic before the
        ' allowance, plus OtherIncome.
        row.Cells("TotalEarnings").Value = EmpBasicPayReal + OtherIncome
        row.Cells("Statutory").Value = TotalStatPrtxNonPrtx
        row.Cells("Statutory").ToolTipText = "Total Pretax = " & TotalStatDeduct & vbCrLf & "Total Non-Pretax = " & TotalStatDeductNonPretax
        row.Cells("Non_Statutory").Value = TotalNonStatPrtxNonPrtx
        row.Cells("Non_Statutory").ToolTipText = "Total Pretax = " & TotalNonStatDeduct & vbCrLf & "Total Non-Pretax = " & TotalNonStatDeductNonPretax

        row.Cells("TaxablePay").Value = TaxablePay
        row.Cells("PAYE").Value = cPAYE

        row.Cells("T_Deduct").Value = mTotalDeduct

        row.Cells("PretaxDeduct").Value = TotalNonStatDeduct + TotalStatDeduct
        ' NetPay is stored as FormatNumber text. Basic 50,000, OtherIncome 5,000 and T_Deduct
        ' 10,500 give 44,500.00.
        row.Cells("NetPay").Value = FormatNumber(EmpBasicPayReal + OtherIncome - mTotalDeduct, 2)
        ' The tooltip uses basic plus allowance and leaves out OtherIncome, so it matches the cell
        ' only when the allowance equals OtherIncome.
        row.Cells("NetPay").ToolTipText = "Net Pay" & vbCrLf & EmpBasicPay - mTotalDeduct

        ' This assumes the grid has an NSSF column; unlike GeneratePaySlips, there is no Contains
        ' check.
        row.Cells("NSSF").Value = ModPayRoll.CalculateEmployeeNSSF(EmpBasicPay, 1)

        Dim cmdPaySlip As New SqlClient.SqlCommand
        Dim PayDr As SqlClient.SqlDataReader = Nothing
        Dim ccPayslipID As Integer = 0

        cmdPaySlip.CommandText = "SaveEmpPayslips" 'prp_Emp_PaySlips
        cmdPaySlip.CommandType = CommandType.StoredProcedure
        cmdPaySlip.Connection = Conn()
        ' The current cell value is sent, and the cell is overwritten below with the ID the
        ' procedure returns. A later save therefore passes that ID back.
        cmdPaySlip.Parameters.AddWithValue("@PaySlipID", row.Cells("PayslipID").Value)
        ' PayrollPeriodID is shared state and must hold the period being saved.
        cmdPaySlip.Parameters.AddWithValue("@PayrollID", PayrollPeriodID)
        cmdPaySlip.Parameters.AddWithValue("@EMPNO", row.Cells("IDs").Value)
        ' Month and year are sent as 0. The period is given by PayrollPeriodID.
        cmdPaySlip.Parameters.AddWithValue("@PayMonth", 0)
        cmdPaySlip.Parameters.AddWithValue("@PayYear", 0)
        ' The date is read from the form that shows the grid: this runs on Generate Payroll's
        ' worker thread, where the default frmGeneratePayroll would be a new form of its own.
        cmdPaySlip.Parameters.AddWithValue("@PayDate", CType(dgv.FindForm(), frmGeneratePayroll).dtpPayrollDate.Value)
        cmdPaySlip.Parameters.AddWithValue("@PayFreq", 1)
        ' Pay mode is looked up for each employee. Branch is fixed at 1 and the account number is
        ' sent empty.
        cmdPaySlip.Parameters.AddWithValue("@PayMode", GetEmpPayMode(CInt(row.Cells("IDs").Value)))
        cmdPaySlip.Parameters.AddWithValue("@BranchID", 1)
        cmdPaySlip.Parameters.AddWithValue("@AccountNo", "")
        ' The stored BasicPay excludes the allowance, while TaxablePay, PAYE and the employer
        ' contribution are based on basic plus allowance.
        cmdPaySlip.Parameters.AddWithValue("@BasicPay", CDbl(EmpBasicPayFull))
        cmdPaySlip.Parameters.AddWithValue("@OtherIncome", CDbl(row.Cells("OtherIncomes").Value))
        ' The capped pretax sum is saved as @Pension.
        cmdPaySlip.Parameters.AddWithValue("@Pension", CDbl(AllDeducts))
        cmdPaySlip.Parameters.AddWithValue("@PersonalRelief", CDbl(PersonalRelief))
        cmdPaySlip.Parameters.AddWithValue("@TaxablePay", CDbl(TaxablePay))
        cmdPaySlip.Parameters.AddWithValue("@PAYE", CDbl(cPAYE))
        ' @OverTime and @OtherIncome both receive the OtherIncome figure.
        cmdPaySlip.Parameters.AddWithValue("@OverTime", CDbl(OtherIncome))
        cmdPaySlip.Parameters.AddWithValue("@IsClosed", 0)
        ' Employer NSSF is worked out on basic plus allowance, with a second argument of 2 where
        ' employee NSSF uses 1.
        cmdPaySlip.Parameters.AddWithValue("@EmployerContributionsPension", ModPayRoll.CalculateEmployerNSSF(EmpBasicPay, 2))
        Try
            ' The procedure's first column is read as the payslip ID. If several rows come back,
            ' the last one is kept.
            PayDr = cmdPaySlip.ExecuteReader
            While PayDr.Read
                ccPayslipID = CInt(PayDr.Item(0).ToString)
                row.Cells("PayslipID").Value = ccPayslipID
            End While
            ' Lines are written only when the procedure returned a positive ID. GeneratePay is
            ' cleared either way, unless an exception is raised.
            If ccPayslipID > 0 Then
                ' The PAYE passed here makes the saved PAYE line match the PAYE cell.
                SaveEmpPayStatutoryDeducts(ccPayslipID, EmpBasicPay, 0, cPAYE, CInt(row.Cells("IDs").Value))
                ' Non-statutory lines come from the employee's saved monthly rows, so the
                ' LoadAllDeductions* routines must have run for this employee first.
                SaveEmpPayNonStatutoryDeducts(CInt(row.Cells("IDs").Value), ccPayslipID)
                ' Allowance lines for this payslip are brought up to date by mark and sweep.
                SaveEmpPayAllowancess(CInt(row.Cells("IDs").Value), ccPayslipID)

            End If
            row.Cells("GeneratePay").Value = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike SaveEmployeePaySlipsMonthly, the allowance is never added. Taxable pay includes
    ''' OtherIncome whenever basic pay is above 0.
    ''' </summary>
    Public Sub SaveEmployeePaySlipsMonthlyOLD(ByVal dgv As DataGridView, ByVal row As DataGridViewRow)
        Dim empNo As Integer = CInt(row.Cells("IDs").Value)
        Dim DeductNSSF As Integer = GetDeductNSSF(empNo)


        Dim EmpBasicPay As Decimal = CDec(row.Cells("BasicPays").Value)
        Dim EmpBasicPayFull As Decimal = CDec(row.Cells("BasicPays").Value)
        Dim mAllowance As Decimal = GetEmployeeAllowanceTotalNonPretax(CInt(row.Cells("IDs").Value))
        Dim OtherIncome As Decimal = CDec(row.Cells("OtherIncomes").Value)
        Dim TotalEarnings As Decimal = EmpBasicPay + OtherIncome

        ''load statutory deductions total 
        Dim TotalNonStatDeduct As Decimal = GetTotalNonStatutoryDeductsNew(empNo, EmpBasicPay, 1)
        Dim TotalNonStatDeductNonPretax As Decimal = GetTotalNonStatutoryDeductsNew(empNo, EmpBasicPay, 0)
        Dim TotalStatDeduct As Decimal = GetTotalStatutoryDeductsPreTaxNew(empNo, EmpBasicPay, 0, 1)
        Dim TotalStatDeductNonPretax As Decimal = GetTotalStatutoryDeductsNonPreTaxNew(empNo, EmpBasicPay, 0, 0)

        Dim AllDeducts As Decimal = TotalStatDeduct + TotalNonStatDeduct
        Dim TotalNonPreTaxDeducts As Decimal = TotalStatDeductNonPretax + TotalNonStatDeductNonPretax

        Dim TotalStatPrtxNonPrtx As Decimal = TotalStatDeduct + TotalStatDeductNonPretax
        Dim TotalNonStatPrtxNonPrtx As Decimal = TotalNonStatDeduct + TotalNonStatDeductNonPretax

        Dim mTotalDeduct As Decimal = 0
        Dim TaxablePay As Decimal = 0
        Dim cPAYE As Decimal = 0

        If AllDeducts > ModPayRoll.UpperLimitPension Then
            AllDeducts = ModPayRoll.UpperLimitPension
        End If

        ' Example: basic 30,000, other income 2,000 and capped pretax 1,500 give TaxablePay
        ' 30,500. With basic 0, OtherIncome is left out.
        If EmpBasicPay > 0 Then
            TaxablePay = TotalEarnings - AllDeducts
        Else
            TaxablePay = EmpBasicPay - AllDeducts
        End If
        cPAYE = FormatNumber(CalculatePAYE(TaxablePay, PersonalRelief), 2)
        mTotalDeduct = AllDeducts + TotalNonPreTaxDeducts + cPAYE

        ' TotalEarnings here is basic plus OtherIncome, the same base NetPay uses.
        row.Cells("TotalEarnings").Value = TotalEarnings
        row.Cells("Statutory").Value = TotalStatPrtxNonPrtx
        row.Cells("Statutory").ToolTipText = "Total Pretax = " & TotalStatDeduct & vbCrLf & "Total Non-Pretax = " & TotalStatDeductNonPretax
        row.Cells("Non_Statutory").Value = TotalNonStatPrtxNonPrtx
        row.Cells("Non_Statutory").ToolTipText = "Total Pretax = " & TotalNonStatDeduct & vbCrLf & "Total Non-Pretax = " & TotalNonStatDeductNonPretax

        row.Cells("TaxablePay").Value = TaxablePay
        row.Cells("PAYE").Value = cPAYE

        row.Cells("T_Deduct").Value = mTotalDeduct

        row.Cells("PretaxDeduct").Value = TotalNonStatDeduct + TotalStatDeduct
        row.Cells("NetPay").Value = FormatNumber(TotalEarnings - mTotalDeduct, 2)
        row.Cells("NetPay").ToolTipText = "Net Pay" & vbCrLf & TotalEarnings - mTotalDeduct

        ' Like the method above, this needs an NSSF column on the grid.
        row.Cells("NSSF").Value = ModPayRoll.CalculateEmployeeNSSF(EmpBasicPay, 1)

        Dim cmdPaySlip As New SqlClient.SqlCommand
        Dim PayDr As SqlClient.SqlDataReader = Nothing
        Dim ccPayslipID As Integer = 0

        cmdPaySlip.CommandText = "SaveEmpPayslips" 'prp_Emp_PaySlips
        cmdPaySlip.CommandType = CommandType.StoredProcedure
        cmdPaySlip.Connection = Conn()
        cmdPaySlip.Parameters.AddWithValue("@PaySlipID", row.Cells("PayslipID").Value)
        cmdPaySlip.Parameters.AddWithValue("@PayrollID", PayrollPeriodID)
        cmdPaySlip.Parameters.AddWithValue("@EMPNO", row.Cells("IDs").Value)
        cmdPaySlip.Parameters.AddWithValue("@PayMonth", 0)
        cmdPaySlip.Parameters.AddWithValue("@PayYear", 0)
        ' Reads the date from the default frmGeneratePayroll instance, not from the form that
        ' holds dgv.
        cmdPaySlip.Parameters.AddWithValue("@PayDate", frmGeneratePayroll.dtpPayrollDate.Value)
        cmdPaySlip.Parameters.AddWithValue("@PayFreq", 1)
        cmdPaySlip.Parameters.AddWithValue("@PayMode", GetEmpPayMode(CInt(row.Cells("IDs").Value)))
        cmdPaySlip.Parameters.AddWithValue("@BranchID", 1)
        cmdPaySlip.Parameters.AddWithValue("@AccountNo", "")
        ' @BasicPay and the employer contribution both use basic pay without any allowance.
        cmdPaySlip.Parameters.AddWithValue("@BasicPay", CDbl(EmpBasicPay))
        cmdPaySlip.Parameters.AddWithValue("@OtherIncome", CDbl(row.Cells("OtherIncomes").Value))
        cmdPaySlip.Parameters.AddWithValue("@Pension", CDbl(AllDeducts))
        cmdPaySlip.Parameters.AddWithValue("@PersonalRelief", CDbl(PersonalRelief))
        cmdPaySlip.Parameters.AddWithValue("@TaxablePay", CDbl(TaxablePay))
        cmdPaySlip.Parameters.AddWithValue("@PAYE", CDbl(cPAYE))
        cmdPaySlip.Parameters.AddWithValue("@OverTime", CDbl(OtherIncome))
        cmdPaySlip.Parameters.AddWithValue("@IsClosed", 0)
        cmdPaySlip.Parameters.AddWithValue("@EmployerContributionsPension", ModPayRoll.CalculateEmployerNSSF(EmpBasicPay, 2))
        Try
            PayDr = cmdPaySlip.ExecuteReader
            While PayDr.Read
                ccPayslipID = CInt(PayDr.Item(0).ToString)
                row.Cells("PayslipID").Value = ccPayslipID
            End While
            If ccPayslipID > 0 Then
                ' Statutory lines are worked out on basic pay only, so the NHIF and NSSF lines can
                ' differ from the method above for the same employee.
                SaveEmpPayStatutoryDeducts(ccPayslipID, EmpBasicPay, 0, cPAYE, CInt(row.Cells("IDs").Value))
                SaveEmpPayNonStatutoryDeducts(CInt(row.Cells("IDs").Value), ccPayslipID)
                SaveEmpPayAllowancess(CInt(row.Cells("IDs").Value), ccPayslipID)

            End If
            row.Cells("GeneratePay").Value = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Writes one line for every statutory company deduction, zeros included, matched by
    ''' CompanyDeductName.
    ''' </summary>
    Public Sub SaveEmpPayStatutoryDeducts(EmpPaySlip As Integer, BasicPayment As Decimal, VoluntaryNSSF As Decimal, PAYE As Decimal, EmpPNums As Integer)
        Dim TotalDeducts As Decimal = 0
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        ' There is no IsPreTax or IsActive filter, so every statutory company deduction becomes a
        ' line.
        SQLText = "SELECT CompanyDeductsID, CompanyDeductName, (CompanyDeductAmt) as DeductAmt FROM dbo.prp_CompanyDeducts WHERE dbo.prp_CompanyDeducts.IsStatutory = 1"
        cmd.CommandText = SQLText
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        Try
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read
                    ' The empty check comes first, so a NHIF, NSSF or PAYE row with no configured
                    ' amount is written as 0.
                    If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                        TotalDeducts = 0
                    ElseIf dr.Item("CompanyDeductName").ToString = "NHIF" Then
                        ' NHIF is recomputed from BasicPayment rather than read from the saved
                        ' monthly row, so it follows the pay passed in.
                        TotalDeducts = TotalNHIF(BasicPayment)
                    ElseIf dr.Item("CompanyDeductName").ToString = "NSSF" Then
                        TotalDeducts = CalculateEmployeeNSSF(BasicPayment, 1)
                        ' As in LoadAllDeductions, an employee whose flag is 0 gets an NSSF line
                        ' of 0.
                        If GetDeductNSSF(EmpPNums) = 0 Then
                            TotalDeducts = 0
                        End If
                    ElseIf dr.Item("CompanyDeductName").ToString = "PAYE" Then
                        ' PAYE comes from the caller rather than from the configured amount.
                        TotalDeducts = PAYE
                    Else
                        TotalDeducts = CDec(dr.Item("DeductAmt").ToString)
                    End If

                    ' Each statutory row becomes one call, with a voluntary amount of 0.
                    UpdatecPaySlipDeductionsNew(EmpPaySlip, CInt(dr.Item("CompanyDeductsID").ToString), dr.Item("CompanyDeductName").ToString, TotalDeducts, 0)
                End While
                Conn.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' DeductType is always the module-level DeductionType, "Deductions".
    ''' </summary>
    Public Sub UpdatecPaySlipDeductionsNew(PaySlipID As Integer, DeductID As Integer, DeductInfo As String, DeductAmt As Decimal, VoluntaryAmt As Decimal)
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        ' One procedure call per line. A failure is shown and swallowed, and the caller goes on to
        ' the next line.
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
            MsgBox(ex.Message, vbCritical, "System Error B")
        End Try
        Conn.Close()
    End Sub

    ''' <summary>
    ''' Writes a payslip line for each of the employee's saved non-statutory monthly rows whose
    ''' amount is above 0.
    ''' </summary>
    Public Sub SaveEmpPayNonStatutoryDeducts(EmpID As Integer, EmpPaySlip As Integer)

        Try
            ' Held as an Integer, so fractional amounts are rounded. An amount of 0.40 becomes 0,
            ' and the positive check below then skips that line.
            Dim TotalDeducts As Integer = 0
            Dim cmd As New SqlClient.SqlCommand
            Dim dr As SqlClient.SqlDataReader = Nothing
            ' Reads each saved non-statutory monthly row for the employee, pretax or not and loan
            ' rows included. Each row becomes its own line rather than part of a sum.
            SQLText = "SELECT dbo.prp_Emp_MonthlyDeduct.CompanyDeductID, dbo.prp_CompanyDeducts.CompanyDeductName, dbo.prp_Emp_MonthlyDeduct.DeductAmt AS DeductAmt FROM dbo.prp_Emp_MonthlyDeduct INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.prp_Emp_MonthlyDeduct.CompanyDeductID WHERE IsStatutory = 0 AND EmpID = @EmpNo"
            cmd.CommandText = SQLText
            cmd.CommandType = CommandType.Text
            cmd.Connection = Conn()
            cmd.Parameters.AddWithValue("@EmpNo", EmpID)
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read

                    If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                        TotalDeducts = 0
                    Else
                        ' TotalDeducts is an Integer, so the string amount is converted and
                        ' rounded to whole units.
                        TotalDeducts = dr.Item("DeductAmt").ToString
                    End If
                    If TotalDeducts > 0 Then
                        UpdatecPaySlipDeductionsNew(EmpPaySlip, CInt(dr.Item("CompanyDeductID").ToString), dr.Item("CompanyDeductName").ToString, TotalDeducts, 0)
                    End If
                End While
                Conn.Close()
            End If
        Catch ex As Exception
            MsgBox("Error B: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The rows come from a stored procedure for this employee. Unlike LoadAllDeductions, NSSF is
    ''' not zeroed by GetDeductNSSF here.
    ''' </summary>
    Public Sub LoadAllEmployeeDefinedDeductions(ByRef dgv As DataGridView, EmpID As Integer, BasicPayment As Decimal, IsStatutory As Integer, OnDemand As Integer)
        Dim IsPreTaxStatutoryDeducts As Integer = 0
        ' The procedure must return CompanyDeductsID, CompanyDeductName, CompanyDeductAmt,
        ' IsStatutory, IsPreTax and IsActive, because the loop reads them by name.
        SQLText = "GetEmployeeDefinedDeductsForPaySlip"
        cmdString(SQLText)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@IsStatutory", IsStatutory)
        cmd.Parameters.AddWithValue("@OnDemand", OnDemand) ''Demand
        cmd.Parameters.AddWithValue("@EmployeeNo", EmpID)

        dr = cmd.ExecuteReader

        Dim TotalDeductAmt As Decimal = 0

        If dr.HasRows Then
            While dr.Read
                Dim DeductID As Integer = CInt(dr.Item("CompanyDeductsID").ToString)
                Dim DeductType As String = dr.Item("IsStatutory").ToString
                Dim DeductName As String = dr.Item("CompanyDeductName").ToString
                Dim DeductAmt As Decimal = CDec(dr.Item("CompanyDeductAmt").ToString)
                Dim VoluntaryNSSF As Decimal = GetEmpVoluntaryNSSF(EmpID)
                Dim IsPreTax As Boolean = CBool(dr.Item("IsPreTax").ToString)
                Dim IsActive As Boolean = CBool(dr.Item("IsActive").ToString)

                Dim NonStatutoryNonPretaxDeducts As Decimal = 0
                Dim NonStatutoryNonPretaxNSSFDeducts As Decimal = 0
                If CDbl(dr.Item("IsStatutory").ToString) = 1 Then
                    DeductType = "Statutory"
                Else
                    DeductType = "Non-Statutory"
                End If

                NonStatutoryNonPretaxDeducts = TotalDeductAmt + VoluntaryNSSF

                If NonStatutoryNonPretaxDeducts > UpperLimitPension Then
                    NonStatutoryNonPretaxDeducts = UpperLimitPension
                End If


                If dr.Item("CompanyDeductName").ToString = "NHIF" Then
                    DeductAmt = TotalNHIF(BasicPayment)
                ElseIf dr.Item("CompanyDeductName").ToString = "NSSF" Then
                    ' The NSSF local is 0 when it is added here, so TotalDeductAmt stays 0 and the
                    ' PAYE base is basic minus the capped voluntary NSSF.
                    If CDbl(dr.Item("IsPreTax").ToString) = 1 Then
                        TotalDeductAmt += NonStatutoryNonPretaxNSSFDeducts
                    End If
                    DeductAmt = CalculateEmployeeNSSF(BasicPayment, 1)
                    NonStatutoryNonPretaxNSSFDeducts = DeductAmt
                ElseIf dr.Item("CompanyDeductName").ToString = "PAYE" Then
                    Dim ExcessAmt As Decimal = FormatNumber(BasicPayment - NonStatutoryNonPretaxDeducts, 2)
                    DeductAmt = CalculatePAYE(ExcessAmt, PersonalRelief)
                End If

                ' Each row replaces the employee's earlier monthly row for that deduction.
                Call DeleteSinglePayrollDeduction(DeductID, EmpID)
                SaveMonthlyDeductions(EmpID, DeductID, DeductName, DeductAmt)
            End While
            Conn.Close()
        Else
            IsPreTaxStatutoryDeducts = 0
        End If
    End Sub
    ''' <summary>
    ''' Callers treat 0 as "do not deduct NSSF" for this employee.
    ''' </summary>
    Public Function GetDeductNSSF(EmpID As Integer) As Integer
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        ' A scalar SELECT returns one row, so this starting 1 is replaced by the function's value.
        Dim Amt As Integer = 1
        SQLText = "SELECT (dbo.GetDeductNSSF(@EmpID))"
        cmd.CommandText = SQLText
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@EmpID", EmpID)
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            While dr.Read
                Amt = CInt(dr.Item(0).ToString)
            End While
            Conn.Close()
        Else
            Amt = 0
        End If
        Return Amt
    End Function
    ''' <summary>
    ''' The result is added onto basic pay before deductions and tax are worked out.
    ''' </summary>
    Public Function GetEmployeeAllowanceTotalNonPretax(EmpID As Integer) As Decimal
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim Amt As Decimal = 0
        ' A scalar SELECT returns one row, and CDec of its text gives the amount, so the
        ' function's result must be numeric.
        SQLText = "SELECT (dbo.GetEmployeePayAllowanceNonPretax(@EmpID))"
        cmd.CommandText = SQLText
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@EmpID", EmpID)
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            While dr.Read
                Amt = CDec(dr.Item(0).ToString)
            End While
            Conn.Close()
        Else
            Amt = 0
        End If
        Return Amt
    End Function
    ''' <summary>
    ''' Same pattern as the non-pretax version, but over dbo.GetEmployeePayAllowance.
    ''' </summary>
    Public Function GetEmployeeAllowanceTotal(EmpID As Integer) As Decimal
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim Amt As Decimal = 0
        SQLText = "SELECT (dbo.GetEmployeePayAllowance(@EmpID))"
        cmd.CommandText = SQLText
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@EmpID", EmpID)
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            While dr.Read
                Amt = CDec(dr.Item(0).ToString)
            End While
            Conn.Close()
        Else
            Amt = 0
        End If
        Return Amt
    End Function


    Public Sub SaveEmpPayAllowancess(EmpID As Integer, EmpPaySlip As Integer)
        Try
            Dim TotalDeducts As Decimal = 0
            Dim cmd As New SqlClient.SqlCommand
            Dim dr As SqlClient.SqlDataReader = Nothing
            SQLText = "ListEmployeePayAllowance"
            cmd.CommandText = SQLText
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = Conn()
            cmd.Parameters.AddWithValue("@EmpNo", EmpID)
            dr = cmd.ExecuteReader

            ' This is a mark and sweep. Every existing allowance line is flagged Remv=1, the loop
            ' re-saves current ones, and DeletePaySlipAllowances then removes whatever is still
            ' flagged.
            SetRemvPaySlipAllowances(EmpPaySlip)

            If dr.HasRows Then
                While dr.Read

                    If String.IsNullOrEmpty(dr.Item("DeductAmt").ToString) Then
                        TotalDeducts = 0
                    Else
                        ' The text is converted to Decimal on assignment.
                        TotalDeducts = dr.Item("DeductAmt").ToString
                    End If
                    ' An allowance of 0 or below gets no line, so its old line stays flagged and
                    ' is deleted below.
                    If TotalDeducts > 0 Then
                        ' DefinedAllowanceID goes in as the employee allowance number, and
                        ' CompanyAllowancesID as the company allowance.
                        UpdatecPaySlipAllowances(EmpPaySlip, CInt(dr.Item("DefinedAllowanceID").ToString), dr.Item("CompanyAllowanceName").ToString, TotalDeducts, 0, CInt(dr.Item("CompanyAllowancesID").ToString))
                    End If
                End While
                Conn.Close()
            End If
            ' Only lines whose flag UpdatecPaySlipAllowances clears survive. If the list is empty,
            ' every allowance line of this payslip is deleted.
            DeletePaySlipAllowances(EmpPaySlip) ''deletes unapplicable allowances
        Catch ex As Exception
            MsgBox("Error B: " & ex.Message)
        End Try
    End Sub
    Public Sub UpdatecPaySlipAllowances(PaySlipID As Integer, DeductID As Integer, AllowanceInfo As String, DeductAmt As Decimal, VoluntaryAmt As Decimal, CompanyAllowancesID As Integer)
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        cmd.CommandText = "UpdatecPaySlipAllowances"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@PaySlipsID", PaySlipID)
        cmd.Parameters.AddWithValue("@EmpAllowanceNo", DeductID)
        cmd.Parameters.AddWithValue("@AllowanceType", AllowanceType)
        cmd.Parameters.AddWithValue("@AllowanceInfo", AllowanceInfo)
        cmd.Parameters.AddWithValue("@AllowanceAmt", DeductAmt)
        cmd.Parameters.AddWithValue("@CompanyAllowanceID", CompanyAllowancesID)
        ' @VoluntaryAmt is always sent as 0, whatever the VoluntaryAmt argument holds.
        cmd.Parameters.AddWithValue("@VoluntaryAmt", 0)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "System Error B")
        End Try
        Conn.Close()
    End Sub

    ''' <summary>
    ''' Deletes only the lines still flagged Remv=1, so it is called last in the sweep.
    ''' </summary>
    Public Sub DeletePaySlipAllowances(PaySlipID As Integer)
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        cmd.CommandText = "DELETE FROM prp_Emp_PaySlipsAllowance WHERE PaySlipsID=@PaySlipsID AND Remv=1"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@PaySlipsID", PaySlipID)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "System Error B")
        End Try
        Conn.Close()
    End Sub

    ''' <summary>
    ''' Flags every line of the payslip. This must come before the lines are saved again, so that
    ''' the lines still current can lose the flag.
    ''' </summary>
    Public Sub SetRemvPaySlipAllowances(PaySlipID As Integer)
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        cmd.CommandText = "UPDATE prp_Emp_PaySlipsAllowance SET Remv=1 WHERE PaySlipsID=@PaySlipsID"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@PaySlipsID", PaySlipID)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "System Error B")
        End Try
        Conn.Close()
    End Sub

    ''' <summary>
    ''' This calls dbo.GetEmployeePayAllowanceNonPretax, so it returns the same figure as
    ''' GetEmployeeAllowanceTotalNonPretax.
    ''' </summary>
    Public Function GetEmployeeTotalDeductions(EmpID As Integer) As Decimal
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim Amt As Decimal = 0
        SQLText = "SELECT (dbo.GetEmployeePayAllowanceNonPretax(@EmpID))"
        cmd.CommandText = SQLText
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@EmpID", EmpID)
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            While dr.Read
                Amt = CDec(dr.Item(0).ToString)
            End While
            Conn.Close()
        Else
            Amt = 0
        End If
        Return Amt
    End Function
End Module
