''' <summary>
''' Lists the payroll periods in a grid, newest first, and offers menu actions that set a period
''' active, close it, post it or unpost it. LoadPayrolls reads the period table and copies the
''' number, month, year and closed/active flags into named grid cells. Each menu handler works the
''' same way: it reads those cells from the current row, asks for confirmation, calls ModPayRoll,
''' then reloads the grid and clears the current cell. CellFormatting paints rows green when their
''' IsActive cell holds True.
''' </summary>
Public Class frmManagePayrolls

    Private fontbold As System.Drawing.Font

    Private Sub frmManagePayrolls_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clearing CurrentCell after the first load leaves no row current. The menu handlers then
        ' do nothing until the user picks a row.
        LoadPayrolls(Me.dgvPayrolls)
        dgvPayrolls.CurrentCell = Nothing
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Public Sub LoadPayrolls(ByRef dgv As DataGridView)
        dgv.Rows.Clear()
        Dim cmd As New SqlClient.SqlCommand
        Dim rs As SqlClient.SqlDataReader = Nothing
        Try
            Dim row As Integer

            ' The CASE expressions turn the bit flags into the strings 'True' and 'False', which
            ' CellFormatting later compares with the Boolean True. PeriodDesc, IsDefault and
            ' PeriodDate are selected but never copied into the grid.
            cmd.CommandText = "SELECT PeriodNo, PeriodDesc, Pmonth, PYear, IsDefault, " _
                              & "(CASE WHEN IsClosed=1 THEN 'True' ELSE 'False' END) AS IsClosed, " _
                              & "(CASE WHEN IsActive=1 THEN 'True' ELSE 'False' END) AS IsActive, " _
                              & "PeriodDate FROM prp_PayRollPeriod order by PYear desc, Pmonth desc"
            cmd.CommandType = CommandType.Text
            cmd.Connection = Conn()
            rs = cmd.ExecuteReader()
            If rs.HasRows Then
                Do While rs.Read()
                    row = dgv.Rows.Add()
                    ' The column names PayID, PayMonth and PayYear are read back by the menu
                    ' handlers. Renaming a grid column breaks those handlers.
                    dgv.Rows(row).Cells("PayID").Value = rs("PeriodNo").ToString
                    dgv.Rows(row).Cells("PayYear").Value = rs("PYear").ToString
                    dgv.Rows(row).Cells("PayMonth").Value = rs("Pmonth").ToString
                    dgv.Rows(row).Cells("IsClosed").Value = rs("IsClosed").ToString
                    dgv.Rows(row).Cells("IsActive").Value = rs("IsActive").ToString
                Loop
                Conn.Close()

            Else
                dgv.Rows.Clear()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Runs whether the read succeeded or threw, so the reader and the command's connection
            ' are closed on both paths.
            If rs IsNot Nothing Then rs.Close()
            If cmd.Connection IsNot Nothing Then cmd.Connection.Close()
        End Try
        dgvPayrolls.CurrentCell = Nothing
    End Sub

    Private Sub dgvPayrolls_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPayrolls.CellContentClick

    End Sub

    ''' <summary>
    ''' Runs for each cell as it is formatted. A row index of -1 means a header cell, which has no
    ''' row to style. Comparing the 'True' string with True relies on VB's late-bound
    ''' string-to-Boolean conversion.
    ''' </summary>
    Private Sub dgvPayrolls_CellFormatting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvPayrolls.CellFormatting
        If e.RowIndex < 0 Then
            Exit Sub

        End If

        If dgvPayrolls.Rows(e.RowIndex).Cells("IsActive").Value = True Then
            dgvPayrolls.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.Green
            dgvPayrolls.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.White
        Else
            ' This branch only centres the IsActive column and does not reset row colours. Rows
            ' start with default colours because LoadPayrolls re-adds every row.
            dgvPayrolls.Columns("IsActive").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End If

        ' Applies the same settings as the block above, so the result is the same whether or not
        ' the row is selected.
        If dgvPayrolls.Rows(e.RowIndex).Selected = True Then
            If dgvPayrolls.Rows(e.RowIndex).Cells("IsActive").Value = True Then
                dgvPayrolls.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.Green
                dgvPayrolls.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.White
            Else
                dgvPayrolls.Columns("IsActive").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End If
        End If

    End Sub

    Private Sub dgvPayrolls_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvPayrolls.SelectionChanged

    End Sub

    Private Sub SetAsActiveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetAsActiveToolStripMenuItem.Click
        If dgvPayrolls.Rows.Count > 0 AndAlso dgvPayrolls.CurrentRow IsNot Nothing Then
            If MsgBox("Are you sure you want to Change the Payroll Period?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Change Payroll Period") = MsgBoxResult.Yes Then
                Dim periodno As Integer
                ' The PayID string is converted implicitly to Integer, so a non-numeric value
                ' would throw here.
                periodno = dgvPayrolls.Rows(dgvPayrolls.CurrentRow.Index).Cells("PayID").Value
                ModPayRoll.SetMonthPeriod(periodno)
                ' Reloading refreshes the IsActive values, so CellFormatting moves the green
                ' highlight to the newly active period.
                LoadPayrolls(Me.dgvPayrolls)
                dgvPayrolls.CurrentCell = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closing runs CloseMonthPeriod first and then the same PostLoanSchedules call that Post uses,
    ''' with flag 1. Closing a period therefore also posts it.
    ''' </summary>
    Private Sub ClosePeriodToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClosePeriodToolStripMenuItem.Click
        If dgvPayrolls.Rows.Count > 0 AndAlso dgvPayrolls.CurrentRow IsNot Nothing Then
            If MsgBox("Are you sure you want to Change the Payroll Period?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Change Payroll Period") = MsgBoxResult.Yes Then
                Dim periodno, pmonth, pyear As Integer
                periodno = dgvPayrolls.Rows(dgvPayrolls.CurrentRow.Index).Cells("PayID").Value
                pmonth = dgvPayrolls.Rows(dgvPayrolls.CurrentRow.Index).Cells("PayMonth").Value
                pyear = dgvPayrolls.Rows(dgvPayrolls.CurrentRow.Index).Cells("PayYear").Value

                ModPayRoll.CloseMonthPeriod(periodno)

                ModPayRoll.PostLoanSchedules(pmonth, pyear, 1)

                LoadPayrolls(Me.dgvPayrolls)
                dgvPayrolls.CurrentCell = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes the month and year of the current row, for example 3 and 2024, to PostLoanSchedules
    ''' with flag 1.
    ''' </summary>
    Private Sub PostPeriodToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PostPeriodToolStripMenuItem.Click
        If dgvPayrolls.Rows.Count > 0 AndAlso dgvPayrolls.CurrentRow IsNot Nothing Then
            If MsgBox("Are you sure you want to Post the Payroll Period?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Change Payroll Period") = MsgBoxResult.Yes Then

                Dim periodno, pmonth, pyear As Integer
                periodno = dgvPayrolls.Rows(dgvPayrolls.CurrentRow.Index).Cells("PayID").Value
                pmonth = dgvPayrolls.Rows(dgvPayrolls.CurrentRow.Index).Cells("PayMonth").Value
                pyear = dgvPayrolls.Rows(dgvPayrolls.CurrentRow.Index).Cells("PayYear").Value

                ModPayRoll.PostLoanSchedules(pmonth, pyear, 1)


                LoadPayrolls(Me.dgvPayrolls)
                dgvPayrolls.CurrentCell = Nothing
                ' Shown after the grid is reloaded, once PostLoanSchedules has returned.
                MsgBox("The Payroll Period has been Posted")

            End If
        End If
    End Sub

    Private Sub UnPostPeriodToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnPostPeriodToolStripMenuItem.Click
        If dgvPayrolls.Rows.Count > 0 AndAlso dgvPayrolls.CurrentRow IsNot Nothing Then
            If MsgBox("Are you sure you want to UnPost the Payroll Period?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Change Payroll Period") = MsgBoxResult.Yes Then
                Dim periodno, pmonth, pyear As Integer
                periodno = dgvPayrolls.Rows(dgvPayrolls.CurrentRow.Index).Cells("PayID").Value
                pmonth = dgvPayrolls.Rows(dgvPayrolls.CurrentRow.Index).Cells("PayMonth").Value
                pyear = dgvPayrolls.Rows(dgvPayrolls.CurrentRow.Index).Cells("PayYear").Value

                ' Identical to Post except for the flag: 0 here versus 1 in Post and Close.
                ModPayRoll.PostLoanSchedules(pmonth, pyear, 0)


                LoadPayrolls(Me.dgvPayrolls)
                dgvPayrolls.CurrentCell = Nothing
                MsgBox("The Payroll Period has been UnPosted")

            End If
        End If
    End Sub

End Class
