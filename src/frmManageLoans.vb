' A form that lists employee loan schedules in a grid and lets the user add, edit, view, post and
' export them. LoadLoanSchedules is the shared routine: the load, refresh, search and post
' handlers all call it to refill dgvLoanSchedules from the ListEmployeeLoans stored procedure. It
' also turns the Post and Edit buttons on or off depending on whether any rows came back. Edit,
' View and Post read the LoanID cell of the current row and pass it on to the detail forms or to
' the posting routine.
Imports System.Data.SqlClient

Public Class frmManageLoans

    Private Sub frmManageLoans_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        Me.ControlBox = False
        ' These are the same arguments Refresh and Post use. Only the search box passes FilterBy
        ' 1.
        LoadLoanSchedules(dgvLoanSchedules, 0, 0)
        txtSearchEmp.Focus()
    End Sub

    Private Sub btnAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
        frmLoanDetails.ShowDialog()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Public Sub LoadLoanSchedules(ByRef dgv As DataGridView, ByVal LoanScheduleID As Integer, ByVal FilterBy As Integer)
        Dim sql As String
        Dim NewRowIndex As Integer
        Dim LoanBalance As Decimal
        Dim EmpName As String
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader

        dgv.Rows.Clear()
        ' This clears the module-level command. The query below is built on its own local
        ' SqlCommand, so its parameters start empty anyway.
        ModConnect.cmd.Parameters.Clear()
        dr = Nothing
        EmpName = ""
        ' An empty search box sends an empty name. One or two characters exit before querying,
        ' leaving the grid already cleared. For example, "Jo" empties the grid, while "Joh" runs
        ' the query with that name. The early exit also skips the button toggling and the
        ' CurrentCell reset at the end.
        If Not String.IsNullOrEmpty(txtSearchEmp.Text) Then
            If Len(txtSearchEmp.Text) > 2 Then
                EmpName = txtSearchEmp.Text
            Else
                Exit Sub
            End If
        End If

        sql = "ListEmployeeLoans"
        cmd.CommandText = sql
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@LoanScheduleID", LoanScheduleID)
        cmd.Parameters.AddWithValue("@EmployeeName", EmpName)
        cmd.Parameters.AddWithValue("@FilterBy", FilterBy)
        Try
        dr = cmd.ExecuteReader

        If dr.HasRows Then
            Do While dr.Read
                NewRowIndex = dgv.Rows.Add
                ' The LoanID column holds LoanScheduleID, which Edit, View and Post later read
                ' back with CInt.
                dgv.Rows(NewRowIndex).Cells("LoanID").Value = dr("LoanScheduleID").ToString
                LoanBalance = CDec(dr("LoanBalance").ToString)
                ' Negative balances are shown as zero. For example, a balance of -150 displays as
                ' 0.00, while AmtPaid and LoanAmount are shown unchanged.
                If LoanBalance < 0 Then LoanBalance = 0
                dgv.Rows(NewRowIndex).Cells("EmployeeName").Value = dr("Names").ToString
                dgv.Rows(NewRowIndex).Cells("LoanItem").Value = dr("CompanyDeductName").ToString
                dgv.Rows(NewRowIndex).Cells("StartMonth").Value = dr("StartMonth").ToString
                dgv.Rows(NewRowIndex).Cells("StartYear").Value = dr("StartYear").ToString
                dgv.Rows(NewRowIndex).Cells("LoanAmount").Value = FormatNumber(dr("LoanAmt").ToString, 2)
                dgv.Rows(NewRowIndex).Cells("AmtPaid").Value = FormatNumber(dr("AmtPaid").ToString, 2)
                dgv.Rows(NewRowIndex).Cells("LoanBalance").Value = FormatNumber(LoanBalance, 2)
                dgv.Rows(NewRowIndex).Cells("MonthlyAmt").Value = FormatNumber(dr("MonthlyAmt").ToString, 2)
                dgv.Rows(NewRowIndex).Cells("LoanDate").Value = dr("LoanDate").ToString
                dgv.Rows(NewRowIndex).Cells("LoanIsPosted").Value = dr("LoanIsPosted").ToString
            Loop
            Conn.Close()

            ' Post and Edit are enabled only when at least one row was returned. View stays
            ' enabled regardless.
            btnPost.Enabled = True
            btnEdit.Enabled = True
        Else
            btnPost.Enabled = False
            btnEdit.Enabled = False
            dgv.Rows.Clear()
        End If
        Finally
            ' Finally closes the reader and connection even if reading throws. There is no Catch,
            ' so any exception still reaches the calling handler.
            If dr IsNot Nothing Then dr.Close()
            If cmd.Connection IsNot Nothing Then cmd.Connection.Close()
        End Try
        ' With no current cell there is no current row, so Edit, View and Post do nothing until
        ' the user clicks a row.
        dgv.CurrentCell = Nothing
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        LoadLoanSchedules(dgvLoanSchedules, 0, 0)
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If dgvLoanSchedules.Rows.Count > 0 AndAlso dgvLoanSchedules.CurrentRow IsNot Nothing Then
            Dim lscID As Integer
            lscID = CInt(dgvLoanSchedules.Rows( _
            dgvLoanSchedules.CurrentRow.Index).Cells("LoanID").Value)
            ' LoanNo must be set before ShowDialog so the details form knows which loan to open.
            frmLoanDetails.LoanNo = lscID
            frmLoanDetails.ShowDialog()
        End If
    End Sub

    Private Sub btnPost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPost.Click
        If dgvLoanSchedules.Rows.Count > 0 Then
            ' Posting needs both a selected row and a current row. If either is missing, the user
            ' gets the "not selected" message.
            If dgvLoanSchedules.SelectedRows.Count > 0 AndAlso dgvLoanSchedules.CurrentRow IsNot Nothing Then
                Dim lscID As Integer
                lscID = CInt(dgvLoanSchedules.Rows( _
                dgvLoanSchedules.CurrentRow.Index).Cells("LoanID").Value)

                ' Already-posted loans are rejected before the confirmation prompt appears.
                If CheckLoanIsPosted(lscID) Then
                    MsgBox("The Loan is already Posted", MsgBoxStyle.Critical, "Post Loan")
                    Exit Sub
                End If

                If MsgBox("Are you sure you want to Post the selected Loan?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    PostEmployeeLoan(lscID)
                    ' The reload shows the new posted state. Because LoadLoanSchedules reads
                    ' txtSearchEmp, the current name filter still applies.
                    LoadLoanSchedules(dgvLoanSchedules, 0, 0)
                End If
            Else
                MsgBox("You have not selected any Loan")
            End If
        Else
            MsgBox("Not Loans Listed")
        End If
    End Sub

    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click
        If dgvLoanSchedules.Rows.Count > 0 AndAlso dgvLoanSchedules.CurrentRow IsNot Nothing Then
            Dim lscID As Integer
            lscID = CInt(dgvLoanSchedules.Rows( _
            dgvLoanSchedules.CurrentRow.Index).Cells("LoanID").Value)
            frmViewLoan.LoanNo = lscID
            frmViewLoan.ShowDialog()
        End If
    End Sub

    Private Sub llExport_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llExport.LinkClicked
        ' Columns are exported from index 1 through the last column index.
        ExportToExcel("LOANS", dgvLoanSchedules, SaveFileDialog1, cCurrentMonth, cCurrentYear, 1, dgvLoanSchedules.Columns.Count - 1)
    End Sub

    Private Sub txtSearchEmp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearchEmp.TextChanged
        ' Every keystroke re-queries with FilterBy 1, subject to the more-than-two-characters rule
        ' in LoadLoanSchedules.
        LoadLoanSchedules(dgvLoanSchedules, 0, 1)
    End Sub
End Class
