' Exports per-employee payslips from Crystal Reports templates to PDF and clears earlier output
' from folders. PDFPayslip loads a template, attaches it briefly to the shared report viewer form,
' applies the current database log-on to each table, sets employee, payroll and company parameters
' and exports the PDF into dirName. Callers set dirName first and read HasPDFErrors afterwards;
' the PDFFileName stamp is shared by every call.
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Module ModEmails
    Private EmailSubject As String = ""
    Private EmailBody As String = ""
    Public SendHtmlEmail As Boolean = True
    ''' <summary>
    ''' Built from the short date and short time when the module is first used, so every PDF of one
    ''' session carries the same stamp; PDFPayslip strips colons, slashes and hyphens from it before
    ''' it goes into a file name.
    ''' </summary>
    Private PDFFileName As String = FormatDateTime((Now), DateFormat.ShortDate) & "_" & FormatDateTime(Now, DateFormat.ShortTime)
    ''' <summary>
    ''' PDFPayslip sets this to True on any failure and nothing in this module sets it back, so a
    ''' caller checking a batch must reset it first.
    ''' </summary>
    Public HasPDFErrors As Boolean = False
    ''' <summary>
    ''' Output folder for PDFPayslip; it is joined with a backslash, so it should have no trailing
    ''' separator.
    ''' </summary>
    Public dirName As String = ""

    Public Sub SendLetters(ByVal FileValue As Integer, ByVal Emailaddress As String, ByVal Names As String)
        Dim MyBody As String = ""


        Dim NewFileName As String = "Confirmation Letter_"

        If SendHtmlEmail = True Then
            MyBody = EmailBody

        Else
            MyBody = EmailBody

        End If

        If Not String.IsNullOrEmpty(Emailaddress) Then



        End If

    End Sub


    Public Sub PDFPayslip(ByVal EmpNumber As Integer, ByVal PayrollPeriods As Integer, ByVal REPORTNAME As String, ByVal PrintOption As String, ByVal MyFileName As String,
                         ByVal MonthName As String, ByVal EmpName As String)

        Dim MyPDFFileName As String = App_Path() & "Files\" & MyFileName & ".pdf"
        PDFFileName = PDFFileName.Replace(":", "")
        PDFFileName = PDFFileName.Replace("/", "")
        PDFFileName = PDFFileName.Replace("-", "")

        ' For example MyFileName "Payslip_" and EmpName "E1" give dirName\Payslip_ followed by the
        ' cleaned stamp, then _E1.pdf.
        MyPDFFileName = dirName & "\" & MyFileName & PDFFileName & "_" & EmpName & ".pdf"
        Dim oTest As ReportDocument = Nothing
        Try

            Dim TestLogInfo As TableLogOnInfo
            Dim I As Integer

            oTest = New ReportDocument
            TestLogInfo = New TableLogOnInfo

            oTest.Load(App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt")
            oTest.FileName = App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt"

            ' The Finally block detaches this document from the viewer before disposing it, so the
            ' viewer is not left pointing at a disposed report.
            FrmReportViewer.CrystalReportViewer1.ReportSource = oTest
            FrmReportViewer.CrystalReportViewer1.Refresh()

            TestLogInfo.ConnectionInfo.UserID = CurrentUserID
            TestLogInfo.ConnectionInfo.Password = CurrentPassword
            TestLogInfo.ConnectionInfo.ServerName = CurrentServerName
            TestLogInfo.ConnectionInfo.DatabaseName = CurrentDatabase

            ' Each table in the report holds its own connection details, so the log-on has to be
            ' applied to every one.
            For I = 0 To oTest.Database.Tables.Count - 1
                oTest.Database.Tables(I).ApplyLogOnInfo(TestLogInfo)
            Next

            oTest.SetParameterValue("@EmpID", EmpNumber)
            oTest.SetParameterValue("@PayrollID", PayrollPeriods)
            oTest.SetParameterValue("@CompanyId", CurrentCompanyID)

            Dim myDiskFileDestinationOptions As New DiskFileDestinationOptions
            Dim myExportOptions As ExportOptions
            Dim myPdfRtfWordFormatOptions As New PdfRtfWordFormatOptions

            myDiskFileDestinationOptions.DiskFileName = MyPDFFileName

            myExportOptions = oTest.ExportOptions
            With myExportOptions
                .ExportDestinationType = ExportDestinationType.DiskFile
                .ExportFormatType = ExportFormatType.PortableDocFormat
                .DestinationOptions = myDiskFileDestinationOptions
                .FormatOptions = myPdfRtfWordFormatOptions
            End With

            oTest.Export()

        Catch exp As System.Exception
            ' Failures are shown to the user and not raised; HasPDFErrors tells the caller that the
            ' PDF was not written.
            HasPDFErrors = True
            MsgBox("Error Creating PDF " & vbNewLine & exp.ToString, MsgBoxStyle.Information, "PDF Error")
            Exit Sub
        Finally
            If oTest IsNot Nothing Then
                If FrmReportViewer.CrystalReportViewer1.ReportSource Is oTest Then FrmReportViewer.CrystalReportViewer1.ReportSource = Nothing
                oTest.Close()
                oTest.Dispose()
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Deletes every file in Folder and, through recursion, in each subfolder below it, but leaves
    ''' the folders themselves; a missing folder is ignored. A file that cannot be deleted throws to
    ''' the caller and stops the pass.
    ''' </summary>
    Public Sub DeleteFilesFromFolder(ByVal Folder As String)

        'Check if the files exists in Folder

        If Directory.Exists(Folder) Then
            Dim files() As String = Directory.GetFiles(Folder)
            Dim fileName As String

            'This code will remove the Files from the Folder
            For Each fileName In files
                File.Delete(fileName)
            Next fileName

            'This is used for identify the sub directory if present
            Dim Subfolder() As String = Directory.GetDirectories(Folder)
            Dim Folders As String
            For Each Folders In Subfolder
                DeleteFilesFromFolder(Folders)
            Next
        End If

    End Sub

End Module
