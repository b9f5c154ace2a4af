' Fills a grid with every employee whose Status is 1 when the form opens, showing each one's basic
' pay, allowances and their sum. The list method reads rows through a SqlDataReader, puts each
' row's values in the form-level fields, then copies them into a new grid row, so those fields end
' up holding the last row read. Any error is shown in a message box, and the reader and connection
' are closed either way.
Imports System.Data.SqlClient

Public Class frmCreatePayslip
    Dim EmpBasicPay As Decimal = 0
    Dim EmpAllowances As Decimal = 0
    Dim EmpTotalEarnings As Decimal = 0
    Dim EmpTaxablePay As Decimal = 0
    Dim EmpTotalDeductions As Decimal = 0
    Dim EmpTotalPAYE As Decimal = 0
    Dim EmpNo As Integer = 0
    Dim EmpNames As String = ""

    Dim NonStatutoryDeductsPreTaxAmt As Decimal = 0
    Dim NonStatutoryDeductsNonPreTaxAmt As Decimal = 0
    Dim StatutoryDeductsPreTaxAmt As Decimal = 0
    Dim StatutoryDeductsNonPreTaxAmt As Decimal = 0

    Dim TotalPreTaxDeductions As Decimal = 0
    Dim TotalNonPreTaxDeductions As Decimal = 0
    Dim TotalStatutoryDeducts As Decimal = 0
    Dim TotalNonStatutoryDeducts As Decimal = 0

    Private Sub frmCreatePayslip_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListEmployeesToPay(DataGridView1)
    End Sub

    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click

    End Sub

    Public Sub ListEmployeesToPay(ByVal dgv As DataGridView)
        ' Clearing first keeps a repeated call from adding the same employees twice.
        dgv.Rows.Clear()
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader = Nothing

        ' TotalAllowances is OtherIncome plus the database function's amount for that Id, and rows
        ' come with the highest Id first.
        cmd.CommandText = "SELECT Id, EmployeeNo, dbo.ProperCase(FirstName+' '+MiddleName+' '+LastName) as Names,BasicPay,Status, (OtherIncome+(dbo.GetEmployeePayAllowance(Id))) AS TotalAllowances " & _
                          " FROM [prp_employees] " & _
                          "WHERE Status = 1 order by Id desc"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()

        Try
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                Do While dr.Read
                    Dim r As Integer
                    r = dgv.Rows.Add
                    EmpNo = dr.Item("Id").ToString
                    EmpNames = dr.Item("Names").ToString
                    EmpBasicPay = dr.Item("BasicPay").ToString
                    ' A NULL value is taken as no allowances, so the row is still listed.
                    If IsDBNull(dr.Item("TotalAllowances")) Then
                        EmpAllowances = 0
                    Else
                        EmpAllowances = dr.Item("TotalAllowances").ToString
                    End If
                    ' With basic pay 30000 and allowances 5000, the sum is 35000, which
                    ' FormatNumber shows with two decimals.
                    EmpTotalEarnings = EmpBasicPay + EmpAllowances

                    ' The No column is the grid row position plus one, giving 1, 2, 3 in display
                    ' order rather than the employee's own number.
                    dgv.Rows(r).Cells("No").Value = (r + 1)
                    dgv.Rows(r).Cells("Names").Value = EmpNames
                    dgv.Rows(r).Cells("BasicPay").Value = FormatNumber(EmpBasicPay, 2)
                    ' Allowances go in unformatted, unlike the two pay cells beside them.
                    dgv.Rows(r).Cells("OtherIncome").Value = EmpAllowances
                    dgv.Rows(r).Cells("TotalEarnings").Value = FormatNumber(EmpTotalEarnings, 2)
                Loop
            End If
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical, "System Error")
        Finally
            If dr IsNot Nothing Then dr.Close()
            ' The connection is closed even when reading failed part way.
            cmd.Connection.Close()
            cmd.Dispose()
        End Try
    End Sub

    Private Sub bwLoad_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork

    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub
End Class
