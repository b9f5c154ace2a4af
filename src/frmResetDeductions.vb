Imports System.Data.SqlClient
Public Class frmResetDeductions

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Sub ResetEmployeesStatutoryDeductions(ByVal dgv As DataGridView)
        ' Clearing first keeps a reload from appending duplicate rows.
        dgv.Rows.Clear()
        Try
            ' Only the five most recently added active employees (highest Id) are listed.
            SQLText = "SELECT top 5 Id, EmployeeNo, dbo.ProperCase(MiddleName+' '+FirstName+' '+LastName) as Names, BasicPay," & _
                          " Status, OtherIncome, EmpDaysAbsent, VoluntaryNSSF " & _
                          " FROM [prp_employees] WHERE Status = 1 order by Id desc"
            cmdString(SQLText)
            cmd.CommandType = CommandType.Text
            cmd.Connection = Conn()
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                Do While dr.Read = True
                    NewStatutoryDeductions(dr)
                Loop
                Conn.Close()
            Else
                dgv.Rows.Clear()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub frmResetDeductions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ResetEmployeesStatutoryDeductions(dgvDeductions)
    End Sub

    Sub NewStatutoryDeductions(ByVal dr_EmployeeDetails2 As SqlDataReader)
        ' Each employee gets the pre-tax statutory rows first, then the after-tax ones, so this
        ' call order fixes the row order within an employee.
        NewStatutoryDeductsPreTaxandNonPreTax(dgvDeductions, dr_EmployeeDetails2, 1, 1) ' 1 - IsStatutory
        NewStatutoryDeductsPreTaxandNonPreTax(dgvDeductions, dr_EmployeeDetails2, 1, 0) 'Non PreTax
    End Sub

    Public Sub NewStatutoryDeductsPreTaxandNonPreTax(ByVal dgv As DataGridView, ByVal dr_EmployeeDetails3 As SqlDataReader, ByVal IsStatutory As Integer, ByVal IsPreTax As Integer)
        Dim BP As Decimal
        Dim DeductAmt As Decimal = 0.0
        Dim sql As New SqlCommand
        Dim dr_StatutoryDeductions As SqlDataReader = Nothing
        Dim cDeductionsSum As Decimal = 0.0
        ' A NULL BasicPay or VoluntaryNSSF makes CDec throw. The Try in
        ' ResetEmployeesStatutoryDeductions catches it, shows the message and stops loading
        ' further employees.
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

        dr_StatutoryDeductions = sql.ExecuteReader
        If dr_StatutoryDeductions.HasRows = True Then
            Do While dr_StatutoryDeductions.Read = True
                Dim n As Integer = dgv.Rows.Add()

                ' A NULL setting amount yields 0 before the name checks, so NHIF and NSSF are
                ' calculated only when their configured amount is non-NULL. Name matches are exact
                ' and case-sensitive.
                If String.IsNullOrEmpty(dr_StatutoryDeductions.Item("DeductAmt").ToString) = True Then
                    DeductAmt = 0.0
                ElseIf dr_StatutoryDeductions.Item("CompanyDeductName").ToString = "NHIF" Then
                    DeductAmt = TotalNHIF(BP)
                ElseIf dr_StatutoryDeductions.Item("CompanyDeductName").ToString = "NSSF" Then 'Employee NSSF
                    DeductAmt = CalculateEmployeeNSSF(BP, 1)
                Else
                    DeductAmt = CDec(dr_StatutoryDeductions.Item("DeductAmt").ToString)
                End If

                PopulatedgvDeductions(n, CInt(dr_StatutoryDeductions.Item("CompanyDeductsID").ToString), "Statutory", dr_StatutoryDeductions.Item("CompanyDeductName").ToString, _
                                      DeductAmt, Convert.ToInt32(VoluntaryNSSF), CBool(dr_StatutoryDeductions.Item("IsPreTax").ToString), dr_EmployeeDetails3)
            Loop
            Conn.Close()
        Else
        End If
    End Sub
    ''' <summary>
    ''' Employee columns are read from the reader's current record, so that reader must still be
    ''' positioned on the employee. The amount cell holds formatted text, e.g. 1234.5 becomes
    ''' "1,234.50".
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
        dgvDeductions.Rows(n).Cells("DeductAmt").Value = FormatNumber(Amt, 2)
        dgvDeductions.Rows(n).Cells("VoluntaryAmt").Value = VoluntaryAmt
        dgvDeductions.Rows(n).Cells("IsPreTax_S").Value = IsPreTax
    End Sub
    Sub NewNonStatutoryDeductions()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

    End Sub
End Class
