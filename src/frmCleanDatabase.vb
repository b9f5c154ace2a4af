''' <summary>
''' Lists the active entries of prp_CleanTables in a grid, with each row's checkbox set from its
''' CleanTable value. After a Yes confirmation, each checked table name is passed to CleanDatabase.
''' Load and Refresh fill the grid through LoadTables. The clean button counts the checked rows with
''' TotalRecords, and EmptyTables uses that count as the progress bar maximum and as its success
''' check.
''' </summary>
Public Class frmCleanDatabase


    Private Sub frmCleanDatabase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Clean Database Tables [" & CurrentDatabase & "]"
        LoadTables()
    End Sub

    Public Sub LoadTables()
        dgvCleanTables.Rows.Clear()
        Dim cmd As New SqlClient.SqlCommand
        Dim rd As SqlClient.SqlDataReader = Nothing

        ' The loop reads columns by position, so TableName goes to cell 0, the description to cell
        ' 1 and CleanTable to checkbox cell 2.
        cmd.CommandText = "SELECT TableName, TableDescrition, CleanTable FROM prp_CleanTables where IsActive=1 order by TableDescrition ASC"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        Try
        rd = cmd.ExecuteReader()
        If rd.HasRows Then
            While rd.Read()
                Dim nrow As Integer = dgvCleanTables.Rows.Add()
                ' Only a CleanTable value of exactly 1 ticks the box; any other number leaves it
                ' clear.
                Dim value As Integer = CInt(rd(2).ToString)
                dgvCleanTables.Rows(nrow).Cells(0).Value = rd(0).ToString
                dgvCleanTables.Rows(nrow).Cells(1).Value = rd(1).ToString
                If value = 1 Then
                    dgvCleanTables.Rows(nrow).Cells(2).Value = True
                Else
                    dgvCleanTables.Rows(nrow).Cells(2).Value = False
                End If
            End While
            Conn.Close()
        Else
            dgvCleanTables.Rows.Clear()
        End If
        Finally
            If rd IsNot Nothing Then rd.Close()
            cmd.Connection.Close()
        End Try
    End Sub

    Private Sub btnCleanDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCleanDatabase.Click
        ' TotalRecords runs first, so the count matches the checkboxes at the moment of the click.
        EmptyTables(TotalRecords)
    End Sub

    Public Function TotalRecords() As Integer
        Dim totalRec As Integer = 0
        If dgvCleanTables.RowCount > 0 Then
            For Each nrow As DataGridViewRow In dgvCleanTables.Rows
                If nrow.Cells(2).Value = True Then
                    totalRec += 1
                End If
            Next
            Return totalRec
        End If
        ' For an Integer, Nothing becomes 0, so an empty grid gives a count of zero.
        Return Nothing
    End Function
    Public Sub EmptyTables(ByVal i As Integer)
        ' A zero count returns without prompting.
        If i > 0 Then
            If MsgBox("Are You Sure You want to clean the Database?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                ProgressBar1.Value = 0
                ProgressBar1.Minimum = 0
                ProgressBar1.Maximum = i
                For Each row As DataGridViewRow In dgvCleanTables.Rows
                    If row.Cells(2).Value = True Then
                        CleanDatabase(CStr(row.Cells(0).Value))
                        ProgressBar1.Refresh()
                        Dim percentage As Integer
                        ' The percentage is taken before Value grows, so with i = 4 the labels
                        ' read 0, 25, 50 and 75.
                        percentage = CInt(Fix(ProgressBar1.Value / ProgressBar1.Maximum * 100))
                        Using g As Graphics = ProgressBar1.CreateGraphics(), f As New Font("Arial", CType(8.25, Single), FontStyle.Regular)
                            g.DrawString(percentage.ToString + "%", f, Brushes.Black, New PointF(CSng(ProgressBar1.Width / 2 - 10), CSng(ProgressBar1.Height / 2 - 7)))
                        End Using
                        ProgressBar1.Value += 1
                    End If
                Next
                ' Value counts the tables processed, so the message appears only when every
                ' counted row was handled.
                If ProgressBar1.Value = i Then
                    MsgBox("Database Cleaned Successfully")
                End If
            End If
        End If

    End Sub

    Private Sub ProgressBar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgressBar1.Click

    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        LoadTables()
        ' Clears the bar, which a finished clean leaves at its maximum.
        ProgressBar1.Value = 0
    End Sub
End Class
