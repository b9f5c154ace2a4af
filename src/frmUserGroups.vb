' Shows user groups in a grid, loaded from prp_UserGroups together with a per-group count of
' System_users rows. Edits in the grid are saved row by row: a row whose No is 0 is inserted and
' any other row is updated by its ID. A group cannot be deleted while users are assigned to it.
' Every delete or save ends by reloading the grid, so it always reflects the database afterwards.
Imports System.Data.SqlClient

Public Class frmUserGroups

    Private Sub frmUserGroups_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListUserGroups()
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Works on the current row only and reads its ID and user count from the cells that
    ''' ListUserGroups filled.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        'Verify if there is data before deletion
        If dgvUserGroups.Rows.Count > 0 Then
            'Take the deleteid from 1st column of selected datagrid row
            Dim deleteID As Integer = dgvUserGroups.Rows(dgvUserGroups.CurrentRow.Index).Cells("No").Value
            Dim userCount As Integer = dgvUserGroups.Rows(dgvUserGroups.CurrentRow.Index).Cells("TotalUsers").Value

            ' A group that still has users is refused before any confirmation or database call.
            If userCount > 0 Then
                MsgBox("You cannot a Usergroup which has user assigned to it.", MsgBoxStyle.Critical, "Delete Error")
            Else
                If MsgBox("Are you sure you want to Delete the Selected Usergroup Details?", _
                MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Delete Usergroup Details") _
                = MsgBoxResult.Yes Then

                    Dim deleteQry As String = ""
                    Dim dltcmd As New SqlCommand

                    Try
                        deleteQry = "DELETE FROM prp_UserGroups WHERE UserGroupID=@Groupid"

                        dltcmd.Parameters.Add("@Groupid", SqlDbType.Int).Value = deleteID

                        dltcmd.Connection = Conn()
                        dltcmd.CommandText = deleteQry
                        If dltcmd.ExecuteNonQuery() > 0 Then
                            MsgBox("Usergroup Details Deleted", MsgBoxStyle.Information, "Usergroup Details")
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                End If
            End If
        End If
        ' Runs on every path, including a declined confirmation or a failed delete, so the grid is
        ' rebuilt each time.
        ListUserGroups()
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click

        ' Rows without a GroupName are skipped, so blank rows are never written.
        If dgvUserGroups.RowCount > 0 Then
            For Each row As DataGridViewRow In dgvUserGroups.Rows
                ' A row with no ID gets 0 in its first column, which UpdateUsergroup treats as a
                ' new group to insert.
                If String.IsNullOrEmpty(row.Cells("No").Value) Then
                    row.Cells(0).Value = 0
                End If

                If Not (String.IsNullOrEmpty(row.Cells("GroupName").Value)) Then
                    UpdateUsergroup(row)
                End If
            Next
            ' Reloading replaces the 0 IDs of new rows with the IDs stored in the table.
            ListUserGroups()
        End If
    End Sub

    ''' <summary>
    ''' Clears the grid and refills it. Every value is stored as text, and an error leaves whatever
    ''' rows were added before it.
    ''' </summary>
    Sub ListUserGroups()
        dgvUserGroups.Rows.Clear()
        Try
            Dim cmd As SqlCommand
            cmd = New SqlCommand

            Dim drusers As SqlDataReader
            Dim rowcount As Integer

            cmd.Connection = Conn()
            cmd.CommandText = "SELECT UserGroupID, GroupName, (SELECT COUNT(*) FROM System_users where System_users.UserGroupID=prp_UserGroups.UserGroupID) as TotalUsers FROM prp_UserGroups"

            drusers = cmd.ExecuteReader

            Do While drusers.Read
                ' Rows.Add returns the index of the new row, which is used to fill its cells.
                rowcount = dgvUserGroups.Rows.Add
                dgvUserGroups.Rows(rowcount).Cells("No").Value = drusers.Item(0).ToString()
                dgvUserGroups.Rows(rowcount).Cells("GroupName").Value = drusers.Item(1).ToString()
                dgvUserGroups.Rows(rowcount).Cells("TotalUsers").Value = drusers.Item(2).ToString()

            Loop
            Conn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The name is saved in proper case, so "sales team" is stored as "Sales Team".
    ''' </summary>
    Sub UpdateUsergroup(ByVal row As DataGridViewRow)

        Dim updatequery As String
        updatequery = ""

        Dim cmd As New SqlCommand

        cmd.Parameters.Add("@GroupName", SqlDbType.VarChar, 500).Value = StrConv(row.Cells("GroupName").Value, VbStrConv.ProperCase)

        If row.Cells("No").Value = 0 Then
            updatequery = "INSERT INTO prp_UserGroups (GroupName) VALUES(@GroupName)"
        Else
            updatequery = "UPDATE prp_UserGroups SET GroupName=@GroupName WHERE UserGroupID=@Groupid"
            cmd.Parameters.Add("@Groupid", SqlDbType.Int).Value = row.Cells("No").Value
        End If
        Try
            cmd.Connection = Conn()
            cmd.CommandText = updatequery
            cmd.ExecuteNonQuery()

            ' Only the second-to-last grid row shows the message: with RowCount 4, only the row at
            ' index 2 does.
            If (row.Index = (dgvUserGroups.RowCount - 2)) Then
                MsgBox("Usergroup Details Updated", MsgBoxStyle.Information, "Usergroup Details")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
