' Loads one sheet of an .xls workbook into one of two grids, checks the rows, and passes them row
' by row to the employee or bank-branch save routines. The selected tab decides the grid and the
' path. OpenFile binds the sheet through PopulateGridView, then RenameColumnHeaders gives the
' columns the names that every later step looks cells up by. CheckEmptyValues then marks blank
' cells, and for employees CheckErrors marks unknown lookup values and enables or disables the OK
' button. btnok_Click runs ImportEmployees or ImportBranches, which write each row's outcome into
' an added ImportDesc column; TotalErrors, fullresult and LogFileName are form-level state shared
' by these handlers.
Imports System.Data.OleDb
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Data.SqlClient

Public Class frmImports
    Dim lngindex As Long = 0
    Dim lngindex2 As Long = 0
    ''' <summary>
    ''' Holds every sheet of the last workbook opened by OpenFile; it is cleared and then replaced
    ''' on each open.
    ''' </summary>
    Dim fullresult As New DataSet
    Dim TaskName As String = ""
    Dim msg As String = ""
    ''' <summary>
    ''' Built once when the form is created from the short date and time, so it can contain ':' and
    ''' '/'; btnok_Click strips those before using it as a path under logs\.
    ''' </summary>
    Dim LogFileName As String = "log-" & FormatDateTime(Now, DateFormat.ShortDate) _
                                & FormatDateTime(Now, DateFormat.ShortTime) & ".txt"
    Dim Importing As Boolean = False
    ''' <summary>
    ''' Set by CheckErrors and read by btnok_Click right after it calls CheckErrors; one row can add
    ''' up to three.
    ''' </summary>
    Dim TotalErrors As Integer = 0

    Private Sub btnbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbrowse.Click
        ' The text is compared with 0 by numeric conversion, so "-1" is rejected here while "0" or
        ' "2" goes through.
        If IsNumeric(txtSheetNo.Text) AndAlso txtSheetNo.Text >= 0 Then
            Try
                ExcelColumnsNo = 0
                OpenFileDialog1.Filter = "Excel Worksheets|*.xls"
                OpenFileDialog1.Title = "Browse Excel File"
                OpenFileDialog1.FileName = ""
                ' The dialog result is not checked; on Cancel FileName stays empty and OpenFile
                ' reports "No File Selected".
                OpenFileDialog1.ShowDialog()
                txtExcelFile.Text = OpenFileDialog1.FileName
                OpenFile(OpenFileDialog1.FileName, txtSheetNo.Text)
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        Else
            MsgBox("Select Sheet No. to Import", MsgBoxStyle.Information, "Select Sheet")
        End If
    End Sub

    Private Sub frmImports_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting the sheet box raises txtSheetNo_TextChanged, which opens a workbook only if the
        ' file box already holds a path and otherwise clears the current tab's grid.
        txtSheetNo.Text = 0
        txtFormat.Text = "00"
        txtExcelFile.Text = ""
        dgvImportBranches.DataSource = Nothing
        dgvImportEmployees.DataSource = Nothing
        ' The lookup is by page Name; while the branch page stays removed it cannot be the
        ' selected tab, so the TabPage2 paths in the other handlers do not run.
        If TabControl1.TabPages.ContainsKey("TabPage2") Then
            TabControl1.TabPages.Remove(TabControl1.TabPages("TabPage2"))
        End If
    End Sub

    Sub OpenFile2(ByVal filepath As String, ByVal SheetNo As Integer)
        Dim dt As System.Data.DataTable
        Dim strTable As String = ""

        ' HDR=No makes the first sheet row a data row, and IMEX=1 makes the provider read
        ' mixed-type columns as text.
        Dim strCon As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & filepath & ";Extended Properties=""Excel 12.0;HDR=No;IMEX=1"""
        Dim exconn As System.Data.OleDb.OleDbConnection = New System.Data.OleDb.OleDbConnection(strCon)
        exconn.Open()
        ' The Tables schema lists one row per sheet or named range, and SheetNo indexes that list
        ' directly; an index at or past its count throws.
        dt = exconn.GetSchema(OleDbMetaDataCollectionNames.Tables)
        If dt.Rows.Count > 0 Then
            strTable = dt.Rows(SheetNo)("TABLE_NAME").ToString
        End If
        dt.Clear()
        dt.Dispose()
        If Not strTable = "" Then
            Dim exCmd As OleDbCommand = exconn.CreateCommand
            exCmd.CommandText = "Select * From [" + strTable + "]"
            exCmd.CommandType = CommandType.Text
            Dim Xreader As OleDbDataReader = exCmd.ExecuteReader()
            Dim rowIndex As Integer
            While Xreader.Read() 'loop through all the rows
                rowIndex = dgvImportBranches.Rows.Add()
                dgvImportBranches.Rows(rowIndex).Cells(0).Value = Xreader(0).ToString
                dgvImportBranches.Rows(rowIndex).Cells(1).Value = String.Format("{0:000}", Xreader(1).ToString)
            End While
            Xreader.Close()
        End If
        exconn.Close()
        ' Needs a BranchCode column in dgvImportBranches; AddNewColumn then zero-pads its values
        ' to three digits, e.g. 7 becomes "007".
        AddNewColumn(dgvImportBranches, "BranchCode", "000")
    End Sub

    Sub OpenFile(ByVal filepath As String, ByVal SheetNo As Integer)
        Try
            If filepath = "" Then
                MsgBox("No File Selected")
                Exit Sub
            End If
            ' The Using block closes the stream even when the reader or a grid step throws, and
            ' the Catch below shows the exception text.
            Using stream As System.IO.FileStream = System.IO.File.Open(filepath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Dim excelReader As Excel.IExcelDataReader
            Dim extension As String = Path.GetExtension(filepath).ToString.ToLower()
            Dim CurrentTabName As String
            ' Only .xls goes through; any other extension leaves both grids as they were, with no
            ' message.
            If extension.Trim = ".xls" Then
                'check extension and check which library to use
                excelReader = Excel.ExcelReaderFactory.CreateBinaryReader(stream)
                ' The first sheet row becomes the column names, so it is not counted as a record
                ' and its text becomes each column's header.
                excelReader.IsFirstRowAsColumnNames = True
                Dim dsresult As DataSet = excelReader.AsDataSet()
                fullresult.Clear()
                fullresult = excelReader.AsDataSet
                ' The selected tab chooses the grid; the employee path also runs CheckErrors,
                ' which needs the Gender, JobTitle and PayMode names set by RenameColumnHeaders
                ' just before it.
                CurrentTabName = TabControl1.SelectedTab.Name
                If CurrentTabName = TabPage1.Name Then
                    PopulateGridView(dsresult, dgvImportEmployees, SheetNo)
                    RenameColumnHeaders(dgvImportEmployees)
                    CheckEmptyValues(dgvImportEmployees)
                    CheckErrors(dgvImportEmployees)
                ElseIf CurrentTabName = TabPage2.Name Then
                    PopulateGridView(dsresult, dgvImportBranches, SheetNo)
                    RenameColumnHeaders(dgvImportBranches)
                    CheckEmptyValues(dgvImportBranches)
                End If
                excelReader.Close()
            End If
            End Using

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Sub PopulateGridView(ByVal ImportDetails As DataSet, ByRef dgv As DataGridView, ByVal SheetNo As Integer)
        ' The grid is unbound and its columns removed first, so columns added by AddNewColumn or
        ' ImportDesc from an earlier load do not survive a reload.
        dgv.DataSource = Nothing
        If dgv.Columns.Count > 0 Then
            dgv.Columns.Clear()
        End If
        cboColumns.Items.Clear()
        Dim dt As SqlDataReader = Nothing
        If SheetNo >= 0 Then

            dgv.RowHeadersVisible = False
            dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' With no new-row placeholder, RowCount below equals the sheet's data rows, e.g. 40
            ' rows gives "40 ... Records to be Imported".
            dgv.AllowUserToAddRows = False
            dgv.AllowUserToDeleteRows = False
            dgv.AllowUserToOrderColumns = False
            dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            dgv.ReadOnly = True
            ' Tables(SheetNo) throws when the workbook has fewer sheets; the exception reaches
            ' OpenFile's Catch.
            dgv.DataSource = ImportDetails.Tables(SheetNo)
            dgv.Refresh()
            'load columns
            For Colindex As Integer = 1 To ImportDetails.Tables(SheetNo).Columns.Count
                cboColumns.Items.Add(ImportDetails.Tables(SheetNo).Columns(Colindex - 1).ToString)
            Next
        End If
        No_Sort_DGV_Columns(dgv)
        lblTotalRecods.Text = dgv.RowCount & " " & TabControl1.SelectedTab.Text & " Records to be Imported"
    End Sub

    Public Sub CheckEmptyValues(ByRef dgv As DataGridView)
        For Each dr As DataGridViewRow In dgv.Rows
            ' Moving the current cell scrolls the grid to each row as it is checked.
            dgv.CurrentCell = dgv.Item(0, dr.Index)
            ' Black is set once per row, so a later filled cell does not clear an earlier blank's red.
            dr.DefaultCellStyle.ForeColor = Color.Black
            For c As Integer = 0 To dgv.Columns.Count - 1
                ' Blank spreadsheet cells arrive as DBNull; the tooltip uses the header text,
                ' which is the sheet's first-row heading and not the renamed column Name.
                If IsDBNull(dr.Cells(c).Value) Then
                    dr.DefaultCellStyle.ForeColor = Color.Red
                    dr.Cells(c).ToolTipText = dgv.Columns(c).HeaderCell.Value & " is Required"
                Else
                    dr.Cells(c).ToolTipText = ""
                End If
            Next
        Next
    End Sub

    Public Sub AddNewColumn(ByRef dgv As DataGridView, ByVal CellName As String, ByVal StrLen As String)
        ' The replacement column is appended at the end, so the reformatted column moves to the
        ' last position; a reload restores the sheet's order.
        dgv.Columns.Add(CellName & 2, CellName & 2)
        For Each dr As DataGridViewRow In dgv.Rows
            If Not String.IsNullOrEmpty(dr.Cells(CellName).Value) Then
                ' The value is converted to Integer and formatted with StrLen as a custom format,
                ' e.g. "00" turns 5 into "05"; a blank cell is DBNull, which does not convert to
                ' String, and text that is not a whole number also throws, which btnConvert_Click
                ' does not catch.
                Dim StrValue As Integer = dr.Cells(CellName).Value
                dr.Cells(CellName & 2).Value = String.Format("{0:" & StrLen & "}", StrValue)
            End If
        Next
        ' The original is removed before the rename, so the name is free when the new column takes
        ' it.
        dgv.Columns.Remove(CellName)
        dgv.Columns(CellName & 2).Name = CellName
        dgv.Columns(CellName).HeaderCell.Value = CellName
        No_Sort_DGV_Columns(dgv)
    End Sub

    Public Sub AddNewColumn2(ByRef dgv As DataGridView, ByVal CellName As String)
        dgv.Columns.Add(CellName & 2, CellName & 2)
        For Each dr As DataGridViewRow In dgv.Rows
            If IsDBNull(dr.Cells(CellName).Value) Then
                dgv.Rows.Remove(dgv.CurrentRow)
            End If
            MsgBox(dr.Cells(CellName).ToString)
            If Not String.IsNullOrEmpty(dr.Cells(CellName).Value) Then
                dr.Cells(CellName & 2).Value = String.Format("{0:000}", dr.Cells(CellName).Value)
            End If
        Next
        dgv.Columns(CellName).Visible = False
        dgv.Refresh()
        MsgBox(dgv.Columns(CellName).HeaderCell.Value)
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Public Sub CheckErrors(ByRef dgv As DataGridView)
        TotalErrors = 0
        For Each dr As DataGridViewRow In dgv.Rows
            ' A blank cell holds DBNull, whose text is empty and found nowhere, so it counts as a miss.
            Dim GenderID As Integer = GetValueID("prp_Gender", "GenderDesc", "GenderID", dr.Cells("Gender").Value.ToString)
            Dim JobTitleID As Integer = GetValueID("prp_JobPosts", "JobPostName", "JobPostID", dr.Cells("JobTitle").Value.ToString)
            Dim PaymodeID As Integer = GetValueID("prp_PayModes", "ModeName", "Pmode_id", dr.Cells("PayMode").Value.ToString)
            'check errors
            If GenderID < 1 Then
                TotalErrors = TotalErrors + 1
                dr.Cells("Gender").Style.ForeColor = Color.Red
                dr.Cells("Gender").ToolTipText = "Gender Not Found"
            Else
                dr.Cells("Gender").Style.ForeColor = Color.Black
                dr.Cells("Gender").ToolTipText = ""
            End If
            If JobTitleID < 1 Then
                TotalErrors = TotalErrors + 1
                dr.Cells("JobTitle").Style.ForeColor = Color.Red
                dr.Cells("JobTitle").ToolTipText = "Job Title Not Found"
            Else
                dr.Cells("JobTitle").Style.ForeColor = Color.Black
                dr.Cells("JobTitle").ToolTipText = ""
            End If
            If PaymodeID < 1 Then
                TotalErrors = TotalErrors + 1
                dr.Cells("PayMode").Style.ForeColor = Color.Red
                dr.Cells("PayMode").ToolTipText = "Pay Mode Not found"
            Else
                dr.Cells("PayMode").Style.ForeColor = Color.Black
                dr.Cells("PayMode").ToolTipText = ""
            End If

        Next
        ' Each failed lookup counts once, so one row with an unknown gender and pay mode adds 2,
        ' and any count above zero disables OK.
        If TotalErrors > 0 Then
            btnok.Enabled = False
        Else
            btnok.Enabled = True
        End If
    End Sub


    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        ' CheckErrors is run again so TotalErrors reflects the employee grid's current values.
        CheckErrors(dgvImportEmployees)
        If TotalErrors > 0 Then
        Else
            MsgBox("No Errors Found")
        End If
        ' Removing ':' and turning '/' into '-' keeps the date and time text usable as a file
        ' name.
        LogFileName = LogFileName.Replace(":", "")
        LogFileName = "logs\" & LogFileName.Replace("/", "-")
        If Not File.Exists(App_Path() & LogFileName) Then
        End If
        ' Disabling the form blocks clicks and typing for the whole import; both are restored
        ' after it.
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False
        Dim CurrentTabName As String
        CurrentTabName = TabControl1.SelectedTab.Name
        If CurrentTabName = TabPage1.Name Then
            ImportEmployees(dgvImportEmployees)
        ElseIf CurrentTabName = TabPage2.Name Then
            ImportBranches(dgvImportBranches)
        End If
        Me.Enabled = True
        Me.Cursor = Cursors.Default
        LogFileName = ""

    End Sub

    Public Sub ImportEmployees(ByRef dgv As DataGridView)
        rtbImportLog.Text = ""
        If dgv.RowCount > 0 Then
            ' ImportDesc is added only when it is not already the last column, so repeated clicks
            ' reuse it.
            If Not dgv.Columns(dgv.Columns.Count - 1).Name = "ImportDesc" Then
                dgv.Columns.Add("ImportDesc", "Import Details")
            End If
            For Each dr As DataGridViewRow In dgv.Rows
                ' A blank cell holds DBNull, which does not convert to String; its text is empty.
                If Not String.IsNullOrEmpty(dr.Cells("SurName").Value.ToString) And Not String.IsNullOrEmpty(dr.Cells("EmployeeNo").Value.ToString) Then
                    ' An ID below 1 is taken as "not on record", and the row is imported as new.
                    Dim EmployeeID As Integer = ItemExistsCheck("prp_employees", "EmployeeNo", "Id", dr.Cells("EmployeeNo").Value)
                    If EmployeeID < 1 Then
                        ImportEmployeeDetails(dr, EmployeeID)
                        dr.DefaultCellStyle.ForeColor = Color.Green
                        dr.Cells("ImportDesc").Value = "Employee Details Imported Successfuly"
                    Else
                        ' An existing employee is only updated when chkEmployee is ticked;
                        ' otherwise the row is marked red and left alone.
                        If chkEmployee.Checked Then
                            ImportEmployeeDetails(dr, EmployeeID)
                            dr.DefaultCellStyle.ForeColor = Color.Green
                            dr.Cells("ImportDesc").Value = "Employee Details Updated Successfuly"
                        Else
                            dr.DefaultCellStyle.ForeColor = Color.Red
                            dr.Cells("ImportDesc").Value = "Employee already Exists in Records"
                        End If
                    End If
                Else
                    dr.DefaultCellStyle.ForeColor = Color.Red
                    dr.ErrorText = "Employee Name or Employee Code Missing"
                End If
                ' Moving the current cell keeps the processed row in view.
                dgv.CurrentCell = dgv.Item(0, dr.Index)
            Next
            MsgBox("Import Process Complete")

        End If
    End Sub

    Public Sub ImportBranches(ByRef dgv As DataGridView)
        If dgv.RowCount > 0 Then
            If Not dgv.Columns(dgv.Columns.Count - 1).Name = "ImportDesc" Then
                dgv.Columns.Add("ImportDesc", "Import Details")
            End If
            For Each dr As DataGridViewRow In dgv.Rows
                ' The branch code must be nonblank text; a DBNull cell does not convert for the
                ' check below.
                dgv.CurrentCell = dgvImportBranches.Item(0, dr.Index)
                If Not String.IsNullOrEmpty(dr.Cells("BranchName").Value) And Not String.IsNullOrEmpty(dr.Cells("BranchCode").Value) Then
                    ' Both codes are converted to Integer and re-padded, e.g. bank 1 gives "01"
                    ' and branch 5 gives "005", to match the stored text.
                    Dim BankCode As Integer = dr.Cells("BankCode").Value
                    Dim BankCode2 As String = String.Format("{0:00}", BankCode)
                    Dim BranchCode As Integer = dr.Cells("BranchCode").Value
                    Dim BranchCode2 As String = String.Format("{0:000}", BranchCode)
                    ' A branch counts as a duplicate only when the same branch code exists under
                    ' the same bank ID, so one branch code can repeat across banks.
                    If Not ItemExistsCheckTwoValues("prp_BankBranches", "BranchCode", BranchCode2, "BankID", GetValueID("prp_Banks", "BankCode", "Id", BankCode2)) Then
                        UpdateBankBranches(dr)
                        dr.DefaultCellStyle.ForeColor = Color.Green
                        dr.Cells("ImportDesc").Value = "Bank Branch Details Imported Successfuly"
                        EnterLog(dr.Cells("ImportDesc").Value & " Branch: " & dr.Cells("BranchName").Value & _
                                 " Code: " & BranchCode2, LogFileName)
                    Else
                        dr.DefaultCellStyle.ForeColor = Color.Red
                        dr.Cells("ImportDesc").Value = "Branch Code already Exists in Records"
                        EnterLog(dr.Cells("ImportDesc").Value & " Branch: " & dr.Cells("BranchName").Value & _
                                ", Branch Code: " & BankCode2 & BranchCode2, LogFileName)
                    End If
                Else
                    dr.DefaultCellStyle.ForeColor = Color.Red
                    dr.ErrorText = "Branch Name or Branch Code Missing"
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Each keystroke reopens the workbook, so typing 12 loads sheet 1 and then sheet 12. Clearing
    ''' either box, or a sheet number that is not a number, empties the current grid instead.
    ''' </summary>
    Private Sub txtSheetNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSheetNo.TextChanged
        ' A negative number passes here: PopulateGridView then binds nothing, RenameColumnHeaders
        ' finds no Columns(0), and OpenFile shows the exception.
        If IsNumeric(txtSheetNo.Text) And Not String.IsNullOrEmpty(txtExcelFile.Text) Then
            OpenFile(txtExcelFile.Text, txtSheetNo.Text)
        Else
            Dim CurrentTabName As String
            CurrentTabName = TabControl1.SelectedTab.Name
            If CurrentTabName = TabPage1.Name Then
                dgvImportEmployees.DataSource = Nothing
            ElseIf CurrentTabName = TabPage2.Name Then
                dgvImportBranches.DataSource = Nothing
            End If
        End If
    End Sub

    Sub OpenFile3(ByVal filepath As String, ByVal SheetNo As Integer)
    End Sub

    Private Sub btnConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvert.Click
        Dim CurrentTabName As String
        CurrentTabName = TabControl1.SelectedTab.Name
        ' The tab Name is compared with literal page names here, unlike the TabPage1.Name checks
        ' elsewhere.
        If CurrentTabName = "TabPage1" Then
            AddNewColumn(dgvImportEmployees, cboColumns.Text, txtFormat.Text)
        ElseIf CurrentTabName = "TabPage2" Then
            AddNewColumn(dgvImportBranches, cboColumns.Text, txtFormat.Text)
        End If
    End Sub

    Public Sub RenameColumnHeaders(ByRef dgv As DataGridView)
        Dim CurrentTabName As String
        CurrentTabName = TabControl1.SelectedTab.Name
        ' Only the column Name changes, which is the key for Cells("..."); headers keep the
        ' sheet's text. An employee sheet with fewer than 18 columns throws here, caught in
        ' OpenFile.
        If CurrentTabName = TabPage1.Name Then
            'change the columns names with the correct db column names
            dgv.Columns(0).Name = "EmployeeNo"
            dgv.Columns(1).Name = "SurName"
            dgv.Columns(2).Name = "MiddleName"
            dgv.Columns(3).Name = "LastName"
            dgv.Columns(4).Name = "Mobile"
            dgv.Columns(5).Name = "Email"
            dgv.Columns(6).Name = "IDNO"
            dgv.Columns(7).Name = "BasicPay"
            dgv.Columns(8).Name = "PayMode"
            dgv.Columns(9).Name = "Bank"
            dgv.Columns(10).Name = "Branch"
            dgv.Columns(11).Name = "AccountNo"
            dgv.Columns(12).Name = "PIN"
            dgv.Columns(13).Name = "NHIFNO"
            dgv.Columns(14).Name = "NSSFNO"
            dgv.Columns(15).Name = "Gender"
            dgv.Columns(16).Name = "OtherIncome"
            dgv.Columns(17).Name = "JobTitle"
        ElseIf CurrentTabName = TabPage2.Name Then
            dgv.Columns(0).Name = "BranchName"
            dgv.Columns(1).Name = "BankCode"
            dgv.Columns(2).Name = "BranchCode"
        End If
    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        MsgBox(GetValueID("prp_BankBranches", "BranchCode", "BranchID", "100"))
    End Sub

    Public Sub EnterLog(ByVal msg As String, ByVal fiLeNames As String)
    End Sub

    Private Sub chkDeleteDetails_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDeleteDetails.CheckedChanged
        ' Ticking one box unticks and disables the other, and unticking re-enables it; setting
        ' Checked to a value it already has raises no further CheckedChanged.
        If chkDeleteDetails.Checked Then
            chks(chkEmployee, False, False)
        Else
            chks(chkEmployee, False, True)
        End If
    End Sub

    ''' <summary>
    ''' Sets Checked before Enabled, so any CheckedChanged raised by the first assignment runs while
    ''' the box is still in its old enabled state.
    ''' </summary>
    Public Sub chks(ByRef chk As CheckBox, ByVal CheckStatus As Boolean, ByVal EnabledStatus As Boolean)
        chk.Checked = CheckStatus
        chk.Enabled = EnabledStatus
    End Sub

    Private Sub chkEmployee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEmployee.CheckedChanged
        If chkEmployee.Checked Then
            chks(chkDeleteDetails, False, False)
        Else
            chks(chkDeleteDetails, False, True)
        End If
    End Sub
End Class
