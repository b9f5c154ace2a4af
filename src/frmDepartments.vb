' Lists departments from prp_Departments in an editable grid and writes edited rows back through
' the UpdateDepartments stored procedure. On load and after each save with rows present, the grid
' is cleared and refilled from the table. Each database step closes its connection when it
' finishes.
Imports System.Data.SqlClient

Public Class frmDepartments

    Private Sub frmDepartments_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadDepartments()
    End Sub

    Sub LoadDepartments()
        ' Clearing first keeps a refill after saving from duplicating rows already in the grid.
        dgvDeparts.Rows.Clear()
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing

        cmd.CommandText = "SELECT Dept_id, DeptName FROM prp_Departments"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            Do While dr.Read
                Dim n As Integer = dgvDeparts.Rows.Add()
                dgvDeparts.Rows(n).Cells("DeptNo").Value = dr(0).ToString
                dgvDeparts.Rows(n).Cells("DeptName").Value = dr(1).ToString
            Loop
        Else
            dgvDeparts.Rows.Clear()
        End If
        dr.Close()
        cmd.Connection.Close()
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        If dgvDeparts.RowCount > 0 Then
            For Each row As DataGridViewRow In dgvDeparts.Rows
                ' An empty department number is replaced with 0 so the procedure gets a value
                ' instead of nothing.
                If String.IsNullOrEmpty(row.Cells("DeptNo").Value) Then
                    row.Cells(0).Value = 0
                End If
                ' Rows without a name, including blank ones, are never sent to the procedure.
                If Not String.IsNullOrEmpty(row.Cells("DeptName").Value) Then
                    Call UpdateDepartments(row)
                End If
            Next row

            LoadDepartments()
        End If

    End Sub
    Public Sub UpdateDepartments(ByVal row As DataGridViewRow)
        Dim strUpdateRec As String = "UpdateDepartments"
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim msg As String = ""
        cmd = New SqlClient.SqlCommand(strUpdateRec, Conn)
        cmd.CommandType = System.Data.CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@DeptNo", row.Cells("DeptNo").Value)
        cmd.Parameters.AddWithValue("@DeptName", row.Cells("DeptName").Value)


        Try
            dr = cmd.ExecuteReader
            Do While dr.Read
                ' Only the first column of the last result row is kept as the message.
                msg = dr(0).ToString

            Loop
            ' The message is shown once per save, for the row whose index is RowCount - 2; with 4
            ' grid rows, that is index 2.
            If row.Index = dgvDeparts.RowCount - 2 Then
                MsgBox(msg, MsgBoxStyle.Information, "Department Details")
            End If
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & vbCrLf, , )
        End Try
        cmd.Connection.Close()
    End Sub

 
    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub


End Class
