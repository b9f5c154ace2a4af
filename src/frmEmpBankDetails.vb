Imports System.Data.SqlClient
''' <summary>
''' Edits the bank, branch and account number of employee EditEmpNo. The employee form shows
''' them read-only and sends no bank or branch of its own, so this dialog is where they are changed.
''' </summary>
Public Class frmEmpBankDetails

    ''' <summary>
    ''' Load reads and Save writes the prp_employees row whose Id equals this value, so the caller
    ''' must set it before the form is shown.
    ''' </summary>
    Public EditEmpNo As Integer = 0

    Private Sub frmEmpBankDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim BankID As Integer = 0
        Dim BranchID As Integer = 0
        ListBanksNew(cboBank)
        ' With no bank chosen, SelectedValue is Nothing, so cboBank_SelectedIndexChanged lists no
        ' branches. An employee without a BankID therefore shows blank boxes.
        cboBank.SelectedIndex = -1

        Dim cmd As New SqlCommand("SELECT BankID, BranchID, AccountNo FROM prp_employees WHERE Id=@EmpID", Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@EmpID", EditEmpNo)
        ' If no row matches EditEmpNo, BankID stays 0 and the account box stays empty. The bank
        ' and branch are then not preselected.
        Dim dr As SqlDataReader = cmd.ExecuteReader()
        While dr.Read()
            BankID = CInt(dr("BankID").ToString)
            BranchID = CInt(dr("BranchID").ToString)
            txtAccountNo.Text = dr("AccountNo").ToString
        End While
        ' The shared connection is closed once the row is read, so the branch listing below can
        ' open it again.
        cmd.Connection.Close()

        ' Selecting the bank lists its branches (cboBank_SelectedIndexChanged).
        If BankID > 0 Then
            cboBank.SelectedValue = BankID
            ' The branch is set only after the bank, because the bank change is what fills
            ' cboBranch. The branch must already be in that list to be selected.
            cboBranch.SelectedValue = BranchID
        End If
    End Sub

    Private Sub cboBank_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBank.SelectedIndexChanged
        ' While IsLoading is True no branches are listed.
        If IsLoading = False And cboBank.SelectedValue IsNot Nothing Then
            Dim BankNo As Integer = CInt(cboBank.SelectedValue)
            ListBankBranches(BankNo, cboBranch)
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The account number is not checked, so an empty box saves an empty value.
        If cboBank.SelectedValue Is Nothing Or cboBranch.SelectedValue Is Nothing Then
            MsgBox("Select the Bank and the Branch", MsgBoxStyle.Exclamation, "Bank Details")
            Exit Sub
        End If
        Dim cmd As New SqlCommand("UPDATE prp_employees SET BankID=@BankID, BranchID=@BranchID, AccountNo=@AccountNo WHERE Id=@EmpID", Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@BankID", CInt(cboBank.SelectedValue))
        cmd.Parameters.AddWithValue("@BranchID", CInt(cboBranch.SelectedValue))
        cmd.Parameters.AddWithValue("@AccountNo", txtAccountNo.Text)
        cmd.Parameters.AddWithValue("@EmpID", EditEmpNo)
        ' If the update fails, the message shows, the dialog stays open and the employee form
        ' keeps its old values.
        Try
            cmd.ExecuteNonQuery()
            ' The employee form's read-only bank boxes show the new choice.
            frmEmployeeDetails.txtBankName.Text = cboBank.Text
            frmEmployeeDetails.txtBranchName.Text = cboBranch.Text
            frmEmployeeDetails.txtAccountNo.Text = txtAccountNo.Text
            MsgBox("Bank Details Updated", MsgBoxStyle.Information, "Bank Details")
            Me.Close()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try
        ' The connection is closed whether or not the update succeeded.
        cmd.Connection.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel writes nothing, so the employee form keeps the values it showed.
        Me.Close()
    End Sub
End Class
