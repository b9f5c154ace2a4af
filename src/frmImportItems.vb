' Imports rows of an Excel sheet into prp_Items. The user picks a file and pairs each item field
' in excellistview with a spreadsheet column, then btnImport starts BackgroundWorker1. The worker
' reads the rows held in fullresult and checks each matched cell against the field type returned
' by the GetColumns procedure. It then checks the category with ValidateCategory and passes one
' row at a time to the ImportItems procedure. TaskName tells DoWork which job to run, msg carries
' the outcome to RunWorkerCompleted, and each step is appended to log.txt, which is opened for the
' user at the end and deleted before the next run.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Runtime.InteropServices
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.ComponentModel
Imports System.Threading
Public Class frmImportItems
    Dim lngindex As Long = 0
    Dim lngindex2 As Long = 0
    ''' <summary>
    ''' Its first table is read as the spreadsheet data. DoWork looks up each cell by the Excel
    ''' column name stored in the second subitem of an excellistview row.
    ''' </summary>
    Dim fullresult As New System.Data.DataSet
    ''' <summary>
    ''' Chooses the branch in BackgroundWorker1_DoWork. It is set to "Import" before the worker
    ''' starts and cleared to "" when the worker completes.
    ''' </summary>
    Dim TaskName As String = ""
    ''' <summary>
    ''' Outcome text shared by the worker thread and the Cancel button. RunWorkerCompleted writes it
    ''' to the log and shows it.
    ''' </summary>
    Dim msg As String = ""
    ''' <summary>
    ''' The process opened by RunWorkerCompleted to show log.txt. The next import ends only that
    ''' process before deleting the file.
    ''' </summary>
    Dim LogProcess As Process = Nothing
    Dim LogFileName As String = "log" & "-" & FormatDateTime(Today, DateFormat.ShortDate) & ".txt"

    Private Sub frmImportItems_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ClearControls()

    End Sub

    Private Sub frmImportItems_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' DoWork runs on a worker thread yet reads GridView1 and excellistview and shows message
        ' boxes. Turning this check off stops those cross-thread accesses from raising an
        ' exception.
        Control.CheckForIllegalCrossThreadCalls = False
        loadcolumns()
    End Sub

    Sub ClearControls()
        txtExcelFile.Text = ""

    End Sub

    Private Sub btnbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbrowse.Click
        Try
            ' Any exception from the dialog or from openfile is caught and discarded, so the form
            ' stays as it was.
            ExcelColumnsNo = 0

            OpenFileDialog1.Filter = "Excel Worksheets|*.xls;*.xlsx"
            OpenFileDialog1.Title = "Browse Excel File"
            OpenFileDialog1.ShowDialog()
            txtExcelFile.Text = OpenFileDialog1.FileName
            openfile(OpenFileDialog1.FileName)
        Catch ex As Exception
        End Try
    End Sub
    Sub openfile(ByVal filepath As String)

    End Sub

    ''' <summary>
    ''' Undoes one match by moving the matched Excel column name from the selected row back into
    ''' Listexcel and blanking that row's second subitem. A row that has no match is left alone.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        If excellistview.SelectedItems.Count = 0 Then
            MsgBox("Please select the Item to undo Match")
        Else
            If excellistview.SelectedItems(0).SubItems(1).Text = "" Then
                Exit Sub
            End If
            Listexcel.Items.Add(excellistview.SelectedItems(0).SubItems(1).Text)
            excellistview.SelectedItems(0).SubItems(1).Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Runs the validateCategory procedure and returns the first column of the last row it reads,
    ''' converted to Integer. When there are no rows it returns 0, and DoWork treats 0 as an unknown
    ''' category and skips the row.
    ''' </summary>
    Public Function ValidateCategory(ByVal CategoryName As Integer) As Integer
        ValidateCategory = 0
        Dim Comm As New SqlCommand("validateCategory", Conn)
        Dim dr As SqlDataReader = Nothing
        Comm.CommandType = CommandType.StoredProcedure
        Comm.Parameters.AddWithValue("@CategoryName", CategoryName)
        dr = Comm.ExecuteReader
        If dr.HasRows Then
            While dr.Read
                ValidateCategory = dr(0).ToString
            End While
        Else
            ValidateCategory = 0
        End If
    End Function
    ''' <summary>
    ''' The buttons are disabled so that a second import cannot start while the worker is busy.
    ''' Close is relabelled Cancel so that btnClose_Click requests cancellation instead of closing
    ''' the form.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        btnbrowse.Enabled = False
        btnMatch.Enabled = False
        btnRemove.Enabled = False
        btnImport.Enabled = False
        btnRefresh.Enabled = False
        TaskName = "Import"
        btnClose.Text = "Cancel"
        ProgressBar1.Value = 0
        ' Row indexes run from 0 to RowCount - 1. With an empty grid this would be -1, and ProgressBar
        ' rejects a negative Maximum, so it is held at 0.
        ProgressBar1.Maximum = Math.Max(GridView1.RowCount - 1, 0)
        BackgroundWorker1.RunWorkerAsync(1000)

    End Sub
    ''' <summary>
    ''' Opens, writes, flushes and closes the file on each call, so log.txt is never held open. That
    ''' lets notepad show it and lets DoWork delete it before the next import.
    ''' </summary>
    Sub EnterLog(ByVal msg As String)
        Dim MyFile As System.IO.StreamWriter
        MyFile = System.IO.File.AppendText(App_Path() & "log.txt")
        MyFile.WriteLine("--" & System.DateTime.Now.ToString & " : " & msg)
        MyFile.Flush()
        MyFile.Close()
    End Sub


    ''' <summary>
    ''' The button's caption is used as the state flag: "Close" when idle and "Cancel" while an
    ''' import runs.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If btnClose.Text = "Close" Then
            Me.Close()
            Exit Sub

        Else
            msg = "Import Process was Cancelled by"
            ' The worker checks CancellationPending only at the start of each spreadsheet row, so
            ' the row being sent finishes first. If the flag is seen, DoWork replaces msg with its
            ' own cancel text.
            BackgroundWorker1.CancelAsync()
            BackgroundWorker1.Dispose()
        End If


    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' Reruns the Load handler, which reloads the columns through loadcolumns.
        frmImportItems_Load(sender, e)
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Only "Import" does any work here. Each Exit Sub inside it still ends in
        ' RunWorkerCompleted, which re-enables the buttons.
        Select Case TaskName
            Case "Browse"
            Case "Import"
                Try
                    Dim categoryid As Integer = 0
                    Dim ValidItem As Boolean = False
                    Dim ValidName As Boolean = False
                    Dim ValidCategory As Boolean = False
                    Dim row As Integer
                    Dim columns As Long
                    Dim celldata As String
                    Dim i As Integer

                    ' Only the notepad process opened by the last run to show the log is ended.
                    ' The log is then deleted so each import starts a new file.
                    If My.Computer.FileSystem.FileExists(App_Path() & "log.txt") = True Then
                        Dim myProcesses() As System.Diagnostics.Process = Process.GetProcessesByName("notepad")
                        Dim p As Process
                        For Each p In myProcesses
                            ' Process.Start can return Nothing when the shell hands the file to a
                            ' process that is already running. In that case no notepad process is
                            ' ended.
                            If LogProcess IsNot Nothing AndAlso Not LogProcess.HasExited AndAlso p.Id = LogProcess.Id Then
                                p.Kill()
                            End If
                        Next
                        My.Computer.FileSystem.DeleteFile(App_Path() & "log.txt")
                    End If
                    If GridView1.Rows.Count = 0 Then
                        MsgBox("Please select the Excel file to import.")
                        Exit Sub
                    End If

                    ' ItemCode, ItemName and ItemCategory must all be paired with an Excel column
                    ' before any row is sent. This also guarantees that columnNames and data are
                    ' never empty below.
                    For y = 0 To excellistview.Items.Count - 1

                        If String.IsNullOrEmpty(excellistview.Items(y).SubItems(1).Text) <> True Then
                            If excellistview.Items(y).SubItems(0).Text = "ItemCode" Then
                                ValidItem = True
                            ElseIf excellistview.Items(y).SubItems(0).Text = "ItemName" Then
                                ValidName = True
                            ElseIf excellistview.Items(y).SubItems(0).Text = "ItemCategory" Then
                                ValidCategory = True
                            End If

                        End If

                    Next
                    If ValidItem = False Or ValidName = False Or ValidCategory = False Then
                        MsgBox("Item Code, Item Name and Item Category must be matched", MsgBoxStyle.Information, "Import Items")
                        Exit Sub
                    End If

                    Dim ItemCode As String = ""
                    Dim command1 As New System.Data.SqlClient.SqlCommand
                    Dim myDataReader1 As System.Data.SqlClient.SqlDataReader = Nothing

                    ' Reads the column count from CountColumns, keeping the last row's first
                    ' value. It sizes the arrays below.
                    command1.CommandText = "CountColumns"
                    command1.CommandType = System.Data.CommandType.StoredProcedure
                    command1.Connection = Conn()
                    myDataReader1 = command1.ExecuteReader
                    Do While myDataReader1.Read()
                        columns = myDataReader1(0).ToString
                    Loop

                    Dim columnNames As String = ""
                    Dim data As String = ""
                    Dim command As New System.Data.SqlClient.SqlCommand
                    Dim myDataReader As System.Data.SqlClient.SqlDataReader = Nothing
                    Dim a As Integer
                    Dim tablecolumns() As String
                    Dim Fieldvalues() As String
                    command.CommandText = "GetColumns"
                    command.CommandType = System.Data.CommandType.StoredProcedure
                    command.Connection = Conn()
                    Dim f As Integer = 0
                    tablecolumns = New String(columns - 1) {}      ' {} just sets all elements to their default value. It's easier than a loop.
                    Fieldvalues = New String(columns - 1) {}      ' {} just sets all elements to their default value. It's easier than a loop.

                    myDataReader = command.ExecuteReader
                    Dim fieldIndex As Integer = 0
                    ' Fills Fieldvalues with the type name from the second result column of each
                    ' table column except Item_id. Fieldvalues(a) is later read for excellistview
                    ' row a, so the list rows must follow this same order.
                    Do While myDataReader.Read()
                        If myDataReader(0).ToString <> "Item_id" Then
                            Fieldvalues(fieldIndex) = myDataReader(1).ToString
                            fieldIndex = fieldIndex + 1
                        End If
                    Loop
                    Dim matchvalues() As String
                    ' Sized one larger than the list. matchvalues(i) is the Excel column paired
                    ' with list row i, and matchcolumns(i) is that row's field name, or Nothing
                    ' when the row is unmatched.
                    matchvalues = New String(excellistview.Items.Count) {}      ' {} just sets all elements to their default value. It's easier than a loop.
                    Dim matchcolumns() As String
                    matchcolumns = New String(excellistview.Items.Count) {}      ' {} just sets all elements to their default value. It's easier than a loop.
                    For i = 0 To excellistview.Items.Count - 1
                        matchvalues(i) = excellistview.Items(i).SubItems(1).Text
                        If String.IsNullOrEmpty(excellistview.Items(i).SubItems(1).Text) <> True Then
                            matchcolumns(i) = excellistview.Items(i).SubItems(0).Text
                        End If

                    Next
                    EnterLog("Import Process started")

                    For row = 0 To fullresult.Tables(0).Rows.Count - 1
                        If BackgroundWorker1.CancellationPending = True Then
                            msg = "Import Process Cancelled"
                            Exit Sub
                        Else
                            ' Set before each row as the default result. It is replaced only by a
                            ' cancel, a caught exception, or a row with an unknown category.
                            msg = "Import Process Finished Successfully. Check the log file for errors"
                        End If
                        data = ""
                        columnNames = ""
                        For a = 0 To excellistview.Items.Count - 1
                            If String.IsNullOrEmpty(matchvalues(a)) <> True Then

                                celldata = fullresult.Tables(0).Rows(row)(matchvalues(a)).ToString
                                ' Numeric types (Int, Money, Real) need IsNumeric and DateTime
                                ' needs IsDate. A failing cell becomes "Null", and Varchar, Text
                                ' and any other type pass through unchanged.
                                Select Case UCase(Fieldvalues(a))
                                    Case UCase("Varchar") 'Varchar
                                    Case UCase("Int") 'Number
                                        If IsNumeric(celldata) = False Then

                                            celldata = "Null"

                                        End If
                                    Case UCase("Money") 'Money
                                        If IsNumeric(celldata) = False Then

                                            celldata = "Null"

                                        End If
                                    Case UCase("Text") 'Text
                                    Case UCase("DateTime") 'DateTime
                                        If IsDate(celldata) = False Then

                                            celldata = "Null"

                                        End If
                                    Case UCase("Real") 'Real
                                        If IsNumeric(celldata) = False Then

                                            celldata = "Null"

                                        End If
                                End Select

                                If matchcolumns(a) = "ItemCode" Then

                                    ' The cleaned code is sent as @Check with the row.
                                    ItemCode = Replace(Replace(celldata, ",", ""), "'", "")

                                End If

                                If matchcolumns(a) = "ItemCategory" Then
                                    ' The cell must hold a whole number after commas and quotes
                                    ' are stripped. Otherwise CInt throws, and the Catch below
                                    ' ends the whole import. The cell is then replaced by the id
                                    ' that validateCategory returns.
                                    categoryid = CInt(Replace(Replace(celldata, ",", ""), "'", ""))
                                    celldata = ValidateCategory(categoryid)
                                End If
                                columnNames = columnNames & matchcolumns(a) & ","
                                ' Each value is quoted after its commas and apostrophes are
                                ' removed. For example, a Money cell "1,200", an Int cell "abc"
                                ' and an ItemName cell "Bolt's" give "'1200','Null','Bolts',". The
                                ' trailing comma is trimmed below and 'Null' is unquoted, giving
                                ' "'1200',Null,'Bolts'".
                                data = data & "'" & Replace(Replace(celldata, ",", ""), "'", "") & "',"
                            End If

                        Next
                        data = Mid(data, 1, data.Length - 1)
                        data = Replace(data, "'Null'", "Null")
                        columnNames = Mid(columnNames, 1, columnNames.Length - 1)
                        ' A category that validateCategory does not know returns 0, so the row is
                        ' logged as an error instead of being sent.
                        If ValidateCategory(categoryid) <> 0 Then
                            Dim cmd8 As New SqlCommand
                            Dim cmr8 As SqlDataReader = Nothing
                            cmd8.CommandText = "ImportItems"
                            cmd8.CommandType = CommandType.StoredProcedure
                            cmd8.Connection = Conn()
                            Dim paramDescriptionLog8(3) As SqlParameter
                            paramDescriptionLog8(0) = New SqlParameter("@tablename", SqlDbType.Text)
                            paramDescriptionLog8(0).Value = "prp_Items"
                            paramDescriptionLog8(1) = New SqlParameter("@Columns", SqlDbType.Text)
                            paramDescriptionLog8(1).Value = columnNames
                            paramDescriptionLog8(2) = New SqlParameter("@data", SqlDbType.Text)
                            paramDescriptionLog8(2).Value = data
                            paramDescriptionLog8(3) = New SqlParameter("@Check", SqlDbType.Text)
                            paramDescriptionLog8(3).Value = ItemCode
                            cmd8.Parameters.Add(paramDescriptionLog8(0))
                            cmd8.Parameters.Add(paramDescriptionLog8(1))
                            cmd8.Parameters.Add(paramDescriptionLog8(2))
                            cmd8.Parameters.Add(paramDescriptionLog8(3))
                            cmr8 = cmd8.ExecuteReader()
                            While cmr8.Read
                                ' The row index is reported as the "percentage".
                                ' ProgressBar1.Maximum was set to the last row index, so the bar
                                ' counts rows.
                                BackgroundWorker1.ReportProgress(row, cmr8(0).ToString)
                                Thread.Sleep(1000)

                                EnterLog(cmr8(0).ToString)
                                LogUserName = usergroup
                                ActivityLog = "Items Import"
                                DescriptionLog = cmr8(0).ToString
                            End While

                            Conn.Close()
                        Else
                            ' data4(0) and data4(1) are the first two values sent, in list order,
                            ' with their quotes still on. The message labels them as code and
                            ' name.
                            Dim data4() As String
                            data4 = Split(data, ",")
                            msg = "Import Process Finished with Errors. Check the log file for errors"
                            EnterLog("Invalid Category Name for ItemCode " & data4(0) & " ItemName: " & data4(1))
                        End If
                    Next

                Catch ex As Exception
                    ' Any exception stops the whole import. Rows already sent stay sent, and
                    ' RunWorkerCompleted still reports msg.
                    msg = "Import Process Stopped with Errors: " & ex.Message
                    MsgBox(ex.Message)
                    Exit Sub
                End Try
        End Select

    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged

        ' Receives the row index from DoWork and shows it directly.
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        btnClose.Text = "Close"
        ' The bar is filled even when the import was cancelled or stopped early.
        ProgressBar1.Value = ProgressBar1.Maximum
        btnbrowse.Enabled = True
        btnMatch.Enabled = True
        btnRemove.Enabled = True
        btnImport.Enabled = True
        btnRefresh.Enabled = True
        TaskName = ""
        EnterLog(msg)
        MsgBox(msg, MsgBoxStyle.Information, "Import Items")
        ' Opens the log with its default program. The process is kept so the next import can end
        ' it before deleting the file.
        LogProcess = Process.Start(App_Path() & "log.txt")
    End Sub
End Class
