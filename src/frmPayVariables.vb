' Lets the user review and edit on-demand deduction records for one month, year and deduction type
' chosen in three combo boxes. Every selection change goes through cboMonth_SelectedIndexChanged,
' which clears the grid and, when all three values are positive, enables editing and reloads rows
' through GetEmployeeOnDemandDeductions. The update button writes each grid row back with
' UpdateOnDemandDeductions and then reloads the grid. New rows are inserted by
' AddEmployeeOnDemandDeductions for the current selections, reached through
' AddEmployeePayVariable. The shared IsLoading flag suppresses the reloads while it is set.
Imports System.Data.SqlClient

Public Class frmPayVariables

    ''' <summary>
    ''' Fills the three combos, selects a default month, then refreshes the grid explicitly so the
    ''' grid and buttons match those defaults. It also removes the second and third tabs if they
    ''' exist.
    ''' </summary>
    Private Sub frmPayVariables_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblTotal.Text = ""
        ListPayVariableDeductionsPrint(cboDeductions)
        ListAllYears(cboYear, Now.Year, Now.Year)
        ' Defaults to the previous month within the current year. A load in March selects 2, but
        ' in January the month stays 1 because no earlier year is listed.
        If Now.Month > 1 Then
            ListAllMonths(cboMonth, Now.Month - 1)
        Else
            ListAllMonths(cboMonth, Now.Month)
        End If
        cboMonth_SelectedIndexChanged(sender, e)

        If TabControl1.TabPages.ContainsKey("TabPage2") Then
            TabControl1.TabPages.Remove(TabControl1.TabPages("TabPage2"))
        End If
        If TabControl1.TabPages.ContainsKey("TabPage3") Then
            TabControl1.TabPages.Remove(TabControl1.TabPages("TabPage3"))
        End If
    End Sub

    ''' <summary>
    ''' A year change reuses the month handler, so any of the three combos triggers the same reload.
    ''' </summary>
    Private Sub cboYear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboYear.SelectedIndexChanged
        If Not IsLoading Then
            cboMonth_SelectedIndexChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' The grid is cleared before any check, so it stays empty while IsLoading is set or while any
    ''' selection is zero.
    ''' </summary>
    Public Sub cboMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMonth.SelectedIndexChanged
        dgvDeductions.Rows.Clear()
        If Not IsLoading Then
            ' All three selections must be positive before the add, update and tab controls are
            ' enabled and rows are fetched.
            If cboMonth.SelectedValue > 0 And cboYear.SelectedValue > 0 And cboDeductions.SelectedValue > 0 Then
                btnAddEmployee.Enabled = True
                btnUpdate.Enabled = True
                TabControl1.Enabled = True
                GetEmployeeOnDemandDeductions(dgvDeductions, cboMonth.SelectedValue, cboYear.SelectedValue, cboDeductions.SelectedValue)
            Else
                btnAddEmployee.Enabled = False
                btnUpdate.Enabled = False
                TabControl1.Enabled = False
            End If
        End If
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Before saving, each row is normalised: a blank ID becomes 0 and a non-numeric amount becomes
    ''' 0. Only rows with a positive ID are written. The reload afterwards shows the stored values
    ''' with their formatting reapplied.
    ''' </summary>
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Dim row As DataGridViewRow
        If dgvDeductions.RowCount > 0 Then
            For Each row In dgvDeductions.Rows
                If String.IsNullOrEmpty(row.Cells("OnDemandNo").Value) Then
                    ' The zero for a blank ID is written into the first column of the row.
                    row.Cells(0).Value = 0
                End If
                If Not IsNumeric(row.Cells("Amount_1").Value) Then
                    row.Cells("Amount_1").Value = 0
                End If
                If Not IsNumeric(row.Cells("Amount_1").Value) Then
                    row.Cells("Amount_1").Value = 0
                End If

                If row.Cells("OnDemandNo").Value > 0 Then
                    UpdateOnDemandDeductions(row, row.Cells("Amount_1").Value)
                End If
            Next
            MsgBox("On Demand Deductions details have been Updated", MsgBoxStyle.Information, "On Demand Deductions Details")
            'Reload the details once updated
            cboMonth_SelectedIndexChanged(sender, e)
        End If

    End Sub
    ''' <summary>
    ''' Runs a parameterised UPDATE keyed on OnDemandID, using the amount passed in plus the row's
    ''' notes and approval cell. A failure is shown in a message box and is not rethrown. The
    ''' caller's loop therefore moves on to the next row and still reports success at the end.
    ''' </summary>
    Sub UpdateOnDemandDeductions(ByVal row As DataGridViewRow, ByVal TotalAmt As Decimal)
        Dim sSQL As String
        Dim comm As SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim MyAcs As String = ""

        sSQL = "UPDATE prp_OnDemandDeductions SET TotalAmt=@TotalAmt, OnDemandNotes=@OnDemandNotes, IsApproved=@IsApproved WHERE OnDemandID=@OnDemandNo"

        comm = New SqlCommand(sSQL, Conn())
        comm.CommandType = CommandType.Text
        ' A blank notes cell is replaced with an empty string in the grid cell itself before it is
        ' passed as a parameter.
        If String.IsNullOrEmpty(row.Cells("OnDemandNotes").Value) Then
            row.Cells("OnDemandNotes").Value = ""
        End If
        comm.Parameters.AddWithValue("@OnDemandNo", row.Cells("OnDemandNo").Value)
        comm.Parameters.AddWithValue("@OnDemandNotes", row.Cells("OnDemandNotes").Value)
        comm.Parameters.AddWithValue("@TotalAmt", TotalAmt)
        ' A checked approval box is stored as 1; any other cell value is stored as 0.
        If row.Cells("IsApproved").Value = True Then
            comm.Parameters.AddWithValue("@IsApproved", 1)
        Else
            comm.Parameters.AddWithValue("@IsApproved", 0)
        End If

        Try
            dr = comm.ExecuteReader
            While dr.Read
                MyAcs = dr.Item(0).ToString
            End While
            comm.Connection.Close()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & vbNewLine)
        Finally
            ' The Finally block closes the reader and the connection on both the success and error
            ' paths.
            If dr IsNot Nothing Then dr.Close()
            comm.Connection.Close()
        End Try

    End Sub

    Private Sub btnAddEmployee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddEmployee.Click
        ' FormName records which form opened the search dialog, which is shown modally.
        FormName = "frmPayVariables"
        frmSearchEmployee.ShowDialog()
    End Sub
    Public Sub AddEmployeePayVariable(ByVal EmployeeNums As Integer)
        AddEmployeeOnDemandDeductions(EmployeeNums)
    End Sub
    ''' <summary>
    ''' Inserts a deduction row only if the existence check finds none for this employee and the
    ''' current selections; otherwise it shows an error message and does nothing.
    ''' </summary>
    Public Sub AddEmployeeOnDemandDeductions(ByVal EmployeeNums As Integer)
        ' The existence check receives employee, month, year and the selected deduction.
        If Not CheckPayVariableExists("prp_OnDemandDeductions", "EmpNo", EmployeeNums, cboMonth.SelectedValue, cboYear.SelectedValue, cboDeductions.SelectedValue) Then
            Dim sSQL As String
            Dim comm As SqlCommand
            Dim dr As SqlDataReader = Nothing
            Dim MyAcs As String = ""
            Dim lastId As Integer = 0

            ' The INSERT and SELECT SCOPE_IDENTITY run in one batch, so the reader returns the new
            ' row's identity, which is stored in lastId.
            sSQL = "INSERT INTO prp_OnDemandDeductions (EmpNo, PayMonth, PayYear, DeductNum) VALUES (@EmpNo, @PayMonth, @PayYear, @DeductNum) SELECT (SCOPE_IDENTITY()) as OnDemandNo"

            comm = New SqlCommand(sSQL, Conn())
            comm.CommandType = CommandType.Text
            comm.Parameters.AddWithValue("@EmpNo", EmployeeNums)
            comm.Parameters.AddWithValue("@PayMonth", cboMonth.SelectedValue)
            comm.Parameters.AddWithValue("@PayYear", cboYear.SelectedValue)
            comm.Parameters.AddWithValue("@DeductNum", cboDeductions.SelectedValue)
            Try
                dr = comm.ExecuteReader
                While dr.Read
                    lastId = dr.Item("OnDemandNo").ToString
                End While
                comm.Connection.Close()
                MsgBox("Employee Pay Variable Updated", MsgBoxStyle.Information, "Pay Variables")
            Catch ex As Exception
                MsgBox("Error: " & ex.Message & vbNewLine)
            Finally
                If dr IsNot Nothing Then dr.Close()
                comm.Connection.Close()
            End Try

        Else
            MsgBox("Employee Pay Variable Already Exists", MsgBoxStyle.Critical, "Pay Variables Error")
        End If
    End Sub
    ''' <summary>
    ''' Joins employees to their deduction rows for the given month, year and deduction number. It
    ''' adds one grid row per record and sums TotalAmt for the total label. For example, amounts
    ''' 1500.5 and 200 show "Total Amount : 1,700.50" with the local number format. When no records
    ''' match, the label is cleared.
    ''' </summary>
    Public Sub GetEmployeeOnDemandDeductions(ByRef dgv As DataGridView, ByVal PayMonth As Integer, ByVal PayYear As Integer, ByVal DeductNum As Integer)
        Dim comm0 As SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim NetTotal As Decimal = 0
        dgv.Rows.Clear()

        comm0 = New SqlCommand
        dr = Nothing

        ' Names are built in the order middle, first, last and passed through dbo.ProperCase.
        comm0.CommandText = "SELECT OnDemandID,OnDemandNotes, Id, (dbo.ProperCase(MiddleName+' '+FirstName+' '+LastName)) as Names, TotalAmt, IsApproved, BasicPay FROM dbo.prp_employees " & _
                            "INNER JOIN dbo.prp_OnDemandDeductions " & _
                            "ON dbo.prp_employees.Id = dbo.prp_OnDemandDeductions.EmpNo " & _
                            "where PayMonth=@PayMonth and PayYear=@PayYear and DeductNum=@DeductNum"
        comm0.CommandType = CommandType.Text
        comm0.Connection = Conn()
        comm0.Parameters.AddWithValue("@PayMonth", PayMonth)
        comm0.Parameters.AddWithValue("@PayYear", PayYear)
        comm0.Parameters.AddWithValue("@DeductNum", DeductNum)
        dr = comm0.ExecuteReader
        If dr.HasRows Then
            While dr.Read
                Dim N As Integer
                N = dgv.Rows.Add
                ' TotalAmt is read as text and converted implicitly to Decimal when it is added to
                ' the running total.
                NetTotal += dr.Item("TotalAmt").ToString

                dgv.Rows(N).Cells("OnDemandNo").Value = dr.Item("OnDemandID").ToString
                dgv.Rows(N).Cells("EmployeeNo_1").Value = dr.Item("Id").ToString
                dgv.Rows(N).Cells("EmployeeNames_1").Value = dr.Item("Names").ToString
                ' The amount is shown with two decimals; btnUpdate later reads this formatted text
                ' back as the new amount.
                dgv.Rows(N).Cells("Amount_1").Value = FormatNumber(dr.Item("TotalAmt").ToString, 2)
                dgv.Rows(N).Cells("BasicPay").Value = dr.Item("BasicPay").ToString
                dgv.Rows(N).Cells("OnDemandNotes").Value = dr.Item("OnDemandNotes").ToString
                ' A stored IsApproved value of 1 checks the grid's approval box; anything else
                ' leaves it unchecked.
                If dr.Item("IsApproved").ToString = 1 Then
                    dgv.Rows(N).Cells("IsApproved").Value = True
                Else
                    dgv.Rows(N).Cells("IsApproved").Value = False
                End If
            End While
            Conn.Close()
            lblTotal.Text = "Total Amount : " & FormatNumber(NetTotal, 2)
        Else
            lblTotal.Text = ""
        End If
        dr.Close()
        comm0.Connection.Close()

    End Sub

    ''' <summary>
    ''' A change of deduction type reloads the grid through the same month handler.
    ''' </summary>
    Private Sub cboDeductions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDeductions.SelectedIndexChanged
        If Not IsLoading Then
            cboMonth_SelectedIndexChanged(sender, e)
        End If
    End Sub
End Class
