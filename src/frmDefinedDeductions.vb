' Lets the user keep per-employee amounts and active flags for the defined deduction chosen in the
' combo box. Choosing a deduction loads its employee rows into the grid through
' GetEmployeeDefinedDeducts, and OK writes each row with a positive amount back through
' UpdateDefinedDeductions. Adding employees goes through AddEmployeeDefinedDeduction, one employee
' at a time or in bulk from the bwDefinedDeductions worker. The AddAll flag decides whether each
' insert shows its own message and reload. Every query uses the shared Conn and closes it when
' done.
Imports System.Data.SqlClient
Public Class frmDefinedDeductions
    ''' <summary>
    ''' True only while a bulk add runs. AddEmployeeDefinedDeduction reads it to skip its per-insert
    ''' message and reload, and bwDefinedDeductions_RunWorkerCompleted sets it back to False.
    ''' </summary>
    Private AddAll As Boolean = False
    Private Sub frmDefinedDeductions_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.lblTotal.Text = ""

        ListDefinedDeductionsPrint(cboDefinedDeductions)

        Me.cboDefinedDeductions.Enabled = True
        Me.Panel2.Enabled = True

        ' Runs the selection handler once so the grid, total and add buttons match the combo's
        ' starting value.
        Call Me.cboDefinedDeductions_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub btncancel_Click(sender As System.Object, e As System.EventArgs) Handles btncancel.Click
        Me.dgvDefinedDeductions.Rows.Clear()
        Me.Close()
    End Sub

    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        If Me.dgvDefinedDeductions.Rows.Count > 0 Then
            ' Removes the selected employee's deduction once DELETESELECTED has been confirmed,
            ' then reloads the grid and the total.
            DELETESELECTED("prp_EmployeeDefinedDeductions", "DefinedID", Me.dgvDefinedDeductions.Rows(Me.dgvDefinedDeductions.CurrentRow.Index).Cells("DefinedID").Value)
            ' Reloads the grid and total from the database so the removed row no longer shows.
            GetEmployeeDefinedDeducts(Me.dgvDefinedDeductions, Me.cboDefinedDeductions.SelectedValue)
        End If
    End Sub

    Private Sub btnok_Click(sender As System.Object, e As System.EventArgs) Handles btnok.Click

        If Me.dgvDefinedDeductions.RowCount > 0 Then
            For Each row As DataGridViewRow In Me.dgvDefinedDeductions.Rows
                ' Rows with no DefinedID get 0 written into their first cell.
                If String.IsNullOrEmpty(row.Cells("DefinedID").Value) Then
                    row.Cells(0).Value = 0
                End If

                ' Non-numeric amounts are reset to 0 and not saved, and zero or negative amounts
                ' are skipped. For example, "abc" becomes 0 and is skipped, while "12.50" is
                ' saved.
                If Not IsNumeric(row.Cells("Amount").Value) Then
                    row.Cells("Amount").Value = 0
                ElseIf row.Cells("Amount").Value > 0 Then
                    UpdateDefinedDeductions(row)
                End If
            Next

            ' One reload after all updates refreshes the grid and the total from the saved values.
            GetEmployeeDefinedDeducts(Me.dgvDefinedDeductions, Me.cboDefinedDeductions.SelectedValue)
        End If
    End Sub

    Private Sub btnAddEmployee_Click(sender As System.Object, e As System.EventArgs) Handles btnAddEmployee.Click
        ' Clearing AddAll means a single add made later through AddEmployeeDefinedDeduction shows
        ' its own message and starts its own reload.
        AddAll = False
        FormName = "frmDefinedDeductions"
        frmSearchEmployee.ShowDialog()
    End Sub

    Private Sub btnAddAllEmployees_Click(sender As System.Object, e As System.EventArgs) Handles btnAddAllEmployees.Click
        AddAll = True
        ' Starting a BackgroundWorker that is already busy throws, so a second click during a run
        ' does nothing.
        If Not bwDefinedDeductions.IsBusy Then
            bwDefinedDeductions.RunWorkerAsync()
        End If

    End Sub

    Private Sub cboDefinedDeductions_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboDefinedDeductions.SelectedIndexChanged
        If Not IsLoading Then
            ' A value of zero or less means no deduction is chosen, so the grid is emptied and
            ' both add buttons are disabled.
            If Me.cboDefinedDeductions.SelectedValue > 0 Then
                Me.btnAddAllEmployees.Enabled = True
                Me.btnAddEmployee.Enabled = True
                GetEmployeeDefinedDeducts(Me.dgvDefinedDeductions, Me.cboDefinedDeductions.SelectedValue)
            Else
                Me.btnAddAllEmployees.Enabled = False
                Me.btnAddEmployee.Enabled = False
                Me.dgvDefinedDeductions.Rows.Clear()
            End If

        End If

    End Sub

    Private Sub bwLoad_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        Me.cboDefinedDeductions.Enabled = False
        Me.Panel2.Enabled = False

        ListDefinedDeductionsPrint(cboDefinedDeductions)
    End Sub

    Private Sub bwLoad_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwLoad.ProgressChanged

    End Sub

    Private Sub bwLoad_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        ' Turns back on the controls that bwLoad_DoWork disabled.
        Me.cboDefinedDeductions.Enabled = True
        Me.Panel2.Enabled = True
    End Sub

    Public Sub AddEmployeeDefinedDeduction(ByVal DefinedDeduct As Integer, ByVal EmployeeNums As Integer)
        ' An existing employee-deduction pair is not inserted again; a critical message shows both
        ' numbers instead.
        If Not CheckDefinedDeductionExists(DefinedDeduct, EmployeeNums) Then
            ' The INSERT and SELECT run as one batch, so SCOPE_IDENTITY returns the key of the row
            ' this command just inserted.
            Dim InsertSql As String = "INSERT INTO prp_EmployeeDefinedDeductions " & _
                   "(DeductNo, EmployeeNo) " & _
                   "VALUES (@DeductNo, @EmployeeNo) " & _
                   "SELECT (SCOPE_IDENTITY()) as DeductNo"


            Dim reader As SqlDataReader = Nothing
            Dim RetMsg As String = ""
            Dim DeductNo As Integer = 0

            Dim cmd As New SqlCommand(InsertSql, Conn)
            cmd.CommandType = CommandType.Text

            cmd.Parameters.AddWithValue("@DeductNo", DefinedDeduct)
            cmd.Parameters.AddWithValue("@EmployeeNo", EmployeeNums)

            Try
                reader = cmd.ExecuteReader()
                While reader.Read()
                    DeductNo = reader("DeductNo").ToString
                End While

                ' In bulk mode the message and reload are skipped here; the worker reloads once
                ' after all inserts.
                If Not AddAll Then
                    MsgBox("Employee Deductions Updated", MsgBoxStyle.Information, "Employee Deductions")
                    If Not bwDefinedDeductions.IsBusy Then bwDefinedDeductions.RunWorkerAsync()
                End If

            Catch ex As Exception
                MsgBox("Error: " & ex.Message & vbNewLine, MsgBoxStyle.OkOnly)
            End Try
            ' Runs after the Try block, so the shared connection is closed whether the insert
            ' succeeded or failed.
            cmd.Connection.Close()
        Else
            MsgBox("Employee Deductions Already Exists " & DefinedDeduct & " " & EmployeeNums, MsgBoxStyle.Critical, "Deductions Error")
        End If
    End Sub

    ''' <summary>
    ''' Clears the grid, then runs the stored procedure for one deduction and adds one row per
    ''' employee while summing DefinedAmount. For example, 100.00 and 250.50 show "Total Amount :
    ''' 350.50". Add All is disabled when rows exist and enabled when none exist.
    ''' </summary>
    Sub GetEmployeeDefinedDeducts(ByRef dgv As DataGridView, ByVal CompanyDeductsNo As Integer)
        Dim Amount As Decimal = 0
        dgv.Rows.Clear()

        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing

        cmd.CommandText = "GetEmployeeDefinedDeducts"
        cmd.CommandType = CommandType.StoredProcedure

        cmd.Connection = Conn

        cmd.Parameters.AddWithValue("@CompanyDeductsID", CompanyDeductsNo)
        dr = cmd.ExecuteReader

        If dr.HasRows Then
            While dr.Read
                Dim n As Integer = dgv.Rows.Add()

                Amount = Amount + CDbl(dr("DefinedAmount").ToString)

                dgv.Rows(n).Cells("DefinedID").Value = dr("DefinedID").ToString
                dgv.Rows(n).Cells("EmployeeNo").Value = dr("Id").ToString
                dgv.Rows(n).Cells("EmployeeNames").Value = dr("Names").ToString
                dgv.Rows(n).Cells("Amount").Value = FormatNumber(dr("DefinedAmount").ToString, 2)

                ' Only a stored value of 1 ticks the IsActive box; any other number leaves it
                ' unticked.
                If CDbl(dr("DefinedIsActive").ToString) = 1 Then
                    dgv.Rows(n).Cells("IsActive").Value = True
                Else
                    dgv.Rows(n).Cells("IsActive").Value = False
                End If

            End While
            Conn.Close()
            Me.lblTotal.Text = "Total Amount : " & FormatNumber(Amount, 2)

            Me.btnAddAllEmployees.Enabled = False
        Else
            dr.Close()
            cmd.Connection.Close()
            Me.btnAddAllEmployees.Enabled = True
            Me.lblTotal.Text = ""
            dgv.Rows.Clear()
        End If
    End Sub

    Private Sub bwDefinedDeductions_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDefinedDeductions.DoWork
        ' The whole body is marshalled onto the UI thread through Invoke because it touches
        ' controls. The inserts and reload therefore run on the UI thread while the worker thread
        ' waits.
        Me.Invoke(New MethodInvoker(Sub()
        Me.cboDefinedDeductions.Enabled = False
        Me.Panel1.Enabled = False
        Me.Panel2.Enabled = False

        ' A bulk add inserts first and then reloads. Otherwise only the reload runs, as started by
        ' a single add.
        If AddAll Then
            AddAllEmployeesDefinedDeductions(Me.cboDefinedDeductions.SelectedValue)

            GetEmployeeDefinedDeducts(Me.dgvDefinedDeductions, Me.cboDefinedDeductions.SelectedValue)
        Else
            GetEmployeeDefinedDeducts(Me.dgvDefinedDeductions, Me.cboDefinedDeductions.SelectedValue)
        End If
                                    End Sub))
    End Sub

    Private Sub bwDefinedDeductions_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwDefinedDeductions.ProgressChanged

    End Sub

    Private Sub bwDefinedDeductions_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwDefinedDeductions.RunWorkerCompleted
        Me.cboDefinedDeductions.Enabled = True
        Me.Panel1.Enabled = True
        Me.Panel2.Enabled = True

        ' Resetting the flag after the run lets later single adds show their own confirmation.
        AddAll = False

    End Sub

    Public Sub AddAllEmployeesDefinedDeductions(ByVal CompanyDeductsNo As Integer)

        ' Only employees with Status=1 receive the deduction.
        Dim GetEmployeeSql As String = "SELECT Id FROM prp_employees WHERE Status=1"

        Dim EmployeeNo As Integer
        Dim reader As SqlDataReader = Nothing
        Dim RetMsg As String = ""

        Dim cmd2 As New SqlCommand(GetEmployeeSql, Conn)
        cmd2.CommandType = CommandType.Text

        Try
            reader = cmd2.ExecuteReader()
            Dim EmployeeNos As New System.Collections.Generic.List(Of Integer)
            If reader.HasRows Then
                While reader.Read()
                    EmployeeNo = reader("Id").ToString
                    EmployeeNos.Add(EmployeeNo)
                End While
            Else
            End If
            ' All Ids are collected into the list and the reader is closed before any insert. The
            ' inserts use the same connection, which cannot run a command while this reader is
            ' still open.
            reader.Close()

            For Each EmployeeNo In EmployeeNos
                ' Each employee who already has this deduction produces one "Already Exists"
                ' message, so a repeated bulk add can show many messages.
                AddEmployeeDefinedDeduction(CompanyDeductsNo, EmployeeNo)
            Next

            cmd2.Connection.Close()

        Catch ex As Exception
            MsgBox("Error: " & ex.Message & vbNewLine, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Public Sub UpdateDefinedDeductions(ByVal row As DataGridViewRow)

        ' Updates one stored row, chosen by the grid row's DefinedID, with the edited amount and
        ' active flag.
        Dim sql As String = "UPDATE prp_EmployeeDefinedDeductions " & _
                "SET DefinedAmount=@Amount, DefinedIsActive=@IsActive " & _
                "WHERE DefinedID=@DefinedID"

        Dim reader As SqlDataReader = Nothing
        Dim RetMsg As String = ""

        Dim cmd As New SqlCommand(sql, Conn)
        cmd.CommandType = CommandType.Text

        cmd.Parameters.AddWithValue("@DefinedID", row.Cells("DefinedID").Value)
        cmd.Parameters.AddWithValue("@Amount", CDec(row.Cells("Amount").Value))

        ' The checkbox is stored as 1 when ticked and as 0 otherwise.
        If row.Cells("IsActive").Value = True Then
            cmd.Parameters.AddWithValue("@IsActive", 1)
        Else
            cmd.Parameters.AddWithValue("@IsActive", 0)
        End If

        Try
            reader = cmd.ExecuteReader()
            While reader.Read()
                RetMsg = reader(0).ToString
            End While

            ' The confirmation shows only when the grid's last row is saved, so it appears at most
            ' once per OK click. It does not appear if that last row was skipped.
            If row.Index = dgvDefinedDeductions.RowCount - 1 Then
                MsgBox("Employee Defined Deductions have been Updated", MsgBoxStyle.Information, "Deductions Details")
            End If

        Catch ex As Exception
            MsgBox("Error: " & ex.Message & vbNewLine, MsgBoxStyle.OkOnly)
        End Try

        ' Each row closes the shared connection after its update, matching the other queries in
        ' this form.
        cmd.Connection.Close()
    End Sub
End Class
