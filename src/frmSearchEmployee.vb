' Lists active employees (Status '1') in a grid, filtered by a search box, and passes the chosen
' employee to whichever form opened it, as named by the shared FormName value. Load, Refresh and
' each change to the search text all rerun LoadEmployeesList, which rebuilds the grid from a fresh
' reader. Choosing a row by button, double-click or Enter sets CurrentEmployeeID, calls the method
' of the form named by FormName, then closes this form. CurrentEmployeeID is reset to 0 on load
' and at each selection, so the form can close with it still 0.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Text.RegularExpressions

Public Class frmSearchEmployee
    Private Sub frmSearchEmployee_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts at 0 so that closing without a selection leaves 0 in the shared
        ' CurrentEmployeeID.
        CurrentEmployeeID = 0
        LoadEmployeesList(txtSearchEmp, dgvSearchEmp)
    End Sub
    ''' <summary>
    ''' Fills dgvSearchEmp with every active employee, with the name built in SQL in the order
    ''' Middle First Last; grid columns 0, 1 and 2 receive Id, EmployeeNo and Names.
    ''' </summary>
    Public Sub LoadEmployees()
        Dim Cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing

        dgvSearchEmp.Rows.Clear()

        Cmd.CommandText = "SELECT Id, EmployeeNo, dbo.ProperCase(MiddleName+' '+FirstName+' '+LastName) as Names " & _
                        " FROM [prp_employees] WHERE Status = '1'"

        Cmd.CommandType = CommandType.Text
        Cmd.Connection = Conn()
        dr = Cmd.ExecuteReader

        If dr.HasRows Then
            Dim myIndex As Integer
            Do While dr.Read
                myIndex = dgvSearchEmp.Rows.Add
                dgvSearchEmp.Rows(myIndex).Cells(0).Value = dr.Item(0).ToString()
                dgvSearchEmp.Rows(myIndex).Cells(1).Value = dr.Item(1).ToString()
                dgvSearchEmp.Rows(myIndex).Cells(2).Value = dr("Names").ToString()
            Loop
        Else
            dgvSearchEmp.Rows.Clear()
        End If
        ' The reader is closed before its connection is closed.
        dr.Close()
        Cmd.Connection.Close()
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        CurrentEmployeeID = 0
        Dim EmpName As String = ""
        Dim iEmpID As Integer = 0

        ' CurrentRow is Nothing after LoadEmployeesList clears CurrentCell, so the user must pick
        ' a row first; otherwise nothing happens and the form stays open.
        If dgvSearchEmp.Rows.Count > 0 AndAlso dgvSearchEmp.CurrentRow IsNot Nothing Then
            ' Cell 0 holds the Id as a string, which is converted implicitly when assigned.
            CurrentEmployeeID = dgvSearchEmp.Rows(dgvSearchEmp.CurrentRow.Index).Cells(0).Value
            ' Cell 1 is the EmployeeNo column, so the search combos on MDIPayRoll and
            ' frmPayrollReports receive the employee number.
            EmpName = dgvSearchEmp.Rows(dgvSearchEmp.CurrentRow.Index).Cells(1).Value
            iEmpID = CurrentEmployeeID

            ' A FormName that matches no case calls nothing, but the form still closes.
            Select Case FormName
                Case "frmEmployeeDetails"
                    frmEmployeeDetails.EditEmpNo = CurrentEmployeeID
                    frmEmployeeDetails.GetEmployeeDetails(CurrentEmployeeID)
                Case "frmProcessPayroll"
                    frmProcessPayroll.GetEmpPayDetails(CurrentEmployeeID)
                Case "MDIPayRoll"
                    MDIPayRoll.cboSearchValue.Text = EmpName
                Case "frmPayrollReports"
                    frmPayrollReports.cboSearchValue.Text = EmpName
                Case "frmLoanDetails"
                    frmLoanDetails.GetEmployeeDetails(CurrentEmployeeID)
                Case "frmDefinedDeductions"
                    ' Pairs the deduction currently selected on that form with the chosen
                    ' employee.
                    frmDefinedDeductions.AddEmployeeDefinedDeduction(frmDefinedDeductions.cboDefinedDeductions.SelectedValue, iEmpID)
                Case "frmDefinedAllowances"
                    frmDefinedAllowances.AddEmployeeDefinedAllowance(frmDefinedAllowances.cboDefinedAllowances.SelectedValue, iEmpID)
                Case "frmPayVariables"
                    frmPayVariables.AddEmployeePayVariable(iEmpID)
                    ' Calls that form's month handler directly, passing on this click's sender and
                    ' e.
                    frmPayVariables.cboMonth_SelectedIndexChanged(sender, e)
                Case "frmAbsenteeism"
                    frmAbsenteeism.AddEmployeeAbsenteeism(iEmpID)

            End Select
            Me.Close()
        End If
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        LoadEmployeesList(txtSearchEmp, dgvSearchEmp)
    End Sub

    Private Sub dgvSearchEmp_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvSearchEmp.CellContentClick

    End Sub

    Private Sub dgvSearchEmp_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvSearchEmp.CellDoubleClick
        ' Double-click and the Enter key below both run the same selection path as the Select
        ' button.
        btnSelect_Click(sender, e)
    End Sub

    Private Sub dgvSearchEmp_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvSearchEmp.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                btnSelect_Click(sender, e)
        End Select
    End Sub

    Private Sub txtSearchEmp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearchEmp.TextChanged
        ' Runs the query again on every keystroke.
        LoadEmployeesList(txtSearchEmp, dgvSearchEmp)
    End Sub

    ''' <summary>
    ''' Clears dgv and refills it from prp_employees, filtering on SearchItem's text once it is
    ''' longer than two characters.
    ''' </summary>
    Public Sub LoadEmployeesList(ByVal SearchItem As TextBox, ByRef dgv As DataGridView)
        Dim XCmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing

        dgv.Rows.Clear()
        cmd.Parameters.Clear()

        Dim Sql As String = "SELECT Id, EmployeeNo, dbo.ProperCase(MiddleName+' '+FirstName+' '+LastName) as Names " & _
             " FROM [prp_employees] WHERE Status = '1'"

        ' The filter applies only above two characters: "Jo" lists all active employees, while
        ' "Joh" adds the LIKE condition.
        If Not String.IsNullOrEmpty(SearchItem.Text) And Len(SearchItem.Text) > 2 Then
            Sql = "SELECT Id, EmployeeNo, (dbo.ProperCase(FirstName)) as FirstName, (dbo.ProperCase(MiddleName)) as MiddleName, (dbo.ProperCase(LastName)) as LastName" & _
                    " FROM [prp_employees] WHERE Status = '1' AND ((dbo.ProperCase(MiddleName+' '+FirstName+' '+LastName) LIKE @SearchText) or (EmployeeNo LIKE @SearchText))"
        Else
            Sql = "SELECT Id, EmployeeNo, (dbo.ProperCase(FirstName)) as FirstName, (dbo.ProperCase(MiddleName)) as MiddleName, (dbo.ProperCase(LastName)) as LastName" & _
                " FROM [prp_employees] WHERE Status = '1'"
        End If

        XCmd.CommandText = Sql
        XCmd.CommandType = CommandType.Text
        XCmd.Connection = Conn()
        ' Wrapping the text in % signs turns "Joh" into "%Joh%", which matches anywhere in the
        ' proper-cased Middle First Last name or in EmployeeNo.
        If Not String.IsNullOrEmpty(SearchItem.Text) Then XCmd.Parameters.AddWithValue("@SearchText", "%" & SearchItem.Text & "%")
        dr = XCmd.ExecuteReader

        If dr.HasRows Then
            Dim myIndex As Integer
            Dim _FirstName As String
            Dim _MiddleName As String
            Dim _LastName As String
            Do While dr.Read
                myIndex = dgv.Rows.Add
                dgv.Rows(myIndex).Cells(0).Value = dr.Item(0).ToString()
                dgv.Rows(myIndex).Cells(1).Value = dr.Item(1).ToString()
                ' Collapses runs of two or more spaces to one, so "Mary  Ann" becomes "Mary Ann".
                ' Cell 2 shows First Middle Last, not the Middle First Last order used by
                ' LoadEmployees.
                _FirstName = Regex.Replace(dr("FirstName").ToString, " {2,}", " ")
                _MiddleName = Regex.Replace(dr("MiddleName").ToString, " {2,}", " ")
                _LastName = Regex.Replace(dr("LastName").ToString, " {2,}", " ")
                dgv.Rows(myIndex).Cells(2).Value = _FirstName & " " & _MiddleName & " " & _LastName
            Loop
        Else
            dgv.Rows.Clear()
        End If
        dr.Close()
        XCmd.Connection.Close()
        ' Leaves no row preselected after each reload.
        dgv.CurrentCell = Nothing
    End Sub


End Class
