' A deductions-reset form: on load it lists the statutory deductions of the five highest-Id active
' employees in one grid and their non-statutory monthly deductions in a second grid. The second
' grid takes its employees from the first, so the first grid must be filled before the second is
' built. One button writes each statutory row back as a delete followed by an insert. The other
' deletes each listed employee's non-statutory deductions, reloads them and rebuilds the second
' grid. Reading relies on the shared SQLText, cmd, dr and Conn members.
Imports System.Data.SqlClient
Public Class frmResetDeductions

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears the grid, then reads at most five employees with Status = 1, highest Id first. Each
    ''' row is passed on while the reader is positioned on it, so the helpers read its columns
    ''' directly. If no employee matches, the grid stays empty; any error is shown in a message box
    ''' instead of being rethrown.
    ''' </summary>
    Sub ResetEmployeesStatutoryDeductions(ByVal dgv As DataGridView)
        dgv.Rows.Clear()
        Try
            SQLText = "SELECT top 5 Id, EmployeeNo, dbo.ProperCase(MiddleName+' '+FirstName+' '+LastName) as Names, BasicPay," & _
                          " Status, OtherIncome, EmpDaysAbsent, VoluntaryNSSF " & _
                          " FROM [prp_employees] WHERE Status = 1 order by Id desc"
            cmdString(SQLText)
            cmd.CommandType = CommandType.Text
            cmd.Connection = Conn()
            ' With CloseConnection, closing the reader in Finally also closes its connection.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If dr.HasRows Then
                Do While dr.Read = True
                    ' Adds one grid row per matching company deduction, so five employees with
                    ' three statutory deductions give fifteen rows.
                    NewStatutoryDeductions(dr)
                Loop
                Conn.Close()
            Else
                dgv.Rows.Clear()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If dr IsNot Nothing Then dr.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The order matters, because NewNonStatutoryDeductions takes its employee Ids from the rows
    ''' that ResetEmployeesStatutoryDeductions adds.
    ''' </summary>
    Private Sub frmResetDeductions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ResetEmployeesStatutoryDeductions(dgvDeductions)
        NewNonStatutoryDeductions()
    End Sub

    ''' <summary>
    ''' For each employee, pre-tax statutory rows are added before the non-pre-tax ones.
    ''' </summary>
    Sub NewStatutoryDeductions(ByVal dr_EmployeeDetails2 As SqlDataReader)
        NewStatutoryDeductsPreTaxandNonPreTax(dgvDeductions, dr_EmployeeDetails2, 1, 1) ' 1 - IsStatutory
        NewStatutoryDeductsPreTaxandNonPreTax(dgvDeductions, dr_EmployeeDetails2, 1, 0) 'Non PreTax
    End Sub

    ''' <summary>
    ''' Runs its own command for the given flag pair, ordered by DeductOrdering, and adds one row
    ''' per deduction. Employee values come from the caller's reader, which stays on the same
    ''' employee throughout.
    ''' </summary>
    Public Sub NewStatutoryDeductsPreTaxandNonPreTax(ByVal dgv As DataGridView, ByVal dr_EmployeeDetails3 As SqlDataReader, ByVal IsStatutory As Integer, ByVal IsPreTax As Integer)
        Dim BP As Decimal
        Dim DeductAmt As Decimal = 0.0
        Dim sql As New SqlCommand
        Dim dr_StatutoryDeductions As SqlDataReader = Nothing
        Dim cDeductionsSum As Decimal = 0.0
        BP = CDec(dr_EmployeeDetails3("BasicPay").ToString)
        Dim VoluntaryNSSF As Decimal = CDec(dr_EmployeeDetails3("VoluntaryNSSF").ToString)
        SQLText = "SELECT CompanyDeductsID, CompanyDeductName, (CompanyDeductAmt) as DeductAmt, IsStatutory, IsPreTax" & _
                    " FROM dbo.prp_CompanyDeducts WHERE dbo.prp_CompanyDeducts.IsStatutory =@IsStatutory AND IsPreTax=@IsPreTax" & _
                    " order by DeductOrdering asc"
        sql.CommandText = SQLText
        sql.CommandType = CommandType.Text
        sql.Connection = Conn()
        sql.Parameters.AddWithValue("@IsStatutory", IsStatutory)
        sql.Parameters.AddWithValue("@IsPreTax", IsPreTax)

        dr_StatutoryDeductions = sql.ExecuteReader(CommandBehavior.CloseConnection)
        Try
        If dr_StatutoryDeductions.HasRows = True Then
            Do While dr_StatutoryDeductions.Read = True
                Dim n As Integer = dgv.Rows.Add()

                ' The checks run in order. An empty stored amount gives 0, even for NHIF or NSSF.
                ' A row named NHIF or NSSF is calculated from basic pay and ignores the stored
                ' amount; for example, a stored 200 for NSSF is replaced by
                ' CalculateEmployeeNSSF(BP, 1). Every other row keeps its stored amount.
                If String.IsNullOrEmpty(dr_StatutoryDeductions.Item("DeductAmt").ToString) = True Then
                    DeductAmt = 0.0
                ElseIf dr_StatutoryDeductions.Item("CompanyDeductName").ToString = "NHIF" Then
                    DeductAmt = TotalNHIF(BP)
                ElseIf dr_StatutoryDeductions.Item("CompanyDeductName").ToString = "NSSF" Then 'Employee NSSF
                    DeductAmt = CalculateEmployeeNSSF(BP, 1)
                Else
                    DeductAmt = CDec(dr_StatutoryDeductions.Item("DeductAmt").ToString)
                End If

                ' Convert.ToInt32 rounds half to even, so a voluntary amount of 150.5 becomes 150
                ' and 151.5 becomes 152.
                PopulatedgvDeductions(n, CInt(dr_StatutoryDeductions.Item("CompanyDeductsID").ToString), "Statutory", dr_StatutoryDeductions.Item("CompanyDeductName").ToString, _
                                      DeductAmt, Convert.ToInt32(VoluntaryNSSF), CBool(dr_StatutoryDeductions.Item("IsPreTax").ToString), dr_EmployeeDetails3)
            Loop
            Conn.Close()
        Else
        End If
        Finally
            dr_StatutoryDeductions.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Always writes into dgvDeductions. The employee columns are repeated on every deduction row
    ''' of that employee.
    ''' </summary>
    Sub PopulatedgvDeductions(ByVal n As Integer, ByVal DeductsID As Integer, ByVal DeductType As String, ByVal DeductName As String, ByVal Amt As Decimal,
                              ByVal VoluntaryAmt As Integer, ByVal IsPreTax As Boolean, ByVal dr_EmployeeDetails As SqlDataReader)
        dgvDeductions.Rows(n).Cells("EmployeeID").Value = dr_EmployeeDetails("Id").ToString
        dgvDeductions.Rows(n).Cells("EmployeeName").Value = dr_EmployeeDetails("Names").ToString
        dgvDeductions.Rows(n).Cells("BasicPay").Value = dr_EmployeeDetails("BasicPay").ToString
        dgvDeductions.Rows(n).Cells("OtherIncomes").Value = dr_EmployeeDetails("OtherIncome").ToString
        dgvDeductions.Rows(n).Cells("DaysAbsent").Value = dr_EmployeeDetails("EmpDaysAbsent").ToString
        dgvDeductions.Rows(n).Cells("DeductionID").Value = DeductsID
        dgvDeductions.Rows(n).Cells("DeductType").Value = DeductType
        dgvDeductions.Rows(n).Cells("DeductName").Value = DeductName
        ' The amount is stored as text with two decimals, for example 1234.5 becomes "1,234.50"
        ' under a culture that groups digits with commas. Button1_Click later converts this text
        ' back with CDec.
        dgvDeductions.Rows(n).Cells("DeductAmt").Value = FormatNumber(Amt, 2)
        dgvDeductions.Rows(n).Cells("VoluntaryAmt").Value = VoluntaryAmt
        dgvDeductions.Rows(n).Cells("IsPreTax_S").Value = IsPreTax
    End Sub
    ''' <summary>
    ''' Lists the non-statutory monthly deductions of the employees listed on the statutory tab,
    ''' with the employee's Id in the type column as Pay Heads shows it.
    ''' </summary>
    Sub NewNonStatutoryDeductions()
        dgvNonStatutoryDeducts.Rows.Clear()
        ' Each employee shown on the statutory tab gets its own query, and the results appear in
        ' the order of that grid's first occurrence of each employee.
        For Each EmpNo As Integer In ListedEmployees().Keys
            Dim cmd As New SqlCommand("SELECT CompanyDeductsID, CompanyDeductName, DeductAmt, IsPreTax, dbo.prp_Emp_MonthlyDeduct.IsActive FROM dbo.prp_Emp_MonthlyDeduct INNER JOIN dbo.prp_CompanyDeducts ON dbo.prp_CompanyDeducts.CompanyDeductsID = dbo.prp_Emp_MonthlyDeduct.CompanyDeductID WHERE IsStatutory = 0 AND EmpID = @EmpNo ORDER BY DeductOrdering ASC", Conn)
            cmd.Parameters.AddWithValue("@EmpNo", EmpNo)
            Dim dr As SqlDataReader = cmd.ExecuteReader
            While dr.Read
                Dim n As Integer = dgvNonStatutoryDeducts.Rows.Add()
                dgvNonStatutoryDeducts.Rows(n).Cells("DeductID").Value = dr("CompanyDeductsID").ToString
                dgvNonStatutoryDeducts.Rows(n).Cells("DeductTypeName").Value = "Non-Statutory (" & EmpNo & ")"
                dgvNonStatutoryDeducts.Rows(n).Cells("DeductionName").Value = dr("CompanyDeductName").ToString
                dgvNonStatutoryDeducts.Rows(n).Cells("DeductAmount").Value = FormatNumber(dr("DeductAmt").ToString, 2)
                dgvNonStatutoryDeducts.Rows(n).Cells("IsPreTax").Value = CDbl(dr("IsPreTax").ToString) = 1
                dgvNonStatutoryDeducts.Rows(n).Cells("IsEnabled").Value = CDbl(dr("IsActive").ToString) = 1
            End While
            ' Closing the command's connection ends this employee's reader before the next
            ' employee's query opens.
            cmd.Connection.Close()
        Next
    End Sub

    ''' <summary>
    ''' The employees listed on the statutory tab, each once: Id and basic pay.
    ''' </summary>
    Function ListedEmployees() As Dictionary(Of Integer, Decimal)
        ' Assigning through the indexer, rather than calling Add, means repeated rows for the same
        ' employee overwrite one another instead of throwing. Five employees with six rows each
        ' therefore give five entries.
        Dim Listed As New Dictionary(Of Integer, Decimal)
        For Each row As DataGridViewRow In dgvDeductions.Rows
            Listed(CInt(row.Cells("EmployeeID").Value)) = CDec(row.Cells("BasicPay").Value)
        Next
        Return Listed
    End Function

    ''' <summary>
    ''' Reset on the statutory tab: each listed deduction replaces the employee's monthly deduction
    ''' of that kind with the amount shown, by the delete and insert the payroll's reset uses.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Because AndAlso short-circuits, no confirmation is asked when the grid is empty.
        If dgvDeductions.RowCount > 0 AndAlso MsgBox("Are you sure you want to Reset Employee Statutory Deductions?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Reset Deductions") = MsgBoxResult.Yes Then
            For Each row As DataGridViewRow In dgvDeductions.Rows
                ' The delete runs first so that each employee is left with exactly one entry for
                ' this deduction after the insert.
                DeleteSinglePayrollDeduction(CInt(row.Cells("DeductionID").Value), CInt(row.Cells("EmployeeID").Value))
                SaveMonthlyDeductions(CInt(row.Cells("EmployeeID").Value), CInt(row.Cells("DeductionID").Value), CStr(row.Cells("DeductName").Value), CDec(row.Cells("DeductAmt").Value))
            Next
            MsgBox("Completed Successfully", MsgBoxStyle.Information, "Reset Deductions")
        End If
    End Sub

    ''' <summary>
    ''' Reset on the non-statutory tab: the listed employees' non-statutory monthly deductions are
    ''' removed and loaded again as Generate Payroll's Reset loads them (company deductions, posted
    ''' absenteeism, the employee's defined deductions and loan repayments), then listed.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If dgvDeductions.RowCount > 0 AndAlso MsgBox("Are you sure you want to Reset Employee Non-Statutory Deductions?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Reset Deductions") = MsgBoxResult.Yes Then
            For Each Employee In ListedEmployees()
                ' The subquery limits the delete to non-statutory company deductions, leaving
                ' statutory monthly rows in place.
                Dim cmd As New SqlCommand("DELETE FROM prp_Emp_MonthlyDeduct WHERE EmpID=@EmpID AND CompanyDeductID IN (SELECT CompanyDeductsID FROM prp_CompanyDeducts WHERE IsStatutory=0)", Conn)
                cmd.Parameters.AddWithValue("@EmpID", Employee.Key)
                cmd.ExecuteNonQuery()
                cmd.Connection.Close()
                ' The four loaders run in this order for each employee, after that employee's
                ' delete. They receive the non-statutory grid, the employee Id and the basic pay
                ' taken from the statutory grid.
                LoadAllDeductionsLatest(dgvNonStatutoryDeducts, Employee.Key, Employee.Value, 0, 0)
                LoadAllDeductionsOnDemand(dgvNonStatutoryDeducts, Employee.Key, Employee.Value, 0, 1)
                LoadAllEmployeeDefinedDeductions(dgvNonStatutoryDeducts, Employee.Key, Employee.Value, 0, 0)
                LoadAllDeductionsLoans(dgvNonStatutoryDeducts, Employee.Key, Employee.Value, 0, 1)
            Next
            ' Rebuilds the grid from the database so that it shows the reloaded deductions rather
            ' than the rows the loaders touched.
            NewNonStatutoryDeductions()
            MsgBox("Completed Successfully", MsgBoxStyle.Information, "Reset Deductions")
        End If
    End Sub
End Class
