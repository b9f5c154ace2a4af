Imports System.Data.SqlClient
Imports System.Data
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Xml
Imports System.Management

''' <summary>
''' Holds the session state as shared module fields, and the database, report, login and settings
''' helpers that read and write it. GetCompanySettings must fill the connection fields before
''' anything else runs, because Conn opens a new connection from DbConnString for each query and the
''' report methods log on with CurrentServerName and the related fields. Get_SystemInfo stores the
''' BIOS serial that the login methods use as the station. Conn records whether it succeeded in
''' connected, and LogActivity, LogActivity2 and GetCompanyDetails branch on that flag. Every report
''' method loads a .rpt file from the folder named in prp_Headings, points each of its tables at the
''' current database, and then either shows it in FrmReportViewer or prints it.
''' </summary>
Module ModConnect
    ''' <summary>
    ''' Each Conn or Conn5 call sets this flag, so it reflects only the most recent connection
    ''' attempt.
    ''' </summary>
    Public connected As Boolean
    Public status As String
    Public username As String
    Public UserID As Integer
    Public SerialNumber As String = ""
    Public usergroup As String
    Public UserGroupID As Integer = 0
    Public CurrentEmployeeID As Integer = 0
    Public CurrentCompanyID As Integer = 0
    Public CurrentCompanyName As String = ""
    Public AddCompany As Boolean = False
    Public AddSupplier As Boolean = False
    Public AddItemType As Boolean = False
    Public EditJobCard As Boolean = False
    Public EditInvoice As Boolean = False
    Public EditInvoice2 As Boolean = False
    Public LoginState As Boolean = False
    Public AddCategoryName As Boolean = False
    Public AddUnitName As Boolean = False
    Public firstname As String
    Public InvoiceStatus As Integer = 0
    Public othernames As String
    Public stafftype As String
    Public grouptype As String
    Public msg As String
    Public rec As SqlClient.SqlDataReader
    Public rec2 As SqlClient.SqlDataReader
    Public rec3 As SqlClient.SqlDataReader
    Public FormName As String
    Public ActivityLog As String
    Public DescriptionLog As String
    Public frmStatus As String
    Public LogUserName As String
    Public CaptionText As String
    Public CustomerID As String
    Public ProformaInvoiceStatus As String
    Public PackageName As String
    Public AccessLevel As String
    Public CreditNoteNo As String
    Public DefaultCurrencyName As String
    Public CompanyLink As String = ""
    Public ProgressBarValue As Integer = 0
    Public DefaultCurrencyID As Integer = 0
    Public HasErrors As Boolean = False
    Public IsLoading As Boolean = False
    Public LoggedUserID As Integer = 0
    ''' <summary>
    ''' GetCompanySettings fills CurrentServerName through CurrentPassword, and every report method
    ''' copies them into the logon of each table, so reports read the company database chosen there.
    ''' </summary>
    Public CurrentServerName As String = ""
    Public CurrentDatabase As String = ""
    Public CurrentUserID As String = ""
    Public CurrentPassword As String = ""
    Public LogOff As Boolean = False
    Public ShowPOS As Boolean = False
    ''' <summary>
    ''' Conn uses this connection string. It stays empty until GetCompanySettings reads CON_STR for
    ''' the chosen company, and opening with it empty lands in Conn's error message.
    ''' </summary>
    Public DbConnString As String = ""
    ''' <summary>
    ''' An empty string joined with Environment.NewLine leaves only the newline, which is a carriage
    ''' return and line feed on Windows.
    ''' </summary>
    Public CharSpace As String = String.Empty & Environment.NewLine

    Public NameofFile As String = ""
    Public TempFolderName As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Expert Trainer\Temp"


    'Update Module
    Public UpdateXmlUrl As String = "http://localhost:82/updates/Expert Trainer/2015/LatestUpdates.xml"

    ''' <summary>
    ''' GetCompanySettings uses this as its XPath prefix and appends a type name and an Id filter to
    ''' it, so the settings file must have this root element.
    ''' </summary>
    Public SelectedNodePath As String = "/Expert_Trainer/"
    Public CheckUpdates As Integer = 0
    ''' <summary>
    ''' This is the default printer name. GetCompanyDetails replaces it with the PrinterName column
    ''' when it finds the company row.
    ''' </summary>
    Public PrinterName As String = "Thermal"
    Public EmpLogID As String = ""
    Public DebugMode As Boolean = False
    Public SQLText As String = ""
    ''' <summary>
    ''' This is a shared command, reader and adapter for callers in other modules. cmdString
    ''' prepares cmd for each new statement.
    ''' </summary>
    Public cmd As New SqlClient.SqlCommand
    Public dr As SqlClient.SqlDataReader = Nothing
    Public da As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Clears the previous statement's parameters so they do not carry over into the new SQL, then
    ''' binds cmd to a freshly opened connection from Conn. Callers add their parameters and execute
    ''' afterwards.
    ''' </summary>
    Public Sub cmdString(ByVal SQL As String)
        cmd.Parameters.Clear()
        cmd.CommandText = SQL
        cmd.Connection = Conn()
    End Sub

    ''' <summary>
    ''' Builds a new connection on every call instead of reusing one, so each caller owns what it
    ''' gets back and must close it. On failure the closed connection is still returned, and only
    ''' connected and the message box signal the error.
    ''' </summary>
    Public Function Conn() As SqlConnection
        Dim Connection As New SqlConnection
        Connection.Dispose()
        Try
            Connection.ConnectionString = DbConnString
            ' Empties every SqlClient pool before opening, so Open sets up a new physical
            ' connection instead of taking a pooled one.
            SqlClient.SqlConnection.ClearAllPools()
            Connection.Open()
            connected = True
        Catch ex As Exception
            connected = False
            MsgBox("Server connection error" & vbCrLf & "Contact the System Administrator for asistance")
        End Try
        Return Connection
    End Function
    ''' <summary>
    ''' Follows the same pattern as Conn, but takes its connection string from the CON_STR key of
    ''' the application configuration file and shows the exception text on failure. It clears
    ''' connected first so that an earlier success cannot mask a failure here.
    ''' </summary>
    Public Function Conn5() As SqlConnection
        connected = False
        Dim Connection5 As New SqlConnection
        Try
            If Connection5.State = ConnectionState.Closed Then
                connected = False
                Connection5.ConnectionString = System.Configuration.ConfigurationManager.AppSettings.Get("CON_STR")
                SqlClient.SqlConnection.ClearAllPools()
                Connection5.Open()
                connected = True
            End If
        Catch ex As Exception
            connected = False
            MsgBox("Server connection error" & vbCrLf & ex.Message)
        End Try
        Return Connection5
    End Function

    ''' <summary>
    ''' Returns the MD5 digest of the input as lowercase hex. The text becomes bytes through
    ''' Encoding.Default, so the same text can hash differently where the default code page differs.
    ''' Each of the 16 digest bytes is written as two digits, so a byte of 10 becomes "0a".
    ''' </summary>
    Public Function getMd5Hash(ByVal input As String) As String
        On Error Resume Next
        Dim md5Hasher As MD5 = MD5.Create()
        Dim data As Byte() = md5Hasher.ComputeHash(System.Text.Encoding.Default.GetBytes(input))
        Dim sBuilder As New StringBuilder()
        Dim i As Integer
        For i = 0 To data.Length - 1
            sBuilder.Append(data(i).ToString("x2"))
        Next

        Return sBuilder.ToString()
    End Function
    ''' <summary>
    ''' BaseDirectory ends with a path separator, which is why callers append "Reports\" or a file
    ''' name to it directly.
    ''' </summary>
    Public Function App_Path() As String
        App_Path = System.AppDomain.CurrentDomain.BaseDirectory()
    End Function
    ''' <summary>
    ''' Writes one audit row through the LogActivityDetails procedure, taking its values from module
    ''' fields. Callers therefore set ActivityLog, DescriptionLog and EmpLogID before calling, and
    ''' username names the actor.
    ''' </summary>
    Public Sub LogActivity()
        Dim cmd As New SqlClient.SqlCommand
        Dim param(7) As SqlClient.SqlParameter

        ' This tests the flag left by the previous Conn call, before this method opens a
        ' connection of its own.
        If connected = True Then
            Dim oComm As New SqlCommand
            Dim oRead As SqlDataReader = Nothing
            cmd.CommandText = "LogActivityDetails"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = Conn()
            param(0) = New SqlClient.SqlParameter("@Username", SqlDbType.Text)
            param(0).Value = username
            param(1) = New SqlClient.SqlParameter("@ActivityLog", SqlDbType.Text)
            param(1).Value = ActivityLog
            param(2) = New SqlClient.SqlParameter("@DescriptionLog", SqlDbType.Text)
            param(2).Value = DescriptionLog
            param(3) = New SqlClient.SqlParameter("@TimeLog", SqlDbType.Time)
            ' Time and date go as separate Time and Date parameters, and both come from the local
            ' clock.
            param(3).Value = Now.TimeOfDay
            param(4) = New SqlClient.SqlParameter("@DateLog", SqlDbType.Date)
            param(4).Value = Now.Date
            param(5) = New SqlClient.SqlParameter("@LogRefID", SqlDbType.Text)
            param(5).Value = EmpLogID

            cmd.Parameters.Add(param(0))
            cmd.Parameters.Add(param(1))
            cmd.Parameters.Add(param(2))
            cmd.Parameters.Add(param(3))
            cmd.Parameters.Add(param(4))
            cmd.Parameters.Add(param(5))

            ' CloseConnection ties the connection's life to the reader, so the Close below also
            ' releases the connection that Conn opened.
            oRead = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Dim Message As String = ""
            ' Reads through any rows the procedure returns, keeping the first column of the last
            ' row.
            While oRead.Read
                Message = oRead(0).ToString
            End While
            oRead.Close()
            LogUserName = ""
        Else
            MsgBox("Error occured while saving the record." & vbCrLf & "Database connection Could not be found", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Loads the named report, points it at the current company database and previews it for a date
    ''' range. The file path is App_Path, then Reports, then the Heading_Description of the
    ''' prp_Headings row named Reports, then the report name. For example, folder Payroll and name
    ''' Payslip give ...\Reports\Payroll\Payslip.rpt.
    ''' </summary>
    Public Sub PrintPreviewReports(ByVal REPORTNAME As String, ByVal DateFrom As Date, ByVal DateTo As Date)
        Dim report As New ReportDocument
        Dim Tableinfo As New TableLogOnInfo
        Dim i As Integer
        report.Load(App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt")
        report.FileName = App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt"
        Tableinfo.ConnectionInfo.UserID = CurrentUserID
        Tableinfo.ConnectionInfo.Password = CurrentPassword
        Tableinfo.ConnectionInfo.ServerName = CurrentServerName
        Tableinfo.ConnectionInfo.DatabaseName = CurrentDatabase

        ' Applying the logon to every table makes the report query the database chosen by
        ' GetCompanySettings rather than the one saved in the .rpt file.
        For i = 0 To report.Database.Tables.Count - 1
            report.Database.Tables(i).ApplyLogOnInfo(Tableinfo)
        Next i

        ' The dates go as text with the time fixed at midnight: 5 March 2015 at 14:20 becomes
        ' 05/03/2015 00:00:00. The slash stands for the current culture's date separator.
        report.SetParameterValue("@DateFrom", Format(DateFrom, "dd/MM/yyyy 00:00:00"))
        report.SetParameterValue("@DateTo", Format(DateTo, "dd/MM/yyyy 00:00:00"))

        FrmReportViewer.CrystalReportViewer1.ShowPrintButton = True
        FrmReportViewer.CrystalReportViewer1.ReportSource = report
        FrmReportViewer.CrystalReportViewer1.Refresh()
        ' The value 2 is FormWindowState.Maximized. Show uses the form's default instance, so
        ' every preview shows the report in that one viewer window.
        FrmReportViewer.WindowState = 2
        FrmReportViewer.Show()
    End Sub
    ''' <summary>
    ''' Prints a date-range report directly instead of previewing it. The PrinterName argument hides
    ''' the module field of the same name.
    ''' </summary>
    Public Sub PrintTransaction(ByVal DateFrom As Date, ByVal DateTo As Date, ByVal REPORTNAME As String, ByVal PrinterName As String)
        Dim report As New ReportDocument
        Dim Tableinfo As New TableLogOnInfo
        Dim i As Integer
        report.Load(App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt")
        report.FileName = App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt"
        Tableinfo.ConnectionInfo.UserID = CurrentUserID
        Tableinfo.ConnectionInfo.Password = CurrentPassword
        Tableinfo.ConnectionInfo.ServerName = CurrentServerName
        Tableinfo.ConnectionInfo.DatabaseName = CurrentDatabase

        For i = 0 To report.Database.Tables.Count - 1
            report.Database.Tables(i).ApplyLogOnInfo(Tableinfo)
        Next i

        report.SetParameterValue("@DateFrom", Format(DateFrom, "dd/MM/yyyy 00:00:00"))
        report.SetParameterValue("@DateTo", Format(DateTo, "dd/MM/yyyy 00:00:00"))
        report.PrintOptions.PrinterName = PrinterName
        ' The arguments mean one copy, collated, from page 1 to page 1, so only the first page is
        ' printed.
        report.PrintToPrinter(1, True, 1, 1)
        ' Closes the report here because no viewer holds it after printing.
        report.Close()
    End Sub
    ''' <summary>
    ''' Makes the same stored-procedure call as LogActivity, but the activity, description and
    ''' reference come in as arguments. These hide the ActivityLog and DescriptionLog module fields,
    ''' so those fields are neither read nor changed.
    ''' </summary>
    Public Sub LogActivity2(ByVal ActivityLog As String, ByVal DescriptionLog As String, ByVal LogRefID As String)
        Dim cmd As New SqlClient.SqlCommand
        Dim param(27) As SqlClient.SqlParameter

        If connected = True Then
            Dim oComm As New SqlCommand
            Dim oRead As SqlDataReader = Nothing
            cmd.CommandText = "LogActivityDetails"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = Conn()
            param(0) = New SqlClient.SqlParameter("@Username", SqlDbType.Text)
            param(0).Value = username
            param(1) = New SqlClient.SqlParameter("@ActivityLog", SqlDbType.Text)
            param(1).Value = ActivityLog
            param(2) = New SqlClient.SqlParameter("@DescriptionLog", SqlDbType.Text)
            param(2).Value = DescriptionLog
            param(3) = New SqlClient.SqlParameter("@TimeLog", SqlDbType.Time)
            param(3).Value = Now.TimeOfDay
            param(4) = New SqlClient.SqlParameter("@DateLog", SqlDbType.Date)
            param(4).Value = Now.Date
            param(5) = New SqlClient.SqlParameter("@LogRefID", SqlDbType.Text)
            param(5).Value = LogRefID

            cmd.Parameters.Add(param(0))
            cmd.Parameters.Add(param(1))
            cmd.Parameters.Add(param(2))
            cmd.Parameters.Add(param(3))
            cmd.Parameters.Add(param(4))
            cmd.Parameters.Add(param(5))

            oRead = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Dim Message As String = ""
            While oRead.Read
                Message = oRead(0).ToString
            End While
            oRead.Close()
            LogUserName = ""
        Else
            MsgBox("Error occured while saving the Log Activity." & vbCrLf & "Database connection Could not be found", MsgBoxStyle.Critical)
        End If
    End Sub
    ''' <summary>
    ''' Clears the combo box's text and items, then adds the Proforma_id of each proforma invoice
    ''' for the customer id in the text box. A customer with no invoices leaves the combo box empty.
    ''' </summary>
    Public Sub GetProformaInvoices(ByRef cboProformaNo As ComboBox, ByRef txtCustomerID As TextBox)
        Dim SqlText As String = "select Proforma_id,CustomerID  from  prp_ProformaInvoices where CustomerID=@CustomerID"
        Dim Dr As SqlDataReader = Nothing
        Dim command As SqlCommand
        command = New SqlCommand(SqlText, Conn())
        command.CommandType = CommandType.Text
        ' If() returns "" only when Text is Nothing, so the query always receives a string.
        command.Parameters.AddWithValue("@CustomerID", If(txtCustomerID.Text, ""))
        Dr = command.ExecuteReader()
        cboProformaNo.Text = ""
        cboProformaNo.Items.Clear()
        Do While Dr.Read

            cboProformaNo.Items.Add(Dr(0).ToString())

        Loop
        ' Closing the connection also ends the reader that is still open.
        command.Connection.Close()
    End Sub
    ''' <summary>
    ''' Saves row i of the list view as one proforma line through AddProformaInvoiceDetails. Columns
    ''' 0 to 5 must hold item id, item, item type, fuel type, quantity and unit price in that order,
    ''' and each is sent as text for the server to convert.
    ''' </summary>
    Public Sub SaveUpdateProformaDetails(ByVal i As Integer, ByRef LstV As ListView, ByVal M_Proforma_id As Integer)
        Dim SqlText As String = "AddProformaInvoiceDetails"
        Dim Dr As SqlDataReader = Nothing
        Dim command As SqlCommand
        command = New SqlCommand(SqlText, Conn())
        command.CommandType = CommandType.StoredProcedure
        command.Parameters.AddWithValue("@Proforma_id", M_Proforma_id)
        command.Parameters.AddWithValue("@ItemId", LstV.Items(i).SubItems(0).Text)
        command.Parameters.AddWithValue("@Item", LstV.Items(i).SubItems(1).Text)
        command.Parameters.AddWithValue("@ItemType", LstV.Items(i).SubItems(2).Text)
        command.Parameters.AddWithValue("@FuelType", LstV.Items(i).SubItems(3).Text)
        command.Parameters.AddWithValue("@Qty", LstV.Items(i).SubItems(4).Text)
        command.Parameters.AddWithValue("@UnitPrice", LstV.Items(i).SubItems(5).Text)
        ' A database error is shown and swallowed, and the connection is closed on both paths, so
        ' a caller looping over rows continues with the next one.
        Try
            command.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & "")
        End Try
        command.Connection.Close()
    End Sub

    Public Sub PrintPreviw(ByVal TYPENAME As String, ByVal TYPEID As Integer, ByVal REPORTNAME As String)
        Dim report As New ReportDocument
        Dim Tableinfo As New TableLogOnInfo
        Dim i As Integer
        report.Load(App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt")
        report.FileName = App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt"
        Tableinfo.ConnectionInfo.UserID = CurrentUserID
        Tableinfo.ConnectionInfo.Password = CurrentPassword
        Tableinfo.ConnectionInfo.ServerName = CurrentServerName
        Tableinfo.ConnectionInfo.DatabaseName = CurrentDatabase

        For i = 0 To report.Database.Tables.Count - 1
            report.Database.Tables(i).ApplyLogOnInfo(Tableinfo)
        Next i

        report.SetParameterValue("@" & TYPENAME & "", TYPEID)

        FrmReportViewer.CrystalReportViewer1.ShowPrintButton = True
        FrmReportViewer.CrystalReportViewer1.ReportSource = report
        FrmReportViewer.CrystalReportViewer1.Refresh()
        FrmReportViewer.WindowState = 2

        FrmReportViewer.Show()
    End Sub
    Public Sub PrintPreviwWithCustomerID(ByVal TYPENAME As String, ByVal TYPEID As Integer, ByVal REPORTNAME As String, ByVal CustNo As Long)

        Dim report As New ReportDocument
        Dim Tableinfo As New TableLogOnInfo
        Dim i As Integer
        report.Load(App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt")
        report.FileName = App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt"
        Tableinfo.ConnectionInfo.UserID = CurrentUserID
        Tableinfo.ConnectionInfo.Password = CurrentPassword
        Tableinfo.ConnectionInfo.ServerName = CurrentServerName
        Tableinfo.ConnectionInfo.DatabaseName = CurrentDatabase

        For i = 0 To report.Database.Tables.Count - 1
            report.Database.Tables(i).ApplyLogOnInfo(Tableinfo)
        Next i

        report.SetParameterValue("@" & TYPENAME & "", TYPEID)
        report.SetParameterValue("@CustomerNo", CustNo)

        FrmReportViewer.CrystalReportViewer1.ShowPrintButton = True
        FrmReportViewer.CrystalReportViewer1.ReportSource = report
        FrmReportViewer.CrystalReportViewer1.Refresh()
        FrmReportViewer.WindowState = 2

        FrmReportViewer.Show()
    End Sub
    ''' <summary>
    ''' Follows the same steps as PrintPreviw: one named integer parameter, previewed maximized in
    ''' the viewer.
    ''' </summary>
    Public Sub PrintPreviwStatement(ByVal TYPENAME As String, ByVal TYPEID As Integer, ByVal REPORTNAME As String)
        Dim report As New ReportDocument
        Dim Tableinfo As New TableLogOnInfo
        Dim i As Integer
        report.Load(App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt")
        report.FileName = App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt"
        Tableinfo.ConnectionInfo.UserID = CurrentUserID
        Tableinfo.ConnectionInfo.Password = CurrentPassword
        Tableinfo.ConnectionInfo.ServerName = CurrentServerName
        Tableinfo.ConnectionInfo.DatabaseName = CurrentDatabase

        For i = 0 To report.Database.Tables.Count - 1
            report.Database.Tables(i).ApplyLogOnInfo(Tableinfo)
        Next i

        report.SetParameterValue("@" & TYPENAME & "", TYPEID)
        FrmReportViewer.CrystalReportViewer1.ShowPrintButton = True
        FrmReportViewer.CrystalReportViewer1.ReportSource = report
        FrmReportViewer.CrystalReportViewer1.Refresh()
        FrmReportViewer.WindowState = 2

        FrmReportViewer.Show()
    End Sub
    ''' <summary>
    ''' Previews a report that takes no parameters. Unlike the other previews, it makes the viewer a
    ''' child window of MDIPayRoll.
    ''' </summary>
    Public Sub PrintReports(ByVal REPORTNAME As String)
        Dim report As New ReportDocument
        Dim Tableinfo As New TableLogOnInfo
        Dim i As Integer
        report.Load(App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt")
        report.FileName = App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt"
        Tableinfo.ConnectionInfo.UserID = CurrentUserID
        Tableinfo.ConnectionInfo.Password = CurrentPassword
        Tableinfo.ConnectionInfo.ServerName = CurrentServerName
        Tableinfo.ConnectionInfo.DatabaseName = CurrentDatabase

        For i = 0 To report.Database.Tables.Count - 1
            report.Database.Tables(i).ApplyLogOnInfo(Tableinfo)

        Next i

        FrmReportViewer.CrystalReportViewer1.ShowPrintButton = True
        FrmReportViewer.CrystalReportViewer1.ReportSource = report
        FrmReportViewer.CrystalReportViewer1.Refresh()
        FrmReportViewer.WindowState = 2
        FrmReportViewer.MdiParent = MDIPayRoll
        FrmReportViewer.Show()
    End Sub
    Public Sub PrintStock(ByVal REPORTNAME As String, ByVal CatGroup As Integer)
        Try
            Dim report As New ReportDocument
            Dim Tableinfo As New TableLogOnInfo
            Dim i As Integer
            report.Load(App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt")
            report.FileName = App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt"
            Tableinfo.ConnectionInfo.UserID = CurrentUserID
            Tableinfo.ConnectionInfo.Password = CurrentPassword
            Tableinfo.ConnectionInfo.ServerName = CurrentServerName
            Tableinfo.ConnectionInfo.DatabaseName = CurrentDatabase

            For i = 0 To report.Database.Tables.Count - 1
                report.Database.Tables(i).ApplyLogOnInfo(Tableinfo)

            Next i

            report.SetParameterValue("@CatGroup", CatGroup)
            FrmReportViewer.CrystalReportViewer1.ShowPrintButton = True
            FrmReportViewer.CrystalReportViewer1.ReportSource = report
            FrmReportViewer.CrystalReportViewer1.Refresh()
            FrmReportViewer.WindowState = 2

            FrmReportViewer.Show()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Public Sub PrintStockPerCategory(ByVal REPORTNAME As String, ByVal CatGroup As Integer, ByVal CategoryNo As Integer)
        Try
            Dim report As New ReportDocument
            Dim Tableinfo As New TableLogOnInfo
            Dim i As Integer
            report.Load(App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt")
            report.FileName = App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt"
            Tableinfo.ConnectionInfo.UserID = CurrentUserID
            Tableinfo.ConnectionInfo.Password = CurrentPassword
            Tableinfo.ConnectionInfo.ServerName = CurrentServerName
            Tableinfo.ConnectionInfo.DatabaseName = CurrentDatabase

            For i = 0 To report.Database.Tables.Count - 1
                report.Database.Tables(i).ApplyLogOnInfo(Tableinfo)

            Next i

            report.SetParameterValue("@CategoryNo", CategoryNo)
            report.SetParameterValue("@CatGroup", CatGroup)
            FrmReportViewer.CrystalReportViewer1.ShowPrintButton = True
            FrmReportViewer.CrystalReportViewer1.ReportSource = report
            FrmReportViewer.CrystalReportViewer1.Refresh()
            FrmReportViewer.WindowState = 2

            FrmReportViewer.Show()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub PrintServices(ByVal REPORTNAME As String, ByVal CatGroup As Integer)
        Try
            Dim report As New ReportDocument
            Dim Tableinfo As New TableLogOnInfo
            Dim i As Integer
            report.Load(App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt")
            report.FileName = App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt"
            Tableinfo.ConnectionInfo.UserID = CurrentUserID
            Tableinfo.ConnectionInfo.Password = CurrentPassword
            Tableinfo.ConnectionInfo.ServerName = CurrentServerName
            Tableinfo.ConnectionInfo.DatabaseName = CurrentDatabase

            For i = 0 To report.Database.Tables.Count - 1
                report.Database.Tables(i).ApplyLogOnInfo(Tableinfo)

            Next i

            report.SetParameterValue("@CatGroup", CatGroup)
            FrmReportViewer.CrystalReportViewer1.ShowPrintButton = True
            FrmReportViewer.CrystalReportViewer1.ReportSource = report
            FrmReportViewer.CrystalReportViewer1.Refresh()
            FrmReportViewer.WindowState = 2

            FrmReportViewer.Show()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Computes tax on BasicPay across five bands. Tax1 to Tax4 act as band widths and Percentage1
    ''' to Percentage5 as their rates. All pay above the first four bands is taxed at Percentage5
    ''' with no upper limit, and PersonalRelief is then subtracted with a floor of zero.
    ''' </summary>
    Public Function CalculatePAYE(ByVal BasicPay As Double, ByVal PersonalRelief As Double) As Double
        Dim Tax1Amt As Double = 0
        Dim Tax2Amt As Double = 0
        Dim Tax3Amt As Double = 0
        Dim Tax4Amt As Double = 0
        Dim Tax5Amt As Double = 0
        Dim TotalTaxAmount As Double

        ' Worked example with band widths of 10000, 9000, 9000 and 9000 and rates of 10, 15, 20,
        ' 25 and 30 percent. Pay of 25000 fills band 1 (1000) and band 2 (1350), and its remaining
        ' 6000 falls inside band 3 at 20 percent (1200), for a total of 3550.
        If BasicPay > Tax1 And BasicPay >= 0 Then
            Tax1Amt = Tax1 * Percentage1
            ' Each nested test asks whether the pay left after the earlier bands overflows the
            ' next band. If it does not, only that remainder is taxed at that band's rate, and the
            ' deeper bands stay zero.
            If BasicPay - Tax1 > Tax2 Then
                Tax2Amt = Percentage2 * Tax2
                If BasicPay - (Tax1 + Tax2) > Tax3 Then
                    Tax3Amt = Percentage3 * Tax3
                    If BasicPay - (Tax1 + Tax2 + Tax3) > Tax4 Then
                        Tax4Amt = Percentage4 * Tax4
                        If BasicPay - (Tax1 + Tax2 + Tax3 + Tax4) > Tax5 Then
                            Tax5Amt = (BasicPay - (Tax1 + Tax2 + Tax3 + Tax4)) * Percentage5
                        Else
                            Tax5Amt = (BasicPay - (Tax1 + Tax2 + Tax3 + Tax4)) * Percentage5

                        End If
                    Else
                        Tax4Amt = (BasicPay - (Tax1 + Tax2 + Tax3)) * Percentage4
                    End If
                Else
                    Tax3Amt = (BasicPay - (Tax1 + Tax2)) * Percentage3
                End If
            Else
                Tax2Amt = (BasicPay - Tax1) * Percentage2
            End If
        Else
            ' Pay at or below Tax1, or negative pay, is taxed only at the first rate on the whole
            ' amount. Pay exactly equal to Tax1 lands here and gives the same result as a full
            ' first band.
            Tax1Amt = BasicPay * Percentage1
        End If

        TotalTaxAmount = Tax1Amt + Tax2Amt + Tax3Amt + Tax4Amt + Tax5Amt
        ' Following the example, a relief of 1162 against 3550 leaves 2388. Relief larger than the
        ' tax gives 0, never a negative amount.
        If TotalTaxAmount < PersonalRelief Then
            TotalTaxAmount = 0
        Else
            If TotalTaxAmount - PersonalRelief < 0 Then
                TotalTaxAmount = 0
            Else
                TotalTaxAmount = TotalTaxAmount - PersonalRelief
            End If
        End If

        Return TotalTaxAmount
    End Function
    ''' <summary>
    ''' Returns the Heading_Description of the prp_Headings row named HeadingName. If several rows
    ''' match it returns the last one, and it returns "" when none matches or the query fails. Every
    ''' report method calls it twice per report, once for Load and once for FileName.
    ''' </summary>
    Public Function GetReportFolder(ByVal HeadingName As String) As String
        Dim SqlText As String = "select Heading_Description from prp_Headings where HeadingName=@HeadingName"
        Dim Dr As SqlDataReader = Nothing
        Dim ReturnCodeID As String = ""
        Dim command As SqlCommand
        command = New SqlCommand(SqlText, Conn())
        command.CommandType = CommandType.Text
        command.Parameters.AddWithValue("@HeadingName", If(HeadingName, ""))
        Try
            Dr = command.ExecuteReader()
            Do While Dr.Read
                ReturnCodeID = Dr(0).ToString()
            Loop
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & "<br/>")
        End Try
        command.Connection.Close()
        Return ReturnCodeID
    End Function
    ''' <summary>
    ''' With "Login", marks the user as logged in at this machine's BIOS serial. With "Logout",
    ''' clears the station and zeroes UserID and LoggedUserID even if the update then fails. Any
    ''' other value leaves the command text empty, so execution raises an error that is shown in a
    ''' message box.
    ''' </summary>
    Public Sub LoggedIn(ByVal LoggedUsername As String, ByVal LogStatus As String)
        Dim SqlText As String = ""
        If LogStatus = "Login" Then
            SqlText = "update [System_users] set LoggedIn=1,LoggedStation=@LoggedStation where UserName=@UserName"

        ElseIf LogStatus = "Logout" Then
            UserID = 0
            LoggedUserID = 0
            SqlText = "update [System_users] set LoggedIn=0, LoggedStation='' where UserName=@UserName"

        End If

        Dim Dr As SqlDataReader = Nothing
        Dim ReturnCodeID As String = ""
        Dim command As SqlCommand
        command = New SqlCommand
        command.CommandText = SqlText
        command.CommandType = CommandType.Text
        command.Connection = Conn()
        command.Parameters.AddWithValue("@UserName", LoggedUsername)
        ' @LoggedStation is added for both statements, although the logout update does not refer
        ' to it.
        command.Parameters.AddWithValue("@LoggedStation", SerialNumber)
        Try
            Dr = command.ExecuteReader()

        Catch ex As Exception
            MsgBox("Error: " & ex.Message & "<br/>")
        End Try
        command.Connection.Close()

    End Sub

    ''' <summary>
    ''' Runs the same logout update as LoggedIn does with "Logout", but leaves UserID and
    ''' LoggedUserID as they are.
    ''' </summary>
    Public Sub LogOut(ByVal LoggedUsername As String, ByVal LogStatus As String)
        Dim SqlText As String = ""
        SqlText = "update [System_users] set LoggedIn=0, LoggedStation='' where UserName=@UserName"
        Dim Dr As SqlDataReader = Nothing
        Dim ReturnCodeID As String = ""
        Dim command As SqlCommand
        command = New SqlCommand
        command.CommandText = SqlText
        command.CommandType = CommandType.Text
        command.Connection = Conn()
        command.Parameters.AddWithValue("@UserName", LoggedUsername)
        command.Parameters.AddWithValue("@LoggedStation", SerialNumber)
        Try
            Dr = command.ExecuteReader()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & "<br/>")
        End Try
        command.Connection.Close()
    End Sub


    ''' <summary>
    ''' Reads the BIOS serial number through WMI into SerialNumber, which the login methods use to
    ''' tell stations apart. If WMI returns several BIOS instances, the last one wins.
    ''' </summary>
    Public Sub Get_SystemInfo()
        Dim objWMIService As ManagementObject
        Dim objItems As ManagementObjectCollection
        Dim searcher As ManagementObjectSearcher
        Dim query As SelectQuery
        Dim objItem As ManagementObject
        query = New SelectQuery("Win32_bios")
        searcher = New ManagementObjectSearcher(query)

        objItems = searcher.Get
        objWMIService = New ManagementObject

        For Each objItem In objItems
            SerialNumber = objItem("serialnumber").ToString
        Next
    End Sub
    ''' <summary>
    ''' Returns True only when a row exists for this user at this station with LoggedIn equal to 1.
    ''' A different station, no row or a query error all give False, so a user logged in on another
    ''' machine reads as not logged in here.
    ''' </summary>
    Public Function CheckLoginStatus(ByVal LoggedUsername As String) As Boolean
        Dim SqlText As String = ""
        Dim LoginStatus As Integer = 0
        SqlText = "SELECT LoggedIn FROM [System_users] WHERE UserName=@UserName AND LoggedStation=@LoggedStation"
        Dim Dr As SqlDataReader = Nothing
        Dim ReturnCodeID As String = ""
        Dim command As SqlCommand
        command = New SqlCommand
        command.CommandText = SqlText
        command.CommandType = CommandType.Text
        command.Connection = Conn()
        command.Parameters.AddWithValue("@UserName", LoggedUsername)
        command.Parameters.AddWithValue("@LoggedStation", SerialNumber)
        Try
            Dr = command.ExecuteReader()
            Do While Dr.Read

                ' The column is turned into text and then into an integer by VB's implicit
                ' conversion, and only the value 1 counts as logged in.
                LoginStatus = Dr(0).ToString()

            Loop
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & "<br/>")
        End Try
        command.Connection.Close()
        If LoginStatus = 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Call this from a KeyPress handler. Digits, backspace (Chr(8)) and a dot pass through, and
    ''' any other key is marked Handled so the control drops it. A dot is accepted every time it is
    ''' typed, and a minus sign is never accepted.
    ''' </summary>
    Public Sub onlynumbers(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim y As Integer
        If Not (e.KeyChar >= "0" And e.KeyChar <= "9") And e.KeyChar <> Chr(8) And e.KeyChar <> "." Then
            y = 1
        Else
        End If
        If y = 1 Then
            e.Handled = True
        End If
    End Sub
    Public Sub SetPackage(ByVal CurrentPackage As String)
    End Sub
    ''' <summary>
    ''' Switches the main window's menu items and toolbar buttons of each module on or off by the
    ''' group's View right on it. A module the group has no row for is not viewable, as CheckModule
    ''' counts rows; Login and Log Off belong to no module and stay on.
    ''' </summary>
    Public Sub SetAccessLevel(ByVal AccessLevelName As String)
        ' For every row of prp_Modules, the subquery counts this group's access rows that have
        ' cView set. AccessLevelName must hold the group's numeric id, because CInt converts it
        ' and throws on other text.
        Dim cmd As New SqlCommand("SELECT m.ModuleName, (SELECT COUNT(*) FROM prp_AccessLevels a WHERE a.GroupID=@UserGroup AND a.ModuleID=m.ModuleID AND a.cView=1) FROM prp_Modules m", Conn)
        cmd.Parameters.AddWithValue("@UserGroup", CInt(AccessLevelName))
        Dim dr As SqlDataReader = cmd.ExecuteReader()
        While dr.Read()
            ' Starts empty, so a module name that matches no Case enables or disables nothing.
            Dim Items() As ToolStripItem = {}
            With MDIPayRoll
                Select Case dr(0).ToString
                    Case "File" : Items = {.FileToolStripMenuItem}
                    Case "Organisation Info" : Items = {.OrganisationInfoToolStripMenuItem, .tsbJobTitles}
                    Case "Employees" : Items = {.EmployeesToolStripMenuItem, .tsbEmployees, .tsbLoanManager, .tsbPayheads}
                    Case "Payroll Settings" : Items = {.PayrollSettingsToolStripMenuItem, .AllowancesToolStripMenuItem, .DeductionsToolStripMenuItem, .PayVariablesToolStripMenuItem, .BanksToolStripMenuItem, .BankBranchesToolStripMenuItem, .PaymentModesToolStripMenuItem, .tsbDeductions}
                    Case "Payroll" : Items = {.GeneratePayrollToolStripMenuItem, .ProcessPayrollToolStripMenuItem, .CloseMonthToolStripMenuItem, .ChangePeriodToolStripMenuItem, .ResetDeductionsToolStripMenuItem, .tsbGeneratePayslips}
                    Case "Periods" : Items = {.PeriodsToolStripMenuItem}
                    Case "Reports" : Items = {.ViewToolStripMenuItem}
                    Case "Users" : Items = {.SystemSettingsToolStripMenuItem}
                    Case "Utilities" : Items = {.LoggedUsersToolStripMenuItem, .SMSToolStripMenuItem, .tsbSMS, .tsbSMSQueue}
                    Case "Database" : Items = {.DatabaseToolStripMenuItem, .tsbBackupRestore}
                End Select
            End With
            For Each Item As ToolStripItem In Items
                ' Any count above zero enables the items, so duplicate grant rows have the same
                ' effect as a single one.
                Item.Enabled = dr(1) > 0
            Next
        End While
        ' Closing the connection also ends the reader.
        cmd.Connection.Close()
    End Sub
    Public Sub GetCompanySettings(ByVal TypeName As String, ByVal CodeID As Integer, ByVal CompaniesFileName As String)
        Dim xml As XmlDocument = New XmlDocument()
        xml.Load(App_Path() & CompaniesFileName)
        Dim segmentNodes As XmlNodeList = xml.SelectNodes(SelectedNodePath & TypeName & "[@Id=" & CodeID & "]")
        For Each segmentNode As XmlNode In segmentNodes
            CurrentServerName = segmentNode("Server_Name").InnerText
            CurrentDatabase = segmentNode("Db_Name").InnerText
            CurrentUserID = segmentNode("Db_Uname").InnerText
            CurrentPassword = segmentNode("Db_Pwd").InnerText
            DbConnString = segmentNode("CON_STR").InnerText
            ' The element text is converted to Integer implicitly, so text that is not a number
            ' throws.
            CheckUpdates = segmentNode("CheckUpdates").InnerText
        Next
    End Sub
    ''' <summary>
    ''' Fills the current company's name, id, default currency and printer from prp_Companies by
    ''' company code. If no connection can be made it returns without changes, after Conn has
    ''' already shown its message.
    ''' </summary>
    Public Sub GetCompanyDetails(ByVal CompanyCode As String)
        ' Opens and closes a connection only to refresh connected before the query runs.
        Conn().Close()
        If connected = True Then
            Dim Dr As SqlDataReader = Nothing
            Dim command As SqlCommand
            command = New SqlCommand("SELECT  Company_Id,ComLink,CurrencyID,PrinterName,CompanyName FROM  prp_Companies WHERE CompanyCode=@CompanyCode ", Conn())
            command.Parameters.AddWithValue("@CompanyCode", If(CompanyCode, ""))
            Dr = command.ExecuteReader()
            ' A code with no row leaves the fields untouched, and with several rows the last one
            ' wins. Company_Id and CurrencyID pass through text into Integer fields by implicit
            ' conversion.
            Do While Dr.Read
                CurrentCompanyName = Dr("CompanyName").ToString
                CurrentCompanyID = Dr("Company_Id").ToString
                DefaultCurrencyID = Dr("CurrencyID").ToString
                PrinterName = Dr("PrinterName").ToString
            Loop
            command.Connection.Close()
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Binds the list box to the first table of an XML file in the application folder, showing each
    ''' Name and keeping each Id as the value. It selects the first entry and enables the button
    ''' only when at least one entry has loaded.
    ''' </summary>
    Public Sub ListCompanies(ByRef Listbox As ListBox, ByVal mFile As String, ByRef btn As Button)
        ' IsLoading stays true while the list is bound and its first entry selected, so other code
        ' can tell these selection changes apart from the user's.
        IsLoading = True
        Listbox.Enabled = False
        Dim bindingSource1 As New BindingSource
        Dim IsLoaded As Boolean = False
        Dim mPath As String
        mPath = App_Path() & mFile
        Dim set1 As DataSet = New DataSet
        Try
            set1.ReadXml(mPath)
            bindingSource1.DataSource = set1.Tables(0)
            Listbox.DataSource = bindingSource1
            Listbox.DisplayMember = "Name"
            Listbox.ValueMember = "Id"
            If Listbox.Items.Count > 0 Then
                Listbox.SelectedIndex = 0
                btn.Enabled = True
            Else
                btn.Enabled = False
            End If
        Catch ex As Exception
            ' On a read error the list shows a single line of text, and the button keeps whatever
            ' state it had before.
            Listbox.Items.Clear()
            Listbox.Items.Add("No Connection to the Server")
            MessageBox.Show(ex.Message)
        End Try
        ' Both are reset on every path, including after an error.
        IsLoading = False
        Listbox.Enabled = True
    End Sub
End Module
