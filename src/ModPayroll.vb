' Payroll helpers for the forms. The module fields hold the current pay period (id, month, year,
' month name and pay date); GetCurrentPeriodDetails and GetCurrentPeriodDetailsByID fill them, and
' SetMonthPeriod and CloseMonthPeriod refresh them after changing a period. Grid helpers sum
' deduction rows split by their pre-tax flag, and find, update or remove a row by key, reporting
' matches through the shared HasDuplicate flag. Each database helper builds one command on Conn,
' reads or writes, and closes the connection before returning, so callers should not expect it to
' stay open. The import routines send grid rows and amounts to stored procedures, and the NSSF
' functions apply a banded rate read from prp_NSSFRates.
Imports System.Data.SqlClient
Module ModPayRoll
    Public PayrollError As Boolean = False
    Public Tax1 As Double = 11180, Tax2 As Double = 10533.5, Tax3 As Double = 10533.5, Tax4 As Double = 10533.5, Tax5 As Double = 10533.5
    Public Percentage1 As Double = 0.1, Percentage2 As Double = 0.15, Percentage3 As Double = 0.2, Percentage4 As Double = 0.25, Percentage5 As Double = 0.3
    Public PersonalRelief As Double = 1280
    Public PretaxDeductions As Double = 0
    Public AbsentismText As String = "Absentism"
    Public CompanyLoanText As String = "Company Loan"

    Public CompanyLoanID As Integer = 12
    Private MaxEmployees As Integer = 200
    Public LowestSalary As Decimal = 14859.74D
    Public UpperLimitPension As Decimal = 24000
    ''' <summary>
    ''' Set by GetCurrentPeriodDetails and GetCurrentPeriodDetailsByID; both set it back to 0 when
    ''' no period row is found.
    ''' </summary>
    Public PayrollPeriodID As Integer = 0
    Public cCurrentMonth As Integer = 0
    Public cCurrentYear As Integer = 0
    ''' <summary>
    ''' Month name from the period query, e.g. "March" when Pmonth is 3; emptied when no period row
    ''' is found.
    ''' </summary>
    Public PayrollMonthText As String = ""
    ''' <summary>
    ''' Starts as the time the module is first used and is replaced only by GetCurrentPeriodDetails.
    ''' GetCurrentPeriodDetailsByID leaves it unchanged.
    ''' </summary>
    Public CPaydate As Date = Now
    ''' <summary>
    ''' Replacing Text moves the caret, so its index is saved first and put back afterwards. For
    ''' example, "john smith" with the caret at 4 becomes "John Smith" with the caret still at 4.
    ''' </summary>
    Public Sub ToTitleCase(ByRef txt As TextBox)
        Dim c As Integer = txt.SelectionStart
        txt.Text = StrConv(txt.Text, VbStrConv.ProperCase)
        txt.SelectionStart = c
    End Sub
    ''' <summary>
    ''' Same caret handling as ToTitleCase, with upper-case conversion.
    ''' </summary>
    Public Sub ToUpperCase(ByRef txt As TextBox)
        Dim c As Integer = txt.SelectionStart
        txt.Text = StrConv(txt.Text, VbStrConv.Uppercase)
        txt.SelectionStart = c
    End Sub
    ''' <summary>
    ''' Returns 0 when the employee has no row. When several rows match, the last one read wins.
    ''' </summary>
    Public Function GetEmpVoluntaryNSSF(ByVal EmpNum As Integer) As Decimal
        Dim mCMD As SqlCommand
        Dim dtr As SqlDataReader
        GetEmpVoluntaryNSSF = 0
        Dim strSQL As String = "SELECT VoluntaryNSSF FROM prp_employees WHERE Id=@EmpNum"

        dtr = Nothing
        mCMD = New SqlCommand(strSQL, Conn)
        mCMD.CommandType = CommandType.Text
        mCMD.Parameters.AddWithValue("@EmpNum", EmpNum)

        Try
            dtr = mCMD.ExecuteReader
            While dtr.Read
                GetEmpVoluntaryNSSF = CDec(dtr(0).ToString)
            End While
        Catch ex As InvalidCastException
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Conn.Close()
    End Function

    ''' <summary>
    ''' Rows missing DeductID or DeductAmount are skipped. The remaining rows are summed by
    ''' IsPreTax. Example: rows of 500 (pre-tax) and 300 (not pre-tax) put "500.00" in both
    ''' txtPreTaxDeduct and Pretax, and "300.00" in NonPretax. An empty grid writes "0.00" to all
    ''' three.
    ''' </summary>
    Public Sub TotalNonStatutoryDeducts(ByRef txtPreTaxDeduct As TextBox, ByRef Pretax As TextBox, ByRef NonPretax As TextBox, ByRef Dgv As DataGridView)
        Dim PT, NPT As Decimal
        PT = 0 : NPT = 0
        If Dgv.RowCount > 0 Then

            For Each mrow As DataGridViewRow In Dgv.Rows
                ' `And` does not short-circuit, so both cells are read for every row. A row is
                ' counted only when both cells are non-empty.
                If Not String.IsNullOrEmpty(mrow.Cells("DeductID").Value) And Not String.IsNullOrEmpty(mrow.Cells("DeductAmount").Value) Then
                    If mrow.Cells("IsPreTax").Value = True Then
                        PT = PT + mrow.Cells("DeductAmount").Value
                    Else
                        NPT = NPT + mrow.Cells("DeductAmount").Value
                    End If
                Else
                End If
            Next
        End If
        txtPreTaxDeduct.Text = FormatNumber(PT, 2) : Pretax.Text = FormatNumber(PT, 2)
        NonPretax.Text = FormatNumber(NPT, 2)
    End Sub
    ''' <summary>
    ''' Changes only the first row whose CellToCheck value equals val. A NewCellValue of exactly 0
    ''' removes that row, and any other value, negative ones included, is written to CellToUpdate.
    ''' When nothing matches, the grid is unchanged.
    ''' </summary>
    Public Sub UpdateDeductions(ByVal val As String, ByRef DataGridV As DataGridView, ByVal CellToCheck As String, ByVal CellToUpdate As String, ByVal NewCellValue As Decimal)
        For I As Integer = 0 To DataGridV.Rows.Count - 1
            If I < DataGridV.Rows.Count Then
                If val = DataGridV.Rows(I).Cells(CellToCheck).Value Then
                    If NewCellValue = 0 Then
                        DataGridV.Rows.RemoveAt(I)
                    Else
                        DataGridV.Rows(I).Cells(CellToUpdate).Value = NewCellValue
                    End If
                    ' The method leaves right after the first match, so RemoveAt never shifts
                    ' indexes while the loop is still running.
                    Exit Sub
                Else
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Leaves its answer in the shared HasDuplicate flag, which the caller reads after the call.
    ''' The grid is not changed.
    ''' </summary>
    Public Sub CheckDeductDuplicates(ByVal val As String, ByRef DataGridV As DataGridView, ByVal CellToCheck As String)
        HasDuplicate = False
        If DataGridV.RowCount > 0 Then
            For I As Integer = 0 To DataGridV.Rows.Count - 1
                If I < DataGridV.Rows.Count Then
                    If val = DataGridV.Rows(I).Cells(CellToCheck).Value Then
                        ' HasDuplicate is set on the first match. Each non-matching row before it
                        ' resets the flag to False. With an empty grid the flag is False.
                        HasDuplicate = True
                        Exit Sub
                    Else
                        HasDuplicate = False
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Combines the duplicate check with an update. On the first match HasDuplicate becomes True,
    ''' then an Amt above 0 overwrites CellToUpdate and an Amt of 0 or less removes the row. With an
    ''' empty grid the flag is not reset, so it keeps its previous value.
    ''' </summary>
    Public Sub CheckUpdateDeductDuplicates(ByVal val As String, ByRef DataGridV As DataGridView, ByVal CellToCheck As String, ByVal CellToUpdate As String, ByVal Amt As Decimal)
        If DataGridV.RowCount > 0 Then
            For I As Integer = 0 To DataGridV.Rows.Count - 1
                If I < DataGridV.Rows.Count Then
                    If val = DataGridV.Rows(I).Cells(CellToCheck).Value Then
                        HasDuplicate = True
                        ' Unlike UpdateDeductions, a negative Amt removes the row here instead of
                        ' being written to it.
                        If Amt > 0 Then
                            DataGridV.Rows(I).Cells(CellToUpdate).Value = Amt
                        Else
                            DataGridV.Rows.RemoveAt(I)
                        End If
                        Exit Sub
                    Else
                        HasDuplicate = False
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' KeyPress handler. Carriage return (13) and backspace (8) always pass, and so does any
    ''' character IsNumeric accepts. Every other key is blocked after a message box.
    ''' </summary>
    Public Sub OnlyDigits(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) <> 13 AndAlso Asc(e.KeyChar) <> 8 AndAlso Not IsNumeric(e.KeyChar) Then
            MessageBox.Show("Please enter numbers only")
            e.Handled = True
        Else
            e.Handled = False
        End If
    End Sub
    ''' <summary>
    ''' Declared without a return type, so the Decimal total comes back as Object. It uses the same
    ''' row-skip rule as TotalNonStatutoryDeducts and sums only rows whose IsPreTax is False.
    ''' </summary>
    Public Function TotalNonStatutoryDeductsNonPretax(ByRef Dgv As DataGridView)
        Dim NPT As Decimal : NPT = 0
        If Dgv.RowCount > 0 Then
            For Each mrow As DataGridViewRow In Dgv.Rows
                If Not String.IsNullOrEmpty(mrow.Cells("DeductID").Value) And Not String.IsNullOrEmpty(mrow.Cells("DeductAmount").Value) Then
                    If mrow.Cells("IsPreTax").Value = False Then
                        NPT = NPT + mrow.Cells("DeductAmount").Value
                    End If
                Else
                End If
            Next
        End If
        Return NPT
    End Function
    ''' <summary>
    ''' Pre-tax counterpart of TotalNonStatutoryDeductsNonPretax. Together the two give the same
    ''' split that TotalNonStatutoryDeducts writes to its text boxes.
    ''' </summary>
    Public Function TotalNonStatutoryDeductsPretax(ByRef Dgv As DataGridView)
        Dim NPT As Decimal : NPT = 0
        If Dgv.RowCount > 0 Then
            For Each mrow As DataGridViewRow In Dgv.Rows
                If Not String.IsNullOrEmpty(mrow.Cells("DeductID").Value) And Not String.IsNullOrEmpty(mrow.Cells("DeductAmount").Value) Then
                    If mrow.Cells("IsPreTax").Value = True Then
                        NPT = NPT + mrow.Cells("DeductAmount").Value
                    End If
                Else
                End If
            Next
        End If
        Return NPT
    End Function

    ''' <summary>
    ''' Works on the statutory grid, whose columns are DeductionID, DeductAmt and IsPreTax_S. Each
    ''' counted row adds DeductAmt plus VoluntaryAmt; for example, 200 plus 100 on a pre-tax row
    ''' adds 300.
    ''' </summary>
    Public Function TotalStatutoryDeductsPretax(ByRef Dgv As DataGridView)
        Dim NPT As Decimal : NPT = 0
        If Dgv.RowCount > 0 Then
            For Each mrow As DataGridViewRow In Dgv.Rows
                ' Only DeductionID and DeductAmt decide whether a row is skipped. VoluntaryAmt is
                ' added without being checked.
                If Not String.IsNullOrEmpty(mrow.Cells("DeductionID").Value) And Not String.IsNullOrEmpty(mrow.Cells("DeductAmt").Value) Then
                    If mrow.Cells("IsPreTax_S").Value = True Then
                        NPT = NPT + mrow.Cells("DeductAmt").Value + mrow.Cells("VoluntaryAmt").Value
                    End If
                Else
                End If
            Next
        End If
        Return NPT
    End Function
    ''' <summary>
    ''' Non-pre-tax counterpart of TotalStatutoryDeductsPretax, with the same columns and skip rule.
    ''' </summary>
    Public Function TotalStatutoryDeductsNonPretax(ByRef Dgv As DataGridView)
        Dim NPT As Decimal : NPT = 0
        If Dgv.RowCount > 0 Then
            For Each mrow As DataGridViewRow In Dgv.Rows
                If Not String.IsNullOrEmpty(mrow.Cells("DeductionID").Value) And Not String.IsNullOrEmpty(mrow.Cells("DeductAmt").Value) Then
                    If mrow.Cells("IsPreTax_S").Value = False Then
                        NPT = NPT + mrow.Cells("DeductAmt").Value + mrow.Cells("VoluntaryAmt").Value
                    End If
                Else
                End If
            Next
        End If
        Return NPT
    End Function
    Public Sub ImportEmployeeDetails(ByVal row As DataGridViewRow, ByVal RecID As Integer)
        Dim empGend, BankNo, BranchNo As Integer
        Dim empJobGroup As Integer = 1
        empGend = GetValueID("prp_Gender", "GenderDesc", "GenderID", row.Cells("Gender").Value)
        Dim empJobPost As Integer = GetValueID("prp_JobPosts", "JobPostName", "JobPostID", row.Cells("JobTitle").Value)


        Dim OtherIncome As Integer = 0
        Dim Voluntary As Integer = 0
        Dim PayFrequency As Integer = 1 'ID for Monthly PayFrequency
        Dim PayMode As Integer = GetValueID("prp_PayModes", "ModeName", "Pmode_id", row.Cells("PayMode").Value)
        Dim IsActive = 1
        Dim myCmd = New SqlCommand
        Dim reader As SqlDataReader = Nothing
        myCmd.CommandText = "ImportEmployeeDetails"
        myCmd.CommandType = CommandType.StoredProcedure
        myCmd.Connection = Conn()
        Dim BasicPays As Decimal
        Dim AllowableDeductions As Decimal = 0
        Dim DisAllowableDeductions As Decimal = 0
        Dim TaxRelief As Decimal = 0
        Dim Paye As Decimal = 0


        BankNo = CInt(row.Cells("Bank").Value)
        ' Codes are padded before lookup: bank 1 becomes "01", and branch 7 becomes "007". Both
        ' cells must convert to an integer.
        Dim BankCode As String = String.Format("{0:00}", BankNo)
        BranchNo = CInt(row.Cells("Branch").Value)
        Dim BranchCode As String = String.Format("{0:000}", BranchNo)


        Dim BankNum As Integer = GetValueID("prp_Banks", "BankCode", "Id", BankCode)
        ' The branch lookup passes the bank's Id as a second key along with the padded branch
        ' code.
        Dim BranchNum As Integer = GetValueIDTwo("prp_BankBranches", "BranchCode", "BranchID", BranchCode, "BankID", GetValueID("prp_Banks", "BankCode", "Id", BankCode))

        myCmd.Parameters.AddWithValue("@EmpID", RecID)
        myCmd.Parameters.AddWithValue("@EmployeeNo", row.Cells("EmployeeNo").Value)
        myCmd.Parameters.AddWithValue("@EmployeeName", row.Cells("SurName").Value)
        myCmd.Parameters.AddWithValue("@MiddleName", row.Cells("MiddleName").Value)
        myCmd.Parameters.AddWithValue("@LastName", row.Cells("LastName").Value)
        myCmd.Parameters.AddWithValue("@Mobile", row.Cells("Mobile").Value)
        myCmd.Parameters.AddWithValue("@Email", row.Cells("Email").Value)
        myCmd.Parameters.AddWithValue("@IDNo", row.Cells("IDNO").Value)
        myCmd.Parameters.AddWithValue("@BirthDate", FormatDateTime(Now, DateFormat.ShortDate))
        myCmd.Parameters.AddWithValue("@IsActive", IsActive)
        myCmd.Parameters.AddWithValue("@JobTitle", empJobPost)
        myCmd.Parameters.AddWithValue("@JobGroup", empJobGroup)
        myCmd.Parameters.AddWithValue("@CompanyID", CurrentCompanyID)
        myCmd.Parameters.AddWithValue("@Gender", empGend)
        myCmd.Parameters.AddWithValue("@BasicPay", row.Cells("BasicPay").Value)
        myCmd.Parameters.AddWithValue("@AccountNo", row.Cells("AccountNo").Value)
        myCmd.Parameters.AddWithValue("@PIN", row.Cells("PIN").Value)
        myCmd.Parameters.AddWithValue("@VoluntaryNSSF", Voluntary)
        myCmd.Parameters.AddWithValue("@NSSFNO", row.Cells("NSSFNO").Value)
        myCmd.Parameters.AddWithValue("@NHIFNO", row.Cells("NHIFNO").Value)
        myCmd.Parameters.AddWithValue("@PayFreq", PayFrequency)
        myCmd.Parameters.AddWithValue("@PayMode", PayMode)
        myCmd.Parameters.AddWithValue("@BankID", BankNum)
        myCmd.Parameters.AddWithValue("@BranchID", BranchNum)
        myCmd.Parameters.AddWithValue("@PAYE", 0)
        myCmd.Parameters.AddWithValue("@OtherIncome", OtherIncome)


        ' There is no Catch here. A failing procedure call reaches the caller, and the import is not
        ' logged.
        Try
        dr = myCmd.ExecuteReader()
        If dr.HasRows Then
            While dr.Read
                Dim retValue As Integer = 0
                retValue = dr(1).ToString
            End While
        End If
        Finally
            ' The Finally closes the procedure's connection even when ExecuteReader throws.
            myCmd.Connection.Close()
        End Try
        'Log User Action
        LogUserName = usergroup
        ActivityLog = "Employee Record Imported"
        DescriptionLog = "Employee with Employee No. " & row.Cells("EmployeeNo").Value & "(" & row.Cells("SurName").Value & " " & row.Cells("LastName").Value & ") Imported"
        LogActivity()
    End Sub

    ''' <summary>
    ''' Inserts one branch row from an import-grid row. Codes are padded the same way as in
    ''' ImportEmployeeDetails, and BankID is looked up from prp_Banks by the padded bank code. Each
    ''' call inserts a new row; no check for an existing branch is made here.
    ''' </summary>
    Public Sub UpdateBankBranches(ByVal row As DataGridViewRow)
        Dim SqlCmd2 As String = ""
        SqlCmd2 = "INSERT INTO  prp_BankBranches (BankID,BranchName, BranchCode) VALUES(@BankID, @BranchName,@BranchCode)"
        Dim dr As SqlDataReader = Nothing
        Dim Recid As String = ""
        Dim myCmd2 As SqlCommand
        myCmd2 = New SqlCommand(SqlCmd2, Conn)
        myCmd2.CommandType = CommandType.Text
        Dim BankNo As Integer = CInt(row.Cells("BankCode").Value)
        Dim BankCode As String = String.Format("{0:00}", BankNo)
        Dim BranchNo As Integer = CInt(row.Cells("BranchCode").Value)
        Dim BranchCode As String = String.Format("{0:000}", BranchNo)


        myCmd2.Parameters.AddWithValue("@BranchName", row.Cells("BranchName").Value)
        myCmd2.Parameters.AddWithValue("@BankID", GetValueID("prp_Banks", "BankCode", "Id", BankCode))
        myCmd2.Parameters.AddWithValue("@BranchCode", BranchCode)
        'try executing the query
        Try
            myCmd2.ExecuteNonQuery()
        Catch ex As Exception
            ' An insert error is shown and the method goes on to close the connection.
            MsgBox("Error: " + ex.Message + vbNewLine)
        End Try
        myCmd2.Connection.Close()
    End Sub

    ''' <summary>
    ''' Turns off header-click sorting on every column, so rows stay in the order they were added.
    ''' </summary>
    Public Sub No_Sort_DGV_Columns(ByVal dgv As DataGridView)
        For I As Integer = 0 To dgv.Columns.Count - 1
            dgv.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
    End Sub

    ''' <summary>
    ''' Fills the combo with the job posts of one admin unit, sorted by name, binding JobPostName
    ''' for display and JobPostID as the value. IsLoading is True for the whole bind. If Fill
    ''' throws, it stays True.
    ''' </summary>
    Public Sub ListJobPosts(ByRef cbo As ComboBox, ByVal AdminUnit As Integer)
        IsLoading = True
        Dim tbl As New DataTable()
        Dim mycmd As New SqlCommand("SELECT JobPostID, JobPostName FROM prp_JobPosts where AdminUnit=@AdminUnit order by JobPostName asc", Conn)
        mycmd.CommandType = CommandType.Text
        Dim myDataAdapter = New SqlDataAdapter
        mycmd.Parameters.AddWithValue("@AdminUnit", AdminUnit)

        myDataAdapter.SelectCommand = mycmd
        myDataAdapter.Fill(tbl)
        cbo.DataSource = tbl
        cbo.DisplayMember = "JobPostName"
        cbo.ValueMember = "JobPostID"
        Conn.Close()
        IsLoading = False
    End Sub
    ''' <summary>
    ''' The UNION adds a row with id 0 and the text "- All -" before sorting by name. UNION also
    ''' drops duplicate rows. SelectedIndex 0 then picks whichever row sorts first by name.
    ''' </summary>
    Public Sub ListJobPostsPrint(ByRef cbo As ComboBox, ByVal AdminUnit As Integer)
        IsLoading = True
        Dim tbl As New DataTable()
        Dim mycmd As New SqlCommand("SELECT (0) as JobPostID, ('- All -') as JobPostName UNION SELECT JobPostID, JobPostName FROM prp_JobPosts where AdminUnit=@AdminUnit order by JobPostName asc", Conn)
        mycmd.CommandType = CommandType.Text
        Dim myDataAdapter = New SqlDataAdapter
        mycmd.Parameters.AddWithValue("@AdminUnit", AdminUnit)

        myDataAdapter.SelectCommand = mycmd
        myDataAdapter.Fill(tbl)
        cbo.DataSource = tbl
        cbo.DisplayMember = "JobPostName"
        cbo.ValueMember = "JobPostID"
        cbo.SelectedIndex = 0
        Conn.Close()
        IsLoading = False
    End Sub
    ''' <summary>
    ''' Another way to add the "- All -" entry. The row is appended after Fill, so it comes last in
    ''' the table. SelectedValue 0 then selects it by value, wherever it sits.
    ''' </summary>
    Public Sub ListJobPosts2(ByRef cbo As ComboBox, ByVal AdminUnit As Integer)
        IsLoading = True
        Dim da As New SqlDataAdapter
        'Insert "ALL" text and value into datatable
        Dim cmd As New SqlCommand("SELECT JobPostID, JobPostName FROM prp_JobPosts where AdminUnit=@AdminUnit order by JobPostName asc", Conn)
        cmd.Parameters.AddWithValue("@AdminUnit", AdminUnit)
        da.SelectCommand = cmd
        Dim ds As New DataSet()
        da.Fill(ds, "MyTable")
        Dim tbl As New DataTable()
        tbl = ds.Tables("MyTable")

        Dim drow As DataRow

        drow = tbl.NewRow
        ' drow(0) and drow(1) map to JobPostID and JobPostName by their order in the SELECT.
        drow(0) = 0
        drow(1) = "- All -"

        tbl.Rows.Add(drow)

        cbo.DataSource = tbl
        cbo.DisplayMember = "JobPostName"
        cbo.ValueMember = "JobPostID"
        Conn.Close()
        cbo.SelectedValue = 0
        IsLoading = False
    End Sub
    ''' <summary>
    ''' Binds every admin unit, sorted by name, with UnitID as the value. IsLoading is handled as in
    ''' ListJobPosts.
    ''' </summary>
    Public Sub ListAdminUnits(ByRef cbo As ComboBox)
        IsLoading = True
        Dim tbl As New DataTable()
        Dim mycmd As New SqlCommand("SELECT UnitID, AdminUnitName FROM prp_AdminUnits order by AdminUnitName ASC", Conn)
        mycmd.CommandType = CommandType.Text
        Dim myDataAdapter = New SqlDataAdapter
        myDataAdapter.SelectCommand = mycmd
        myDataAdapter.Fill(tbl)
        cbo.DataSource = tbl
        cbo.DisplayMember = "AdminUnitName"
        cbo.ValueMember = "UnitID"
        Conn.Close()
        IsLoading = False

    End Sub
    ''' <summary>
    ''' After a Yes/No confirmation, sets IsClosed on every payslip of the given year and month.
    ''' This is separate from CloseMonthPeriod, which flags the period row itself.
    ''' </summary>
    Public Sub ClosePeriod(ByVal PYear As Integer, ByVal PMonth As Integer)

        Dim s As Integer = MsgBox("Are you sure you want to Close Period", MsgBoxStyle.YesNo, "Close Period")
        Select Case s
            ' MsgBox returns a MsgBoxResult held as Integer. Its Yes value matches
            ' DialogResult.Yes, so the comparison works. Any other answer skips the update.
            Case Is = DialogResult.Yes

                Dim UpdateTxt As String = "UPDATE prp_Emp_PaySlips SET IsClosed=1 WHERE PayYear=@PYear AND PayMonth=@PMonth"
                Dim dr As SqlDataReader = Nothing
                Dim mycmd As SqlCommand
                mycmd = New SqlCommand(UpdateTxt, Conn)
                mycmd.CommandType = CommandType.Text
                mycmd.Parameters.AddWithValue("@PYear", PYear)
                mycmd.Parameters.AddWithValue("@PMonth", PMonth)
                Try
                    mycmd.ExecuteNonQuery()
                    MsgBox("Payslips updated successfully", MsgBoxStyle.Information, "Close Period")
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
                Conn.Close()
        End Select
    End Sub
    ''' <summary>
    ''' Loads the period with IsActive=1 into the module fields and shows it on the label, e.g.
    ''' "Current Period : March " followed by the year. When several rows are active, the last one
    ''' read wins. With no active row, the fields go back to 0 or empty and the label keeps only its
    ''' prefix. ExecuteReader is not in a Try, so errors reach the caller.
    ''' </summary>
    Public Sub GetCurrentPeriodDetails(ByRef tslPeriod As ToolStripLabel)
        ' DATENAME is given a date string with a fixed day and year, so only Pmonth affects the
        ' month name. Pmonth 3 gives March when the server reads the string as month/day/year.
        SQLText = "SELECT PeriodNo, Pmonth, PYear,DATENAME(m, str([Pmonth]) + '/1/2011') as MonthName, PeriodDate FROM prp_PayRollPeriod WHERE IsActive=1"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        dr = cmd.ExecuteReader()
        If dr.HasRows Then
            While dr.Read()
                PayrollPeriodID = dr("PeriodNo").ToString
                cCurrentMonth = dr("Pmonth").ToString
                cCurrentYear = dr("PYear").ToString
                PayrollMonthText = dr("MonthName").ToString
                ' A NULL PeriodDate falls back to the current time, so CPaydate is never left
                ' holding a database null.
                If Not IsDBNull(dr("PeriodDate")) Then
                    CPaydate = dr("PeriodDate")
                Else
                    CPaydate = Now
                End If
                ' The label is rewritten on every row read, so it ends up showing the last row.
                tslPeriod.Text = "Current Period : " & PayrollMonthText & " " & cCurrentYear
            End While
            cmd.Connection.Close()
        Else
            tslPeriod.Text = "Current Period : "
            PayrollPeriodID = 0
            cCurrentMonth = 0
            cCurrentYear = 0
            PayrollMonthText = ""
            cmd.Connection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Like GetCurrentPeriodDetails, but picks the period by number and updates neither the label
    ''' nor CPaydate. An unknown number resets the other four fields.
    ''' </summary>
    Public Sub GetCurrentPeriodDetailsByID(ByVal PeriodNum As Integer)
        SQLText = "SELECT PeriodNo, Pmonth, PYear,DATENAME(m, str([Pmonth]) + '/1/2011') as MonthName FROM prp_PayRollPeriod WHERE PeriodNo=@PeriodNum"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@PeriodNum", PeriodNum)
        dr = cmd.ExecuteReader()
        If dr.HasRows Then
            While dr.Read()
                PayrollPeriodID = dr("PeriodNo").ToString
                cCurrentMonth = dr("Pmonth").ToString
                cCurrentYear = dr("PYear").ToString
                PayrollMonthText = dr("MonthName").ToString
            End While
            cmd.Connection.Close()
        Else
            PayrollPeriodID = 0
            cCurrentMonth = 0
            cCurrentYear = 0
            PayrollMonthText = ""
            cmd.Connection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns the employee's PayMode id. Every error is dropped and 0 is returned, including the
    ''' case where PayMode is NULL.
    ''' </summary>
    Public Function GetEmpPayMode(ByVal EmpNum As Integer) As Integer
        Dim mCMD As SqlCommand
        Dim dtr As SqlDataReader
        GetEmpPayMode = 0
        Dim strSQL As String = "SELECT PayMode FROM prp_employees WHERE Id=@EmpNum"

        dtr = Nothing
        mCMD = New SqlCommand(strSQL, Conn)
        mCMD.CommandType = CommandType.Text
        mCMD.Parameters.AddWithValue("@EmpNum", EmpNum)

        Try
            dtr = mCMD.ExecuteReader
            While dtr.Read
                GetEmpPayMode = CInt(dtr(0).ToString)
            End While
        Catch ex As Exception
        End Try
        Conn.Close()
    End Function
    ''' <summary>
    ''' Finds PeriodNo for a month and year and returns 0 when no period exists. Errors are shown
    ''' and also give 0.
    ''' </summary>
    Public Function GetPayrollID(ByVal MonthNum As Integer, ByVal YearNum As Integer) As Integer
        Dim mCMD As SqlCommand
        Dim dtr As SqlDataReader
        GetPayrollID = 0
        Dim strSQL As String = "SELECT dbo.prp_PayRollPeriod.PeriodNo" & _
                               " FROM dbo.prp_PayRollPeriod" & _
                               " WHERE dbo.prp_PayRollPeriod.Pmonth=@MonthNum AND dbo.prp_PayRollPeriod.PYear=@YearNum"

        dtr = Nothing
        mCMD = New SqlCommand(strSQL, Conn)
        mCMD.CommandType = CommandType.Text
        mCMD.Parameters.AddWithValue("@MonthNum", MonthNum)
        mCMD.Parameters.AddWithValue("@YearNum", YearNum)

        Try
            dtr = mCMD.ExecuteReader
            While dtr.Read
                GetPayrollID = CInt(dtr(0).ToString)
            End While
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Conn.Close()
    End Function
    ''' <summary>
    ''' Reads one rate row for RateType and applies its bands to the pay. Example with a lower limit
    ''' of 1000, an upper limit of 5000, 10 percent and StdAmt 500: pay 800 gives 80, pay 3000 gives
    ''' 100 + 200 = 300, and pay 6000 gives the flat 500.
    ''' </summary>
    Public Function CalculateEmployeeNSSF(ByVal BasicPays As Decimal, ByVal RateType As Integer) As Decimal
        CalculateEmployeeNSSF = 0
        Dim StartBand, EndBand, PercentF, TotalAmt As Decimal
        TotalAmt = 0
        StartBand = 0
        EndBand = 0
        PercentF = 0
        Dim strSQL As String = "SELECT MandatoryPercentage, MandatoryLowerLimt, MandatoryUpperLimt, StdAmt FROM prp_NSSFRates WHERE RateType=@RateType"
        Dim mCMD As SqlCommand, dtr As SqlDataReader = Nothing

        dtr = Nothing
        mCMD = New SqlCommand(strSQL, Conn)
        mCMD.CommandType = CommandType.Text
        mCMD.Parameters.AddWithValue("@RateType", RateType)

        Dim StdAmt As Decimal = 0
        Try
            dtr = mCMD.ExecuteReader
            While dtr.Read
                StartBand = CDec(dtr("MandatoryLowerLimt").ToString)
                EndBand = CDec(dtr("MandatoryUpperLimt").ToString)
                ' MandatoryPercentage is stored as a whole percentage and divided by 100 here, so
                ' 10 becomes 0.1.
                PercentF = CDbl(dtr("MandatoryPercentage").ToString) / 100
                StdAmt = CDec(dtr("StdAmt").ToString)
            End While
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Conn.Close()

        ' With no matching rate row, every band is zero. Pay of 0 then gives 0, and any positive
        ' pay gets StdAmt, which is also zero.
        If BasicPays <= StartBand Then
            TotalAmt = PercentF * BasicPays
        ElseIf BasicPays > StartBand And BasicPays <= EndBand Then
            ' The two terms add up to PercentF × BasicPays, so the first two branches give the
            ' same formula. Only pay above EndBand switches to the flat StdAmt.
            TotalAmt = (PercentF * StartBand) + (PercentF * (BasicPays - StartBand))
        ElseIf BasicPays > EndBand Then
            TotalAmt = StdAmt
        End If
        Return TotalAmt
    End Function
    ''' <summary>
    ''' Same query and formula as CalculateEmployeeNSSF. For the same pay and RateType both return
    ''' the same amount; only the RateType passed in can make them differ.
    ''' </summary>
    Public Function CalculateEmployerNSSF(ByVal BasicPays As Decimal, ByVal RateType As Integer) As Decimal
        CalculateEmployerNSSF = 0
        Dim StartBand, EndBand, PercentF, TotalAmt As Decimal
        TotalAmt = 0
        StartBand = 0
        EndBand = 0
        PercentF = 0
        Dim strSQL As String = "SELECT MandatoryPercentage, MandatoryLowerLimt, MandatoryUpperLimt, StdAmt FROM prp_NSSFRates WHERE RateType=@RateType"
        Dim mCMD As SqlCommand, dtr As SqlDataReader = Nothing

        dtr = Nothing
        mCMD = New SqlCommand(strSQL, Conn)
        mCMD.CommandType = CommandType.Text
        mCMD.Parameters.AddWithValue("@RateType", RateType)

        Dim StdAmt As Decimal = 0
        Try
            dtr = mCMD.ExecuteReader
            While dtr.Read
                StartBand = CDec(dtr("MandatoryLowerLimt").ToString)
                EndBand = CDec(dtr("MandatoryUpperLimt").ToString)
                PercentF = CDbl(dtr("MandatoryPercentage").ToString) / 100
                StdAmt = CDec(dtr("StdAmt").ToString)
            End While
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' A failed read is shown and leaves every band at zero, so any positive pay
        ' falls into the last branch and returns StdAmt, which is also zero.
        Conn.Close()

        If BasicPays <= StartBand Then
            TotalAmt = PercentF * BasicPays
        ElseIf BasicPays > StartBand And BasicPays <= EndBand Then
            TotalAmt = (PercentF * StartBand) + (PercentF * (BasicPays - StartBand))
        ElseIf BasicPays > EndBand Then
            TotalAmt = StdAmt
        End If
        Return TotalAmt
    End Function
    ''' <summary>
    ''' Calls the UpdateEmpDeductions procedure for one employee deduction and appends the result to
    ''' the import log on frmImports. The success line is written once ExecuteReader returns.
    ''' </summary>
    Public Sub ImportEmployeeDeductions(ByVal EmpID As Integer, ByVal CompanyDeductID As Integer, ByVal mDeductInfo As String, ByVal DeductAmt As Decimal)

        Dim empDeductCMD As SqlCommand, empDeductReader As SqlDataReader = Nothing
        empDeductCMD = New SqlCommand()
        empDeductReader = Nothing
        empDeductCMD.CommandText = "UpdateEmpDeductions"
        empDeductCMD.CommandType = CommandType.StoredProcedure
        empDeductCMD.Connection = Conn()
        empDeductCMD.Parameters.AddWithValue("@EmpID", EmpID)
        empDeductCMD.Parameters.AddWithValue("@CompanyDeductID", CompanyDeductID)
        empDeductCMD.Parameters.AddWithValue("@mDeductInfo", mDeductInfo)
        empDeductCMD.Parameters.AddWithValue("@DeductAmt", DeductAmt)

        Try
            empDeductReader = empDeductCMD.ExecuteReader
            frmImports.rtbImportLog.Text = frmImports.rtbImportLog.Text & vbNewLine & mDeductInfo & " Deduction Import : Employee Deduction Imported Successfully - " & DeductAmt
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "System Error")
            ' On failure the error is both shown in a message box and written to the log, so the
            ' import can continue with the next row.
            frmImports.rtbImportLog.Text = frmImports.rtbImportLog.Text & vbNewLine & mDeductInfo & " Deduction Import Error : " & vbNewLine & ex.Message
        End Try

        Conn.Close()
    End Sub
    ''' <summary>
    ''' Creates one loan schedule through the UpdateLoanSchedule procedure. The amount paid and
    ''' total periods start at 0, the loan is sent as not pre-tax, and it is filed under
    ''' CompanyLoanID. Unlike ImportEmployeeDeductions, errors only go to the import log, with no
    ''' message box.
    ''' </summary>
    Public Sub ImportLoanDetails(ByVal EmpNum As Integer, ByVal LoanNo As Integer, ByVal mDeductInfo As String, ByVal DeductAmt As Decimal, ByVal MonthlyAmt As Decimal, ByVal StartMonth As Integer, ByVal StartYear As Integer)
        Dim LoanScheduleCmd As SqlCommand = New SqlCommand()
        Dim EmpLoanCMD As SqlCommand = New SqlCommand()
        Dim LoanScheduleReader As SqlDataReader = Nothing
        LoanScheduleCmd.CommandText = "UpdateLoanSchedule"
        LoanScheduleCmd.CommandType = CommandType.StoredProcedure
        LoanScheduleCmd.Connection = Conn()
        LoanScheduleCmd.Parameters.AddWithValue("@LoanScheduleNo", LoanNo)
        LoanScheduleCmd.Parameters.AddWithValue("@EmployeeNo", EmpNum)
        LoanScheduleCmd.Parameters.AddWithValue("@LoanAmt", DeductAmt)
        LoanScheduleCmd.Parameters.AddWithValue("@AmtPaid", 0)
        LoanScheduleCmd.Parameters.AddWithValue("@MonthlyAmt", MonthlyAmt)
        LoanScheduleCmd.Parameters.AddWithValue("@StartMonth", StartMonth)
        LoanScheduleCmd.Parameters.AddWithValue("@StartYear", StartYear)
        LoanScheduleCmd.Parameters.AddWithValue("@TotalPeriods", 0)
        LoanScheduleCmd.Parameters.AddWithValue("@LoanItemNo", CompanyLoanID)
        LoanScheduleCmd.Parameters.AddWithValue("@IsPreTax", 0)

        Try
            LoanScheduleReader = LoanScheduleCmd.ExecuteReader
            frmImports.rtbImportLog.Text = frmImports.rtbImportLog.Text & vbNewLine & mDeductInfo & " Deduction Import : Employee Deduction Imported Successfully - " & DeductAmt
        Catch ex As Exception
            frmImports.rtbImportLog.Text = frmImports.rtbImportLog.Text & vbNewLine & mDeductInfo & " Deduction Import error : " & ex.Message & " - " & DeductAmt
        End Try

        Conn.Close()
    End Sub

    ''' <summary>
    ''' Asks the GetNHIFRates procedure for the amount that matches BasicPayment and returns the
    ''' first column of the last row. The text is converted to Decimal on assignment. No rows gives
    ''' 0. There is no Try, so errors reach the caller.
    ''' </summary>
    Public Function TotalNHIF(ByVal BasicPayment As Decimal) As Decimal
        Dim empDeductReader As SqlDataReader
        Dim nmyCmd As SqlCommand
        TotalNHIF = 0

        nmyCmd = New SqlCommand()
        empDeductReader = Nothing
        nmyCmd.CommandText = "GetNHIFRates"
        nmyCmd.CommandType = CommandType.StoredProcedure
        nmyCmd.Connection = Conn()

        nmyCmd.Parameters.AddWithValue("@BasicPay", BasicPayment)

        empDeductReader = nmyCmd.ExecuteReader

        If empDeductReader.HasRows Then
            While empDeductReader.Read()
                TotalNHIF = empDeductReader(0).ToString
            End While
            nmyCmd.Connection.Close()
        Else
            TotalNHIF = 0
            nmyCmd.Connection.Close()
        End If
    End Function

    ''' <summary>
    ''' Runs the SetMonthPeriod procedure, then reloads the module period fields and the main
    ''' window's period label through GetCurrentPeriodDetails. Later readers of cCurrentMonth and
    ''' the other fields therefore see the new period. Errors are shown, and the Finally closes the
    ''' command's connection.
    ''' </summary>
    Public Sub SetMonthPeriod(ByVal NewPeriodNo As Integer)
        Dim SetPeriodCmd As SqlCommand
        Dim SetPeriodReader As SqlDataReader
        Try
            SetPeriodCmd = New SqlCommand()
            SetPeriodReader = Nothing
            SetPeriodCmd.CommandText = "SetMonthPeriod"
            SetPeriodCmd.CommandType = CommandType.StoredProcedure
            SetPeriodCmd.Connection = Conn()
            SetPeriodCmd.Parameters.AddWithValue("@PeriodNo", NewPeriodNo)
            SetPeriodCmd.ExecuteNonQuery()
            With MDIPayRoll
                GetCurrentPeriodDetails(.tslPeriod)
            End With
            MsgBox("Payroll Period has been changed Successfully", MsgBoxStyle.Information, "Set Payroll Period")


        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If SetPeriodCmd IsNot Nothing Then SetPeriodCmd.Connection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Sets IsClosed on one period row, then reloads the current period the same way SetMonthPeriod
    ''' does. Which period is active is not changed here.
    ''' </summary>
    Public Sub CloseMonthPeriod(ByVal ClosePeriodNo As Integer)
        Dim ClosePeriodCmd As SqlCommand
        Dim ClosePeriodReader As SqlDataReader
        Try
            ClosePeriodCmd = New SqlCommand()
            ClosePeriodReader = Nothing
            ClosePeriodCmd.CommandText = "UPDATE dbo.prp_PayRollPeriod SET IsClosed=1 WHERE PeriodNo=@ClosePeriodNo"
            ClosePeriodCmd.CommandType = CommandType.Text
            ClosePeriodCmd.Connection = Conn()
            ClosePeriodCmd.Parameters.AddWithValue("@ClosePeriodNo", ClosePeriodNo)
            ClosePeriodCmd.ExecuteNonQuery()
            With MDIPayRoll
                GetCurrentPeriodDetails(.tslPeriod)
            End With
            MsgBox("Payroll Period has been Closed Successfully", MsgBoxStyle.Information, "Close Payroll Period")

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If ClosePeriodCmd IsNot Nothing Then ClosePeriodCmd.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes PostStatus unchanged to the IsPosted flag of every loan schedule detail row for that
    ''' month and year. The UPDATE runs through ExecuteReader on the shared cmd, and Conn is closed
    ''' right after.
    ''' </summary>
    Public Sub PostLoanSchedules(ByVal ScheduleMonth As Integer, ByVal ScheduleYear As Integer, ByVal PostStatus As Integer)
        SQLText = "UPDATE prp_LoanScheduleDetails SET IsPosted=@PostStatus" & _
                  " WHERE PayMonth=@PayMonth AND PayYear=@PayYear"
        cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@PayMonth", ScheduleMonth)
        cmd.Parameters.AddWithValue("@PayYear", ScheduleYear)
        cmd.Parameters.AddWithValue("@PostStatus", PostStatus)
        dr = cmd.ExecuteReader()
        Conn.Close()
    End Sub
    ''' <summary>
    ''' Gets the payslip number for an employee and period from the GetEmployeePayslip procedure.
    ''' Returns 0 when nothing comes back or an error is shown.
    ''' </summary>
    Public Function GetEmployeePayslipNo(ByVal EmpNum As Integer, ByVal PayrollPeriodNum As Integer) As Integer
        Dim mCMD As SqlCommand
        Dim dtr As SqlDataReader
        GetEmployeePayslipNo = 0
        Dim strSQL As String = "GetEmployeePayslip"

        dtr = Nothing
        mCMD = New SqlCommand(strSQL, Conn)
        mCMD.CommandType = CommandType.StoredProcedure
        mCMD.Parameters.AddWithValue("@EmployeeNo", EmpNum)
        mCMD.Parameters.AddWithValue("@PayrollPeriodNo", PayrollPeriodNum)

        Try
            dtr = mCMD.ExecuteReader
            While dtr.Read
                GetEmployeePayslipNo = CInt(dtr(0).ToString)
            End While
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        mCMD.Connection.Close()
    End Function

    ''' <summary>
    ''' Returns the file marked IsDefault for the report name, falling back to DefaultReportFile
    ''' when no such row exists. If several rows are default, the last one read wins. On an error
    ''' the message is shown, and the default is returned unless a row had already been read.
    ''' </summary>
    Public Function GetPrintReportName(ByVal ReportName As String, ByVal DefaultReportFile As String) As String
        Dim mCMD As SqlCommand
        Dim dtr As SqlDataReader

        Dim ReportFile As String = DefaultReportFile

        Dim strSQL As String = "SELECT FileName FROM prp_ReportSettings WHERE ReportName=@ReportName AND IsDefault=@IsDefault"

        dtr = Nothing
        mCMD = New SqlCommand(strSQL, Conn)
        mCMD.CommandType = CommandType.Text
        mCMD.Parameters.AddWithValue("@ReportName", ReportName)
        mCMD.Parameters.AddWithValue("@IsDefault", 1)


        Try
            dtr = mCMD.ExecuteReader

            If dtr.HasRows Then
                While dtr.Read
                    ReportFile = dtr("FileName").ToString
                End While
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        mCMD.Connection.Close()
        Return ReportFile
    End Function
End Module
