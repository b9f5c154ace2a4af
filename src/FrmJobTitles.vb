' Manages the job posts of one administrative unit in a grid: it lists each post with its employee
' count, saves rows through a stored procedure, and deletes a post that has no employees. Every
' method reads grid cells by the column names FieldNo, FieldName and TotalEmps. After a save or a
' delete, LoadLists runs again so the grid shows current database values.
Imports System.Data.SqlClient
Public Class frmJobTitles

    ''' <summary>
    ''' Loading, saving and deleting all use this unit, and none of the code shown changes it.
    ''' </summary>
    Private DefaultAdminUnit As Int32 = 1
    Private Sub frmJobTitles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadLists(dgvJobTitles, DefaultAdminUnit)
    End Sub

    Sub LoadLists(ByVal dgv As DataGridView, ByVal AdminUnit As Int32)
        dgv.Rows.Clear()
        Dim cmdselect As New SqlCommand
        Dim drSel As SqlDataReader = Nothing
        Dim row As Int32
        ' The correlated subquery counts employees whose Job_Title matches each post's ID, which
        ' gives the TotalEmps value that the delete guard checks.
        cmdselect.CommandText = _
                    "SELECT JobPostID, JobPostName, (SELECT COUNT(*) FROM prp_employees WHERE Job_Title=JobPostID) as TotalEmps FROM prp_JobPosts" & _
                    " WHERE AdminUnit=@AdminUnit"

        cmdselect.CommandType = CommandType.Text
        cmdselect.Connection = Conn()
        cmdselect.Parameters.AddWithValue("@AdminUnit", AdminUnit)
        drSel = cmdselect.ExecuteReader()
        If drSel.HasRows Then
            While drSel.Read
                row = dgv.Rows.Add
                dgv.Rows(row).Cells("FieldNo").Value = drSel("JobPostID").ToString
                dgv.Rows(row).Cells("FieldName").Value = drSel("JobPostName").ToString
                dgv.Rows(row).Cells("TotalEmps").Value = drSel("TotalEmps").ToString

            End While

        Else
            dgv.Rows.Clear()
        End If
        drSel.Close()
        cmdselect.Connection.Close()
    End Sub

    Private Sub btncancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()

    End Sub
    Public Sub UpdateList(ByVal row As DataGridViewRow, ByVal AdminUnit As Int32)
        Dim cmd As SqlCommand
        Dim dr As SqlDataReader = Nothing
        Dim MsgError As String
        Dim StoredProcName As String = "UpdateJobTitles"
        Dim MsgSuccess As String = ""
        cmd = New SqlCommand(StoredProcName, Conn())
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@FieldNo", row.Cells("FieldNo").Value)
        cmd.Parameters.AddWithValue("@FieldName", row.Cells("FieldName").Value)
        cmd.Parameters.AddWithValue("@AdminUnit", AdminUnit)
        'Run Stored Procedure
        Try
            dr = cmd.ExecuteReader()
            While dr.Read()
                ' Only the first column of the last row the procedure returns is kept, and it
                ' becomes the success message.
                MsgSuccess = dr(0).ToString
            End While
            ' With the grid's new-row placeholder at the end, RowCount - 2 is the last data row.
            ' For example, with three rows plus the placeholder, RowCount is 4, so only the row at
            ' index 2 shows the message and saving many rows gives one popup.
            If row.Index = dgvJobTitles.RowCount - 2 Then
                MsgBox(MsgSuccess, MsgBoxStyle.Information, "Job Title Details")
            End If
        Catch ex As Exception
            ' Each failing row reports its own error, and the caller's loop goes on to the next
            ' row.
            MsgBox("Error: " & ex.Message & vbNewLine, vbOKOnly)
        End Try
        cmd.Connection.Close()

    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        If dgvJobTitles.RowCount > 0 Then
            For Each row As DataGridViewRow In dgvJobTitles.Rows
                'Update
                If String.IsNullOrEmpty(row.Cells("FieldNo").Value) Then
                    ' A row without an ID gets 0 in cell 0, so the procedure receives 0 as
                    ' @FieldNo when column 0 is FieldNo.
                    row.Cells(0).Value = 0
                End If
                ' Rows with no name, such as the empty placeholder row, are not saved.
                If Not String.IsNullOrEmpty(row.Cells("FieldName").Value) Then
                    UpdateList(row, DefaultAdminUnit)
                End If
                'End Update
            Next
            LoadLists(dgvJobTitles, DefaultAdminUnit)
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If dgvJobTitles.Rows.Count > 0 Then
            Dim RowID As Int32 = dgvJobTitles.Rows(dgvJobTitles.CurrentRow.Index).Cells("FieldNo").Value
            Dim Value As String = dgvJobTitles.Rows(dgvJobTitles.CurrentRow.Index).Cells("FieldName").Value
            Dim TotalEmps As String = dgvJobTitles.Rows(dgvJobTitles.CurrentRow.Index).Cells("TotalEmps").Value
            ' The TotalEmps text is converted to a number, and a post with at least one employee
            ' is never deleted.
            If CType(TotalEmps, Double) > 0 Then
                MsgBox("The Job Post Has Employees.", MsgBoxStyle.Critical, "Delete Error")
                Exit Sub
            End If
            ' Rows with an ID of 0 or less have not been saved yet, so nothing is deleted for
            ' them.
            If RowID > 0 Then
                DELETESELECTED("prp_JobPosts", "JobPostID", RowID)
                LoadLists(dgvJobTitles, DefaultAdminUnit)
            End If
        End If
    End Sub

End Class
