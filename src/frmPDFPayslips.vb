' Generates PDF payslips for a chosen payroll period into a per-month folder. It produces either
' the one employee picked on frmPayrollReports or every employee the stored procedure returns. The
' create handler first prepares the output folder through CreateDir, which sets the shared dirName
' and may set the shared HasPDFErrors flag. That flag then decides whether any payslip is produced
' and stops the batch loop. Month, year and search value are read from frmPayrollReports, so that
' form must be open with selections made.
Imports System.Data.SqlClient
Public Class frmPDFPayslips
    ''' <summary>
    ''' Default output location; it only seeds the text box and the folder dialog, and browsing
    ''' never changes it.
    ''' </summary>
    Dim PDFFilesPath As String = "C:\Pribevex_Pay_Payslips\pdf"
    Private Sub frmPDFPayslips_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblTasks.Text = ""
        txtFilesLocation.Text = PDFFilesPath
    End Sub
    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub
    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        PictureBox1.Visible = True : btnCreate.Enabled = False
        Dim cmdReport As New SqlCommand, readReport As SqlDataReader = Nothing
        Dim EmpName As String, cnt As Integer = 0
        ' Cleared before CreateDir so that only failures from this run stop generation.
        HasPDFErrors = False

        lblTasks.Text = "Initializing ..."
        ' Runs before the payroll check, so the folder is prepared and emptied even when no period
        ' is selected.
        CreateDir(frmPayrollReports.cboMonth.Text)

        If GetPayrollID(CInt(frmPayrollReports.cboMonth.SelectedValue), CInt(frmPayrollReports.cboYear.SelectedValue)) > 0 Then
            If Not String.IsNullOrEmpty(frmPayrollReports.cboSearchValue.Text) Then

                ' A failed folder setup skips the single payslip, and an unknown employee number
                ' returns zero and produces nothing.
                If HasPDFErrors = False AndAlso GetValueID("prp_employees", "EmployeeNo", "Id", frmPayrollReports.cboSearchValue.Text) > 0 Then
                    PDFPayslip(GetValueID("prp_employees", "EmployeeNo", "Id", frmPayrollReports.cboSearchValue.Text), GetPayrollID(CInt(frmPayrollReports.cboMonth.SelectedValue), CInt(frmPayrollReports.cboYear.SelectedValue)), "PayRoll\Payslips", "", "", frmPayrollReports.cboMonth.Text, frmPayrollReports.cboSearchValue.Text)
                End If
            Else
                cmdReport.CommandText = "GetEmpWithPaySlip2"
                cmdReport.CommandType = CommandType.StoredProcedure
                cmdReport.Connection = Conn()
                cmdReport.Parameters.AddWithValue("@PayrollID", GetPayrollID(CInt(frmPayrollReports.cboMonth.SelectedValue), CInt(frmPayrollReports.cboYear.SelectedValue)))
                readReport = cmdReport.ExecuteReader()

                If readReport.HasRows Then
                    While readReport.Read
                        ' Once the flag is set, the loop exits at the next row, and the remaining
                        ' employees get no payslip.
                        If HasPDFErrors = False Then
                            cnt = cnt + 1
                            lblTasks.Text = "Generating PDF Payslips - #" & cnt
                            EmpName = readReport.Item("EmployeeNames").ToString
                            ' The first reader column is taken as the employee id.
                            PDFPayslip(CInt(readReport.Item(0).ToString), GetPayrollID(CInt(frmPayrollReports.cboMonth.SelectedValue), CInt(frmPayrollReports.cboYear.SelectedValue)), "PayRoll\Payslips", "", "", frmPayrollReports.cboMonth.Text, EmpName)
                        Else
                            Exit While
                        End If
                        ' Written after each completed row, so the final text counts the rows
                        ' processed before any stop.
                        lblTasks.Text = cnt & " PDF Payslips have been Generated Successfully"
                    End While
                    Conn.Close()
                Else
                    MsgBox("No Records Found")
                End If
                readReport.Close() : cmdReport.Connection.Close()

            End If

        Else
            MsgBox("You have not selected any Payroll Period")
        End If

        btnCreate.Enabled = True : PictureBox1.Visible = False
    End Sub
    Private Sub btnBrowseFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseFolder.Click
        Dim fbd As New FolderBrowserDialog
        fbd.SelectedPath = PDFFilesPath
        fbd.ShowNewFolderButton = True
        If fbd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Only the text box changes, and CreateDir reads the folder from it on the next
            ' create.
            txtFilesLocation.Text = fbd.SelectedPath
            Dim rootFolder As Environment.SpecialFolder = fbd.RootFolder
        End If
    End Sub
    Sub CreateDir(ByVal MonthName As String)

        Dim Drive As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Drive = "C:\"
        ' The folder name joins cCurrentYear and the month text with no separator, under the
        ' chosen location.
        Drive = System.IO.Path.Combine(txtFilesLocation.Text, cCurrentYear & MonthName)
        dirName = Drive
        If Not System.IO.Directory.Exists(Drive) Then
            Try
                System.IO.Directory.CreateDirectory(Drive)
            Catch ex As Exception
                ' A failure shows a message and raises the flag that blocks generation.
                HasPDFErrors = True : MsgBox(ex.Message)
            End Try
        Else
            Try
                ' An existing folder is emptied first so that older payslips for that month are
                ' replaced; CreateDirectory then does nothing because the folder already exists.
                DeleteFilesFromFolder(Drive)
                System.IO.Directory.CreateDirectory(Drive)
            Catch ex As Exception
                HasPDFErrors = True : MsgBox(ex.Message)
            End Try
        End If
    End Sub
End Class
