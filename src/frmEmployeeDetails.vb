' Drives a Windows Forms screen for viewing and editing one employee record through SQL Server
' stored procedures. On load it fills the lookup combos. When the caller has set EditEmpNo above
' zero, it pulls that employee's row into the controls; otherwise it clears them for a new entry.
' The update button validates the required fields and sends every control's value to
' UpdateEmployeeDetails. That call logs the change, hands the employee number back to the
' manage-employees search box and closes the form. ClearControlls resets both the controls and the
' shared globals, and it runs on load for new records, on lookup, after a save and on every close,
' so the next opening of this form starts clean.
Imports System.Data.SqlClient
Public Class frmEmployeeDetails
    ''' <summary>
    ''' Set by the opening form before showing this one. Any value above zero means edit that
    ''' employee; ClearControlls puts it back to 0.
    ''' </summary>
    Public EditEmpNo As Integer = 0
    ''' <summary>
    ''' Holds the employee number between validation and update so it can be written into the
    ''' manage-employees search box after the controls have been cleared.
    ''' </summary>
    Dim SearchName As String = ""

    Private Sub frmEmployeeDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Combos are filled before any record is loaded, so GetEmployeeDetails can select values
        ' that already exist in their lists.
        CurrentEmployeeID = 0
        ListPayModes(cboPayMode)
        ListPayFreq(cboPayFrequency)
        ListAdminUnits(cboAdminUnit)
        ListGender(cboGender)
        If IsLoading = False Then
            ' The job list depends on the admin unit, so it can only be filled after cboAdminUnit
            ' has a selection.
            ListJobPosts(cboJobTitles, cboAdminUnit.SelectedValue)
        End If

        If (EditEmpNo > 0) Then
            GetEmployeeDetails(EditEmpNo)
        Else
            ClearControlls()
        End If


        ' TabPage4 is removed on every load; ContainsKey keeps a second load from failing once it
        ' is gone.
        If Me.TabControl1.TabPages.ContainsKey("TabPage4") Then
            Me.TabControl1.TabPages.Remove(Me.TabControl1.TabPages("TabPage4"))
        End If


    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Me.Close also raises FormClosing, which calls ClearControlls again; a second reset
        ' leaves the form in the same state.
        ClearControlls()
        Me.Close()
    End Sub


    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Public Sub UpdateEmployeeDetails(ByVal EmpNum As Integer)
        Dim cmd As New SqlCommand
        Dim cmd2 As New SqlCommand

        Dim dtr As SqlDataReader = Nothing
        Dim param As SqlParameter()

        Try
            cmd.CommandText = "UpdateEmployeeDetails"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = Conn()

            cmd.Parameters.AddWithValue("@EmpID", EmpNum)
            cmd.Parameters.AddWithValue("@EmployeeNo", Me.txtEmpNo.Text)
            ' The surname box is sent as @EmployeeName and the first-name box as @MiddleName.
            ' These match the columns GetEmployeeDetails loads them from.
            cmd.Parameters.AddWithValue("@EmployeeName", Me.txtSurname.Text)
            cmd.Parameters.AddWithValue("@MiddleName", Me.txtFirstName.Text)
            cmd.Parameters.AddWithValue("@LastName", Me.txtLastName.Text)
            cmd.Parameters.AddWithValue("@Mobile", Me.txtMobile.Text)
            cmd.Parameters.AddWithValue("@Email", Me.txtEmail.Text)
            cmd.Parameters.AddWithValue("@IDNo", Me.txtIDNo.Text)
            cmd.Parameters.AddWithValue("@BirthDate", Me.dtpBirthDate.Value)

            ' CheckState goes in as its enum value: 0 unchecked, 1 checked, 2 indeterminate.
            cmd.Parameters.AddWithValue("@IsActive", Me.chkIsActive.CheckState)
            cmd.Parameters.AddWithValue("@JobTitle", Me.cboJobTitles.SelectedValue)
            cmd.Parameters.AddWithValue("@JobGroup", Me.cboAdminUnit.SelectedValue)
            cmd.Parameters.AddWithValue("@CompanyID", CurrentCompanyID)
            cmd.Parameters.AddWithValue("@Gender", Me.cboGender.SelectedValue)

            cmd.Parameters.AddWithValue("@BasicPay", Me.txtBasicPay.Text)
            cmd.Parameters.AddWithValue("@AccountNo", Me.txtAccountNo.Text)
            cmd.Parameters.AddWithValue("@PIN", Me.txtPIN.Text)
            cmd.Parameters.AddWithValue("@VoluntaryNSSF", Me.txtVoluntaryNSSF.Text)
            cmd.Parameters.AddWithValue("@NSSFNO", Me.txtNSSFNo.Text)
            cmd.Parameters.AddWithValue("@NHIFNO", Me.txtNHIFNo.Text)
            cmd.Parameters.AddWithValue("@PayFreq", Me.cboPayFrequency.SelectedValue)
            cmd.Parameters.AddWithValue("@PayMode", Me.cboPayMode.SelectedValue)
            ' Bank, branch and PAYE are always sent as 0 from this form.
            cmd.Parameters.AddWithValue("@BankID", 0)
            cmd.Parameters.AddWithValue("@BranchID", 0)
            cmd.Parameters.AddWithValue("@PAYE", 0)

            ' An empty other-income box is sent as the number 0 rather than an empty string.
            If Not String.IsNullOrEmpty(Me.txtOthers.Text) Then
                cmd.Parameters.AddWithValue("@OtherIncome", Me.txtOthers.Text)
            Else
                cmd.Parameters.AddWithValue("@OtherIncome", 0)
            End If
            dtr = cmd.ExecuteReader
            Conn().Close()

            Dim Msg As String = ""
            Dim EmpID As String = ""
            ' If the procedure returns several rows, the last row's message and ID win. Column 1
            ' is stored in the global CurrentEmployeeID.
            While (dtr.Read)
                Msg = dtr(0).ToString
                CurrentEmployeeID = dtr(1).ToString
            End While
            LogUserName = usergroup
            ActivityLog = Msg
            ' The log description is built before ClearControlls empties the text boxes, so it
            ' still contains the number and names.
            DescriptionLog = "Employee with Employee No. " & Me.txtEmpNo.Text & "(" & Me.txtFirstName.Text & " " & Me.txtLastName.Text & ") Added/Edited"
            LogActivity()
            ClearControlls()

            MsgBox(Msg, MsgBoxStyle.Information, "Employee Details")
            ' SearchName survives ClearControlls because only this line and the next touch it. For
            ' example, saving employee "E012" leaves "E012" in the manage-employees search box.
            frmManageEmployees.txtSearch.Text = SearchName
            SearchName = ""
            Me.Close()

        Catch ex As Exception
            ' Any failure, including a non-numeric value going into a parameter, lands here. The
            ' form then stays open with the user's entries intact.
            MsgBox("Error occured while saving the record." & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one employee by ID into the controls. It runs only when the global connected flag is
    ''' set.
    ''' </summary>
    Public Sub GetEmployeeDetails(ByVal EmpNum As Integer)
        CurrentEmployeeID = 0
        Dim cmd As New SqlCommand
        Dim dtr As SqlDataReader
        Dim param As SqlParameter()

        If connected Then
            Dim BankID As Integer = 0
            Dim BranchID As Integer = 0
            Dim AdminUnitID As Integer = 0
            Dim jobID As Integer = 0
            Dim cmd2 As New SqlCommand
            Dim dtr2 As SqlDataReader = Nothing
            cmd.CommandText = "GetEmployeeDetails"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = Conn()

            cmd.Parameters.AddWithValue("@EmpID", EmpNum)
            dtr = cmd.ExecuteReader

            ' When the procedure returns more than one row, each row overwrites the controls and
            ' the last one remains.
            If dtr.HasRows Then
                While (dtr.Read)

                    Me.txtEmpNo.Text = dtr("EmployeeNo").ToString
                    Me.txtSurname.Text = dtr("FirstName").ToString
                    Me.txtFirstName.Text = dtr("MiddleName").ToString
                    Me.txtLastName.Text = dtr("LastName").ToString
                    Me.txtMobile.Text = dtr("Mobile").ToString
                    Me.txtEmail.Text = dtr("Email").ToString
                    Me.txtIDNo.Text = dtr("IDNo").ToString
                    Me.dtpBirthDate.Value = dtr("BirthDate").ToString
                    ' The Status text is converted to a CheckState, so "1" ticks the box and "0"
                    ' clears it.
                    Me.chkIsActive.CheckState = dtr("Status").ToString
                    ' The combos' values keep the column's type: Mono selects by Equals, so the
                    ' text "2" would match no item where .NET converts it.
                    Me.cboGender.SelectedValue = dtr("Gender")
                    ' The job ID is kept rather than applied now, because the job list for this
                    ' employee's admin unit has not been filled yet.
                    jobID = dtr("Job_Title").ToString

                    ' Setting the admin unit can raise cboAdminUnit_SelectedIndexChanged, which
                    ' refills the job list when IsLoading is False.
                    Me.cboAdminUnit.SelectedValue = dtr("Job_Group")
                    AdminUnitID = dtr("Job_Group").ToString

                    Me.txtBasicPay.Text = dtr("BasicPay").ToString
                    Me.cboPayFrequency.SelectedValue = dtr("PayFreq")
                    Me.cboPayMode.SelectedValue = dtr("PayMode")
                    BankID = dtr("BankID").ToString
                    BranchID = dtr("BranchID").ToString
                    Me.txtAccountNo.Text = dtr("AccountNo").ToString
                    Me.txtPIN.Text = dtr("PIN").ToString
                    Me.txtVoluntaryNSSF.Text = dtr("VoluntaryNSSF").ToString
                    Me.txtNSSFNo.Text = dtr("NSSFNO").ToString
                    Me.txtNHIFNo.Text = dtr("NHIFNO").ToString
                    Me.txtOthers.Text = dtr("OtherIncome").ToString
                    Me.txtBankName.Text = dtr("BankName").ToString
                    Me.txtBranchName.Text = dtr("BranchName").ToString

                End While
                Conn().Close()
                ' The job list is refilled for the loaded unit first, and only then is the saved
                ' job selected. Selecting the job first would find no matching item in a list
                ' built for a different unit.
                ListJobPosts(cboJobTitles, AdminUnitID)
                Me.cboJobTitles.SelectedValue = jobID

                ' Bank details can be opened only for an employee that was actually found.
                Me.llBankDetails.Visible = True

            Else
                dtr.Close()
                cmd.Connection.Close()
                Me.llBankDetails.Visible = False
            End If

        Else
            MsgBox("Error occured while saving the record." & vbCrLf & "Database connection Could not be found", MsgBoxStyle.Critical)
        End If

        ' CurrentEmployeeID is zeroed at both the start and the end, so no employee ID is left in
        ' it after loading.
        CurrentEmployeeID = 0
    End Sub
    ''' <summary>
    ''' Inserts a new employee through AddEmployee, sending only the first eight personal fields
    ''' from the first tab.
    ''' </summary>
    Public Sub SaveEmployeeDetails()

        Dim cmd As New SqlCommand
        If connected Then
            Dim cmd2 As New SqlCommand
            Dim dtr2 As SqlDataReader = Nothing
            Dim param As SqlParameter()

            cmd.CommandText = "AddEmployee"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = Conn()

            param = New SqlParameter(27) {}

            param(0) = New SqlParameter("@EmployeeNo", SqlDbType.Text)
            param(0).Value = Me.txtEmpNo.Text
            param(1) = New SqlParameter("@EmployeeName", SqlDbType.Text)
            param(1).Value = Me.txtSurname.Text
            param(2) = New SqlParameter("@MiddleName", SqlDbType.Text)
            param(2).Value = Me.txtFirstName.Text
            param(3) = New SqlParameter("@LastName", SqlDbType.Text)
            param(3).Value = Me.txtLastName.Text
            param(4) = New SqlParameter("@Mobile", SqlDbType.Text)
            param(4).Value = Me.txtMobile.Text
            param(5) = New SqlParameter("@Email", SqlDbType.Text)
            param(5).Value = Me.txtEmail.Text
            param(6) = New SqlParameter("@IDNo", SqlDbType.Text)
            param(6).Value = Me.txtIDNo.Text
            param(7) = New SqlParameter("@BirthDate", SqlDbType.DateTime)
            param(7).Value = Me.dtpBirthDate.Value

            cmd.Parameters.Add(param(0))
            cmd.Parameters.Add(param(1))
            cmd.Parameters.Add(param(2))
            cmd.Parameters.Add(param(3))
            cmd.Parameters.Add(param(4))
            cmd.Parameters.Add(param(5))
            cmd.Parameters.Add(param(6))
            cmd.Parameters.Add(param(7))

            dtr2 = cmd.ExecuteReader
            Conn().Close()

            Dim Msg As String = ""
            Dim Loginfail As String = ""
            ' Column 0 is the message shown to the user. When column 1 equals 1,
            ' frmEmployees.CreateConnection is called.
            While (dtr2.Read)
                Msg = dtr2(0).ToString
                Loginfail = dtr2(1).ToString
            End While
            ' Prefixes whatever is already in LogUserName. ClearControlls sets it to 0, so after a
            ' reset the logged value would be "User ID: 0".
            LogUserName = "User ID: " & LogUserName
            ActivityLog = "New Employee Record"
            DescriptionLog = "Employee with Employee No. " & Me.txtEmpNo.Text & "(" & Me.txtFirstName.Text & " " & Me.txtLastName.Text & ") Added to the Database"
            LogActivity()
            MsgBox(Msg)
            If Loginfail = 1 Then
                frmEmployees.CreateConnection()
            End If
        Else
            MsgBox("Error occured while saving the record." & vbCrLf & "Database connection Could not be found", MsgBoxStyle.Critical)
        End If
        CurrentEmployeeID = 0

    End Sub

    Public Sub EditEmployeeDetails()

    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LogActivity()
    End Sub

    ''' <summary>
    ''' Returns the form to its new-record state. It also zeroes the globals LogUserName,
    ''' CurrentEmployeeID and frmStatus, plus EditEmpNo, so it affects more than this form's
    ''' controls.
    ''' </summary>
    Public Sub ClearControlls()
        Me.TabControl1.SelectTab(0)
        ' Clearing the employee number raises txtEmpNo_TextChanged, which runs the upper-case
        ' handler on the now-empty text.
        Me.txtEmpNo.Text = ""
        Me.txtFirstName.Text = ""
        Me.txtLastName.Text = ""
        Me.txtSurname.Text = ""
        LogUserName = 0
        CurrentEmployeeID = 0
        frmStatus = ""
        ' The numeric boxes are reset to "0" rather than empty, which keeps the LostFocus
        ' conversions and the save parameters numeric.
        Me.txtBasicPay.Text = 0
        Me.txtAccountNo.Text = ""
        Me.txtNSSFNo.Text = ""
        Me.txtNHIFNo.Text = ""
        Me.txtPIN.Text = ""
        Me.txtIDNo.Text = ""
        Me.txtOthers.Text = 0
        EditEmpNo = 0
        Me.txtMobile.Text = ""
        Me.txtEmpNo.Focus()

    End Sub
    Private Sub frmEmployeeDetails_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ClearControlls()
    End Sub

    Private Sub txtSurname_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSurname.TextChanged
        toupercase(txtSurname)
    End Sub
    ''' <summary>
    ''' Assigning Text moves the caret to the start. Saving and restoring SelectionStart keeps
    ''' typing at the same spot: with "ab|c" typed, the caret stays after "AB".
    ''' </summary>
    Sub toupercase(ByRef txt As TextBox)
        Dim savecursor As Integer = txt.SelectionStart
        txt.Text = txt.Text.ToUpper
        txt.SelectionStart = savecursor
    End Sub

    ''' <summary>
    ''' An empty box becomes "0" first, so FormatNumber always gets a number. Passing -1 digits and
    ''' UseDefault takes decimals and grouping from regional settings; under a two-decimal locale
    ''' with comma grouping, "1234.5" becomes "1,234.50".
    ''' </summary>
    Sub FormatToNo(ByRef txt As TextBox)
        If String.IsNullOrEmpty(txt.Text) Or txt.Text = "" Then txt.Text = 0

        Dim savecursor As Integer = txt.SelectionStart
        txt.Text = FormatNumber(txt.Text, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
    End Sub
    ''' <summary>
    ''' Works the same way as toupercase but lower-cases the text. It is used for the e-mail box.
    ''' </summary>
    Sub tolowercase(ByRef txt As TextBox)
        Dim savecursor As Integer = txt.SelectionStart
        txt.Text = txt.Text.ToLower
        txt.SelectionStart = savecursor
    End Sub
    Private Sub txtEmpNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmpNo.TextChanged
        toupercase(txtEmpNo)
        getEmpPayments(txtEmpNo.Text)
    End Sub
    Private Sub txtFirstName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFirstName.TextChanged
        toupercase(txtFirstName)
    End Sub
    Private Sub txtLastName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLastName.TextChanged
        toupercase(txtLastName)
    End Sub
    Private Sub txtIDNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIDNo.TextChanged
        toupercase(txtIDNo)
    End Sub
    Private Sub txtEmail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmail.TextChanged
        tolowercase(txtEmail)
    End Sub


    Public Sub SaveEmployeePayments()

    End Sub
    Public Sub EditEmployeePayments()

    End Sub

    Public Function getEmpPayments(ByVal EmployeeNo As String) As String
        Return EmployeeNo
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim calcProcce As New Process
        Dim ProcceStart As New ProcessStartInfo("calc.exe")
        With calcProcce
            .StartInfo = ProcceStart
            .Start()
        End With
    End Sub

    Public Sub SaveEmployeeDeductions()

    End Sub
    Public Sub SaveEmployeeDeductions2()

    End Sub
    ''' <summary>
    ''' DELETEDeduction runs with the same type and employee number before the insert, and it runs
    ''' even when connected is False.
    ''' </summary>
    Public Sub SaveEmpDeductions(ByVal EmpNo As String, ByVal DeductType As String, ByVal Amount As Double)
        DELETEDeduction(DeductType, EmpNo)
        Dim cmd As New SqlCommand
        If connected Then
            Dim cmd2 As New SqlCommand
            Dim dtr2 As SqlDataReader = Nothing
            Dim param As SqlParameter()

            cmd.CommandText = "AddEmployeeDeductions"
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = Conn()

            param = New SqlParameter(27) {}

            ' Only these three values are sent; the parameter array built above is not attached to
            ' the command.
            cmd.Parameters.AddWithValue("@EmployeeNo", EmpNo)
            cmd.Parameters.AddWithValue("@TypeofDeduct", DeductType)
            cmd.Parameters.AddWithValue("@AmountToPay", Amount)

            dtr2 = cmd.ExecuteReader
            Conn().Close()

        Else
            MsgBox("Error occured while saving the record." & vbCrLf & "Database connection Could not be found", MsgBoxStyle.Critical)
        End If

    End Sub

    Private Sub cboBank_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The checks run in order and stop at the first failure, switching to the tab that holds the
    ''' faulty control. Each pass calls ErrorProvider1.Clear, which removes any earlier error marks.
    ''' </summary>
    Private Sub btnUpdateDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateDetails.Click
        Dim BackColor As Color = Color.White
        BackColor = txtEmpNo.BackColor
        If String.IsNullOrEmpty(Me.txtEmpNo.Text) Then
            ErrorProvider1.SetError(Me.txtEmpNo, "Employee Number Required")
            Me.TabControl1.SelectTab(0)
            Exit Sub
        Else
            ErrorProvider1.Clear()
        End If

        If String.IsNullOrEmpty(Me.txtSurname.Text) Then
            ErrorProvider1.SetError(Me.txtSurname, "Employee Surname Required")
            Me.TabControl1.SelectTab(0)
            Exit Sub
        Else
            ErrorProvider1.Clear()
        End If


        ' A job or pay-mode value below 1 is treated as no selection, so valid IDs must start at
        ' 1.
        If Me.cboJobTitles.SelectedValue < 1 Then
            ErrorProvider1.SetError(Me.cboJobTitles, "Job Title is Required")
            Me.TabControl1.SelectTab(1)
            Exit Sub
        Else
            ErrorProvider1.Clear()
        End If

        If Me.cboPayMode.SelectedValue < 1 Then
            ErrorProvider1.SetError(Me.cboPayMode, "Payment Mode is Required")
            Me.TabControl1.SelectTab(2)
            Exit Sub
        Else
            ErrorProvider1.Clear()
        End If

        ' EditEmpNo is passed as is. The update procedure receives 0 when the form was opened
        ' without an employee to edit.
        SearchName = Me.txtEmpNo.Text
        UpdateEmployeeDetails(EditEmpNo)


    End Sub

    Private Sub txtVoluntaryNSSF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        OnlyDigits(sender, e)
    End Sub

    Private Sub txtVoluntaryNSSF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not String.IsNullOrEmpty(txtVoluntaryNSSF.Text) Then
            ' CDec normalises what was typed: "007.50" becomes 7.5 and is shown as "7.5". An empty
            ' box becomes 0.0, shown as "0".
            txtVoluntaryNSSF.Text = CDec(txtVoluntaryNSSF.Text)
        Else
            txtVoluntaryNSSF.Text = 0.0
        End If
    End Sub

    Private Sub txtVoluntaryNSSF_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtBasicPay_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBasicPay.KeyPress
        OnlyDigits(sender, e)
    End Sub

    Private Sub txtBasicPay_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBasicPay.LostFocus
        If Not String.IsNullOrEmpty(txtBasicPay.Text) Then
            ' Same normalisation as the voluntary NSSF box: leading zeros and trailing decimal
            ' zeros are dropped when the box loses focus.
            txtBasicPay.Text = CDec(txtBasicPay.Text)
        Else
            txtBasicPay.Text = 0.0
        End If
    End Sub

    Private Sub txtBasicPay_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBasicPay.TextChanged

    End Sub

    Private Sub cboBank_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnLookUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLookUp.Click
        ' The form is cleared before the search dialog opens. FormName tells the search form which
        ' form asked for it.
        ClearControlls()
        FormName = "frmEmployeeDetails"
        frmSearchEmployee.ShowDialog()

    End Sub

    Private Sub cboAdminUnit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAdminUnit.SelectedIndexChanged
        ' The job list is rebuilt whenever the admin unit changes, unless the global IsLoading
        ' flag is set.
        If IsLoading = False Then
            ListJobPosts(cboJobTitles, cboAdminUnit.SelectedValue)
        End If
    End Sub

    Private Sub llBankDetails_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llBankDetails.LinkClicked
        ' Bank details need an existing employee, so the link does nothing for a new record. The
        ' ID is handed over through the other form's EditEmpNo before it opens modally.
        If EditEmpNo > 0 Then
            frmEmpBankDetails.EditEmpNo = EditEmpNo
            frmEmpBankDetails.ShowDialog()
        End If
    End Sub
End Class
