' Lists employees from the ListEmployee stored procedure in dgvEmployees, filtered by a job title
' or a search pattern, and starts the edit, add, delete and export actions on the selected row.
' The main path is LoadList, which disables the MDI menus and Panel2 and starts bwLoad. bwLoad's
' DoWork reads rows on a worker thread and hands each to AddDataRow, which moves it to the UI
' thread; RunWorkerCompleted then re-enables the menus and panel and hides the ID columns. The
' text search and the delete action refill the grid synchronously through LoadEmployees instead.
' Both loaders read the shared SearchText field, and each start of bwLoad is guarded by IsBusy,
' because a BackgroundWorker cannot be started again while it runs.
Imports System.Data.SqlClient
Public Class frmManageEmployees
    Dim tb As New TextBox
    Dim lb As New Label
    Dim SearchText As String = "JobTitle"
    Dim RecNum As Integer = 0
    ''' <summary>
    ''' Job filter read by bwLoad_DoWork and DisplayEmployeesList. It is set from cboJobTitles when
    ''' the selection changes.
    ''' </summary>
    Dim SearchJobID As Integer = 0
    ''' <summary>
    ''' Signature AddDataRow uses to re-invoke itself on the UI thread through Control.Invoke.
    ''' </summary>
    Delegate Sub SetDataRow(DataRow As DataGridViewRow)
    Private Sub frmManageEmployees_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    End Sub

    ''' <summary>
    ''' Closing, including through btncancel, asks the worker to stop at its next
    ''' CancellationPending check before the form goes away.
    ''' </summary>
    Private Sub frmManageEmployees_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        bwLoad.CancelAsync()
        bwLoad.Dispose()
    End Sub

    Private Sub frmManageEmployees_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        Me.ControlBox = False
        ' Turning the cross-thread check off lets DoWork set llExport.Visible and show a MsgBox
        ' from the worker thread without an InvalidOperationException.
        Control.CheckForIllegalCrossThreadCalls = False
        ListJobPostsPrint(cboJobTitles, 1)
        cboJobTitles.SelectedValue = 0
        ' Sets the count box to 50. Integer 50 is converted implicitly to the string "50".
        txtCount.Text = 50
        If bwLoad.IsBusy <> True Then
            LoadList()
        End If
    End Sub
    Sub LoadEmployees(ByVal dgv As DataGridView, ByVal JobID As Integer)
        dgv.Rows.Clear()
        Dim sqlCmd As New SqlClient.SqlCommand
        Dim sqlDR As SqlClient.SqlDataReader = Nothing
        Dim X As Integer
        Dim CountActive As Integer = 0
        Dim CountInActive As Integer = 0
        SQLText = "ListEmployee"
        sqlCmd.CommandText = SQLText
        sqlCmd.CommandType = System.Data.CommandType.StoredProcedure
        sqlCmd.Connection = Conn()
        sqlCmd.Parameters.AddWithValue("@JobID", JobID)
        sqlCmd.Parameters.AddWithValue("@SearchText", SearchText)
        sqlDR = sqlCmd.ExecuteReader()
        If sqlDR.HasRows Then
            Do While sqlDR.Read()
                X = dgv.Rows.Add()
                dgv.Rows(X).Cells("IDs").Value = sqlDR("Id").ToString()
                dgv.Rows(X).Cells("EmpNos").Value = sqlDR("EmployeeNo").ToString()
                dgv.Rows(X).Cells("Namess").Value = sqlDR("Names").ToString()
                dgv.Rows(X).Cells("EmpStatus").Value = sqlDR("StatusName").ToString()
                ' Status is read as a string and compared with the number 1 through VB's implicit
                ' conversion, so "1" matches.
                If sqlDR("Status").ToString() = 1 Then
                    CountActive = CountActive + CountActive
                    dgv.Rows(X).DefaultCellStyle.ForeColor = Color.Black
                Else
                    CountInActive = CountInActive + CountInActive
                    dgv.Rows(X).DefaultCellStyle.ForeColor = Color.Red
                End If
                dgv.Rows(X).Cells("Gender").Value = sqlDR("Gender").ToString()
                dgv.Rows(X).Cells("MobileNo").Value = sqlDR("Mobile").ToString()
                dgv.Rows(X).Cells("IDNo").Value = sqlDR("IDNo").ToString()
                dgv.Rows(X).Cells("NHIFNO").Value = sqlDR("NHIFNO").ToString()
                dgv.Rows(X).Cells("NSSFNO").Value = sqlDR("NSSFNO").ToString()
                dgv.Rows(X).Cells("JobTitle").Value = sqlDR("JobPostName").ToString()
                dgv.Rows(X).Cells("BanKName").Value = sqlDR("BankName").ToString()
                dgv.Rows(X).Cells("BranchName").Value = sqlDR("BranchNameByBank").ToString()
                dgv.Rows(X).Cells("PINNO").Value = sqlDR("PIN").ToString()
                dgv.Rows(X).Cells("AccountNo").Value = sqlDR("AccountNo").ToString()
                dgv.Rows(X).Cells("PayMode").Value = sqlDR("PaymentMode").ToString()
            Loop
            Conn.Close()
            dgv.CurrentCell = Nothing
        Else
            dgv.Rows.Clear()
        End If
        sqlDR.Close()
        sqlCmd.Connection.Close()
        dgv.Visible = True
        dgvEmployees.Visible = True
        ' Closes the wait window that btnDelete shows before it calls this method.
        If frmProcessing.Visible Then frmProcessing.Close()
    End Sub
    ''' <summary>
    ''' Sums column 1 over every row with Convert.ToInt32 and writes the total to tb. Cells "10",
    ''' "20" and an empty value (Nothing converts to 0) give "30"; any non-numeric text throws
    ''' FormatException.
    ''' </summary>
    Private Sub dgvEmployees_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs)
        If e.ColumnIndex = 1 Then

            Dim TotalNetPay As Integer = 0
            Dim i As Integer
            For i = 0 To dgvEmployees.Rows.Count() - 1
                TotalNetPay = TotalNetPay + Convert.ToInt32(dgvEmployees(1, i).Value)
            Next
            tb.Text = TotalNetPay.ToString()
        End If
    End Sub

    ''' <summary>
    ''' Lines lb and tb up along the bottom edge of the grid. The -1 row index gives header cells,
    ''' so with column 1's header at X = 120, tb is placed at X = 120 with column 1's width, and lb
    ''' spans from 0 to the end of column 0.
    ''' </summary>
    Private Sub dgvEmployees_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
        Dim Xpos As Integer
        Dim pos As Point = dgvEmployees.GetCellDisplayRectangle(0, -1, True).Location
        Xpos = pos.X
        lb.Width = dgvEmployees.Columns(0).Width + Xpos
        lb.Location = New Point(0, dgvEmployees.Height - tb.Height)
        tb.Width = dgvEmployees.Columns(1).Width
        pos = dgvEmployees.GetCellDisplayRectangle(1, -1, True).Location
        Xpos = pos.X
        tb.Location = New Point(Xpos, dgvEmployees.Height - tb.Height)
    End Sub
    Sub LoadColumnNames(ByVal dgv As DataGridView)
        dgv.Columns.Add("TotalEarnings", "Total Earnings")
        dgv.Columns.Add("Statutory", "Statutory")
        dgv.Columns.Add("Non_Statutory", "Non_Statutory")
        dgv.Columns.Add("PretaxDeduct", "Pretax Deduct")
        dgv.Columns.Add("TaxablePay", "TaxablePay")
        dgv.Columns.Add("PAYE", "PAYE")
        dgv.Columns.Add("T_Deduct", "T_Deduct")
        dgv.Columns.Add("NSSF", "NSSF")
        dgv.Columns.Add("NetPay", "NetPay")
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        Dim NewEmpNo As Integer
        If dgvEmployees.Rows.Count > 0 AndAlso dgvEmployees.CurrentRow IsNot Nothing Then
            ' IDs holds the Id column as a string; assigning it to an Integer converts it, so an
            ' empty cell would throw here.
            NewEmpNo = dgvEmployees.Rows(dgvEmployees.CurrentRow.Index).Cells("IDs").Value
            If NewEmpNo > 0 Then
                ' A positive EditEmpNo together with GetEmployeeDetails prepares the dialog for an
                ' existing record; btnAddNew sets it to 0 instead.
                frmEmployeeDetails.EditEmpNo = NewEmpNo
                frmEmployeeDetails.GetEmployeeDetails(NewEmpNo)
                frmEmployeeDetails.ShowDialog()
            End If
        End If
    End Sub

    Private Sub cboJobTitles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboJobTitles.SelectedIndexChanged
        ' IsLoading guards against a reload while that flag is set.
        If Not IsLoading Then
            ' Clearing the text fires txtSearch_TextChanged, which resets SearchText and empties
            ' the grid before the reload below.
            txtSearch.Text = ""
            SearchText = "JobTitle"
            SearchJobID = cboJobTitles.SelectedValue
            If bwLoad.IsBusy <> True Then
                LoadList()
            End If
        End If
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        If bwLoad.IsBusy <> True Then
            LoadList()
        End If
    End Sub

    Private Sub btncancel_Click(sender As Object, e As EventArgs) Handles btncancel.Click
        dgvEmployees.Rows.Clear()
        ' Close raises FormClosing, which cancels and disposes bwLoad.
        Me.Close()
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim EmpName As String
        Dim EmpNo As Integer
        If dgvEmployees.Rows.Count > 0 AndAlso dgvEmployees.CurrentRow IsNot Nothing Then
            EmpNo = dgvEmployees.Rows(dgvEmployees.CurrentRow.Index).Cells("IDs").Value
            EmpName = dgvEmployees.Rows(dgvEmployees.CurrentRow.Index).Cells("Namess").Value
            If EmpNo > 0 Then
                If MsgBox("Are you sure you want to Delete the Selected Employee Details?" & vbNewLine & vbNewLine & " - " & EmpName, vbQuestion + vbYesNo, "Delete Employee Details") = vbNo Then Exit Sub
                ' Any positive count from CheckEmployeeHasPayroll blocks the delete before
                ' anything is removed.
                If CheckEmployeeHasPayroll(EmpNo) > 0 Then
                    MsgBox("The Selected Record CANNOT be deleted", vbCritical, "Delete Employee Details")
                    Exit Sub
                End If
                ' The list is loaded again behind the wait window, which LoadEmployees closes.
                frmProcessing.Show()
                ' Removes the employee's loans first, then the prp_employees row with that Id,
                ' then reloads the grid with the combo's current job.
                DeleteEmployeeLoans(EmpNo)
                DELETESELECTEDDETAILS("prp_employees", "Id", EmpNo)
                LoadEmployees(dgvEmployees, cboJobTitles.SelectedValue)
            End If
        End If
    End Sub

    Private Sub btnAddNew_Click(sender As Object, e As EventArgs) Handles btnAddNew.Click
        ' 0 here, whereas btnEdit sets the selected row's Id, before the same dialog is shown
        ' modally.
        frmEmployeeDetails.EditEmpNo = 0
        frmEmployeeDetails.ShowDialog()
    End Sub

    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        If Not IsLoading Then
            If Not String.IsNullOrEmpty(txtSearch.Text) Then
                ' Needs at least three characters: "Jo" only empties the grid, while "Joh"
                ' searches with "%Joh%" for the current job.
                If Len(txtSearch.Text) > 2 Then
                    SearchText = "%" & txtSearch.Text & "%"
                    LoadEmployees(dgvEmployees, cboJobTitles.SelectedValue)
                Else
                    SearchText = "JobTitle"
                    dgvEmployees.Rows.Clear()
                End If
            Else
                SearchText = "JobTitle"
                dgvEmployees.Rows.Clear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Control access goes through Me.Invoke or AddDataRow, except
    ''' llExport.Visible, which relies on the cross-thread check set in Load.
    ''' </summary>
    Private Sub bwLoad_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        Dim dRow As DataGridViewRow = Nothing
        Dim Count As Integer = 0
        Dim Target As Integer = 100
        Dim Percentage As Integer = 0
        Dim Progress As Integer = 0
        Dim sqlCmd As New SqlClient.SqlCommand
        Dim sqlDR As SqlClient.SqlDataReader = Nothing
        Dim X As Integer = 0
        Dim y As Integer = 0
        ' The MDI strips are owned by the UI thread, so they are disabled through Invoke;
        ' RunWorkerCompleted enables them again.
        Me.Invoke(New MethodInvoker(Sub() MDIPayRoll.ToolStrip1.Enabled = False))
        Me.Invoke(New MethodInvoker(Sub() MDIPayRoll.MenuStrip1.Enabled = False))
        SQLText = "ListEmployee"
        sqlCmd.CommandText = SQLText
        sqlCmd.CommandType = System.Data.CommandType.StoredProcedure
        sqlCmd.Connection = Conn()
        sqlCmd.Parameters.AddWithValue("@JobID", SearchJobID)
        sqlCmd.Parameters.AddWithValue("@SearchText", SearchText)
        Try
            sqlDR = sqlCmd.ExecuteReader()
            If sqlDR.HasRows Then
                Count = sqlDR.RecordsAffected()
                Do While sqlDR.Read()
                    Progress = Progress + 1
                    ' Cells are filled by position, so indices 0 to 14 must follow the grid's
                    ' column order; LoadEmployees addresses the same columns by name.
                    If Not bwLoad.CancellationPending Then
                        dRow = New DataGridViewRow
                        dRow.CreateCells(dgvEmployees)
                        dRow.Cells(0).Value = sqlDR("Id").ToString()
                        dRow.Cells(1).Value = sqlDR("EmployeeNo").ToString()
                        dRow.Cells(2).Value = sqlDR("Names").ToString()
                        dRow.Cells(3).Value = sqlDR("JobPostName").ToString()
                        dRow.Cells(4).Value = sqlDR("Gender").ToString()
                        dRow.Cells(5).Value = sqlDR("Mobile").ToString()
                        dRow.Cells(6).Value = sqlDR("IDNo").ToString()
                        dRow.Cells(7).Value = sqlDR("PIN").ToString()
                        dRow.Cells(8).Value = sqlDR("NHIFNO").ToString()
                        dRow.Cells(9).Value = sqlDR("NSSFNO").ToString()
                        dRow.Cells(10).Value = sqlDR("AccountNo").ToString()
                        dRow.Cells(11).Value = sqlDR("BankName").ToString()
                        dRow.Cells(12).Value = sqlDR("BranchNameByBank").ToString()
                        dRow.Cells(13).Value = sqlDR("PaymentMode").ToString()
                        dRow.Cells(14).Value = sqlDR("StatusName").ToString()
                        AddDataRow(dRow)
                        ' A short pause on each row lets the UI thread process the row just added.
                        System.Threading.Thread.Sleep(1)
                    Else
                        ' On cancellation the loop stops and e.Cancel marks the run cancelled;
                        ' rows already added stay in the grid.
                        If bwLoad.CancellationPending Then
                            e.Cancel = True
                            Exit Do
                        End If
                    End If
                    ' The "/" operator divides as floating point before the result is stored in
                    ' the Integer, e.g. Progress 3 of Count 4 gives 75. Progress is reported only
                    ' while the result is below Target.
                    Percentage = (Progress / Count) * 100
                    If Percentage < Target Then
                        bwLoad.ReportProgress(Progress, dgvEmployees)
                    End If
                Loop
                Conn.Close()
                llExport.Visible = True
            Else
                ' With no rows returned the export link is hidden.
                llExport.Visible = False
                bwLoad.CancelAsync()
                bwLoad.Dispose()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical)
        Finally
            ' Runs whether the read succeeds or throws, so the reader and connection are closed on
            ' either path.
            If sqlDR IsNot Nothing Then sqlDR.Close()
            sqlCmd.Connection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same read as bwLoad_DoWork but on the calling thread, with no cancellation check or pause.
    ''' The menus disabled here are not re-enabled within this method.
    ''' </summary>
    Sub DisplayEmployeesList()
        Dim dRow As DataGridViewRow = Nothing
        Dim Count As Integer = 0
        Dim Target As Integer = 100
        Dim Percentage As Integer = 0
        Dim Progress As Integer = 0
        Dim sqlCmd As New SqlClient.SqlCommand
        Dim sqlDR As SqlClient.SqlDataReader = Nothing
        Dim X As Integer = 0
        Dim y As Integer = 0
        MDIPayRoll.ToolStrip1.Enabled = False
        MDIPayRoll.MenuStrip1.Enabled = False
        SQLText = "ListEmployee"
        sqlCmd.CommandText = SQLText
        sqlCmd.CommandType = System.Data.CommandType.StoredProcedure
        sqlCmd.Connection = Conn()
        sqlCmd.Parameters.AddWithValue("@JobID", SearchJobID)
        sqlCmd.Parameters.AddWithValue("@SearchText", SearchText)
        Try
            sqlDR = sqlCmd.ExecuteReader()
            If sqlDR.HasRows Then
                Count = sqlDR.RecordsAffected()
                Do While sqlDR.Read()
                    Progress = Progress + 1
                    dRow = New DataGridViewRow
                    dRow.CreateCells(dgvEmployees)
                    dRow.Cells(0).Value = sqlDR("Id").ToString()
                    dRow.Cells(1).Value = sqlDR("EmployeeNo").ToString()
                    dRow.Cells(2).Value = sqlDR("Names").ToString()
                    dRow.Cells(3).Value = sqlDR("JobPostName").ToString()
                    dRow.Cells(4).Value = sqlDR("Gender").ToString()
                    dRow.Cells(5).Value = sqlDR("Mobile").ToString()
                    dRow.Cells(6).Value = sqlDR("IDNo").ToString()
                    dRow.Cells(7).Value = sqlDR("PIN").ToString()
                    dRow.Cells(8).Value = sqlDR("NHIFNO").ToString()
                    dRow.Cells(9).Value = sqlDR("NSSFNO").ToString()
                    dRow.Cells(10).Value = sqlDR("AccountNo").ToString()
                    dRow.Cells(11).Value = sqlDR("BankName").ToString()
                    dRow.Cells(12).Value = sqlDR("BranchNameByBank").ToString()
                    dRow.Cells(13).Value = sqlDR("PaymentMode").ToString()
                    dRow.Cells(14).Value = sqlDR("StatusName").ToString()
                    AddDataRow(dRow)
                    Percentage = (Progress / Count) * 100
                    If Percentage < Target Then
                        bwLoad.ReportProgress(Progress, dgvEmployees)
                    End If
                Loop
                Conn.Close()
                llExport.Visible = True
            Else
                llExport.Visible = False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
 
    Private Sub bwLoad_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwLoad.ProgressChanged
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork ends, cancelled or not, and undoes LoadList's setup. It
    ''' fills the progress bar, selects and scrolls to the last row, hides IDs and IDNo, and
    ''' re-enables the menus and Panel2.
    ''' </summary>
    Private Sub bwLoad_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        If pbList.Value < 100 Then pbList.Value = 100
        If dgvEmployees.RowCount > 0 Then
            ' Guarded by RowCount, because an empty grid has no last row to scroll to or select.
            dgvEmployees.FirstDisplayedScrollingRowIndex = dgvEmployees.RowCount - 1
            dgvEmployees.Rows(dgvEmployees.RowCount - 1).Selected = True
            dgvEmployees.CurrentCell = dgvEmployees.Rows(dgvEmployees.RowCount - 1).Cells(0)
        End If
        dgvEmployees.Columns("IDs").DefaultCellStyle.ForeColor = Color.Black
        dgvEmployees.Columns("IDs").Visible = False
        dgvEmployees.Columns("IDNo").Visible = False
        MDIPayRoll.ToolStrip1.Enabled = True
        MDIPayRoll.MenuStrip1.Enabled = True
        Panel2.Enabled = True
    End Sub
    ''' <summary>
    ''' Called from the worker; Invoke runs this method again on the UI thread and blocks until the
    ''' row is added, so rows keep their read order.
    ''' </summary>
    Private Sub AddDataRow(DataRow As DataGridViewRow)
        If Me.dgvEmployees.InvokeRequired Then
            Dim del As New SetDataRow(AddressOf AddDataRow)
            Me.Invoke(del, New Object() {DataRow})
        Else
            dgvEmployees.Rows.Add(DataRow)
        End If
    End Sub
    ''' <summary>
    ''' Sets up the grid and starts bwLoad; callers must check bwLoad.IsBusy first, as every caller
    ''' here does.
    ''' </summary>
    Sub LoadList()
        MDIPayRoll.ToolStrip1.Enabled = False
        MDIPayRoll.MenuStrip1.Enabled = False
        Panel2.Enabled = False
        AddColumnNames(dgvEmployees)
        dgvEmployees.CurrentCell = Nothing
        ' IDs and IDNo are shown during the load, with IDs at its narrowest and white text.
        ' RunWorkerCompleted hides both columns again and resets the IDs text to black.
        dgvEmployees.Columns("IDs").Visible = True
        dgvEmployees.Columns("IDNo").Visible = True
        ' .NET clamps a width below MinimumWidth to it; Mono throws, so the minimum is set.
        dgvEmployees.Columns("IDs").Width = dgvEmployees.Columns("IDs").MinimumWidth
        dgvEmployees.Columns("IDs").DefaultCellStyle.ForeColor = Color.White
        ' Cleared just before RunWorkerAsync so the worker appends to an empty grid.
        dgvEmployees.Rows.Clear()
        bwLoad.RunWorkerAsync()
    End Sub
    Sub AddColumnNames(ByVal dgv As DataGridView)
    End Sub

    Private Sub llExport_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llExport.LinkClicked
        ' Passes the grid, the save dialog and the current month and year to ExportToExcel, with 2
        ' and the last column index as its range arguments.
        ExportToExcel("EMPLOYEES", dgvEmployees, SaveFileDialog1, cCurrentMonth, cCurrentYear, 2, dgvEmployees.Columns.Count - 1)
    End Sub
End Class
