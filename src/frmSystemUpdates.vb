#Region "Imports"
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Linq
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Drawing
#End Region

Public Class frmSystemUpdates
    Dim reader As SqlDataReader = Nothing
    Dim cmd As SqlCommand = Nothing
    Dim sql As String = Nothing
    Public ErrCode As Integer = Nothing
    Public ErrType As String = Nothing
    Dim ItemName As String = Nothing
    Dim UpdateString As String = Nothing
    Public DBLink As SqlConnection = Nothing
#Region "Form Events"
    ''' <summary>
    ''' Emptying the editor on close means no leftover script text remains on the form when it
    ''' closes.
    ''' </summary>
    Private Sub frmSystemUpdates_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ClearControls()
    End Sub
    ''' <summary>
    ''' The IsLoading flag stops the three SelectedIndexChanged handlers from loading a definition
    ''' while the combos are being bound. Each GetAll call also sets and clears the flag itself. The
    ''' last call fills rtbUpdates with the scalar functions changed on or after the date picker's
    ''' value.
    ''' </summary>
    Private Sub frmSystemUpdates_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        IsLoading = True
        GetAllTables(cboTables, "modify_date")
        GetAllProcedures(cboProcedures, "modify_date")
        GetAllFunctions(cboFunctions, "modify_date")
        GetAllFunctionsList(cboFunctions, "modify_date", dtpPayrollDate)
        IsLoading = False
    End Sub
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        ' The whole editor text is run only after the user answers Yes. No is a no-op.
        If MsgBox("Are you sure you want to Update the System?", vbQuestion + vbYesNo) = vbYes Then
            ExecuteSQLStmt2(rtbUpdates.Text)
        End If
    End Sub
    ''' <summary>
    ''' The text is sent as one command through ExecuteNonQuery on the connection from Conn(). On
    ''' success the editor text turns black; on any exception it turns red and the server message is
    ''' shown. The user can then see that the script did not apply and edit it.
    ''' </summary>
    Private Sub ExecuteSQLStmt2(ByVal sql As String)
        cmd = New SqlCommand(sql, Conn()) 'command object to execute the SQL statement
        Try
            cmd.ExecuteNonQuery()
            MsgBox("The System was Updated Successfully", vbInformation, "Automatic System Update")
            rtbUpdates.ForeColor = System.Drawing.Color.Black
        Catch ex As Exception
            rtbUpdates.ForeColor = System.Drawing.Color.Red
            MsgBox(ex.Message, MsgBoxStyle.Critical, "System Error")
        End Try
    End Sub
    ''' <summary>
    ''' Finds the line holding the caret and paints that line black. Inside that line, each pair of
    ''' "=" signs and the text between them is painted green, and then the caret is put back. On
    ''' Error Resume Next means any error from a string or selection call is skipped and the next
    ''' statement runs.
    ''' </summary>
    Public Sub txt(ByRef RichTextBox1 As RichTextBox)
        Dim StringBegin As Long
        Dim StringEnd As Long
        Dim CurrentPosition As Long
        Dim TextStart As Long
        Dim iEnd As Integer
        Dim jEnd As Integer

        'Save Cursor Beginning Position
        On Error Resume Next
        If RichTextBox1.TextLength = 0 Then
            Exit Sub
        End If
        ' CurrentPosition keeps the caret so the selection changes made for colouring can be
        ' undone at the end.
        CurrentPosition = RichTextBox1.SelectionStart
        StringBegin = RichTextBox1.SelectionStart
        StringEnd = StringBegin
        iEnd = 1
        jEnd = 1
        ' InStr and InStrRev give 1-based positions, while SelectionStart is 0-based. The 1-based
        ' position of the previous line feed therefore equals the 0-based index of the first
        ' character of the caret's line. If there is no earlier line feed, the line starts at 1.
        iEnd = InStrRev(RichTextBox1.Text, Chr(10), StringBegin)

        If iEnd = 0 Then
            iEnd = 1
        End If

        ' The end of the line is the next line feed after the caret. If there is none, the line
        ' runs to the end of the text.
        jEnd = InStr(StringBegin, RichTextBox1.Text, Chr(10))
        If jEnd = 0 Then
            jEnd = RichTextBox1.TextLength
        End If

        RichTextBox1.SelectionStart = iEnd
        RichTextBox1.SelectionLength = jEnd - iEnd + 1
        RichTextBox1.SelectionColor = System.Drawing.Color.Black


        TextStart = iEnd
        StringEnd = jEnd
        iEnd = TextStart
        jEnd = TextStart

' Each pass finds an opening "=" and the next "=" after it, both no later than the line end, and
' colours the span between them. It then continues searching from just past the closing "=".
' Example on the text x=1=y with the caret at 3: the first "=" is at 2 and the second at 4, so
' jEnd becomes 5. Selection start 1 with length 3 paints "=1=" green. The next search from 5 finds
' nothing, so the loop ends.
loop_Renamed:
        iEnd = InStr(jEnd, RichTextBox1.Text, "=")
        If iEnd = 0 Then GoTo err_Renamed
        If iEnd > StringEnd Then GoTo err_Renamed
        ' An "=" in the last character has no room for a partner, so the search stops there.
        If iEnd = Len(RichTextBox1.Text) Then GoTo err_Renamed
        jEnd = InStr(iEnd + 1, RichTextBox1.Text, "=")
        If jEnd = 0 Then GoTo err_Renamed
        If jEnd > StringEnd Then GoTo err_Renamed
        jEnd = jEnd + 1

        ' Subtracting 1 converts the 1-based InStr position to the 0-based SelectionStart. The
        ' length jEnd - iEnd includes both "=" signs because jEnd was already moved one past the
        ' closing sign.
        RichTextBox1.SelectionStart = iEnd - 1
        RichTextBox1.SelectionLength = jEnd - iEnd
        RichTextBox1.SelectionColor = System.Drawing.Color.Green
        GoTo loop_Renamed
err_Renamed:
        'Restore Cursor Beginign Position
        RichTextBox1.SelectionLength = 0
        RichTextBox1.SelectionStart = CurrentPosition
        RichTextBox1.SelectionColor = System.Drawing.Color.Black

    End Sub
    Private Sub ListObjects()
    End Sub
    Public Sub ClearControls()
        rtbUpdates.Text = ""
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The two checkboxes act as a pair: checking one unchecks the other. Unchecking raises the
    ''' other handler, but that handler reloads only when its own box is checked, so the lists
    ''' reload once. All three lists are re-sorted by name.
    ''' </summary>
    Private Sub cboName_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cboName.CheckedChanged
        cboDateModified.CheckState = CheckState.Unchecked
        If cboName.CheckState = CheckState.Checked Then
            GetAllTables(cboTables, "name")
            GetAllProcedures(cboProcedures, "name")
            GetAllFunctions(cboFunctions, "name")
        End If
    End Sub

    ''' <summary>
    ''' This is the mirror of the Name checkbox: it re-sorts all three lists by modification date,
    ''' newest first.
    ''' </summary>
    Private Sub cboDateModified_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cboDateModified.CheckedChanged
        cboName.CheckState = CheckState.Unchecked
        If cboDateModified.CheckState = CheckState.Checked Then
            GetAllTables(cboTables, "modify_date")
            GetAllProcedures(cboProcedures, "modify_date")
            GetAllFunctions(cboFunctions, "modify_date")
        End If
    End Sub

    ''' <summary>
    ''' The SelectedValue is the object_id bound as ValueMember. It is passed as an Integer to load
    ''' that procedure's definition into the editor.
    ''' </summary>
    Private Sub cboProcedures_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboProcedures.SelectedIndexChanged
        If IsLoading = False Then
            ProcedureDetails(rtbUpdates, cboProcedures.SelectedValue)
        End If
    End Sub

    Private Sub btnUpdate_Click(sender As System.Object, e As System.EventArgs) Handles btnUpdate.Click
        ' Comparing StrPtr of the result with intInputBoxCancel separates Cancel, which returns
        ' silently, from an empty or wrong entry, which shows Wrong Password. Only a matching
        ' entry starts QueryExpress.exe from the application folder.
        Dim strPassword = InputBox("Enter Password", "Acess Denied")
        If StrPtr(strPassword) = intInputBoxCancel Then
            Return
        ElseIf Not String.IsNullOrEmpty(strPassword) And strPassword = "<admin-password>" Then
            Dim proc As New Process
            Dim Proc_info As New ProcessStartInfo(App_Path() & "QueryExpress.exe")
            proc.StartInfo = Proc_info
            proc.Start()
        Else
            MsgBox("Wrong Password", vbExclamation, "User Access")
        End If
    End Sub

    Private Sub cboTables_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboTables.SelectedIndexChanged
        If IsLoading = False Then
            ObjectDetails(rtbUpdates, cboTables.SelectedValue)
        End If
    End Sub

    Private Sub cboFunctions_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboFunctions.SelectedIndexChanged
        If IsLoading = False Then
            FunctionDetails(rtbUpdates, cboFunctions.SelectedValue)
        End If
    End Sub

#End Region

#Region "Routines and Functions"

    ''' <summary>
    ''' Binds the combo to one row per stored procedure. The display text is the name, a dash and
    ''' the modification date; the value is object_id. Any OrderBy other than "name" becomes
    ''' modify_date, so only those two column names are joined into the ORDER BY text. Both sort
    ''' descending.
    ''' </summary>
    Public Sub GetAllProcedures(ByVal cbo As ComboBox, ByVal OrderBy As String)
        IsLoading = True
        Dim cmd As SqlCommand
        Dim Dt As New DataTable
        If OrderBy <> "name" Then OrderBy = "modify_date"
        ' Convert style 106 gives day, abbreviated month and four-digit year, which fits in
        ' VARCHAR(11).
        cmd = New SqlCommand("SELECT (Name + ' - ' +convert(VARCHAR(11), modify_date, 106)) as Name,object_id FROM SYS.PROCEDURES ORDER BY  " & OrderBy & " DESC", Conn())
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@OrderBy", OrderBy)
        Dim sda As SqlDataAdapter = New SqlDataAdapter
        sda.SelectCommand = cmd
        sda.Fill(Dt)
        cbo.DataSource = Dt
        cbo.DisplayMember = "Name"
        cbo.ValueMember = "object_id"
        ' Setting SelectedIndex to -1 leaves nothing chosen after binding. The IsLoading flag is
        ' still set at this point, so the selection handler does not fire a lookup.
        cbo.SelectedIndex = -1
        IsLoading = False
    End Sub
    ''' <summary>
    ''' Works the same way as GetAllProcedures but reads sys.tables. A selected value here is passed
    ''' to ObjectDetails to list columns.
    ''' </summary>
    Public Sub GetAllTables(ByVal cbo As ComboBox, ByVal OrderBy As String)
        IsLoading = True
        Dim cmd As SqlCommand
        Dim Dt As New DataTable
        If OrderBy <> "name" Then OrderBy = "modify_date"
        cmd = New SqlCommand("SELECT (Name + ' - ' +convert(VARCHAR(11), modify_date, 106)) as Name,object_id FROM SYS.TABLES ORDER BY  " & OrderBy & " DESC", Conn())
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@OrderBy", OrderBy)
        Dim sda As SqlDataAdapter = New SqlDataAdapter
        sda.SelectCommand = cmd
        sda.Fill(Dt)
        cbo.DataSource = Dt
        cbo.DisplayMember = "Name"
        cbo.ValueMember = "object_id"
        cbo.SelectedIndex = -1
        IsLoading = False
    End Sub
    ''' <summary>
    ''' Works the same way as GetAllProcedures but lists objects of type FN, which are SQL Server
    ''' scalar functions.
    ''' </summary>
    Public Sub GetAllFunctions(ByVal cbo As ComboBox, ByVal OrderBy As String)
        IsLoading = True
        Dim cmd As SqlCommand
        Dim Dt As New DataTable
        If OrderBy <> "name" Then OrderBy = "modify_date"
        cmd = New SqlCommand("SELECT (Name + ' - ' +convert(VARCHAR(11), modify_date, 106)) as Name,object_id FROM SYS.all_objects where type = 'FN' ORDER BY  " & OrderBy & " DESC", Conn())
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@OrderBy", OrderBy)
        Dim sda As SqlDataAdapter = New SqlDataAdapter
        sda.SelectCommand = cmd
        sda.Fill(Dt)
        cbo.DataSource = Dt
        cbo.DisplayMember = "Name"
        cbo.ValueMember = "object_id"
        cbo.SelectedIndex = -1
        IsLoading = False
    End Sub
    ''' <summary>
    ''' Rewrites rtbUpdates with one line per procedure modified on or after the date picker's
    ''' value. When chkDetails is checked, each name line is followed by that procedure's full
    ''' definition. The text is rebuilt from empty on every call, so repeated calls do not stack
    ''' output.
    ''' </summary>
    Public Sub GetAllProceduresist(ByVal cbo As ComboBox, ByVal OrderBy As String, ByRef dtp As DateTimePicker)
        rtbUpdates.Text = ""
        IsLoading = True
        Dim cmd As SqlCommand
        Dim Dt As New DataTable
        Dim reader As SqlDataReader = Nothing
        If OrderBy <> "name" Then OrderBy = "modify_date"
        cmd = New SqlCommand("SELECT (Name + ' - ' +convert(VARCHAR(11), modify_date, 106)) as Name,object_id,(Name) as procname FROM SYS.PROCEDURES where modify_date >=@dtp ORDER BY  " & OrderBy & " DESC", Conn())
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@OrderBy", OrderBy)
        cmd.Parameters.AddWithValue("@dtp", dtp.Value)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        Try
            reader = cmd.ExecuteReader
            If reader.HasRows Then
                While reader.Read
                    rtbUpdates.Text = rtbUpdates.Text & reader("Name").ToString & vbCrLf
                    If chkDetails.Checked Then
                        ' The object_id is read as text and converted to the Integer parameter of
                        ' ProcedureDetailsList, which appends rather than replaces.
                        ProcedureDetailsList(rtbUpdates, (reader("object_id").ToString))
                    End If

                End While
            End If
        Catch e As Exception
            MsgBox(e.Message)
        End Try


        IsLoading = False
    End Sub
    ''' <summary>
    ''' This is the function counterpart of GetAllProceduresist. It lists scalar functions modified
    ''' on or after the picker date and, when details are on, appends each definition.
    ''' </summary>
    Public Sub GetAllFunctionsList(ByVal cbo As ComboBox, ByVal OrderBy As String, ByRef dtp As DateTimePicker)
        rtbUpdates.Text = ""
        IsLoading = True
        Dim cmd As SqlCommand
        Dim Dt As New DataTable
        Dim reader As SqlDataReader = Nothing
        If OrderBy <> "name" Then OrderBy = "modify_date"
        cmd = New SqlCommand("SELECT (Name + ' - ' +convert(VARCHAR(11), modify_date, 106)) as Name,object_id, (Name) as funcname FROM SYS.all_objects where type = 'FN' and modify_date >=@dtp ORDER BY  " & OrderBy & " DESC", Conn())
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@OrderBy", OrderBy)
        cmd.Parameters.AddWithValue("@dtp", dtp.Value)
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()
        Try
            reader = cmd.ExecuteReader
            If reader.HasRows Then
                While reader.Read
                    rtbUpdates.Text = rtbUpdates.Text & reader("Name").ToString & vbCrLf
                    If chkDetails.Checked Then
                        FunctionDetailsList(rtbUpdates, (reader("object_id").ToString))
                    End If

                End While
            End If
        Catch e As Exception
            MsgBox(e.Message)
        End Try


        IsLoading = False
    End Sub
    ''' <summary>
    ''' Looks up the definition text of one stored procedure by object_id through sys.sql_modules
    ''' and replaces the editor text with it. Type 'P' limits the match to procedures, so another
    ''' kind of id yields no row and the editor is cleared.
    ''' </summary>
    Public Sub ProcedureDetails(ByRef Rtxt As RichTextBox, ByVal ProcName As Integer)
        Dim cmd As SqlCommand
        Dim reader As SqlDataReader = Nothing
        cmd = New SqlCommand("select p.[type], p.[name], c.[definition] from sys.objects p join sys.sql_modules c on p.object_id = c.object_id where p.[type] = 'P' and p.object_id=@ProcName", Conn())
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@ProcName", ProcName)
        reader = cmd.ExecuteReader
        If reader.HasRows Then
            While reader.Read
                Rtxt.Text = reader("definition").ToString
            End While
            Conn().Close()
        Else
            Rtxt.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' This differs from ProcedureDetails only in appending the definition plus a line break, so
    ''' several definitions can follow each other in the list view. With no matching row, the whole
    ''' box is cleared.
    ''' </summary>
    Public Sub ProcedureDetailsList(ByRef Rtxt As RichTextBox, ByVal ProcName As Integer)
        Dim cmd As SqlCommand
        Dim reader As SqlDataReader = Nothing
        cmd = New SqlCommand("select p.[type], p.[name], c.[definition] from sys.objects p join sys.sql_modules c on p.object_id = c.object_id where p.[type] = 'P' and p.object_id=@ProcName", Conn())
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@ProcName", ProcName)
        reader = cmd.ExecuteReader
        If reader.HasRows Then
            While reader.Read
                Rtxt.Text = Rtxt.Text & reader("definition").ToString & vbCrLf
            End While
            Conn().Close()
        Else
            Rtxt.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Replaces the editor text with the definition of the scalar function whose object_id is
    ''' given. If no FN object matches, the editor is cleared.
    ''' </summary>
    Public Sub FunctionDetails(ByRef Rtxt As RichTextBox, ByVal objectid As Integer)
        Dim cmd As SqlCommand
        Dim reader As SqlDataReader = Nothing
        cmd = New SqlCommand("select p.[type], p.[name], c.[definition] from sys.objects p join sys.sql_modules c on p.object_id = c.object_id where p.[type] = 'FN' and p.object_id=@objectid", Conn())
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@objectid", objectid)
        reader = cmd.ExecuteReader
        If reader.HasRows Then
            While reader.Read
                Rtxt.Text = reader("definition").ToString

            End While
            Conn().Close()
        Else
            Rtxt.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Appending version of FunctionDetails, used while building the dated function list.
    ''' </summary>
    Public Sub FunctionDetailsList(ByRef Rtxt As RichTextBox, ByVal objectid As Integer)
        Dim cmd As SqlCommand
        Dim reader As SqlDataReader = Nothing
        cmd = New SqlCommand("select p.[type], p.[name], c.[definition] from sys.objects p join sys.sql_modules c on p.object_id = c.object_id where p.[type] = 'FN' and p.object_id=@objectid", Conn())
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@objectid", objectid)
        reader = cmd.ExecuteReader
        If reader.HasRows Then
            While reader.Read
                Rtxt.Text = Rtxt.Text & reader("definition").ToString & vbCrLf

            End While
            Conn().Close()
        Else
            Rtxt.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Lists a table's columns, one "ColumnName - DataType" line each, for example "Id - int".
    ''' Types are found by joining sys.types on system_type_id. The editor is cleared first, so each
    ''' selection shows only one table.
    ''' </summary>
    Public Sub ObjectDetails(ByRef Rtxt As RichTextBox, ByVal ObjectID As Integer)
        Rtxt.Text = ""
        Dim cmd As SqlCommand
        Dim reader As SqlDataReader = Nothing
        cmd = New SqlCommand("SELECT t.name AS TableName, SCHEMA_NAME(t.schema_id) AS SchemaName, c.name AS ColumnName, tp.name as DataType FROM sys.tables AS t INNER JOIN sys.columns c ON t.OBJECT_ID = c.OBJECT_ID INNER JOIN sys.types tp ON c.system_type_id =  tp.system_type_id where t.object_id=@ObjectID order by modify_date asc", Conn())
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@ObjectID", ObjectID)
        reader = cmd.ExecuteReader
        If reader.HasRows Then
            While reader.Read
                Rtxt.Text = Rtxt.Text & reader("ColumnName").ToString & " - " & reader("DataType").ToString & vbCrLf
            End While
            Conn().Close()
        Else
            Rtxt.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Adds each row of sys.procedures straight into the combo's Items instead of binding a
    ''' DataTable.
    ''' </summary>
    Public Sub GetAllProcedures2(ByVal cbo As ComboBox)
        Dim cmd As New SqlCommand
        Dim reader As SqlDataReader = Nothing
        cmd.CommandText = "SELECT * FROM SYS.PROCEDURES"
        cmd.CommandType = CommandType.Text
        cmd.Connection = Conn()

        reader = cmd.ExecuteReader
        If reader.HasRows Then
            While reader.Read
                cbo.Items.Add(reader("").ToString)
            End While
            Conn().Close()
        Else

        End If

    End Sub
    ''' <summary>
    ''' Re-runs the dated listing for whichever mode is chosen. RadioButton1 lists functions and
    ''' RadioButton2 lists procedures; with neither checked, nothing happens. The IsLoading check
    ''' skips the rebuild while another list is being loaded.
    ''' </summary>
    Private Sub dtpPayrollDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpPayrollDate.ValueChanged
        If IsLoading = False Then
            If RadioButton1.Checked Then
                GetAllFunctionsList(cboProcedures, "modify_date", dtpPayrollDate)
            ElseIf RadioButton2.Checked Then
                GetAllProceduresist(cboFunctions, "modify_date", dtpPayrollDate)
            End If

        End If
    End Sub
#End Region


    ''' <summary>
    ''' Switching mode rebuilds the dated list at once through the date handler.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        dtpPayrollDate_ValueChanged(sender, e)
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        dtpPayrollDate_ValueChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Toggling details rebuilds the list so that definitions are shown or dropped straight away.
    ''' </summary>
    Private Sub chkDetails_CheckedChanged(sender As Object, e As EventArgs) Handles chkDetails.CheckedChanged
        dtpPayrollDate_ValueChanged(sender, e)
    End Sub
End Class
