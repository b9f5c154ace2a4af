' Lets the user pick a company allowance, list each employee's amount and active flag for it in a
' grid, and assign it to one or all active employees. Choosing an allowance in the combo box
' reloads the grid through GetEmployeeDefinedAllowances, which also sets the total label and
' enables or disables the add-all button. Add-all runs on bwDefinedAllowances, whose DoWork uses
' Invoke to run its body on the UI thread and inserts one row per active employee through
' AddEmployeeDefinedAllowance. The AddAll field is set before the worker starts and cleared when
' it completes, so single-employee messages and worker restarts are skipped during bulk inserts.
' OK writes edited amounts back row by row.
Imports System.Data.SqlClient
Public Class frmDefinedAllowances
    ''' <summary>
    ''' Shared flag: True from the add-all click until the worker completes, and read by
    ''' AddEmployeeDefinedAllowance to decide whether to confirm and refresh.
    ''' </summary>
    Dim AddAll As Boolean = False
    Private Sub frmDefinedAllowances_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblTotal.Text = ""
        ListDefinedallowancesPrint(cboDefinedAllowances)
        ' Calls the selection handler directly so the grid matches whatever allowance the combo
        ' box holds once it is filled.
        cboDefinedAllowances_SelectedIndexChanged(sender, e)
        cboDefinedAllowances.Enabled = True
        Panel1.Enabled = True
        Panel2.Enabled = True
    End Sub

    Private Sub btncancel_Click(sender As Object, e As EventArgs) Handles btncancel.Click
        dgvDefinedAllowances.Rows.Clear()
        Me.Close()
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If dgvDefinedAllowances.Rows.Count > 0 Then
            ' Removes the selected employee's allowance once DELETESELECTED has been confirmed,
            ' then reloads the grid and the total.
            DELETESELECTED("prp_EmployeeDefinedAllowances", "DefinedAllowanceID", dgvDefinedAllowances.Rows(dgvDefinedAllowances.CurrentRow.Index).Cells("DefinedID").Value)
            GetEmployeeDefinedAllowances(dgvDefinedAllowances, cboDefinedAllowances.SelectedValue)
        End If
    End Sub

    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        If dgvDefinedAllowances.RowCount > 0 Then
            For Each row As DataGridViewRow In dgvDefinedAllowances.Rows
                ' A row whose DefinedID is empty gets 0 written into its first cell.
                If String.IsNullOrEmpty(row.Cells("DefinedID").Value) Then
                    row.Cells(0).Value = 0
                End If

                ' Non-numeric amounts are reset to 0 and not saved, and only amounts above zero
                ' reach UpdateDefinedAllowances, so a row edited to 0 or a negative number keeps
                ' its stored value; for example "abc" becomes 0 unsaved, while "150.00" is saved.
                If Not IsNumeric(row.Cells("Amount").Value) Then
                    row.Cells("Amount").Value = 0
                Else
                    If row.Cells("Amount").Value > 0 Then
                        UpdateDefinedAllowances(row)
                    End If
                End If
            Next
            ' Reloads from the database so the grid formatting and the total reflect what was
            ' stored.
            GetEmployeeDefinedAllowances(dgvDefinedAllowances, cboDefinedAllowances.SelectedValue)
        End If
    End Sub

    Private Sub btnAddEmployee_Click(sender As Object, e As EventArgs) Handles btnAddEmployee.Click
        AddAll = False
        ' AddAll is False here, so any AddEmployeeDefinedAllowance call made while the modal
        ' search dialog is open shows its confirmation and restarts the worker to refresh the
        ' grid.
        FormName = "frmDefinedAllowances"
        frmSearchEmployee.ShowDialog()
    End Sub

    Private Sub btnAddAllEmployees_Click(sender As Object, e As EventArgs) Handles btnAddAllEmployees.Click
        AddAll = True
        ' RunWorkerAsync throws if the worker is already running, so a second click during a bulk
        ' add is ignored.
        If bwDefinedAllowances.IsBusy <> True Then
            bwDefinedAllowances.RunWorkerAsync()
        End If
    End Sub



#Region "Background Worker Load Defined Allowances"
    Private Sub bwLoad_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        cboDefinedAllowances.Enabled = False
        Panel2.Enabled = False
        ListDefinedallowancesPrint(cboDefinedAllowances)
    End Sub

    Private Sub bwLoad_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwLoad.ProgressChanged

    End Sub

    Private Sub bwLoad_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        cboDefinedAllowances.Enabled = True
        Panel2.Enabled = True
    End Sub
#End Region

#Region "Background Worker Add New Company Defined Allowances"
    Private Sub bwDefinedDeductions_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDefinedAllowances.DoWork
        ' The whole body runs on the UI thread through Invoke, so the worker thread only waits
        ' while controls, readers and message boxes are used on the thread that owns them.
        Me.Invoke(New MethodInvoker(Sub()
        cboDefinedAllowances.Enabled = False
        Panel1.Enabled = False
        Panel2.Enabled = False
        ' Both branches reload the grid; the add-all branch inserts the missing rows first.
        If AddAll = True Then
            AddAllEmployeesDefinedAllowances(cboDefinedAllowances.SelectedValue)
            GetEmployeeDefinedAllowances(dgvDefinedAllowances, cboDefinedAllowances.SelectedValue)
        Else
            GetEmployeeDefinedAllowances(dgvDefinedAllowances, cboDefinedAllowances.SelectedValue)
        End If
                                    End Sub))
    End Sub

    Private Sub bwDefinedDeductions_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwDefinedAllowances.ProgressChanged

    End Sub

    ''' <summary>
    ''' Re-enables the controls and clears AddAll so later single adds show their messages again.
    ''' </summary>
    Private Sub bwDefinedDeductions_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwDefinedAllowances.RunWorkerCompleted
        cboDefinedAllowances.Enabled = True
        Panel1.Enabled = True
        Panel2.Enabled = True
        AddAll = False
    End Sub
#End Region

    Private Sub cboDefinedAllowances_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDefinedAllowances.SelectedIndexChanged
        ' Nothing happens while IsLoading is set; a selected value of 0 or less disables both add
        ' buttons and empties the grid.
        If Not IsLoading Then
            If cboDefinedAllowances.SelectedValue > 0 Then
                btnAddAllEmployees.Enabled = True
                btnAddEmployee.Enabled = True
                GetEmployeeDefinedAllowances(dgvDefinedAllowances, cboDefinedAllowances.SelectedValue)
            Else
                btnAddAllEmployees.Enabled = False
                btnAddEmployee.Enabled = False
                dgvDefinedAllowances.Rows.Clear()
            End If
        End If
    End Sub

    Public Sub GetEmployeeDefinedAllowances(ByRef dgv As DataGridView, ByVal CompanyAllowancesNo As Integer)
        ' Nothing gives a Decimal the value 0, so the running sum starts from zero; for example,
        ' amounts 100.5 and 200 give "Total Amount : 300.50".
        Dim total As Decimal = Nothing
        dgv.Rows.Clear()

        Dim sql As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader = Nothing

        With sql
            .CommandText = "GetEmployeeDefinedAllowances"
            .CommandType = CommandType.StoredProcedure
            .Connection = Conn()
            .Parameters.AddWithValue("@CompanyAllowancesID", CompanyAllowancesNo)
            reader = .ExecuteReader
        End With

        ' The add-all button is disabled when the allowance already has employee rows and enabled
        ' when it has none.
        If reader.HasRows Then
            While reader.Read
                Dim index As Integer = dgv.Rows.Add()
                total = total + CDbl(reader.Item("DefinedAllowanceAmount").ToString)

                dgv.Rows(index).Cells("DefinedID").Value = reader.Item("DefinedAllowanceID").ToString
                dgv.Rows(index).Cells("EmployeeNo").Value = reader.Item("Id").ToString
                dgv.Rows(index).Cells("EmployeeNames").Value = reader.Item("Names").ToString
                dgv.Rows(index).Cells("Amount").Value = FormatNumber(reader.Item("DefinedAllowanceAmount").ToString, 2)

                ' A stored flag of 1 ticks the IsActive cell; any other value leaves it unticked.
                If CDbl(reader.Item("DefinedIsActive").ToString) = 1 Then
                    dgv.Rows(index).Cells("IsActive").Value = True
                Else
                    dgv.Rows(index).Cells("IsActive").Value = False
                End If
            End While
            Conn.Close()
            lblTotal.Text = "Total Amount : " & FormatNumber(total, 2)
            btnAddAllEmployees.Enabled = False
        Else
            reader.Close()
            sql.Connection.Close()
            btnAddAllEmployees.Enabled = True
            lblTotal.Text = ""
            dgv.Rows.Clear()
        End If
    End Sub

    Public Sub AddAllEmployeesDefinedAllowances(ByVal CompanyAllowancesNo As Integer)
        ' Only employees with Status=1 are read, and each one returned gets its own insert
        ' attempt.
        Dim sql As String = "SELECT Id FROM prp_employees WHERE Status=1"
        Dim reader As SqlDataReader = Nothing
        Dim msg As String = ""
        Dim mycmd As New SqlCommand(sql, Conn)
        mycmd.CommandType = CommandType.Text
        Dim employeenum As Integer
        Try
            reader = mycmd.ExecuteReader

            If reader.HasRows = True Then
                While reader.Read()
                    ' The Id text is implicitly converted to Integer before being passed on.
                    employeenum = reader.Item("Id").ToString()
                    AddEmployeeDefinedAllowance(CompanyAllowancesNo, employeenum)
                End While
            End If

        Catch ex As Exception
            MsgBox("Error: " & ex.Message & vbNewLine, MsgBoxStyle.OkOnly)
        Finally
            mycmd.Connection.Close()
        End Try
    End Sub

    Public Sub AddEmployeeDefinedAllowance(ByVal DefinedAllowance As Integer, ByVal EmployeeNums As Integer)
        ' Duplicates are skipped after a check, and the critical message appears for each employee
        ' that already has the allowance, including during add-all, when it may show once per such
        ' employee.
        If CheckDefinedAllowanceExists(DefinedAllowance, EmployeeNums) = False Then
            ' The SELECT after the INSERT returns the new identity value in the same batch; it is
            ' read into DefAllowanceNo.
            Dim sql As String = "INSERT INTO prp_EmployeeDefinedAllowances (AllowanceNo, EmployeeNo) VALUES (@AllowanceNo, @EmployeeNo) SELECT (SCOPE_IDENTITY()) as AllowanceNo"
            Dim reader As SqlDataReader = Nothing
            Dim msg As String = ""
            Dim DefAllowanceNo As Integer = Nothing
            Dim mycmd As New SqlCommand(sql, Conn)
            mycmd.CommandType = CommandType.Text
            mycmd.Parameters.AddWithValue("@AllowanceNo", DefinedAllowance)
            mycmd.Parameters.AddWithValue("@EmployeeNo", EmployeeNums)

            Try
                reader = mycmd.ExecuteReader
                While reader.Read()
                    DefAllowanceNo = reader.Item("AllowanceNo").ToString
                End While
                ' In single mode the user is told of the add, and the worker (with AddAll False)
                ' only reloads the grid.
                If Not AddAll Then
                    MsgBox("Employee Allowance Updated", MsgBoxStyle.Information, "Employee Allowance")

                    If bwDefinedAllowances.IsBusy <> True Then
                        bwDefinedAllowances.RunWorkerAsync()
                    End If
                End If

            Catch ex As Exception
                MsgBox("Error: " & ex.Message & vbNewLine, MsgBoxStyle.OkOnly)
            End Try
            mycmd.Connection.Close()
        Else
            Dim msg As String = "Employee Allowance Already Exists"
            MsgBox(msg, MsgBoxStyle.Critical, "Allowance Error")
        End If
    End Sub

    Public Sub UpdateDefinedAllowances(ByVal row As DataGridViewRow)
        ' Writes both the amount and the active flag for the row's DefinedAllowanceID.
        Dim sql As String = "UPDATE prp_EmployeeDefinedAllowances SET DefinedAllowanceAmount=@Amount, DefinedIsActive=@IsActive WHERE DefinedAllowanceID=@DefinedID"
        Dim reader As SqlDataReader = Nothing
        Dim msg As String = ""
        Dim Result As String = ""
        Dim mycmd As New SqlCommand(sql, Conn)
        mycmd.CommandType = CommandType.Text
        mycmd.Parameters.AddWithValue("@DefinedID", row.Cells("DefinedID").Value)
        mycmd.Parameters.AddWithValue("@Amount", CDec(row.Cells("Amount").Value))

        ' The checkbox value maps to 1 or 0 for the stored active flag.
        If row.Cells("IsActive").Value = True Then
            mycmd.Parameters.AddWithValue("@IsActive", 1)
        Else
            mycmd.Parameters.AddWithValue("@IsActive", 0)
        End If

        Try
            reader = mycmd.ExecuteReader

            While reader.Read()
                Result = reader.Item(0).ToString
            End While
            ' Only the grid's last row triggers the message, so saving many rows shows one notice;
            ' if the last row's amount is not above zero it is never updated and no notice
            ' appears.
            If row.Index = dgvDefinedAllowances.RowCount - 1 Then
                MsgBox("Employee Defined Allowance have been Updated", MsgBoxStyle.Information, "Allowance Details")
            End If
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & vbNewLine, MsgBoxStyle.OkOnly)
        End Try
        mycmd.Connection.Close()
    End Sub
End Class
