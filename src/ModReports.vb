' Each public Sub loads a Crystal Reports .rpt file from a folder under the application path, puts
' the session's database credentials on every table in the report, and sets report parameters from
' its arguments, some with CurrentCompanyID. It then shows the report or prints it, depending on
' PrintOption. If PrintOption is "Print on Screen", the document is bound to the viewer on the
' FrmReportViewer default instance. Any other value is used as a printer name, and the document is
' closed after printing. The credentials come from CurrentUserID, CurrentPassword,
' CurrentServerName and CurrentDatabase, which are read on each call. They must be applied before
' the viewer or printer renders the report, because rendering is when the report reads its tables.
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Module ModReports


    Public Sub PreviewInlinePayrollReport(ByVal EmpNumber As Integer, ByVal PayrollPeriods As Integer, ByVal REPORTNAME As String, ByVal PrintOption As String)
        Dim pd As New PrinterSettings
        Dim myReportdocument As New ReportDocument
        Dim myTableLogonInfo As New TableLogOnInfo

        Dim i As Integer
        ' The path is App_Path() followed by "Reports\", the folder that
        ' GetReportFolder("Reports") returns, a backslash, then REPORTNAME plus ".rpt". For
        ' example, REPORTNAME "Summary" ends the path with "\Summary.rpt". FileName is set to the
        ' same path.
        myReportdocument.Load(App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt")
        myReportdocument.FileName = App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt"
        ' A single TableLogOnInfo holds the session credentials, and the same instance is applied
        ' to every table below.
        myTableLogonInfo.ConnectionInfo.UserID = CurrentUserID
        myTableLogonInfo.ConnectionInfo.Password = CurrentPassword
        myTableLogonInfo.ConnectionInfo.ServerName = CurrentServerName
        myTableLogonInfo.ConnectionInfo.DatabaseName = CurrentDatabase
        ' If the report has no tables, the loop runs from 0 to -1 and does nothing.
        For i = 0 To myReportdocument.Database.Tables.Count - 1
            myReportdocument.Database.Tables(i).ApplyLogOnInfo(myTableLogonInfo)
        Next
        ' Parameter names carry the "@" prefix and have to match the parameters defined in the
        ' loaded .rpt file.
        myReportdocument.SetParameterValue("@EmpID", EmpNumber)
        myReportdocument.SetParameterValue("@PayrollID", PayrollPeriods)
        myReportdocument.SetParameterValue("@CompanyId", CurrentCompanyID)
        ' This is an exact string comparison, so any other spelling of the option is treated as a
        ' printer name.
        If PrintOption = "Print on Screen" Then
            FrmReportViewer.CrystalReportViewer1.ShowPrintButton = True
            ' The document is not closed on the screen path because the viewer keeps it as its
            ' ReportSource. The document it replaces in the viewer is closed first.
            If TypeOf FrmReportViewer.CrystalReportViewer1.ReportSource Is ReportDocument Then
                CType(FrmReportViewer.CrystalReportViewer1.ReportSource, ReportDocument).Close()
            End If
            FrmReportViewer.CrystalReportViewer1.ReportSource = myReportdocument
            FrmReportViewer.CrystalReportViewer1.Refresh()
        Else
            myReportdocument.PrintOptions.PrinterName = PrintOption
            ' PrintToPrinter(1, True, 0, 0) prints one collated copy of all pages of the report.
            Try
                myReportdocument.PrintToPrinter(1, True, 0, 0)
            Finally
                myReportdocument.Close()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Produces a payslip from the PayRoll subfolder of the report folder, using the same three
    ''' parameters as PreviewInlinePayrollReport. On the screen path it also maximises the viewer
    ''' form and shows it.
    ''' </summary>
    Public Sub PrintPreviewPayslip(ByVal EmpNumber As Integer, ByVal PayrollPeriods As Integer, ByVal REPORTNAME As String, ByVal PrintOption As String)
        Dim pd As New PrinterSettings
        Dim myReportdocument As New ReportDocument
        Dim myTableLogonInfo As New TableLogOnInfo
        Dim i As Integer
        ' For example, REPORTNAME "Slip" gives App_Path() & "Reports\" & folder &
        ' "\PayRoll\Slip.rpt".
        myReportdocument.Load(App_Path() & "Reports\" & GetReportFolder("Reports") & "\PayRoll\" & REPORTNAME & ".rpt")
        myReportdocument.FileName = App_Path() & "Reports\" & GetReportFolder("Reports") & "\PayRoll\" & REPORTNAME & ".rpt"
        myTableLogonInfo.ConnectionInfo.UserID = CurrentUserID
        myTableLogonInfo.ConnectionInfo.Password = CurrentPassword
        myTableLogonInfo.ConnectionInfo.ServerName = CurrentServerName
        myTableLogonInfo.ConnectionInfo.DatabaseName = CurrentDatabase
        For i = 0 To myReportdocument.Database.Tables.Count - 1
            myReportdocument.Database.Tables(i).ApplyLogOnInfo(myTableLogonInfo)
        Next
        myReportdocument.SetParameterValue("@EmpID", EmpNumber)
        myReportdocument.SetParameterValue("@PayrollID", PayrollPeriods)
        myReportdocument.SetParameterValue("@CompanyId", CurrentCompanyID)
        If PrintOption = "Print on Screen" Then
            FrmReportViewer.CrystalReportViewer1.ShowPrintButton = True
            FrmReportViewer.CrystalReportViewer1.ReportSource = myReportdocument
            FrmReportViewer.CrystalReportViewer1.Refresh()
            ' The maximise and minimise boxes are enabled before the form is maximised and shown,
            ' so the user can restore or minimise the full-screen viewer.
            FrmReportViewer.MaximizeBox = True
            FrmReportViewer.MinimizeBox = True
            FrmReportViewer.WindowState = FormWindowState.Maximized
            FrmReportViewer.Show()
        Else
            myReportdocument.PrintOptions.PrinterName = PrintOption
            ' The last two arguments are the start and end page. Both are 1, so one collated copy
            ' of page 1 only is sent to the printer. The methods below that use (1, True, 1, 1)
            ' print the same range.
            myReportdocument.PrintToPrinter(1, True, 1, 1)
            ' The document is closed only after PrintToPrinter returns. On this path the document
            ' is not held by the viewer.
            myReportdocument.Close()
        End If

    End Sub

    Public Sub PreviewInlinePayrollReport1(ByVal PayrollNum As Integer, ByVal REPORTNAME As String, ByVal PrintOption As String, ByVal PayMode As Integer)
        Dim pd As New PrinterSettings
        Dim myReportdocument As New ReportDocument
        Dim myTableLogonInfo As New TableLogOnInfo
        Dim i As Integer
        myReportdocument.Load(App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt")
        myReportdocument.FileName = App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt"
        myTableLogonInfo.ConnectionInfo.UserID = CurrentUserID
        myTableLogonInfo.ConnectionInfo.Password = CurrentPassword
        myTableLogonInfo.ConnectionInfo.ServerName = CurrentServerName
        myTableLogonInfo.ConnectionInfo.DatabaseName = CurrentDatabase
        For i = 0 To myReportdocument.Database.Tables.Count - 1
            myReportdocument.Database.Tables(i).ApplyLogOnInfo(myTableLogonInfo)
        Next
        ' Both branches set @PayrollID. For example, PayMode 2 sets @PayrollID and @PayMode = 2,
        ' while PayMode 0 or a negative value sets only @PayrollID.
        If PayMode > 0 Then
            myReportdocument.SetParameterValue("@PayrollID", PayrollNum)
            myReportdocument.SetParameterValue("@PayMode", PayMode)
        Else
            myReportdocument.SetParameterValue("@PayrollID", PayrollNum)
        End If

        If PrintOption = "Print on Screen" Then
            FrmReportViewer.CrystalReportViewer1.ShowPrintButton = True
            ' Export and text search are switched on here and in PrintP9A only; the other screen
            ' paths in this module set only ShowPrintButton.
            FrmReportViewer.CrystalReportViewer1.ShowExportButton = True
            FrmReportViewer.CrystalReportViewer1.ShowTextSearchButton = True
            FrmReportViewer.CrystalReportViewer1.ReportSource = myReportdocument
            FrmReportViewer.CrystalReportViewer1.Refresh()
        Else
            myReportdocument.PrintOptions.PrinterName = PrintOption
            myReportdocument.PrintToPrinter(1, True, 1, 1)
            myReportdocument.Close()
        End If

    End Sub

    ''' <summary>
    ''' Produces a report for one payroll plus one more parameter. The caller supplies that
    ''' parameter's name in txt without the "@" prefix, and its value in txtValue as a string.
    ''' </summary>
    Public Sub PreviewInlinePayrollReport2(ByVal PayrollNum As Integer, ByVal REPORTNAME As String, ByVal txt As String, ByVal txtValue As String, ByVal PrintOption As String)
        Dim pd As New PrinterSettings
        Dim myReportdocument As New ReportDocument
        Dim myTableLogonInfo As New TableLogOnInfo
        Dim i As Integer
        myReportdocument.Load(App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt")
        myReportdocument.FileName = App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt"
        myTableLogonInfo.ConnectionInfo.UserID = CurrentUserID
        myTableLogonInfo.ConnectionInfo.Password = CurrentPassword
        myTableLogonInfo.ConnectionInfo.ServerName = CurrentServerName
        myTableLogonInfo.ConnectionInfo.DatabaseName = CurrentDatabase
        For i = 0 To myReportdocument.Database.Tables.Count - 1
            myReportdocument.Database.Tables(i).ApplyLogOnInfo(myTableLogonInfo)
        Next

        myReportdocument.SetParameterValue("@PayrollID", PayrollNum)
        ' The name is built at run time. For example, txt "Dept" with txtValue "Sales" sets
        ' "@Dept" to "Sales".
        myReportdocument.SetParameterValue("@" & txt, txtValue)

        If PrintOption = "Print on Screen" Then
            FrmReportViewer.CrystalReportViewer1.ShowPrintButton = True
            FrmReportViewer.CrystalReportViewer1.ReportSource = myReportdocument
            FrmReportViewer.CrystalReportViewer1.Refresh()
        Else
            myReportdocument.PrintOptions.PrinterName = PrintOption
            myReportdocument.PrintToPrinter(1, True, 1, 1)
            myReportdocument.Close()
        End If

    End Sub

    ''' <summary>
    ''' Produces an allowance report. It has no payroll parameter; it filters by one caller-named
    ''' integer parameter, the current company, a month name, a year and an allowance number.
    ''' </summary>
    Public Sub PreviewInlinePayrollAllowances(ByVal REPORTNAME As String, ByVal txt As String, ByVal txtValue As Integer, ByVal PrintOption As String, ByVal MonthName As String, ByVal YearName As Integer, ByVal AllowanceNo As Integer)
        Dim pd As New PrinterSettings
        Dim myReportdocument As New ReportDocument
        Dim myTableLogonInfo As New TableLogOnInfo
        Dim i As Integer


        myReportdocument.Load(App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt")
        myReportdocument.FileName = App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt"
        myTableLogonInfo.ConnectionInfo.UserID = CurrentUserID
        myTableLogonInfo.ConnectionInfo.Password = CurrentPassword
        myTableLogonInfo.ConnectionInfo.ServerName = CurrentServerName
        myTableLogonInfo.ConnectionInfo.DatabaseName = CurrentDatabase
        For i = 0 To myReportdocument.Database.Tables.Count - 1
            myReportdocument.Database.Tables(i).ApplyLogOnInfo(myTableLogonInfo)
        Next

        ' txt supplies the parameter name without "@". For example, txt "EmpID" with txtValue 7
        ' sets "@EmpID" to 7.
        myReportdocument.SetParameterValue("@" & txt, txtValue)
        myReportdocument.SetParameterValue("@CompanyID", CurrentCompanyID)
        ' The month is passed as text (MonthName), while the year and allowance number are passed
        ' as integers.
        myReportdocument.SetParameterValue("@Month", MonthName)
        myReportdocument.SetParameterValue("@Year", YearName)
        myReportdocument.SetParameterValue("@AllowanceNo", AllowanceNo)

        If PrintOption = "Print on Screen" Then
            FrmReportViewer.CrystalReportViewer1.ShowPrintButton = True
            FrmReportViewer.CrystalReportViewer1.ReportSource = myReportdocument
            FrmReportViewer.CrystalReportViewer1.Refresh()
        Else
            myReportdocument.PrintOptions.PrinterName = PrintOption
            myReportdocument.PrintToPrinter(1, True, 1, 1)
            myReportdocument.Close()
        End If

    End Sub

    ''' <summary>
    ''' Works the same way as PreviewInlinePayrollReport2, except that the caller-named parameter
    ''' takes an Integer value instead of a String.
    ''' </summary>
    Public Sub PreviewInlinePayrollReport3(ByVal PayrollNum As Integer, ByVal REPORTNAME As String, ByVal txt As String, ByVal txtValue As Integer, ByVal PrintOption As String)
        Dim pd As New PrinterSettings
        Dim myReportdocument As New ReportDocument
        Dim myTableLogonInfo As New TableLogOnInfo
        Dim i As Integer


        myReportdocument.Load(App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt")
        myReportdocument.FileName = App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt"
        myTableLogonInfo.ConnectionInfo.UserID = CurrentUserID
        myTableLogonInfo.ConnectionInfo.Password = CurrentPassword
        myTableLogonInfo.ConnectionInfo.ServerName = CurrentServerName
        myTableLogonInfo.ConnectionInfo.DatabaseName = CurrentDatabase
        For i = 0 To myReportdocument.Database.Tables.Count - 1
            myReportdocument.Database.Tables(i).ApplyLogOnInfo(myTableLogonInfo)
        Next

        myReportdocument.SetParameterValue("@PayrollID", PayrollNum)
        myReportdocument.SetParameterValue("@" & txt, txtValue)

        If PrintOption = "Print on Screen" Then
            FrmReportViewer.CrystalReportViewer1.ShowPrintButton = True
            FrmReportViewer.CrystalReportViewer1.ReportSource = myReportdocument
            FrmReportViewer.CrystalReportViewer1.Refresh()
        Else
            myReportdocument.PrintOptions.PrinterName = PrintOption
            myReportdocument.PrintToPrinter(1, True, 1, 1)
            myReportdocument.Close()
        End If

    End Sub

    Public Sub PreviewInlinePayrollReport3B(ByVal PayrollNum As Integer, ByVal REPORTNAME As String, ByVal txt As String, ByVal txtValue As Integer, ByVal PrintOption As String, Optional ByVal DisplayText As String = Nothing)
        Dim pd As New PrinterSettings
        Dim myReportdocument As New ReportDocument
        Dim myTableLogonInfo As New TableLogOnInfo

        Dim i As Integer


        myReportdocument.Load(App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt")
        myReportdocument.FileName = App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt"
        myTableLogonInfo.ConnectionInfo.UserID = CurrentUserID
        myTableLogonInfo.ConnectionInfo.Password = CurrentPassword
        myTableLogonInfo.ConnectionInfo.ServerName = CurrentServerName
        myTableLogonInfo.ConnectionInfo.DatabaseName = CurrentDatabase
        For i = 0 To myReportdocument.Database.Tables.Count - 1
            myReportdocument.Database.Tables(i).ApplyLogOnInfo(myTableLogonInfo)
        Next

        myReportdocument.SetParameterValue("@PayrollID", PayrollNum)
        myReportdocument.SetParameterValue("@CompanyId", CurrentCompanyID)
        ' The caption is the DisplayText the caller passes (the MDI report panel passes its own
        ' search box); without it, the combo box on the default instance of frmPayrollReports.
        myReportdocument.SetParameterValue("@DisplayText", If(DisplayText, frmPayrollReports.cboSearchValue.Text))
        ' The caller-named parameter is set last. If txt is "PayrollID" or "CompanyId", this value
        ' overwrites the one set above.
        myReportdocument.SetParameterValue("@" & txt, txtValue)

        If PrintOption = "Print on Screen" Then
            FrmReportViewer.CrystalReportViewer1.ShowPrintButton = True
            FrmReportViewer.CrystalReportViewer1.ReportSource = myReportdocument
            FrmReportViewer.CrystalReportViewer1.Refresh()
        Else
            myReportdocument.PrintOptions.PrinterName = PrintOption
            myReportdocument.PrintToPrinter(1, True, 1, 1)
            myReportdocument.Close()
        End If

    End Sub

    ''' <summary>
    ''' Produces a report for one employee for a given month and year (Mwezi and Mwaka), filtered by
    ''' the current company. The viewer is set up with print, export and text search buttons.
    ''' </summary>
    Public Sub PrintP9A(ByVal EmpNumber As Integer, ByVal Mwezi As Integer, ByVal Mwaka As Integer, ByVal REPORTNAME As String, ByVal PrintOption As String)
        Dim pd As New PrinterSettings
        Dim myReportdocument As New ReportDocument
        Dim myTableLogonInfo As New TableLogOnInfo
        Dim i As Integer
        myReportdocument.Load(App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt")
        myReportdocument.FileName = App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt"
        myTableLogonInfo.ConnectionInfo.UserID = CurrentUserID
        myTableLogonInfo.ConnectionInfo.Password = CurrentPassword
        myTableLogonInfo.ConnectionInfo.ServerName = CurrentServerName
        myTableLogonInfo.ConnectionInfo.DatabaseName = CurrentDatabase
        For i = 0 To myReportdocument.Database.Tables.Count - 1
            myReportdocument.Database.Tables(i).ApplyLogOnInfo(myTableLogonInfo)
        Next

        ' @CompanyNo follows CurrentCompanyID.
        myReportdocument.SetParameterValue("@CompanyNo", CurrentCompanyID)
        ' The employee number goes to @EmployeeNo, and the month and year go to @FormMonth and
        ' @FormYear as integers.
        myReportdocument.SetParameterValue("@EmployeeNo", EmpNumber)
        myReportdocument.SetParameterValue("@FormMonth", Mwezi)
        myReportdocument.SetParameterValue("@FormYear", Mwaka)

        If PrintOption = "Print on Screen" Then
            FrmReportViewer.CrystalReportViewer1.ShowPrintButton = True
            FrmReportViewer.CrystalReportViewer1.ShowExportButton = True
            FrmReportViewer.CrystalReportViewer1.ShowTextSearchButton = True
            ' On this path the form is neither shown nor resized; only the viewer's source and
            ' buttons change.
            FrmReportViewer.CrystalReportViewer1.ReportSource = myReportdocument
            FrmReportViewer.CrystalReportViewer1.Refresh()

        Else
            myReportdocument.PrintOptions.PrinterName = PrintOption
            myReportdocument.PrintToPrinter(1, True, 1, 1)
            myReportdocument.Close()
        End If
    End Sub

    ''' <summary>
    ''' Produces a payroll report for one employee for a numeric month and year. On the screen path
    ''' it maximises the viewer form and shows it, without changing the form's maximise or minimise
    ''' boxes.
    ''' </summary>
    Public Sub PrintPayRoll(ByVal EmpNumber As Integer, ByVal Mwezi As Integer, ByVal Mwaka As Integer, ByVal REPORTNAME As String, ByVal PrintOption As String)
        Dim pd As New PrinterSettings
        Dim myReportdocument As New ReportDocument
        Dim myTableLogonInfo As New TableLogOnInfo
        Dim i As Integer
        myReportdocument.Load(App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt")
        myReportdocument.FileName = App_Path() & "Reports\" & GetReportFolder("Reports") & "\" & REPORTNAME & ".rpt"
        myTableLogonInfo.ConnectionInfo.UserID = CurrentUserID
        myTableLogonInfo.ConnectionInfo.Password = CurrentPassword
        myTableLogonInfo.ConnectionInfo.ServerName = CurrentServerName
        myTableLogonInfo.ConnectionInfo.DatabaseName = CurrentDatabase
        For i = 0 To myReportdocument.Database.Tables.Count - 1
            myReportdocument.Database.Tables(i).ApplyLogOnInfo(myTableLogonInfo)
        Next
        ' This report takes the employee as @EmpID, as in PreviewInlinePayrollReport, but takes
        ' the period as @Month and @Year instead of a payroll ID, and has no company parameter.
        myReportdocument.SetParameterValue("@EmpID", EmpNumber)
        myReportdocument.SetParameterValue("@Month", Mwezi)
        myReportdocument.SetParameterValue("@Year", Mwaka)
        If PrintOption = "Print on Screen" Then
            FrmReportViewer.CrystalReportViewer1.ShowPrintButton = True
            FrmReportViewer.CrystalReportViewer1.ReportSource = myReportdocument
            FrmReportViewer.CrystalReportViewer1.Refresh()
            ' WindowState is set before Show, so the form appears maximised rather than being
            ' resized after it is displayed.
            FrmReportViewer.WindowState = FormWindowState.Maximized
            FrmReportViewer.Show()
        Else
            ' Any value other than "Print on Screen" is the name of the printer to print to.
            myReportdocument.PrintOptions.PrinterName = PrintOption
            myReportdocument.PrintToPrinter(1, True, 1, 1)
            myReportdocument.Close()
        End If

    End Sub

End Module
