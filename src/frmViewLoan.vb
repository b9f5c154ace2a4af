' Shows one loan schedule and can send the borrower an SMS summary of it. The caller sets LoanNo
' before the form loads. For a positive number, Load reads the loan header through one stored
' procedure and the payment rows through another. The header read also stores the employee id,
' which the SMS step uses later. The SMS link stays disabled until a header row has been read.
Imports System.Data.SqlClient
Public Class frmViewLoan
    Public LoanNo As Integer = 0
    Dim EmpIDs As Integer = 0
    Dim LoanDate As String = ""

    Private Sub frmViewLoan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListMonths(cboMonths, cCurrentMonth)
        txtYear.Text = cCurrentYear
        ListDeductions(cboLoanItem)
        If LoanNo > 0 Then
            ' The header is read first because a missing loan clears the form and resets LoanNo to
            ' 0, so the payment list then queries schedule 0.
            GetLoanScheduleDetails(LoanNo)
            ListScheduleDetails()
        Else
            ClearCtls()
        End If

    End Sub
    Sub ClearCtls()
        ' Resets all loaded state, including LoanNo, and disables the SMS link so no message can
        ' go out for a cleared form.
        EmpIDs = 0
        txtEmpNo.Text = ""
        txtEmpName.Text = ""
        txtMonthlyAmt.Text = 0
        txtTotalAmt.Text = 0
        txtAmountPaid.Text = 0
        txtBalance.Text = 0
        txtYear.Text = cCurrentYear
        cboLoanItem.SelectedValue = -1
        cboMonths.SelectedValue = cCurrentMonth
        LoanNo = 0
        llSendSMS.Enabled = False
        LoanDate = ""
        lstPayments.Items.Clear()
    End Sub
    Sub GetLoanScheduleDetails(ByVal LoanNum As Integer)
        Dim cmd As New SqlCommand
        Dim cmdAmt As New SqlCommand
        Dim DR As SqlDataReader = Nothing
        cmd.CommandText = "GetLoanScheduleDetails"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Conn()
        cmd.Parameters.AddWithValue("@LoanScheduleNo", LoanNum)
        DR = cmd.ExecuteReader
        Try
            If DR.HasRows Then
                ' If the procedure returns several rows, each row overwrites the controls, so the
                ' last row's values remain.
                While DR.Read
                    EmpIDs = DR("Id").ToString
                    txtEmpNo.Text = DR("EmployeeNo").ToString
                    txtEmpName.Text = DR("Names").ToString
                    ' FormatNumber gives two decimals, so a loan amount of 5000 shows as 5,000.00
                    ' and is sent that way in the SMS.
                    txtTotalAmt.Text = FormatNumber(DR("LoanAmt").ToString, 2)
                    txtMonthlyAmt.Text = FormatNumber(DR("MonthlyAmt").ToString, 2)
                    cboMonths.SelectedValue = DR("StartMonth")
                    txtYear.Text = DR("StartYear").ToString
                    cboLoanItem.SelectedValue = DR("LoanItemNo")
                    txtAmountPaid.Text = FormatNumber(DR("AmtPaid").ToString, 2)
                    txtBalance.Text = FormatNumber(DR("LoanBalance").ToString, 2)
                    LoanDate = DR("LoanDate").ToString
                End While
                llSendSMS.Enabled = True
            Else
                ClearCtls()
            End If

        Catch ex As Exception
            MsgBox("" & ex.Message, MsgBoxStyle.OkOnly, "System Error")
        End Try
        Conn.Close()
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Private Sub llSendSMS_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llSendSMS.LinkClicked
        If SendSMSNotification = True Then
            SendLoanSMS()
        Else
            MsgBox("SMS Module not Activated", MsgBoxStyle.Critical, "SMS Module")
        End If

    End Sub
    Sub SendLoanSMS()
        Try
            ' This is called with the stored employee id before smsMobile is read below.
            SMSMemberDetails(EmpIDs)
            smsTemplate = "Dear " & txtEmpName.Text & ", Your Loan Total is " & txtTotalAmt.Text & ", Amount Paid is " & txtAmountPaid.Text & ", Loan Balance is " & txtBalance.Text & ""

            Dim strSendTo As String = smsMobile
            ' Strips spaces so a number such as 0712 345 678 is sent as 0712345678.
            strSendTo = strSendTo.Replace(" ", "")
            AddMessagesToBeSent("", 1, smsTemplate, strSendTo, "", "0", txtEmpName.Text, EmpIDs)
            MsgBox("Message Sent successfully", MsgBoxStyle.Information, "Loan SMS")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Sub ListScheduleDetails()
        Dim cmd As New SqlCommand
        Dim DR As SqlDataReader = Nothing
        cmd.CommandText = "ViewLoanScheduleDetails"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Conn()
        ' This uses the form field rather than a parameter, so it lists whatever LoanNo holds
        ' after the header read.
        cmd.Parameters.AddWithValue("@LoanScheduleNo", LoanNo)
        DR = cmd.ExecuteReader
        PopulateListView(lstPayments, DR)
        Conn.Close()
    End Sub
End Class
