' Lists the active companies, lets the user pick one, loads that company's settings and details,
' and then opens frmLogin for it. Loading the form starts the refresh: btnRefresh_Click locks the
' buttons and starts BackgroundWorker1, whose DoWork calls Get_SystemInfo and then hands the
' ListCompanies fill to the UI thread. RunWorkerCompleted unlocks the buttons again. Changing the
' selection clears CurrentCompanyID and loads the chosen company, and btnSelect stays enabled only
' if CurrentCompanyID ends above zero. CurrentCompanyID, CurrentCompanyName, Conn, connected,
' IsLoading and CompanyFileName are state shared with other code.
Imports System.Data.SqlClient
Public Class frmSelectCompany


      Private Sub frmSelectCompany_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            ' The worker hands the fill of ListBox1 and the buttons to the UI thread through Invoke;
            ' with this check off, those calls do not throw.
            Control.CheckForIllegalCrossThreadCalls = False
            frmCreateDatabase.Close()
            ' CompanyFileName must be set before the refresh below, because FillCompanyList passes
            ' it to ListCompanies and btnSelect_Click passes it to GetCompanySettings.
            CompanyFileName = "companies.xml"
            btnRefresh_Click(sender, e)
      End Sub

      ''' <summary>
      ''' Reads CompanyName for every row with IsActive='1' into ListBox1 over the shared Conn, but
      ''' only when connected is true.
      ''' </summary>
      Sub FillCompanies()
            Dim cmd As SqlCommand
            Dim reader As SqlDataReader
            Dim sql As String = "SELECT Company_Id, CompanyName FROM prp_Companies WHERE IsActive='1'"
            reader = Nothing
            cmd = New SqlCommand(sql, Conn)
            cmd.CommandType = CommandType.Text
            If connected Then 'Check first if you have connection
                  Try
                        reader = cmd.ExecuteReader 'We execute the command
                        ListBox1.Items.Clear()
                        Do While reader.Read
                              ' Each row overwrites CurrentCompanyID, so after the loop it holds
                              ' the last row's Company_Id; with no rows it keeps its earlier
                              ' value.
                              CurrentCompanyID = CType(reader(0).ToString, Integer)
                              ListBox1.ValueMember = reader(0).ToString
                              ListBox1.Items.Add(reader(1).ToString) 'And fill the listbox1 with the values of the fields 1 from the query
                        Loop
                        LinkLabel1.Visible = False
                  Catch myerror As Exception
                        ' LinkLabel1 appears only after a failed read, and the next successful
                        ' read hides it again.
                        LinkLabel1.Visible = True
                        MsgBox("Server connection error" & vbNewLine & myerror.Message) ' If error shows the error
                  Finally
                        If reader IsNot Nothing Then reader.Close()
                  End Try
                  ' Setting SelectedIndex raises the selection-changed handlers, which load the
                  ' first company at once.
                  If ListBox1.Items.Count > 0 Then
                        ListBox1.SelectedIndex = 0
                  End If
            Else
                  ListBox1.ValueMember = CType(0, String)
                  ListBox1.Items.Clear()
                  ' The selection handlers match this exact text to keep btnSelect disabled, so
                  ' the two strings must stay identical.
                  ListBox1.Items.Add("No Connection to the Server")
            End If
      End Sub
      Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
            frmLogin.TopMost = True
            frmLogin.UsernameTextBox.Text = ""
            frmLogin.PasswordTextBox.Text = ""
            ' With no selection, or one whose value is not a company number, nothing is opened.
            If ListBox1.SelectedValue Is Nothing OrElse Not IsNumeric(ListBox1.SelectedValue.ToString) Then
                  MsgBox("Select a Company to Open", MsgBoxStyle.Exclamation, "Company Name")
                  Exit Sub
            End If
            ' The id check below relies on the value these two loads leave in CurrentCompanyID.
            GetCompanySettings("company", CType(ListBox1.SelectedValue.ToString, Integer), CompanyFileName)

            GetCompanyDetails(ListBox1.SelectedValue.ToString)
            If CurrentCompanyID > 0 Then
                  ' An already open login form is only kept on top, not shown again; either way
                  ' focus moves to the username box.
                  If Not frmLogin.Visible Then
                        frmLogin.Show()
                  Else
                        frmLogin.TopMost = True
                  End If
                  frmLogin.UsernameTextBox.Focus()
            Else
                  MsgBox("Select a Company to Open", MsgBoxStyle.Exclamation, "Company Name")
                  Exit Sub
            End If
      End Sub

      Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
            ' btnRefresh_Click relabels this button Cancel while the worker runs, and
            ' RunWorkerCompleted sets it back to Exit. The same button therefore either asks the
            ' worker to cancel or closes MDIPayRoll and ends the process. DoWork checks for
            ' cancellation only once, after Get_SystemInfo returns.
            If btnExit.Text = "Cancel" Then
                  BackgroundWorker1.CancelAsync()
                  BackgroundWorker1.Dispose()
            Else
                  MDIPayRoll.Close()
                  End
            End If

      End Sub

      ''' <summary>
      ''' Copies Company_Id and CurrencyID of the row whose CompanyName equals CurrentCompanyName
      ''' into CurrentCompanyID and DefaultCurrencyID. With no match both keep their earlier values;
      ''' with duplicate names the last row wins. The Finally closes the reader and connection even
      ''' when the read throws.
      ''' </summary>
      Sub GetCompanyID()
            Conn()
            If connected Then
                  Dim cmd As SqlCommand
                  Dim reader As SqlDataReader
                  reader = Nothing
                  cmd = New SqlCommand("SELECT  Company_Id,ComLink,CurrencyID FROM  prp_Companies WHERE CompanyName=@CompanyName ", Conn)
                  cmd.Parameters.AddWithValue("@CompanyName", CurrentCompanyName)
                  Try
                        reader = cmd.ExecuteReader 'We execute the command
                        Do While reader.Read
                              CurrentCompanyID = CType(reader(0).ToString, Integer)
                              DefaultCurrencyID = CType(reader(2).ToString, Integer)

                        Loop
                  Finally
                        If reader IsNot Nothing Then reader.Close()
                        cmd.Connection.Close()
                  End Try
            Else
                  Exit Sub
            End If

      End Sub

      Sub GetCompanyLink()
            Conn()
            Dim cmd As SqlCommand
            Dim reader As SqlDataReader
            reader = Nothing
            cmd = New SqlCommand("SELECT ComLink FROM  prp_Companies WHERE CompanyName=@CompanyName ", Conn)
            cmd.Parameters.AddWithValue("@CompanyName", CurrentCompanyName)
            reader = cmd.ExecuteReader 'We execute the command
            Do While reader.Read
                  CurrentCompanyID = CType(reader(0).ToString, Integer)
            Loop
            Conn.Close()
      End Sub


      ''' <summary>
      ''' Does nothing while IsLoading is true. Otherwise it clears CurrentCompanyID and disables
      ''' btnSelect first, so a placeholder or failed load leaves nothing to open.
      ''' </summary>
      Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
            If Not IsLoading Then
                  CurrentCompanyID = 0
                  btnSelect.Enabled = False
                  If ListBox1.Items.Count > 0 And Not (IsLoading) And ListBox1.SelectedIndex > -1 Then
                        If ListBox1.SelectedItem.ToString = "No Connection to the Server" Then
                              btnSelect.Enabled = False
                        Else
                              ' The list stays disabled only while the two loads run and is
                              ' enabled again right after.
                              ListBox1.Enabled = False
                              btnSelect.Enabled = True
                              GetCompanySettings("company", CType(ListBox1.SelectedValue.ToString, Integer), "companies.xml")
                              GetCompanyDetails(ListBox1.SelectedValue.ToString)
                              ListBox1.Enabled = True
                        End If


                        ' btnSelect becomes the AcceptButton only for a real company, so Enter
                        ' then opens the login.
                        If CurrentCompanyID > 0 Then
                              btnSelect.Enabled = True
                              Me.AcceptButton = btnSelect
                        Else
                              btnSelect.Enabled = False
                        End If
                  End If
            End If
      End Sub

      Private Sub btnAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
            Dim z As Integer = 4
            Dim iNo As String
            Dim prefix As Integer = 90


            iNo = "INV-" & (z)
      End Sub

      ''' <summary>
      ''' Clears the logged user and the login fields, and locks the controls until
      ''' RunWorkerCompleted restores them. Because btnRefresh stays disabled, a second click cannot
      ''' call RunWorkerAsync on a busy worker, which would throw.
      ''' </summary>
      Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
            Control.CheckForIllegalCrossThreadCalls = False
            UserID = 0
            LoggedUserID = 0
            frmLogin.PasswordTextBox.Text = ""
            frmLogin.UsernameTextBox.Text = ""
            btnExit.Text = "Cancel"
            btnRefresh.Enabled = False
            LinkLabel1.Enabled = False
            btnSelect.Enabled = False
            btnRefresh.Text = "Refreshing ..."
            btnRefresh.Enabled = False
            BackgroundWorker1.RunWorkerAsync(1000)
      End Sub

      ''' <summary>
      ''' Runs on a pool thread. Invoke blocks until FillCompanyList has run on the UI thread, and
      ''' the sleep keeps the Refreshing state for at least a second afterwards.
      ''' </summary>
      Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
            Get_SystemInfo()
            If BackgroundWorker1.CancellationPending = True Then
                  Exit Sub
            Else
                  Me.Invoke(New MethodInvoker(AddressOf FillCompanyList))
                  BackgroundWorker1.ReportProgress(0, ListBox1)
                  System.Threading.Thread.Sleep(1000)
            End If

      End Sub

      Private Sub FillCompanyList()
            ListCompanies(ListBox1, CompanyFileName, btnSelect)
      End Sub

      Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged

      End Sub

      ''' <summary>
      ''' BackgroundWorker raises this on the UI thread after DoWork ends, whether it finished, was
      ''' cancelled or threw. It restores every control that btnRefresh_Click changed.
      ''' </summary>
      Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
            btnSelect.Enabled = True
            btnRefresh.Enabled = True
            LinkLabel1.Enabled = True
            btnRefresh.Text = "Refresh"
            btnExit.Text = "Exit"
      End Sub

      ''' <summary>
      ''' Passes the selected company code to frmServerDetails before opening frmUserAccess. CInt
      ''' throws if the selected value is not numeric text.
      ''' </summary>
      Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
            If ListBox1.SelectedValue IsNot Nothing Then frmServerDetails.CompanyCode = CInt(ListBox1.SelectedValue.ToString)
            frmUserAccess.Show()
      End Sub

      ''' <summary>
      ''' Same steps as SelectedIndexChanged, except that the IsLoading test sits inside the
      ''' condition. CurrentCompanyID is therefore cleared and btnSelect disabled even while
      ''' loading. One selection change usually raises both events, so the loads can run twice.
      ''' </summary>
      Private Sub ListBox1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedValueChanged
            CurrentCompanyID = 0
            btnSelect.Enabled = False
            If ListBox1.Items.Count > 0 And Not (IsLoading) And ListBox1.SelectedIndex > -1 Then
                  If ListBox1.SelectedItem.ToString = "No Connection to the Server" Then
                        btnSelect.Enabled = False
                  Else
                        ListBox1.Enabled = False
                        btnSelect.Enabled = True
                        ' CInt here, like CType in the other handler, throws on non-numeric text;
                        ' only btnSelect_Click checks IsNumeric first.
                        GetCompanySettings("company", CInt(ListBox1.SelectedValue.ToString), "companies.xml")
                        GetCompanyDetails(ListBox1.SelectedValue.ToString)
                        ListBox1.Enabled = True
                  End If


                  If CurrentCompanyID > 0 Then
                        btnSelect.Enabled = True
                        Me.AcceptButton = Me.btnSelect
                  Else
                        btnSelect.Enabled = False
                  End If
            End If
      End Sub

End Class
