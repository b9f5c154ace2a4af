' Maintains absence deductions for one pay month, year and deduction type, held in prp_Absenteeism
' and shown in a grid next to employee names and basic pay. The three combo boxes control what is
' shown: a change to any of them goes through cboMonth_SelectedIndexChanged, which turns the
' action buttons on or off and reloads the grid through GetEmployeeAbsenteeism. Update works out a
' daily rate and an absence amount for each grid row and writes them back row by row, then reloads
' the grid. Adding happens through the employee search dialog and AddEmployeeAbsenteeism, and
' deleting removes the current row's record by its id.
Imports System.Data.SqlClient
Public Class frmAbsenteeism

    ''' <summary>
    ''' Clears the total, fills the deduction, year and month lists, then calls the refresh handler
    ''' directly so the grid loads for the default choices.
    ''' </summary>
    Private Sub frmAbsenteeism_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        lblTotal.Text = ""
        ModFunctions.ListPayVariableDeductionsPrint(Me.cboDeductions)
        ListAllYears(Me.cboYear, Now.Year, Now.Year)
        ' Picks the previous month, except in January, where there is no month 0. For example, in
        ' March the list selects 2, and in January it selects 1.
        If Now.Month > 1 Then
            ListAllMonths(Me.cboMonth, Now.Month - 1)
        Else
            ListAllMonths(Me.cboMonth, Now.Month)
        End If
        cboMonth_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub btncancel_Click(sender As System.Object, e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' For each row that passes the checks, DailyAmt = BasicPay / days in the month and AbsentAmt =
    ''' DailyAmt × TotalDays. For example, a basic pay of 31,000 in a 31-day month gives 1,000 a
    ''' day, and 3 days gives 3,000. The month length comes from cCurrentYear and cCurrentMonth, not
    ''' from the combo boxes.
    ''' </summary>
    Private Sub btnUpdate_Click(sender As System.Object, e As System.EventArgs) Handles btnUpdate.Click
        Dim CurrentRow As DataGridViewRow
        If Me.dgvAbsenteeism.RowCount > 0 Then
            For Each CurrentRow In Me.dgvAbsenteeism.Rows
                Dim BasicPay As Decimal
                Dim DailyAmt As Decimal
                Dim AbsentAmt As Decimal

                ' When AbsentNo is blank, 0 goes into the row's first cell.
                If String.IsNullOrEmpty(CurrentRow.Cells("AbsentNo").Value) Then
                    CurrentRow.Cells(0).Value = 0
                End If
                If String.IsNullOrEmpty(CurrentRow.Cells("AbsentNo").Value) Then
                    CurrentRow.Cells(0).Value = 0
                End If
                ' A non-numeric TotalDays is set to 1 in the grid only, and that row is not saved
                ' in this pass. VB's And evaluates both comparisons, so a row is written only when
                ' both TotalDays and AbsentNo are positive.
                If Not IsNumeric(CurrentRow.Cells("TotalDays").Value) Then
                    CurrentRow.Cells("TotalDays").Value = 1
                ElseIf CurrentRow.Cells("TotalDays").Value > 0 And CurrentRow.Cells("AbsentNo").Value > 0 Then
                    Dim TotalM As Integer
                    Dim daysno As Decimal

                    TotalM = DateTime.DaysInMonth(cCurrentYear, cCurrentMonth)

                    daysno = CurrentRow.Cells("TotalDays").Value
                    BasicPay = CurrentRow.Cells("BasicPay").Value

                    DailyAmt = BasicPay / TotalM
                    AbsentAmt = DailyAmt * daysno

                    Call UpdateAbsenteeism(CurrentRow, DailyAmt, AbsentAmt)

                End If
            Next
            ' The message appears after the loop whatever happened to each row. The reload then
            ' shows the values as stored.
            MsgBox("Absenteeism details have been Updated", MsgBoxStyle.Information, "Absenteeism Details")
            cboMonth_SelectedIndexChanged(sender, e)
        End If
    End Sub


    ''' <summary>
    ''' Overwrites TotalDays, both amounts and IsPosted for a single record, and always resets
    ''' AbsentNotes to an empty string. An UPDATE returns no result set, so the read loop finds no
    ''' rows. Errors are shown in a message box and not rethrown, so btnUpdate goes on to the next
    ''' row.
    ''' </summary>
    Public Sub UpdateAbsenteeism(ByVal row As DataGridViewRow, ByVal DailyAmt As Decimal, ByVal AbsentAmt As Decimal)
        Dim sSQL As String
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim sResult As String = ""

        sSQL = "UPDATE prp_Absenteeism SET TotalDays=@TotalDays, AbsentAmt=@AbsentAmt, AbsentNotes=@AbsentNotes, DailyAmount=@DailyAmount, IsPosted=@IsPosted WHERE AbsenteeismID=@AbsentNo"
        cmd = New SqlCommand(sSQL, Conn())
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@AbsentNo", row.Cells("AbsentNo").Value)
        cmd.Parameters.AddWithValue("@TotalDays", row.Cells("TotalDays").Value)
        cmd.Parameters.AddWithValue("@AbsentNotes", "")
        cmd.Parameters.AddWithValue("@DailyAmount", DailyAmt)
        cmd.Parameters.AddWithValue("@AbsentAmt", AbsentAmt)
        ' The IsPosted grid checkbox becomes 1 or 0 for the database column.
        If row.Cells("IsPosted_1").Value = True Then
            cmd.Parameters.AddWithValue("@IsPosted", 1)
        Else
            cmd.Parameters.AddWithValue("@IsPosted", 0)
        End If
        Try
            dr = cmd.ExecuteReader()
            While dr.Read()
                sResult = dr(0).ToString()
            End While
            cmd.Connection.Close()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & vbNewLine)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one record for the employee under the selected month, year and deduction, then reloads
    ''' the grid. The existence check takes the employee, month and year, and the deduction type
    ''' goes only to the insert. When a match exists, a critical message is shown and nothing is
    ''' inserted.
    ''' </summary>
    Public Sub AddEmployeeAbsenteeism(ByVal EmployeeNums As Integer)
        Dim sSQL As String
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim sResult As String = ""
        Dim RecNo As Integer = 0

        If Not ModFunctions.CheckPayVariableExists("prp_Absenteeism", "EmpNo", EmployeeNums, cboMonth.SelectedValue, cboYear.SelectedValue) Then

            ' The INSERT and the SELECT run as one batch, so SCOPE_IDENTITY returns the id created
            ' by this insert, and the reader picks it up into RecNo.
            sSQL = "INSERT INTO prp_Absenteeism (EmpNo, PayMonth, PayYear, DeductNum) VALUES " & _
                                                                    "(@EmpNo, @PayMonth, @PayYear, @DeductNum) " & _
                                                                    "SELECT (SCOPE_IDENTITY()) as AbsenteeismNo"
            cmd = New SqlCommand(sSQL, Conn())
            cmd.CommandType = CommandType.Text
            cmd.Parameters.AddWithValue("@EmpNo", EmployeeNums)
            cmd.Parameters.AddWithValue("@PayMonth", cboMonth.SelectedValue)
            cmd.Parameters.AddWithValue("@PayYear", cboYear.SelectedValue)
            cmd.Parameters.AddWithValue("@DeductNum", cboDeductions.SelectedValue)

            Try
                dr = cmd.ExecuteReader()
                While dr.Read()
                    RecNo = dr("AbsenteeismNo").ToString()
                End While
                cmd.Connection.Close()
                MsgBox("Employee Pay Variable Updated", MsgBoxStyle.Information, "Pay Variables")
                Me.GetEmployeeAbsenteeism(dgvAbsenteeism, cboMonth.SelectedValue, cboYear.SelectedValue, cboDeductions.SelectedValue)
            Catch ex As Exception
                MsgBox("Error: " & ex.Message & vbNewLine)
            End Try
        Else
            MsgBox("Employee Pay Variable Already Exists", MsgBoxStyle.Critical, "Pay Variables Error")
        End If
    End Sub

    ''' <summary>
    ''' Clears the grid and fills it with one row per absence record for the month, year and
    ''' deduction, joined to the employee by Id. Names is MiddleName, FirstName and LastName passed
    ''' through dbo.ProperCase. The amounts are shown as text with 2 decimals, while BasicPay and
    ''' TotalDays are kept raw so btnUpdate can compute from them.
    ''' </summary>
    Public Sub GetEmployeeAbsenteeism(ByRef dgv As System.Windows.Forms.DataGridView, ByVal PayMonth As Integer, ByVal PayYear As Integer, ByVal DeductNum As Integer)
        Dim dr As SqlDataReader
        Dim cmd As SqlCommand
        Dim TotalAmt As Decimal = 0

        dgv.Rows.Clear()
        cmd = New SqlCommand
        dr = Nothing
        cmd.CommandText = "SELECT AbsenteeismID, Id, (dbo.ProperCase(MiddleName+' '+FirstName+' '+LastName)) as Names, TotalDays, AbsentAmt, DailyAmount, IsPosted, BasicPay " & _
            "FROM dbo.prp_employees INNER JOIN dbo.prp_Absenteeism ON dbo.prp_employees.Id = dbo.prp_Absenteeism.EmpNo " & _
            "where PayMonth=@PayMonth and PayYear=@PayYear and DeductNum=@DeductNum"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@PayMonth", PayMonth)
        cmd.Parameters.AddWithValue("@PayYear", PayYear)
        cmd.Parameters.AddWithValue("@DeductNum", DeductNum)
        'Fill the DataReader.
        dr = cmd.ExecuteReader()
        If dr.HasRows Then
            While dr.Read
                Dim RowNum As Integer
                RowNum = dgv.Rows.Add
                ' Adds up AbsentAmt for the total label. For example, rows of 1,500.00 and
                ' 2,250.50 show "Total Amount : 3,750.50". With no rows, the label is blank.
                TotalAmt = TotalAmt + CDbl(dr("AbsentAmt").ToString())
                dgv.Rows(RowNum).Cells("AbsentNo").Value = dr("AbsenteeismID").ToString()
                dgv.Rows(RowNum).Cells("EmployeeNo_1").Value = dr("Id").ToString()
                dgv.Rows(RowNum).Cells("EmployeeNames_1").Value = dr("Names").ToString()
                dgv.Rows(RowNum).Cells("Amount_1").Value = FormatNumber(dr("DailyAmount").ToString(), 2)
                dgv.Rows(RowNum).Cells("TotalAmount").Value = FormatNumber(dr("AbsentAmt").ToString(), 2)
                dgv.Rows(RowNum).Cells("BasicPay").Value = dr("BasicPay").ToString()
                dgv.Rows(RowNum).Cells("TotalDays").Value = dr("TotalDays").ToString()
                ' An IsPosted value of 1 ticks the checkbox, and any other number leaves it clear.
                If CDbl(dr("IsPosted").ToString()) = 1 Then
                    dgv.Rows(RowNum).Cells("IsPosted_1").Value = True
                Else
                    dgv.Rows(RowNum).Cells("IsPosted_1").Value = False
                End If
            End While
            ModConnect.Conn.Close()
            lblTotal.Text = "Total Amount : " & FormatNumber(TotalAmt, 2)
        Else
            lblTotal.Text = ""
        End If
        dr.Close()
        cmd.Connection.Close()
    End Sub

    ''' <summary>
    ''' The single refresh point for all three combo boxes. It always clears the grid, and while
    ''' IsLoading is True it does nothing more.
    ''' </summary>
    Private Sub cboMonth_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboMonth.SelectedIndexChanged
        dgvAbsenteeism.Rows.Clear()
        If IsLoading = False Then
            ' Every selection has to be positive before adding, updating, deleting or the tab
            ' control are allowed. Otherwise all four stay disabled and the grid stays empty.
            If cboMonth.SelectedValue > 0 And cboYear.SelectedValue > 0 And cboDeductions.SelectedValue > 0 Then
                btnAddEmployee.Enabled = True
                btnUpdate.Enabled = True
                TabControl1.Enabled = True
                btnDelete.Enabled = True
                Me.GetEmployeeAbsenteeism(Me.dgvAbsenteeism, cboMonth.SelectedValue, cboYear.SelectedValue, cboDeductions.SelectedValue)
            Else
                btnAddEmployee.Enabled = False
                btnUpdate.Enabled = False
                TabControl1.Enabled = False
                btnDelete.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Forwards to the month handler so a year change reloads the same way.
    ''' </summary>
    Private Sub cboYear_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboYear.SelectedIndexChanged
        If IsLoading = False Then
            cboMonth_SelectedIndexChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Forwards to the month handler so a deduction change reloads the same way.
    ''' </summary>
    Private Sub cboDeductions_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboDeductions.SelectedIndexChanged
        If IsLoading = False Then
            cboMonth_SelectedIndexChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Stores this form's name in ModConnect.FormName, then opens the employee search dialog
    ''' modally.
    ''' </summary>
    Private Sub btnAddEmployee_Click(sender As System.Object, e As System.EventArgs) Handles btnAddEmployee.Click

        ModConnect.FormName = "frmAbsenteeism"
        frmSearchEmployee.ShowDialog()
    End Sub

    ''' <summary>
    ''' Deletes the record behind the grid's current row by AbsenteeismID, with no confirmation, and
    ''' only when the id is positive. It then reloads the grid. Any exception, for example when no
    ''' row is current, is shown as a warning.
    ''' </summary>
    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        Dim AbsentNo As Integer
        If dgvAbsenteeism.Rows.Count > 0 Then
            Try
                AbsentNo = dgvAbsenteeism.Rows(dgvAbsenteeism.CurrentRow.Index).Cells("AbsentNo").Value
                If AbsentNo > 0 Then
                    ModFunctions.DELETESELECTED("prp_Absenteeism", "AbsenteeismID", AbsentNo)
                    cboMonth_SelectedIndexChanged(sender, e)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Absenteeism")
            End Try
        Else
            MsgBox("Select Absenteeism Record to Delete", MsgBoxStyle.Exclamation, "Absenteeism Details")
        End If
    End Sub

End Class
