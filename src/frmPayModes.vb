Imports System.Data.SqlClient
''' <summary>
''' Lists the active payment modes; Ok saves names edited in the grid and adds the rows typed in.
''' </summary>
Public Class frmPayModes

    Private Sub frmPayModes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadLists(dgvPayModes)
    End Sub

    Sub LoadLists(ByVal dgv As DataGridView)
        ' Clearing first keeps a reload from duplicating rows.
        dgv.Rows.Clear()
        Dim cmdselect As New SqlCommand
        Dim drSel As SqlDataReader = Nothing
        Dim row As Int32
        cmdselect.CommandText = "SELECT Pmode_id, ModeName FROM prp_PayModes WHERE IsActive=1"
        cmdselect.CommandType = CommandType.Text
        cmdselect.Connection = Conn()
        drSel = cmdselect.ExecuteReader()
        While drSel.Read
            row = dgv.Rows.Add
            dgv.Rows(row).Cells("FieldNo").Value = drSel("Pmode_id").ToString
            dgv.Rows(row).Cells("FieldName").Value = drSel("ModeName").ToString
        End While
        cmdselect.Connection.Close()
    End Sub

    Public Sub UpdateList(ByVal row As DataGridViewRow)
        Dim cmd As New SqlCommand
        cmd.Parameters.AddWithValue("@ModeName", row.Cells("FieldName").Value)
        ' 0 means the mode is not stored yet, so insert; any other ID renames that mode.
        If row.Cells("FieldNo").Value = 0 Then
            cmd.CommandText = "INSERT INTO prp_PayModes (ModeName, IsActive) VALUES (@ModeName, 1)"
        Else
            cmd.CommandText = "UPDATE prp_PayModes SET ModeName=@ModeName WHERE Pmode_id=@Pmode_id"
            cmd.Parameters.AddWithValue("@Pmode_id", CInt(row.Cells("FieldNo").Value))
        End If
        Try
            cmd.Connection = Conn()
            cmd.ExecuteNonQuery()
            ' The grid's last row is the blank new-row placeholder, so RowCount - 2 is the last
            ' real row and the message shows once per save.
            If row.Index = dgvPayModes.RowCount - 2 Then
                MsgBox("Payment Modes Saved", MsgBoxStyle.Information, "Payment Modes")
            End If
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & vbNewLine, vbOKOnly)
        End Try
        cmd.Connection.Close()
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        For Each row As DataGridViewRow In dgvPayModes.Rows
            If row.IsNewRow Then Continue For
            If String.IsNullOrEmpty(row.Cells("FieldNo").Value) Then
                row.Cells("FieldNo").Value = 0
            End If
            ' Rows without a name are skipped.
            If Not String.IsNullOrEmpty(row.Cells("FieldName").Value) Then
                UpdateList(row)
            End If
        Next
        ' Reloading picks up the ids of new modes, so a second Ok does not insert them again.
        LoadLists(dgvPayModes)
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub
End Class
