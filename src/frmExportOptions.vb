' Edits the per-report export settings stored in prp_ExportOptions. Picking a report in
' cboReportName calls GetReportOptions, which resets the editors through ChangeState and then
' fills them from the matching row. btnSave_Click checks the selections and passes the same report
' ID to UpdateReportOptions, which writes every control back through named parameters. ChangeState
' must run before the row is loaded, because it forces all five checkboxes to one state and would
' otherwise overwrite the stored values.
Imports System.Data.SqlClient

Public Class frmExportOptions

    Private Sub frmExportOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Starts neutral: both combos on their first item, the report list filled, and the editors
        ' disabled until a report is picked.
        cboSaveAsType.SelectedIndex = 0
        cboPeriodFormat.SelectedIndex = 0

        Call PopulateReportNames(Me.cboReportName)

        chkShowEmployerCode.CheckState = CheckState.Unchecked
        chkShowEmployerName.CheckState = CheckState.Unchecked
        chkShowPeriod.CheckState = CheckState.Unchecked
        chkShowColumnHeaders.CheckState = CheckState.Unchecked
        txtEmployerCode.Text = ""

        ' Disables the editors and unchecks the boxes again, including chkShowFooter, which the
        ' lines above leave alone.
        Call ChangeState(False, CheckState.Unchecked)

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub cboReportName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboReportName.SelectedIndexChanged
        ' Selection changes are ignored while IsLoading is True; otherwise SelectedValue is used
        ' as the OptionID.
        If IsLoading = False Then
            Call GetReportOptions(cboReportName.SelectedValue)
        End If
    End Sub

    Public Sub GetReportOptions(ByVal OptionNo As Integer)
        If Not cboReportName.Text = "NONE" Then
            ' Clearing the checkboxes first means a report whose row is missing cannot keep ticks
            ' left over from the previously shown report.
            Call ChangeState(True, CheckState.Unchecked)
        Else
            Call ChangeState(False, CheckState.Unchecked)
        End If

        Dim cmd As New SqlCommand()
        Dim dr As SqlDataReader = Nothing

        cmd.CommandText = "SELECT SaveAsType, PeriodFormat,ShowEmployerCode,ShowEmployerName,ShowPeriod,ShowColumnHeaders, EmployerCode, HeaderRowStart, HeaderStartColumn, DataStartRow, DataStartColumn, ShowFooter FROM prp_ExportOptions WHERE OptionID=@OptionNo"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@OptionNo", OptionNo)

        Try
            dr = cmd.ExecuteReader

            If dr.HasRows = True Then
                ' OptionID should match one row; if several matched, the last row read would
                ' decide what the controls show.
                While dr.Read
                    cboSaveAsType.Text = dr("SaveAsType").ToString()
                    cboPeriodFormat.Text = dr("PeriodFormat").ToString()

                    ' The column text converts implicitly to CheckState, so "0" gives Unchecked,
                    ' "1" Checked and "2" Indeterminate; text that is not a number raises an
                    ' error, which the Catch shows in a message box.
                    chkShowEmployerCode.CheckState = dr("ShowEmployerCode").ToString()
                    chkShowEmployerName.CheckState = dr("ShowEmployerName").ToString()
                    chkShowPeriod.CheckState = dr("ShowPeriod").ToString()
                    chkShowColumnHeaders.CheckState = dr("ShowColumnHeaders").ToString()
                    chkShowFooter.CheckState = dr("ShowFooter").ToString()

                    txtEmployerCode.Text = dr("EmployerCode").ToString()
                    txtHeaderRowStart.Text = dr("HeaderRowStart").ToString()
                    txtHeaderColStart.Text = dr("HeaderStartColumn").ToString()
                    txtDataRowStart.Text = dr("DataStartRow").ToString()
                    txtDataColStart.Text = dr("DataStartColumn").ToString()

                End While

                ' Saving is allowed only after a row was found, even when ChangeState has just
                ' disabled it for the NONE entry.
                btnSave.Enabled = True

            Else
                ' With no row, both combos go to index -1, so btnSave_Click also rejects a save
                ' until values are chosen again.
                cboSaveAsType.SelectedIndex = -1
                cboPeriodFormat.SelectedIndex = -1
                btnSave.Enabled = False
                txtEmployerCode.Text = ""
            End If

            Conn.Close()
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub UpdateReportOptions(ByVal OptionNo As Integer)
        Dim cmd As New SqlCommand()
        Dim dr As SqlDataReader = Nothing

        cmd.CommandText = "UPDATE prp_ExportOptions SET SaveAsType=@SaveAsType, PeriodFormat=@PeriodFormat, ShowEmployerCode=@ShowEmployerCode,ShowEmployerName=@ShowEmployerName,ShowPeriod=@ShowPeriod,ShowColumnHeaders=@ShowColumnHeaders, EmployerCode=@EmployerCode, HeaderRowStart=@HeaderRowStart, HeaderStartColumn=@HeaderStartColumn, DataStartRow=@DataStartRow, DataStartColumn=@DataStartColumn, ShowFooter=@ShowFooter WHERE OptionID=@OptionNo"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()

        cmd.Parameters.AddWithValue("@OptionNo", OptionNo)
        ' SqlClient matches parameters by name, so their order here does not need to follow the
        ' SET list.
        cmd.Parameters.AddWithValue("@SaveAsType", cboSaveAsType.Text)
        cmd.Parameters.AddWithValue("@PeriodFormat", cboPeriodFormat.Text)
        ' Each CheckState is sent as its numeric enum value, the same 0, 1 or 2 that
        ' GetReportOptions converts back.
        cmd.Parameters.AddWithValue("@ShowEmployerCode", chkShowEmployerCode.CheckState)
        cmd.Parameters.AddWithValue("@ShowEmployerName", chkShowEmployerName.CheckState)
        cmd.Parameters.AddWithValue("@ShowPeriod", chkShowPeriod.CheckState)
        cmd.Parameters.AddWithValue("@ShowColumnHeaders", chkShowColumnHeaders.CheckState)
        cmd.Parameters.AddWithValue("@ShowFooter", chkShowFooter.CheckState)
        cmd.Parameters.AddWithValue("@EmployerCode", txtEmployerCode.Text)
        ' The position boxes go in as text, so an empty box reaches the server as an empty string
        ' for it to convert.
        cmd.Parameters.AddWithValue("@HeaderRowStart", txtHeaderRowStart.Text)
        cmd.Parameters.AddWithValue("@HeaderStartColumn", txtHeaderColStart.Text)
        cmd.Parameters.AddWithValue("@DataStartRow", txtDataRowStart.Text)
        cmd.Parameters.AddWithValue("@DataStartColumn", txtDataColStart.Text)

        Try
            cmd.ExecuteNonQuery()
            Conn.Close()

            MsgBox("Details Updated", MsgBoxStyle.Information, "Export Options")

        Catch ex As System.Exception
            ' The full exception text, stack included, is shown here, unlike the message-only box
            ' in GetReportOptions.
            MsgBox(ex.ToString())
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' And, not AndAlso, so all four tests run. Example: report 3 selected with both combos on
        ' index 0 saves option 3; a combo left at -1 after a missing row shows the warning
        ' instead.
        If cboReportName.SelectedValue > 0 _
            And cboSaveAsType.SelectedIndex >= 0 _
            And cboPeriodFormat.SelectedIndex >= 0 _
            And Not cboReportName.Text = "NONE" Then
            Call UpdateReportOptions(cboReportName.SelectedValue)
        Else
            MsgBox("All Fields are required", MsgBoxStyle.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' All four row and column boxes pass their keystrokes to the same onlynumbers filter.
    ''' </summary>
    Private Sub txtHeaderColStart_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHeaderColStart.KeyPress
        onlynumbers(e)
    End Sub

    Private Sub txtHeaderColStart_TextChanged(sender As Object, e As EventArgs) Handles txtHeaderColStart.TextChanged
    End Sub

    Private Sub txtHeaderRowStart_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHeaderRowStart.KeyPress
        onlynumbers(e)
    End Sub

    Private Sub txtHeaderRowStart_TextChanged(sender As Object, e As EventArgs) Handles txtHeaderRowStart.TextChanged
    End Sub

    Private Sub txtDataRowStart_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataRowStart.KeyPress
        onlynumbers(e)
    End Sub

    Private Sub txtDataRowStart_TextChanged(sender As Object, e As EventArgs) Handles txtDataRowStart.TextChanged
    End Sub

    Private Sub txtDataColStart_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataColStart.KeyPress
        onlynumbers(e)
    End Sub

    Private Sub txtDataColStart_TextChanged(sender As Object, e As EventArgs) Handles txtDataColStart.TextChanged
    End Sub


    ''' <summary>
    ''' IsChecked is an Integer that is assigned straight into each CheckState, so callers pass a
    ''' CheckState value; the boxes take that state even when they are being disabled.
    ''' </summary>
    Public Sub ChangeState(ByVal IsEnabled As Boolean, ByVal IsChecked As Integer)
        btnSave.Enabled = IsEnabled
        cboSaveAsType.Enabled = IsEnabled
        cboPeriodFormat.Enabled = IsEnabled
        txtDataRowStart.Enabled = IsEnabled
        txtDataColStart.Enabled = IsEnabled
        txtEmployerCode.Enabled = IsEnabled
        txtHeaderColStart.Enabled = IsEnabled
        txtHeaderRowStart.Enabled = IsEnabled

        chkShowColumnHeaders.CheckState = IsChecked
        chkShowEmployerCode.CheckState = IsChecked
        chkShowEmployerName.CheckState = IsChecked
        chkShowFooter.CheckState = IsChecked
        chkShowPeriod.CheckState = IsChecked

        chkShowColumnHeaders.Enabled = IsEnabled
        chkShowEmployerCode.Enabled = IsEnabled
        chkShowEmployerName.Enabled = IsEnabled
        chkShowFooter.Enabled = IsEnabled
        chkShowPeriod.Enabled = IsEnabled
    End Sub
End Class
