' Shows the company deduction types in an editable grid and writes them back to the
' prp_CompanyDeducts table. Loading fills the grid through ListDeductions. OK sends each named row
' through UpdateDeductions, which inserts or updates one record per row, then reloads the grid so
' it matches the table. Each load also stores a per-row usage count taken from loan and payslip
' lookups. Both delete paths refuse a row whose count is above zero before removing the deduction
' and its prp_Emp_MonthlyDeduct rows, and every query closes the connection from Conn when done.
Imports System.Data.SqlClient

Public Class frmDeductions
    ''' <summary>
    ''' The grid is filled as soon as the form opens, so the grid columns must already exist before
    ''' this runs.
    ''' </summary>
    Private Sub frmDeductions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListDeductions()
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves every row in the grid in one pass and then reloads, so new rows show their table keys
    ''' and the grid matches what was stored.
    ''' </summary>
    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        If dgvDeductions.RowCount > 0 Then
            For Each row As DataGridViewRow In dgvDeductions.Rows
                ' A blank first cell is replaced with 0 so that later numeric comparisons on the
                ' row see a number instead of an empty value.
                If String.IsNullOrEmpty(row.Cells(0).Value) Then
                    row.Cells(0).Value = 0
                End If
                ' Rows without a name are skipped, so blank rows in the grid never reach the
                ' table.
                If Not String.IsNullOrEmpty(row.Cells("DeductName").Value) Then
                    UpdateDeductions(row)
                End If
            Next row
            Call ListDeductions()
        End If
    End Sub
    ''' <summary>
    ''' Builds one parameterised command from a single grid row. A positive DeductsID gives an
    ''' UPDATE of that record, and anything else gives an INSERT that leaves the key to the table.
    ''' Each checkbox is stored as 1 or 0.
    ''' </summary>
    Public Sub UpdateDeductions(ByVal row As DataGridViewRow)
        Dim returned As String
        Dim TxtSql As String = ""
        Dim cmd As SqlCommand
        Dim rd As SqlDataReader

        ' For example, DeductsID 7 updates the record whose CompanyDeductsID is 7, while 0 adds a
        ' new record.
        If row.Cells("DeductsID").Value > 0 Then
            TxtSql = "UPDATE prp_CompanyDeducts SET CompanyDeductName=@DeductName, CompanyDeductAmt=@DeductAmt, " & _
                    "IsStatutory=@IsStatutory, DeductOrdering=@DeductOrdering,IsPreTax=@IsPreTax, " & _
                    "IsRecurring=@IsRecurring, IsLoan=@IsLoan, IsActive=@IsActive, OnDemand=@OnDemand, IsPension=@IsPension " & _
                    "WHERE CompanyDeductsID=@RecNo"
        Else
            TxtSql = "INSERT INTO  prp_CompanyDeducts  (CompanyDeductName, CompanyDeductAmt, IsStatutory," & _
                                                        "DeductOrdering,IsPreTax, IsRecurring, IsLoan," & _
                                                        " IsActive, OnDemand, IsPension) " & _
                            "VALUES(@DeductName, @DeductAmt, @IsStatutory, " & _
                            "@DeductOrdering,@IsPreTax, @IsRecurring, @IsLoan, " & _
                            "@IsActive, @OnDemand, @IsPension)"
        End If

        rd = Nothing
        returned = ""
        cmd = New SqlCommand(TxtSql, Conn)
        cmd.CommandType = CommandType.Text
        ' Only the UPDATE text has a @RecNo placeholder, so the key is bound only on that branch.
        If row.Cells("DeductsID").Value > 0 Then
            cmd.Parameters.AddWithValue("@RecNo", row.Cells("DeductsID").Value)
        End If
        cmd.Parameters.AddWithValue("@DeductName", row.Cells("DeductName").Value)
        cmd.Parameters.AddWithValue("@DeductOrdering", row.Cells("DeductOrdering").Value)
        ' The checkbox value is compared with True, and any other value, including an unticked or
        ' unset box, is stored as 0.
        If row.Cells("IsStatutory").Value = True Then
            cmd.Parameters.AddWithValue("@IsStatutory", 1)
        Else
            cmd.Parameters.AddWithValue("@IsStatutory", 0)
        End If
        ' An empty amount is sent as 0 rather than as a blank value.
        If String.IsNullOrEmpty(row.Cells("DeductAmt").Value) Then
            cmd.Parameters.AddWithValue("@DeductAmt", 0)
        Else
            cmd.Parameters.AddWithValue("@DeductAmt", row.Cells("DeductAmt").Value)
        End If
        If row.Cells("PreTax").Value = True Then
            cmd.Parameters.AddWithValue("@IsPreTax", 1)
        Else
            cmd.Parameters.AddWithValue("@IsPreTax", 0)
        End If
        If row.Cells("IsRecurring").Value = True Then
            cmd.Parameters.AddWithValue("@IsRecurring", 1)
        Else
            cmd.Parameters.AddWithValue("@IsRecurring", 0)
        End If

        If row.Cells("IsLoan").Value = True Then
            cmd.Parameters.AddWithValue("@IsLoan", 1)
        Else
            cmd.Parameters.AddWithValue("@IsLoan", 0)
        End If

        If row.Cells("IsActive").Value = True Then
            cmd.Parameters.AddWithValue("@IsActive", 1)
        Else
            cmd.Parameters.AddWithValue("@IsActive", 0)
        End If

        If row.Cells("IsOnDemand").Value = True Then
            cmd.Parameters.AddWithValue("@OnDemand", 1)
        Else
            cmd.Parameters.AddWithValue("@OnDemand", 0)
        End If

        If row.Cells("IsPension").Value = True Then
            cmd.Parameters.AddWithValue("@IsPension", 1)
        Else
            cmd.Parameters.AddWithValue("@IsPension", 0)
        End If

        Try
            cmd.ExecuteNonQuery()
            ' The confirmation appears only for the row whose index is RowCount minus 2. For
            ' example, it appears at index 3 when the grid reports 5 rows, so a batch save shows
            ' at most one success message instead of one per row.
            If row.Index = dgvDeductions.RowCount - 2 Then
                MsgBox("Deductions Details Updated", MsgBoxStyle.Information, "Deductions Details")
            End If
        Catch ex As Exception
            ' A failed row only shows its error. The OK loop then carries on with the next row, so
            ' earlier rows stay saved.
            MsgBox("Error: " & ex.Message & vbNewLine)
        End Try
        ' The connection is closed on both the success and the error path, because each call opens
        ' its own through Conn.
        cmd.Connection.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch in DeductOrdering order. Each stored flag becomes a checkbox,
    ''' and each row keeps a CheckCounter that the delete handlers read.
    ''' </summary>
    Public Sub ListDeductions()
        dgvDeductions.Rows.Clear()
        Dim cmd As New SqlCommand
        Dim rd As SqlDataReader = Nothing
        cmd.CommandText = "SELECT CompanyDeductsID, CompanyDeductName, CompanyDeductAmt, IsStatutory, " & _
                         "DeductOrdering,IsPreTax, IsRecurring, IsLoan, IsActive, OnDemand, DeductCode, " & _
                         "IsPension FROM prp_CompanyDeducts order by DeductOrdering ASC"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        rd = cmd.ExecuteReader()
        If rd.HasRows() Then
            While rd.Read()
                Dim CheckCounter As Integer = 0
                ' The usage count is the sum of the two lookups. For example, 2 loan items and 0
                ' payslip items give 2, which later blocks deletion.
                CheckCounter = CheckLoanItemCount(CInt(rd("CompanyDeductsID").ToString)) + _
                                CheckPaySlipItemCount(CInt(rd("CompanyDeductsID").ToString))
                Dim currentRow As Integer = dgvDeductions.Rows.Add()
                dgvDeductions.Rows(currentRow).Cells("DeductsID").Value = rd("CompanyDeductsID").ToString
                dgvDeductions.Rows(currentRow).Cells("DeductName").Value = rd("CompanyDeductName").ToString
                dgvDeductions.Rows(currentRow).Cells("DeductAmt").Value = rd("CompanyDeductAmt").ToString
                dgvDeductions.Rows(currentRow).Cells("DeductOrdering").Value = rd("DeductOrdering").ToString
                dgvDeductions.Rows(currentRow).Cells("DeductCode").Value = rd("DeductCode").ToString
                ' CDbl is applied to the flag's text, so only a value equal to 1 ticks the box and
                ' every other number leaves it unticked.
                If CDbl(rd("IsStatutory").ToString) = 1 Then
                    dgvDeductions.Rows(currentRow).Cells("IsStatutory").Value = True
                Else
                    dgvDeductions.Rows(currentRow).Cells("IsStatutory").Value = False
                End If
                If CDbl(rd("IsPreTax").ToString) = 1 Then
                    dgvDeductions.Rows(currentRow).Cells("PreTax").Value = True
                Else
                    dgvDeductions.Rows(currentRow).Cells("PreTax").Value = False
                End If
                If CDbl(rd("IsRecurring").ToString) = 1 Then
                    dgvDeductions.Rows(currentRow).Cells("IsRecurring").Value = True
                Else
                    dgvDeductions.Rows(currentRow).Cells("IsRecurring").Value = False
                End If
                If CDbl(rd("IsLoan").ToString) = 1 Then
                    dgvDeductions.Rows(currentRow).Cells("IsLoan").Value = True
                Else
                    dgvDeductions.Rows(currentRow).Cells("IsLoan").Value = False
                End If
                If CDbl(rd("IsActive").ToString) = 1 Then
                    dgvDeductions.Rows(currentRow).Cells("IsActive").Value = True
                Else
                    dgvDeductions.Rows(currentRow).Cells("IsActive").Value = False
                End If
                If CDbl(rd("OnDemand").ToString) = 1 Then
                    dgvDeductions.Rows(currentRow).Cells("IsOnDemand").Value = True
                Else
                    dgvDeductions.Rows(currentRow).Cells("IsOnDemand").Value = False
                End If
                If CDbl(rd("IsPension").ToString) = 1 Then
                    dgvDeductions.Rows(currentRow).Cells("IsPension").Value = True
                Else
                    dgvDeductions.Rows(currentRow).Cells("IsPension").Value = False
                End If

                dgvDeductions.Rows(currentRow).Cells("CheckCounter").Value = CheckCounter
            End While
        End If
        ' The reader is closed before the connection so the next ListDeductions or
        ' UpdateDeductions call can reuse Conn.
        rd.Close()
        cmd.Connection.Close()
    End Sub

    ''' <summary>
    ''' Menu delete works only for saved rows with a positive ID. It refuses rows with a usage count
    ''' above zero, asks for confirmation, and then removes the deduction and its monthly employee
    ''' rows before reloading.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        If dgvDeductions.Rows.Count > 0 Then
            Dim Caption As String = CStr(dgvDeductions.Rows(dgvDeductions.CurrentRow.Index).Cells("DeductName").Value)
            Dim RecNo As Integer = CInt(dgvDeductions.Rows(dgvDeductions.CurrentRow.Index).Cells("DeductsID").Value)
            If RecNo > 0 Then
                Dim rowCounter As String = CStr(dgvDeductions.Rows(dgvDeductions.CurrentRow.Index).Cells("CheckCounter").Value)
                ' An empty counter, as on a row never loaded from the table, does not block the
                ' delete.
                If Not String.IsNullOrEmpty(rowCounter) AndAlso CDbl(rowCounter) > 0 Then
                    MsgBox("The Deduction cannot be Deleted", MsgBoxStyle.Critical, "Delete Error")
                    Exit Sub
                End If
                If MsgBox("Are you sure you want to Delete Selected Deduction?" _
                          & vbNewLine & "-" & Caption, _
                                 MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Delete Deduction") = MsgBoxResult.Yes Then
                    Call DELETESELECTEDDETAILS("prp_CompanyDeducts", "CompanyDeductsID", RecNo)
                    ' The employee monthly rows are keyed by CompanyDeductID, not
                    ' CompanyDeductsID, and are removed with the same ID so no rows point at the
                    ' deleted deduction.
                    Call DELETESELECTEDDETAILS("prp_Emp_MonthlyDeduct", "CompanyDeductID", RecNo)
                    Call ListDeductions()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Button delete checks the usage count before the ID and then deletes without asking for
    ''' confirmation. The master row goes through DELETESELECTED, while the employee monthly rows go
    ''' through DELETESELECTEDDETAILS.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If dgvDeductions.Rows.Count > 0 Then
            Dim RecNo As Integer = CInt(dgvDeductions.Rows(dgvDeductions.CurrentRow.Index).Cells("DeductsID").Value)
            Dim rowName As String = CStr(dgvDeductions.Rows(dgvDeductions.CurrentRow.Index).Cells("DeductName").Value)
            Dim rowCounter As String = CStr(dgvDeductions.Rows(dgvDeductions.CurrentRow.Index).Cells("CheckCounter").Value)
            If Not String.IsNullOrEmpty(rowCounter) AndAlso CDbl(rowCounter) > 0 Then
                MsgBox("The Deduction cannot be Deleted", MsgBoxStyle.Critical, "Delete Error")
                Exit Sub
            End If
            ' Unsaved rows with an ID of 0 or less fall through, so nothing is deleted and the
            ' grid is not reloaded.
            If RecNo > 0 Then
                Call DELETESELECTED("prp_CompanyDeducts", "CompanyDeductsID", RecNo)
                Call DELETESELECTEDDETAILS("prp_Emp_MonthlyDeduct", "CompanyDeductID", RecNo)
                Call ListDeductions()
            End If
        End If
    End Sub
End Class
