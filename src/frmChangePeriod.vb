Imports System.Data.SqlClient
''' <summary>
''' Makes another existing payroll period the active one.
''' </summary>
Public Class frmChangePeriod

    Private Sub frmChangePeriod_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' DATENAME turns the month number into its name by building a first-of-month date string
        ' such as "3/1/2011", giving "March". The fixed year only completes that date. Rows come
        ' newest first, by PYear then Pmonth.
        Dim scmd As New SqlCommand("SELECT PeriodNo, DATENAME(m, str([Pmonth]) + '/1/2011') as MonthName, PYear FROM prp_PayRollPeriod ORDER BY PYear DESC, Pmonth DESC", Conn)
        scmd.CommandType = CommandType.Text
        Dim sdatasetcommand As New SqlDataAdapter
        Dim sdatatable As New DataTable
        sdatasetcommand.SelectCommand = scmd
        sdatasetcommand.Fill(sdatatable)
        ' Each period is listed by month and year, e.g. "March 2026".
        sdatatable.Columns.Add("PeriodName", GetType(String), "MonthName + ' ' + Convert(PYear, 'System.String')")
        cboPeriod.DataSource = sdatatable
        cboPeriod.DisplayMember = "PeriodName"
        cboPeriod.ValueMember = "PeriodNo"
        ' The list opens on the period held in PayrollPeriodID when that PeriodNo is among the
        ' rows.
        cboPeriod.SelectedValue = PayrollPeriodID
        scmd.Connection.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' SelectedValue is Nothing when prp_PayRollPeriod has no rows, so SetMonthPeriod is only
        ' reached with a listed PeriodNo.
        If cboPeriod.SelectedValue Is Nothing Then
            MsgBox("Select the Payroll Period", MsgBoxStyle.Exclamation, "Change Payroll Period")
            Exit Sub
        End If
        ModPayRoll.SetMonthPeriod(CInt(cboPeriod.SelectedValue))
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
