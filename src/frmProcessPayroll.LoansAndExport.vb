' Loads an employee's due loan repayments into the non-statutory deductions grid, and exports a
' deductions grid to CSV. LoadLoanRepayment queries posted loan schedules for the current period.
' For each schedule it calls CheckUpdateDeductDuplicates and then reads the shared HasDuplicate
' flag to decide whether to add a grid row. Export first copies the rows of OverrideViewer.csv
' with their fields re-quoted. It then appends the grid's headers and rows, writes the result to
' OverrideViewer2.csv and opens that file.
Imports System.Data.sqlClient
Imports System.Math
Imports System.IO
Imports Microsoft.VisualBasic.FileIO

Partial Public Class frmProcessPayroll
    Inherits System.Windows.Forms.Form

#Region "LoadLoanRepayment"
    Sub LoadLoanRepayment(ByVal LoanItemNo As Integer, ByVal LoanItemName As String, ByVal EmployeeNum As Integer)
        Dim Cmd As New SqlCommand
        Dim Rs As SqlDataReader = Nothing

        ' A schedule is due once its start year and month are on or before the current period, and only
        ' posted schedules with a balance left after all payments, posted or not, are returned.
        Cmd.CommandText = "SELECT * FROM dbo.prp_LoanSchedules " _
                        & "WHERE (StartYear<@StartYear OR (StartYear=@StartYear AND StartMonth<=@StartMonth)) " _
                        & "AND EmployeeNo=@EmployeeNo AND LoanItemNo=@LoanItemNo and LoanIsPosted=1 AND (LoanAmt-(dbo.TotalLoanAmtPaidWithNotPosted([LoanScheduleID],0,0)))>0"

        Cmd.CommandType = CommandType.Text
        Cmd.Connection = Conn()
        ' The period comes from cCurrentMonth and cCurrentYear. With period month 3, a schedule
        ' starting in month 4 of the same year is not yet due, while one starting in any month of
        ' an earlier year is.
        Cmd.Parameters.AddWithValue("@StartMonth", cCurrentMonth)
        Cmd.Parameters.AddWithValue("@StartYear", cCurrentYear)
        Cmd.Parameters.AddWithValue("@EmployeeNo", EmployeeNum)
        Cmd.Parameters.AddWithValue("@LoanItemNo", LoanItemNo)

        Rs = Cmd.ExecuteReader
        If Rs.HasRows = True Then
            Dim EmpDeductID As String
            Dim BalanceAmt As Decimal
            Dim MonthlyAmt As Decimal
            Dim DeductType As String

            While Rs.Read = True
                DeductType = "Non-Statutory"
                MonthlyAmt = CDec(Rs("MonthlyAmt").ToString)
                BalanceAmt = CDbl(Rs("LoanAmt").ToString) - CDbl(Rs("AmtPaid").ToString)
                EmpDeductID = Rs("LoanItemNo").ToString
                ' HasDuplicate is read on the next line, so this call must come first for each
                ' schedule row.
                CheckUpdateDeductDuplicates(EmpDeductID, Me.dgvNonStatutoryDeducts, "DeductID", "DeductAmount", MonthlyAmt)
                ' A row is added only when no duplicate was flagged and the monthly amount is
                ' positive. A schedule with MonthlyAmt 0 adds nothing.
                If HasDuplicate = False And MonthlyAmt > 0 Then
                    Dim RowID As Integer = dgvNonStatutoryDeducts.Rows.Add()
                    dgvNonStatutoryDeducts.Rows(RowID).Cells("DeductID").Value = Rs("LoanItemNo").ToString
                    dgvNonStatutoryDeducts.Rows(RowID).Cells("DeductTypeName").Value = DeductType
                    dgvNonStatutoryDeducts.Rows(RowID).Cells("DeductionName").Value = LoanItemName
                    dgvNonStatutoryDeducts.Rows(RowID).Cells("DeductAmount").Value = MonthlyAmt
                    ' An IsPreTax value of 0 gives False and any other number gives True.
                    If CDbl(Rs("IsPreTax").ToString) = 0 Then
                        dgvNonStatutoryDeducts.Rows(RowID).Cells("IsPreTax").Value = False
                    Else
                        dgvNonStatutoryDeducts.Rows(RowID).Cells("IsPreTax").Value = True

                    End If
                End If
            End While
        End If
        Rs.Close()
        Cmd.Connection.Close()

    End Sub

    Private Sub txtLoadLoan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLoadLoan.Click
        If MsgBox("Are you sure you want to Re-Load Employee Loan Schedule?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            ' The reload goes through LoadLoanRepaymentNew, using the form's CompanyLoanID,
            ' CompanyLoanText and CurrentEmployeeID.
            LoadLoanRepaymentNew(CompanyLoanID, CompanyLoanText, CurrentEmployeeID)
        Else
            Exit Sub
        End If
    End Sub


#End Region

#Region "Export"

    Sub Export(ByRef dgDataView As DataGridView)
        Dim fileCsv As String = "OverrideViewer.csv"
        Dim fileCsv2 As String = "OverrideViewer2.csv"

        Dim seperator As String = ","
        Dim MySt As New System.Text.StringBuilder


        ' The path is relative to the working directory. If the file is absent, the constructor's
        ' FileNotFoundException reaches btnExportToCsv_Click, which shows its message.
        Using MyTextFieldParser As New Microsoft.VisualBasic.FileIO.TextFieldParser("OverrideViewer.csv")
        MyTextFieldParser.TextFieldType = FieldType.Delimited
        MyTextFieldParser.Delimiters = New String() {","}

        ' Quoted fields are parsed as one field each, so a quoted comma does not split a value.
        MyTextFieldParser.HasFieldsEnclosedInQuotes = True

        While Not MyTextFieldParser.EndOfData


            Dim theFields() As String

            Try
                Dim mixedArray() As String
                theFields = MyTextFieldParser.ReadFields()
                mixedArray = theFields

                ' Fields are rejoined with commas, and a field holding a comma, quote or line
                ' break is enclosed in quotes.
                For i As Integer = 0 To mixedArray.Length - 1
                    ' Re-quoting keeps each field intact when the joined line is parsed again.
                    mixedArray(i) = QuoteCsvField(mixedArray(i))
                Next
                MySt.AppendLine(String.Join(seperator, mixedArray))

            Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                MsgBox(ex.Message)
                ' After a malformed line the message is shown and parsing continues with the next
                ' line, so that line is left out of the output.
                If Debugger.IsAttached Then Debugger.Break()
            End Try
        End While
        End Using

        'Start Exportng
        MySt.AppendLine("")
        ' Two empty lines separate the copied file contents from the grid table.
        MySt.AppendLine("")
        Dim Row As Integer
        Dim Column As Integer
        For Row = 0 To dgDataView.Rows.Count - 1
            Dim myArray(dgDataView.Columns.Count - 1) As String
            ' The header line is written once, just before the first row. Commas are removed
            ' rather than quoted, so a header "Amount, Net" becomes "Amount Net".
            If Row.Equals(0) Then

                For Column = 0 To dgDataView.Columns.Count - 1
                    myArray(Column) = dgDataView.Columns(Column).HeaderText
                    myArray(Column) = myArray(Column).Replace(",", "")
                Next
                MySt.AppendLine(String.Join(seperator, myArray))
            End If
            For Column = 0 To dgDataView.Columns.Count - 1

                ' The grid's new-row placeholder is neither read nor written.
                If dgDataView.Rows(Row).IsNewRow = False Then
                    myArray(Column) = Convert.ToString(dgDataView.Item(Column, Row).Value)
                    ' Cell commas are removed the same way as in headers, so "1,200" is written as
                    ' "1200".
                    myArray(Column) = myArray(Column).Replace(",", "")
                End If

            Next
            If dgDataView.Rows(Row).IsNewRow = False Then
                MySt.AppendLine(String.Join(seperator, myArray))
            End If

        Next

        Try
            ' The file is overwritten on each export and then opened with the program associated
            ' with .csv files. Write or open errors are shown in a message box.
            File.WriteAllText(fileCsv2, MySt.ToString)
            System.Diagnostics.Process.Start(fileCsv2)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Function QuoteCsvField(ByVal field As String) As String
        ' A field containing a comma, quote, CR or LF is wrapped in quotes, with inner quotes
        ' doubled. For example, a,b becomes "a,b" and say "hi" becomes "say ""hi""".
        If field.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
            Return """" & field.Replace("""", """""") & """"
        End If
        Return field
    End Function

    Private Sub IsFileOpen(ByVal [file] As FileInfo)
        Dim stream As FileStream = Nothing

        Try
            ' Opening with FileShare.None fails while another process holds the file. Any
            ' exception is caught, and the method returns nothing either way.
            stream = [file].Open(FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            stream.Close()
        Catch exception As Exception
            If TypeOf exception Is IOException Then

            End If
        End Try

    End Sub
    Private Shared Function IsFileLocked(exception As Exception) As Boolean
    End Function

    Sub Readcsv()
        Dim MyTextFieldParser As New Microsoft.VisualBasic.FileIO.TextFieldParser("OverrideViewer.csv")
        MyTextFieldParser.TextFieldType = FieldType.Delimited
        MyTextFieldParser.Delimiters = New String() {","}
        MyTextFieldParser.HasFieldsEnclosedInQuotes = True

        While Not MyTextFieldParser.EndOfData
            Dim theFields() As String
            Try
                theFields = MyTextFieldParser.ReadFields()
                ' Each line's first two fields are shown in a message box.
                MsgBox(theFields(0) & " " & theFields(1))
            Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                Debugger.Break()
            End Try
        End While
    End Sub

    Private Sub btnExportToCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportToCsv.Click
        Try
            ' Only FileNotFoundException is caught here; Export handles its own other errors.
            Export(dgvDeductions)
        Catch ex As FileNotFoundException
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

    Private Sub btnDays_Click(sender As Object, e As EventArgs) Handles btnDays.Click
        ' The days dialog opens only when CurrentEmployeeID is positive.
        If CurrentEmployeeID > 0 Then
            frmDays.ShowDialog()
        End If
    End Sub

End Class
