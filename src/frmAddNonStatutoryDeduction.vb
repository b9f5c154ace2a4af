Imports System.Data.SqlClient
Public Class frmAddNonStatutoryDeduction

    ''' <summary>
    ''' Loading on every open means the grid shows the deductions currently in the database rather
    ''' than a cached list.
    ''' </summary>
    Private Sub frmAddNonStatutoryDeduction_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call LoadNonStatutoryDeducts()
    End Sub
    ''' <summary>
    ''' Rebuilds the picker grid from company deductions flagged as non-statutory, clearing it first
    ''' so that repeated calls replace rows instead of appending them; the columns are 0 ID, 1 type
    ''' label, 2 name and 3 pre-tax flag.
    ''' </summary>
    Public Sub LoadNonStatutoryDeducts()
        dgvNonStatutoryDeducts.Rows.Clear()
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing
        cmd.CommandText = "SELECT CompanyDeductsID, CompanyDeductTypeID, CompanyDeductName,IsPreTax FROM dbo.prp_CompanyDeducts WHERE dbo.prp_CompanyDeducts.IsStatutory = 0"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        Try
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            While dr.Read
                Dim row As Integer = dgvNonStatutoryDeducts.Rows.Add()
                dgvNonStatutoryDeducts.Rows(row).Cells(0).Value = dr(0).ToString
                ' The query returns only rows with IsStatutory = 0, so every row gets the same
                ' fixed type label.
                dgvNonStatutoryDeducts.Rows(row).Cells(1).Value = "Non-Statutory"
                dgvNonStatutoryDeducts.Rows(row).Cells(2).Value = dr(2).ToString
                ' IsPreTax is turned into a Boolean for the check column: a value that reads as 0
                ' gives False and anything else gives True, so 1 becomes True.
                If dr("IsPreTax").ToString = 0 Then
                    dgvNonStatutoryDeducts.Rows(row).Cells(3).Value = False
                Else
                    dgvNonStatutoryDeducts.Rows(row).Cells(3).Value = True
                End If
            End While
            Conn.Close()
        Else
            dgvNonStatutoryDeducts.Rows.Clear()
        End If
        Finally
            ' The Finally block closes the reader and the command's connection whether the read
            ' loop finished or threw.
            If dr IsNot Nothing Then dr.Close()
            cmd.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current row into frmProcessPayroll's deduction grid, then closes this picker.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ' With an empty grid nothing is copied and the form stays open.
        If dgvNonStatutoryDeducts.Rows.Count > 0 Then
            Dim row As Integer
            '------------------------------------------------------------------------------
            ' check for duplicate values
            CheckDeductDuplicates(dgvNonStatutoryDeducts.Rows(dgvNonStatutoryDeducts.CurrentRow.Index).Cells(0).Value, _
                                  frmProcessPayroll.dgvNonStatutoryDeducts, "DeductID")
            '-------------------------------------------------------------------------------
            If HasDuplicate = False Then
                ' Only reached when HasDuplicate is False after the check on column "DeductID"; in
                ' the new row, column 3 starts at 0 and column 4 takes the pre-tax flag.
                row = frmProcessPayroll.dgvNonStatutoryDeducts.Rows.Add()
                frmProcessPayroll.dgvNonStatutoryDeducts.Rows(row).Cells(0).Value = dgvNonStatutoryDeducts.Rows(dgvNonStatutoryDeducts.CurrentRow.Index).Cells(0).Value
                frmProcessPayroll.dgvNonStatutoryDeducts.Rows(row).Cells(1).Value = dgvNonStatutoryDeducts.Rows(dgvNonStatutoryDeducts.CurrentRow.Index).Cells(1).Value
                frmProcessPayroll.dgvNonStatutoryDeducts.Rows(row).Cells(2).Value = dgvNonStatutoryDeducts.Rows(dgvNonStatutoryDeducts.CurrentRow.Index).Cells(2).Value
                frmProcessPayroll.dgvNonStatutoryDeducts.Rows(row).Cells(3).Value = 0
                If dgvNonStatutoryDeducts.Rows(dgvNonStatutoryDeducts.CurrentRow.Index).Cells(3).Value = False Then
                    frmProcessPayroll.dgvNonStatutoryDeducts.Rows(row).Cells(4).Value = False
                Else
                    frmProcessPayroll.dgvNonStatutoryDeducts.Rows(row).Cells(4).Value = True
                End If
                Me.Close()
                frmProcessPayroll.dgvNonStatutoryDeducts.Focus()
                ' Making column 3 of the new row the current cell puts the cursor on the zero
                ' value so the user can type over it.
                frmProcessPayroll.dgvNonStatutoryDeducts.CurrentCell = frmProcessPayroll.dgvNonStatutoryDeducts.Item(3, row)
            End If
            ' This also runs when a duplicate was found, so the picker closes without adding a
            ' row.
            Me.Close()
        End If
    End Sub

    Private Sub dgvNonStatutoryDeducts_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvNonStatutoryDeducts.CellContentClick

    End Sub

    ''' <summary>
    ''' Double-clicking any cell acts like pressing Select for the current row.
    ''' </summary>
    Private Sub dgvNonStatutoryDeducts_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvNonStatutoryDeducts.CellDoubleClick
        Call btnSelect_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Enter also acts like Select, and other keys keep their normal grid behaviour.
    ''' </summary>
    Private Sub dgvNonStatutoryDeducts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvNonStatutoryDeducts.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Call btnSelect_Click(sender, e)
        End Select
    End Sub
End Class
