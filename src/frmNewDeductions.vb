''' <summary>
''' On load, the form empties the grid and the deductions table, then fills the grid through three
''' loader calls: active fixed deductions, active non-fixed deductions, then loans.
''' </summary>
Public Class frmNewDeductions

    Private Sub frmNewDeductions_Load(sender As Object, e As EventArgs) Handles Me.Load

        dgvDeductions.Rows.Clear()

        CleanDatabaseTables(DeductionsTableName)

        '==================Load Deductions do not mind Loans
        LoadAllDeductions(dgvDeductions, 1, 53983, 1, 0) '=============Active && Fixed
        LoadAllDeductions(dgvDeductions, 1, 53983, 0, 0) '=============Active && !fixed
        ' Loans use their own loader, with the last two flags set to 0, 1.
        LoadAllDeductionsLoans(dgvDeductions, 1, 53983, 0, 1)

    End Sub

    Private Sub btnGeneratePay_Click(sender As Object, e As EventArgs) Handles btnGeneratePay.Click

    End Sub


End Class
