''' <summary>
''' Lists company allowances from prp_CompanyAllowances in a grid and saves edits through the
''' UpdateAllowances stored procedure. LoadAllowances clears and refills the grid on load and again
''' after each save. OK sends every named row to UpdateAllowances, then reloads so the grid shows
''' what the database now holds.
''' </summary>
Public Class frmAllowances


    Private Sub frmAllowances_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadAllowances(Me.dgvAllowances)
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        If (Me.dgvAllowances.RowCount > 0) Then
            For Each _row As DataGridViewRow In Me.dgvAllowances.Rows
                If String.IsNullOrEmpty(_row.Cells("AllowanceNo").Value) Then
                    ' A blank allowance number becomes 0 in the first cell before saving, so the
                    ' procedure gets 0 rather than an empty value.
                    _row.Cells(0).Value = 0
                End If
                ' Rows without a name are skipped, which includes the grid's trailing blank new
                ' row.
                If Not String.IsNullOrEmpty(_row.Cells("AllowanceName").Value) Then
                    UpdateAllowances(_row)
                End If
            Next
            LoadAllowances(Me.dgvAllowances)

        End If
    End Sub

    Public Sub LoadAllowances(ByRef dgv As DataGridView)
        dgv.Rows.Clear()
        Dim cmd As New SqlClient.SqlCommand()
        Dim dr As SqlClient.SqlDataReader = Nothing
        cmd.CommandText = "SELECT CompanyAllowancesID, CompanyAllowanceName, IsPreTax, IsPension, IsActive FROM prp_CompanyAllowances"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        Try
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                While dr.Read
                    Dim i As Integer = dgv.Rows.Add()
                    dgv.Rows(i).Cells("AllowanceNo").Value = dr.Item("CompanyAllowancesID").ToString()
                    dgv.Rows(i).Cells("AllowanceName").Value = dr.Item("CompanyAllowanceName").ToString()
                    ' The flags are converted from their text form, so "True" or "False" becomes a
                    ' checkbox value.
                    dgv.Rows(i).Cells("IsPreTax").Value = CBool(dr.Item("IsPreTax").ToString())
                    dgv.Rows(i).Cells("IsPension").Value = CBool(dr.Item("IsPension").ToString())
                    dgv.Rows(i).Cells("IsActive").Value = CBool(dr.Item("IsActive").ToString())
                End While
                Conn().Close()
            Else
                dgv.Rows.Clear()
            End If
        Finally
            ' Runs even if reading throws, so the reader and the command's connection are always
            ' released.
            If dr IsNot Nothing Then dr.Close()
            cmd.Connection.Close()
        End Try
    End Sub

    Public Sub UpdateAllowances(ByVal row As DataGridViewRow)
        Dim sqlcmd As New SqlClient.SqlCommand("UpdateAllowances", Conn())
        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim msg As String = ""
        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.Parameters.AddWithValue("@AllowanceNo", row.Cells("AllowanceNo").Value)
        sqlcmd.Parameters.AddWithValue("@AllowanceName", row.Cells("AllowanceName").Value)
        ' In VB, CInt turns True into -1 and False into 0.
        sqlcmd.Parameters.AddWithValue("@IsPreTax", CInt(row.Cells("IsPreTax").Value))
        sqlcmd.Parameters.AddWithValue("@IsPension", CInt(row.Cells("IsPension").Value))
        sqlcmd.Parameters.AddWithValue("@IsActive", CInt(row.Cells("IsActive").Value))
        Try
            dr = sqlcmd.ExecuteReader()
            ' Only the first column of the last returned row is kept as the message.
            While dr.Read()
                msg = dr.Item(0).ToString()
            End While
            ' With the grid's extra new row, RowCount - 2 is the last data row. For example, 5
            ' rows gives index 3, so the message shows once per save.
            If row.Index = dgvAllowances.RowCount - 2 Then
                MsgBox(msg, MsgBoxStyle.Information, Me.Text & " Details")
            End If
        Catch ex As Exception
            ' The error is shown for this row only, and the OK loop goes on to the next row.
            MsgBox("Error: " & ex.Message & vbCrLf)
        End Try

        sqlcmd.Connection.Close()
    End Sub
End Class
