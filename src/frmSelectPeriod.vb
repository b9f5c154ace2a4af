Imports System.Data.SqlClient
''' <summary>
''' Close Month: closes the active period (its payslips, then as Manage Periods does: the period
''' is marked closed and its loan schedules posted) and makes the next one active, creating its
''' row when no period exists yet for that month and year.
''' </summary>
Public Class frmSelectPeriod

    Private Sub frmSelectPeriod_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The month after the latest period is offered; with no period at all, this month.
        Dim NextMonth As Integer = Now.Month
        Dim NextYear As Integer = Now.Year
        Dim LastPeriod As Integer = CheckPayPeriod()
        If LastPeriod > 0 Then
            GetCurrentPeriodDetailsByID(LastPeriod)
            NextMonth = cCurrentMonth Mod 12 + 1
            NextYear = cCurrentYear + If(cCurrentMonth = 12, 1, 0)
        End If
        ' The read above replaced the period globals, so the active period is read back.
        GetCurrentPeriodDetails(MDIPayRoll.tslPeriod)
        lblCurrentPeriod.Text = MDIPayRoll.tslPeriod.Text
        chkClosePeriod.Checked = PayrollPeriodID > 0
        chkClosePeriod.Enabled = PayrollPeriodID > 0
        ListMonths(cboMonth, NextMonth)
        txtYear.Text = NextYear
    End Sub

    Private Sub txtYear_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtYear.KeyPress
        onlynumbers(e)
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim NewMonth As Integer = CInt(cboMonth.SelectedValue)
        If NewMonth < 1 Or Not IsNumeric(txtYear.Text) OrElse CInt(txtYear.Text) < 1900 Then
            MsgBox("Select the Month and enter the Year of the Period", MsgBoxStyle.Exclamation, "Select Payroll Period")
            Exit Sub
        End If
        Dim NewYear As Integer = CInt(txtYear.Text)
        Dim Question As String = "Open the Payroll Period " & MonthName(NewMonth) & " " & NewYear & "?"
        If chkClosePeriod.Checked Then
            Question = "Close the Payroll Period " & PayrollMonthText & " " & cCurrentYear & vbCrLf & "and " & Question
        End If
        If MsgBox(Question, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Select Payroll Period") <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        If chkClosePeriod.Checked Then
            Dim ClosedMonth As Integer = cCurrentMonth
            Dim ClosedYear As Integer = cCurrentYear
            ModPayRoll.ClosePeriod(ClosedYear, ClosedMonth)
            ModPayRoll.CloseMonthPeriod(PayrollPeriodID)
            ModPayRoll.PostLoanSchedules(ClosedMonth, ClosedYear, 1)
        End If

        Dim NewPeriodNo As Integer = GetPayrollID(NewMonth, NewYear)
        If NewPeriodNo = 0 Then
            Dim cmd As New SqlCommand("INSERT INTO prp_PayRollPeriod (PeriodDesc, Pmonth, PYear, PeriodDate, IsActive, IsClosed, IsDefault) VALUES (@PeriodDesc, @Pmonth, @PYear, @PeriodDate, 0, 0, 0)", Conn)
            cmd.CommandType = CommandType.Text
            cmd.Parameters.AddWithValue("@PeriodDesc", MonthName(NewMonth) & " " & NewYear)
            cmd.Parameters.AddWithValue("@Pmonth", NewMonth)
            cmd.Parameters.AddWithValue("@PYear", NewYear)
            ' The pay date defaults to the last day of the month.
            cmd.Parameters.AddWithValue("@PeriodDate", New Date(NewYear, NewMonth, Date.DaysInMonth(NewYear, NewMonth)))
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error: " & ex.Message)
            End Try
            cmd.Connection.Close()
            NewPeriodNo = GetPayrollID(NewMonth, NewYear)
        End If

        ' SetMonthPeriod makes the period the active one and refreshes the main window's label.
        If NewPeriodNo > 0 Then
            ModPayRoll.SetMonthPeriod(NewPeriodNo)
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
