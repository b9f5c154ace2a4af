' Loads the currency list from the ListCurrencies stored procedure into the grid when the form
' opens. On OK, each grid row that has a Code is sent to the UpdateCurrencies procedure, one call
' per row. Any text the procedure returns is collected in strMessages, which btnok_Click clears
' before the loop. After the last real row is saved, the collected text is shown and the grid is
' reloaded from the database.
Imports System.Data.SqlClient
Public Class frmCurrencySettings
    Private strMessages As String = ""

    Private Sub frmCurrencySettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CurrencySettings()
    End Sub

    Sub CurrencySettings()
        ' Clearing first stops the reload after saving from adding the same rows twice.
        dgvCurrency.Rows.Clear()
        Dim comd As New SqlClient.SqlCommand
        Dim dr As SqlDataReader = Nothing
        With comd
            .CommandText = "ListCurrencies"
            .CommandType = CommandType.StoredProcedure
            .Connection = Conn()
            dr = .ExecuteReader
            If dr.HasRows Then
                While dr.Read
                    Dim rownum As Integer = dgvCurrency.Rows.Add()
                    ' Reader columns are read by position, so ListCurrencies must return ID, name,
                    ' code and rate in that order.
                    dgvCurrency.Rows(rownum).Cells("ID").Value = dr(0).ToString
                    dgvCurrency.Rows(rownum).Cells("CurrencyName").Value = dr(1).ToString
                    dgvCurrency.Rows(rownum).Cells("Code").Value = dr(2).ToString
                    ' Rate is shown as stored, and that text is what gets saved back.
                    dgvCurrency.Rows(rownum).Cells("Rate").Value = dr(3).ToString
                End While
            Else

            End If
            dr.Close()
            .Connection.Close()
        End With
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click

        strMessages = ""
        If dgvCurrency.RowCount > 0 Then
            For Each row As DataGridViewRow In dgvCurrency.Rows
                ' A blank first-column value becomes 0, so rows typed in by the user are sent with
                ' @RecNo 0.
                If String.IsNullOrEmpty(row.Cells(0).Value) Then
                    row.Cells(0).Value = 0
                End If
                ' Rows with no Code, including the grid's empty new-entry row, are never sent.
                If Not String.IsNullOrEmpty(row.Cells("Code").Value) Then
                    UpdateCurrencies(row)
                End If
            Next
        End If
    End Sub

    Sub UpdateCurrencies(ByVal row As DataGridViewRow)
        Dim sqlCommand As String = "UpdateCurrencies"
        Dim comd As New SqlClient.SqlCommand(sqlCommand, Conn)
        Dim Rdr As SqlDataReader = Nothing
        Dim strError As String = ""
        With comd
            .CommandType = System.Data.CommandType.StoredProcedure
            .Parameters.AddWithValue("@RecNo", row.Cells("ID").Value)
            .Parameters.AddWithValue("@Name", row.Cells("CurrencyName").Value)
            .Parameters.AddWithValue("@Code", row.Cells("Code").Value)
            .Parameters.AddWithValue("@Rate", row.Cells("Rate").Value)
            Try
                Rdr = .ExecuteReader()
                ' Only the first column of the last row returned is kept, so one message at most
                ' is added per saved row.
                While Rdr.Read
                    strError = Rdr(0).ToString
                End While
                If strError <> "" Then
                    strMessages &= strError & vbNewLine
                End If
                ' The grid keeps an empty new-entry row at the end, so RowCount - 2 is the last
                ' real row; the collected messages and reload happen once, after it is saved. If that row has
                ' no Code it is not saved, and neither happens.
                If row.Index = dgvCurrency.RowCount - 2 Then
                    MsgBox(strMessages, MsgBoxStyle.Information, "Currency Details")
                    CurrencySettings()
                End If
            Catch ex As Exception
                ' A failure is reported for that row only, and the loop in btnok_Click goes on to
                ' the next row. If the last row fails, the message box and reload above are
                ' skipped.
                MsgBox("Error: " & ex.Message & vbNewLine)
            End Try
            .Connection.Close()
        End With
    End Sub
    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub
End Class
