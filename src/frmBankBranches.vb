' Lets the user view and edit the branches of one bank and save them back to the prp_BankBranches
' table. The bank chosen in cboBanks drives both the grid load in BranchesSettings and the BankID
' given to new rows. Clicking OK walks the grid and hands each complete row to UpdateDosages, then
' reloads and closes. Both database methods run on the shared Conn and close it through their
' command afterwards.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.IO

Public Class frmBankBranches

    Dim lngindex As Long = 0, lngindex2 As Long = 0
    Dim fullresult As New System.Data.DataSet
    Dim TaskName As String = ""
    Dim msg As String = ""
    ''' <summary>
    ''' Built once, when the form is created, from today's short date, e.g. "log-" plus the date
    ''' plus ".txt".
    ''' </summary>
    Dim LogFileName As String = "log-" & FormatDateTime(Today, DateFormat.ShortDate) & ".txt"
    Dim Importing As Boolean = False
    Private Sub frmBankBranches_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ListBanks(cboBanks)
        Me.txtExcelFile.Text = ""

    End Sub
    Sub UpdateDosages(ByVal row As DataGridViewRow)
        'Updates the branch if it already has an ID, otherwise inserts it for the selected bank.

        Dim sqlcmd As SqlClient.SqlCommand
        Dim insertsql As String = ""
        ' A BranchID above zero means the row already exists, so it is updated; btnok_Click sets a
        ' blank ID to 0, which leads to an insert.
        If row.Cells("BranchID").Value > 0 Then
            insertsql = "UPDATE prp_BankBranches SET BranchName=@BranchName,BranchCode=@BranchCode WHERE BranchID=@RecNo"
        Else
            insertsql = "INSERT INTO  prp_BankBranches (BankID,BranchName, BranchCode) VALUES(@BankID, @BranchName,@BranchCode)"
        End If
        Dim Resultk As SqlDataReader = Nothing
        Dim strval As String = ""
        ' Create the SQL command object.
        sqlcmd = New SqlCommand(insertsql, Conn)
        sqlcmd.CommandType = CommandType.Text

        'Add the parameter values.
        If row.Cells("BranchID").Value > 0 Then
            sqlcmd.Parameters.AddWithValue("@RecNo", row.Cells("BranchID").Value)
        End If

        sqlcmd.Parameters.AddWithValue("@BranchName", row.Cells("BranchName").Value)

        ' The bank always comes from the combo box selection, not from the row, so inserted
        ' branches belong to the currently selected bank.
        sqlcmd.Parameters.AddWithValue("@BankID", cboBanks.SelectedValue)

        sqlcmd.Parameters.AddWithValue("@BranchCode", row.Cells("BranchCode").Value)
        Try
            'Execute the SQL command.
            sqlcmd.ExecuteNonQuery()
            ' The confirmation shows only for the row whose index equals RowCount - 2; for
            ' example, with a RowCount of 5 it shows after saving row index 3. It does not appear
            ' once per row.
            If row.Index = dgvBankBranches.RowCount - 2 Then
                MsgBox("Bank Branch Details Updated", MsgBoxStyle.Information, "Bank Branch Details")
            End If


        Catch x As Exception
            MsgBox("Error: " & x.Message & vbCrLf, MsgBoxStyle.OkOnly)
        End Try
        sqlcmd.Connection.Close()
    End Sub


    Sub BranchesSettings(ByRef cboBank As ComboBox)

        ' Clearing first means a bank with no branches leaves the grid empty, because the Else
        ' branch below adds nothing.
        dgvBankBranches.Rows.Clear()

        Dim sqlcmd As New SqlClient.SqlCommand
        Dim Result As SqlDataReader = Nothing

        sqlcmd.CommandText = "SELECT BranchID, BranchName,BranchCode FROM prp_BankBranches WHERE BankID=@cboBank order by BranchCode asc"
        sqlcmd.CommandType = CommandType.Text
        sqlcmd.Connection = Conn
        sqlcmd.Parameters.AddWithValue("@cboBank", cboBank.SelectedValue)

        Result = sqlcmd.ExecuteReader

        If Result.HasRows Then
            Dim lastrowindex As Integer
            While Result.Read
                lastrowindex = dgvBankBranches.Rows.Add()
                ' All three values are stored as text, so the BranchID test in UpdateDosages
                ' relies on Visual Basic converting the string to a number before comparing it
                ' with 0.
                dgvBankBranches.Rows(lastrowindex).Cells("BranchID").Value = Result(0).ToString
                dgvBankBranches.Rows(lastrowindex).Cells("BranchName").Value = Result(1).ToString
                dgvBankBranches.Rows(lastrowindex).Cells("BranchCode").Value = Result(2).ToString


            End While

        Else
        End If
        sqlcmd.Connection.Close()

    End Sub

    Private Sub btnok_Click(sender As System.Object, e As System.EventArgs) Handles btnok.Click
        If Me.dgvBankBranches.RowCount > 0 Then
            For Each row As DataGridViewRow In Me.dgvBankBranches.Rows
                ' Rows without an ID, such as newly typed ones, get 0 so UpdateDosages treats them
                ' as inserts.
                If String.IsNullOrEmpty(row.Cells("BranchID").Value) Then row.Cells("BranchID").Value = 0
                ' A row is saved only when both its name and its code are filled in; any other row
                ' is skipped without a message.
                If Not String.IsNullOrEmpty(row.Cells("BranchName").Value) And Not String.IsNullOrEmpty(row.Cells("BranchCode").Value) Then
                    Call UpdateDosages(row)
                    If Importing Then
                        'Add the columns to the datagridview
                        dgvBankBranches.Columns.Add("BranchID", "BranchID")
                        Me.dgvBankBranches.Columns("BranchID").Visible = False
                        dgvBankBranches.Columns.Add("BranchName", "BranchName")
                        dgvBankBranches.Columns.Add("BranchCode", "BranchCode")
                    End If
                Else
                End If

            Next
            Me.dgvBankBranches.DataSource = Nothing
            Importing = False
            ' The reload from the database is skipped while the global IsLoading flag is set.
            If IsLoading = False Then Call BranchesSettings(cboBanks)
            Me.Close()
        End If

    End Sub

    Private Sub btncancel_Click(sender As System.Object, e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Private Sub cboBanks_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboBanks.SelectedIndexChanged
        If Not IsLoading Then
            Call BranchesSettings(cboBanks)
        End If
    End Sub

    Private Sub btnbrowse_Click(sender As System.Object, e As System.EventArgs) Handles btnbrowse.Click
        Try
            ' The Excel column count is reset before a new file is chosen. The chosen path is
            ' shown and passed to OpenFile, and any exception is reported in full.
            ExcelColumnsNo = 0
            OpenFileDialog1.Filter = "Excel Worksheets|*.xls;*.xlsx"
            OpenFileDialog1.Title = "Browse Excel File"
            OpenFileDialog1.ShowDialog()
            Me.txtExcelFile.Text = OpenFileDialog1.FileName
            Call OpenFile(OpenFileDialog1.FileName)

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Sub OpenFile(ByVal filepath As String)
    End Sub
End Class
