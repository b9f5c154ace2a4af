Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Mail
Imports System
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Math
Imports System.Web.HttpUtility
Imports System.Net
Imports System.IO

''' <summary>
''' Keeps an outgoing SMS queue in the prp_bulksms table and sends it through an HTTP gateway, with
''' helpers that read member and template details and edit queued rows or employee numbers.
''' AddMessagesToBeSent inserts queue rows; SendMessages reads rows whose ResponseID is 0,
''' normalizes each destination, checks connectivity and hands the row to SendSMS_Adv, which calls
''' the gateway and passes the parsed reply to UpdateMessagesSent. That update stores the gateway
''' status in ResponseID, so any status other than 0 takes the row out of the pending set.
''' SMSMemberDetails fills the module-level sms* fields and ContactNames for other code to read, and
''' SendMessages reports through the shared ConnectStatus. Every database method closes its
''' command's connection when it is done.
''' </summary>
Module ModSMS

    Public SenderID_Default As String = "YOUR_SENDER_ID"
    Public AccountUsername_Default As String = "YOUR_SMS_USERNAME"
    Public AccountPassword_Default As String = "YOUR_SMS_PASSWORD"
    Public HostName_Default As String = "http://smsgateway.mspace.co.ke/sms/websms.jsp?"

    ''' <summary>
    ''' Set by SMSMemberDetails. The three name fields are cleared at the start of each call, but
    ''' smsMobile keeps its previous value when no employee matches.
    ''' </summary>
    Public smsFirstName As String = ""
    Public smsMiddleName As String = ""
    Public smsLastName As String = ""
    Public smsMobile As String = ""

    Public ContactNamesField As String = "{CONTACTNAMES}"
    Public ContactMobileField As String = ""
    Public ContactSaluteField As String = "{CONTACTSALUTE}"

    'For use in Non Member SMS
    Public ContactNames As String = ""
    Public ContactMobile As String = ""
    Public ContactSalute As String = ""

    Public FirstNameField As String = "{FIRSTNAME}"
    Public MiddleNameField As String = "{MIDDLENAME}"
    Public LastNameField As String = "{LASTNAME}"

    ''' <summary>
    ''' Takes the value ContactNamesField has when the module initializes. Changing
    ''' ContactNamesField later does not change MemberFields.
    ''' </summary>
    Public MemberFields As String = ContactNamesField

    Public SendSMSNotification As Boolean = False

    Public utf8 As New UTF8Encoding

    Public smsTemplate As String = ""

    Public QueuedMessageID As Integer = 0

    Public ConnectStatus As String = ""

    ''' <summary>
    ''' Looks up one employee by Id and copies their details into the module fields. The names come
    ''' back proper-cased by the dbo.ProperCase SQL function. If more than one row matched, the last
    ''' row read would win.
    ''' </summary>
    Public Sub SMSMemberDetails(ByVal MemberNum As Integer)
        smsFirstName = ""
        smsMiddleName = ""
        smsLastName = ""

        Dim cmdGetMembers As SqlCommand = New SqlCommand
        Dim dtrGetMembers As SqlDataReader = Nothing

        cmdGetMembers.CommandText = "SELECT dbo.ProperCase(LastName) as LastName,dbo.ProperCase(FirstName) as FirstName,dbo.ProperCase(MiddleName) as MiddleName,Mobile from [dbo].[prp_employees] WHERE Id=@MemberNum"
        cmdGetMembers.CommandType = CommandType.Text
        cmdGetMembers.Connection = Conn()
        cmdGetMembers.Parameters.AddWithValue("@MemberNum", MemberNum)

        dtrGetMembers = cmdGetMembers.ExecuteReader()

        If dtrGetMembers.HasRows Then
            While dtrGetMembers.Read
                smsFirstName = dtrGetMembers("FirstName").ToString()
                smsMiddleName = dtrGetMembers("MiddleName").ToString()
                smsLastName = dtrGetMembers("LastName").ToString()
                smsMobile = dtrGetMembers("Mobile").ToString()
                ' Joins the names in Last, First, Middle order with single spaces, so an empty
                ' MiddleName leaves a trailing space.
                ContactNames = dtrGetMembers("LastName").ToString() & " " & dtrGetMembers("FirstName").ToString & " " & dtrGetMembers("MiddleName").ToString()
            End While
            Conn.Close()
        Else
            smsFirstName = ""
            smsMiddleName = ""
            smsLastName = ""
            ContactNames = ""
        End If
        ' Closes the reader before the connection. On the found path the connection was already
        ' closed at the Conn.Close() call above.
        dtrGetMembers.Close()
        cmdGetMembers.Connection.Close()
    End Sub

    ''' <summary>
    ''' Queues one message. The server stamps DateQueued with GETDATE(). SendMessages only picks up
    ''' rows whose ResponseID is 0, so a row must be queued with ResponseID "0" to be sent. Insert
    ''' errors are shown in a message box and swallowed, and the connection is still closed.
    ''' </summary>
    Public Sub AddMessagesToBeSent(ByVal smsRef As String, ByVal smsType As Integer, ByVal smsContent As String, ByVal smsDest As String, ByVal Responsemsg As String, ByVal ResponseID As String, ByVal ContactName As String, ByVal ContactID As String)

        Dim SQLstring As String = ""
        Dim cmdGetMembers As SqlCommand
        Dim dtrGetMembers As SqlDataReader = Nothing
        Dim UserID As String = ""

        SQLstring = "INSERT INTO prp_bulksms (smsRef,smsType,smsContent,smsDest,Responsemsg,ResponseID,DateQueued, ContactName,ContactID ) VALUES(@smsRef,@smsType,@smsContent,@smsDest,@Responsemsg,@ResponseID,GETDATE(),@ContactName,@ContactID)"

        cmdGetMembers = New SqlCommand(SQLstring, Conn)
        cmdGetMembers.CommandType = CommandType.Text
        cmdGetMembers.Parameters.AddWithValue("@smsRef", smsRef)
        cmdGetMembers.Parameters.AddWithValue("@ContactName", ContactName)
        cmdGetMembers.Parameters.AddWithValue("@ContactID", ContactID)
        cmdGetMembers.Parameters.AddWithValue("@smsType", smsType)
        cmdGetMembers.Parameters.AddWithValue("@smsContent", smsContent)
        cmdGetMembers.Parameters.AddWithValue("@smsDest", smsDest)
        cmdGetMembers.Parameters.AddWithValue("@Responsemsg", Responsemsg)
        cmdGetMembers.Parameters.AddWithValue("@ResponseID", ResponseID)

        Try

            cmdGetMembers.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & vbNewLine)
        End Try
        cmdGetMembers.Connection.Close()
    End Sub

    ''' <summary>
    ''' Loads a template's msgBody into the given RichTextBox. An unknown TemplateNo clears the box,
    ''' because strtxt stays empty.
    ''' </summary>
    Public Sub SMSTemplateDetails1(ByVal TemplateNo As Integer, ByRef txt As RichTextBox)

        Dim strtxt As String = ""
        Dim cmdGetMembers As SqlCommand
        Dim dtrGetMembers As SqlDataReader = Nothing

        cmdGetMembers = New SqlCommand

        cmdGetMembers.CommandText = "SELECT TemplateID, msgBody, TemplateTitle FROM dbo.prp_smsTemplates WHERE TemplateID=@TemplateNo"
        cmdGetMembers.CommandType = CommandType.Text
        cmdGetMembers.Connection = Conn()
        cmdGetMembers.Parameters.AddWithValue("@TemplateNo", TemplateNo)

        dtrGetMembers = cmdGetMembers.ExecuteReader()

        If dtrGetMembers.HasRows Then

            While dtrGetMembers.Read
                strtxt = dtrGetMembers("msgBody").ToString()

            End While

            Conn.Close()

        Else

            strtxt = ""

        End If
        dtrGetMembers.Close()
        cmdGetMembers.Connection.Close()

        txt.Text = strtxt

    End Sub

    ''' <summary>
    ''' Treats the network as available only if a stream to a public site can be opened. Any
    ''' exception returns False. SendMessages calls this once per pending row, so each message costs
    ''' an extra request.
    ''' </summary>
    Public Function CheckForInternetConnection() As Boolean

        Try

            Using client As New WebClient()
                Using stream As Stream = client.OpenRead("http://www.google.com")
                    Return True
                End Using
            End Using
        Catch
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sends every pending queue row, one gateway request per row, while the reader over the
    ''' pending rows stays open.
    ''' </summary>
    Public Sub SendMessages(ByRef tstlsms As ToolStripStatusLabel)
        'For testing 
        Dim AccountUsername As String = "YOUR_SMS_USERNAME"
        Dim AccountPassword As String = "YOUR_SMS_PASSWORD"
        Dim SenderID As String = "YOUR_SENDER_ID"

        ' This local host and these credentials are what SendMessages passes on, not the
        ' module-level defaults.
        Dim HostName As String = "http://messaging.advantasms.com/sendsms.jsp?"
        Dim Message As String = ""
        Dim Destination As String = "254700000000"
        ' Both Destination and msgID are overwritten for each row before use.
        Dim msgID As Integer = 10001

        Dim message1 As String = "replace with your source string"
        ConnectStatus = ""
        Dim msgToSend As String = ""

        'removes all characters in <> 
        Dim regexHTMLTag As String = "<(?:[^>=]|='[^']*'|=""[^""]*""|=[^'""][^\s>]*)*>"

        Dim SQLstring As String = "SELECT smsid,smsRef,smsContent,smsDest,Responsemsg FROM prp_bulksms WHERE ResponseID=0"
        Dim cmdGetMembers As SqlCommand
        Dim dtrGetMembers As SqlDataReader = Nothing
        Dim UserID As String = ""

        cmdGetMembers = New SqlCommand(SQLstring, Conn)
        cmdGetMembers.CommandType = CommandType.Text

        Try

            dtrGetMembers = cmdGetMembers.ExecuteReader()
            If dtrGetMembers.HasRows Then

                While dtrGetMembers.Read

                    msgID = CInt(dtrGetMembers("smsid").ToString())
                    Message = dtrGetMembers("smsContent").ToString()
                    Destination = dtrGetMembers("smsDest").ToString() 'mobile number contains SMSDEST MOBILE 

                    ' Keeps the last nine characters and prefixes 254. For example, "0712345678"
                    ' becomes "712345678" and then "254712345678", which is 12 characters long. A
                    ' short value such as "12345" becomes "25412345", only 8 characters, and fails
                    ' the length check below.
                    Destination = "254" & Microsoft.VisualBasic.Right(Destination, 9)

                    tstlsms.Text = "Sending sms '' To " & Destination
                    ' A bad length and no connection both lead to the same status text. The row
                    ' gets no update, so it keeps ResponseID 0 and is tried again on the next run.
                    If Len(Destination) = 12 And CheckForInternetConnection() Then

                        SendSMS_Adv(msgID, HostName, AccountUsername, AccountPassword, SenderID, Destination, Message)

                    Else
                        ConnectStatus = "Internet Conection Status: Not Connected"
                    End If

                End While

            End If

            ' Shows the final ConnectStatus after the loop. It is empty when no row failed the
            ' check, because it was reset at the start.
            tstlsms.Text = ConnectStatus

        Catch ex As Exception
            MsgBox("Error: " & ex.ToString() & vbNewLine)
        End Try

        cmdGetMembers.Connection.Close()
    End Sub

    ''' <summary>
    ''' Sends one SMS as a GET request whose query values are all URL-encoded, with unicode fixed at
    ''' 0 and the queue smsid passed as clientsmsid. It then records the result on that row.
    ''' </summary>
    Public Sub SendSMS_Adv(ByRef msgID As Integer, ByVal HostName As String, ByVal AccUsername As String, ByVal AccPassword As String, ByVal SenderID As String, ByVal dest As String, ByVal msgToSend As String)
        Dim msgSendStatus As String = "0"
        ' Overwritten in both branches below before it is used.
        Dim msgSendResponse As String = "http://messaging.advantasms.com/sendsms.jsp?"

        Dim URL As String = HostName & _
                "user=" & UrlEncode(AccUsername) & _
                "&password=" & UrlEncode(AccPassword) & _
                "&mobiles=" & UrlEncode(dest) & _
                "&senderid=" & UrlEncode(SenderID) & _
                "&sms=" & UrlEncode(msgToSend) & _
                "&unicode=" & UrlEncode(CStr(0)) & _
                "&clientsmsid=" & UrlEncode(CStr(msgID))

        Dim streamReader As StreamReader = Nothing
        Dim stat As String
        Dim myResponse As HttpWebResponse = Nothing
        Dim responseStream As Stream = Nothing

        Try

            Dim myRequest As WebRequest = WebRequest.Create(URL)

            ' Setting Proxy to Nothing makes the request go direct, bypassing any system proxy.
            myRequest.Proxy = Nothing

            myResponse = CType(myRequest.GetResponse(), HttpWebResponse)
            responseStream = myResponse.GetResponseStream()
            streamReader = New StreamReader(responseStream)

            stat = streamReader.ReadToEnd()

            'Status between 1 to -11 Indicates send ie 1 = success, -10 Invalid Mobile , -11 Mobile Not Activated
            msgSendStatus = stat.ToString

            ' Removes control characters such as CR and LF, then removes spaces. A reply of
            ' "1\r\n" becomes "1".
            msgSendStatus = Regex.Replace(msgSendStatus, "\p{C}+", String.Empty)
            msgSendStatus = msgSendStatus.Replace(" ", "")

            ' Only an exact "1" counts as sent. Any other reply, for example "-10", is stored as
            ' the row's ResponseID with "Message Not Sent", which removes the row from the pending
            ' set. A reply of "0" leaves it pending.
            If msgSendStatus = CStr(1) Then
                msgSendResponse = "Message Sent"
            Else
                msgSendResponse = "Message Not Sent"
            End If

            'Update the message details
            UpdateMessagesSent(msgID, msgSendResponse, msgSendStatus)

            ' Close objects etc
            myResponse.Close()
            responseStream.Close()
            streamReader.Close()

        Catch ex As Exception
            ' If the request or the update fails here, no update runs, so the row keeps ResponseID
            ' 0 and is retried on the next run.
            MsgBox("1: " & msgSendStatus & vbCrLf & ex.Message)
        Finally
            If myResponse IsNot Nothing Then myResponse.Close()
            If responseStream IsNot Nothing Then responseStream.Close()
            If streamReader IsNot Nothing Then streamReader.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Writes the gateway status into ResponseID along with the response text and DateSent for one
    ''' queue row.
    ''' </summary>
    Public Sub UpdateMessagesSent(ByVal msgID As Integer, ByVal msgResponse As String, ByVal msgStatus As String)
        'Update Message table to indicate that the message has been sent

        Dim SQLstring As String = "UPDATE prp_bulksms SET ResponseID=@ResponseID, Responsemsg=@msgResponse, DateSent=@DateSent WHERE smsid=@smsid"
        Dim cmdUpdate As SqlCommand
        Dim dtrUpdate As SqlDataReader = Nothing
        Dim UserID As String = ""

        cmdUpdate = New SqlCommand(SQLstring, Conn)
        cmdUpdate.CommandType = CommandType.Text
        cmdUpdate.Parameters.AddWithValue("@ResponseID", msgStatus)
        cmdUpdate.Parameters.AddWithValue("@smsid", msgID)
        cmdUpdate.Parameters.AddWithValue("@msgResponse", msgResponse)
        ' Now.Date drops the time of day, so DateSent is stored as midnight of the current day.
        cmdUpdate.Parameters.AddWithValue("@DateSent", Now.Date)


        Try

            cmdUpdate.ExecuteNonQuery()
        Catch ex As Exception
            ' Errors are shown with the status that was being written and are then swallowed.
            MsgBox("3: " & msgStatus & vbCrLf & ex.Message)
        End Try

        cmdUpdate.Connection.Close()
    End Sub

    ''' <summary>
    ''' Changes the destination number of one queued row. SendMessages normalizes whatever is stored
    ''' here when the row is sent.
    ''' </summary>
    Public Sub UpdateMessagesToBeSent(ByVal smsDest As String, ByVal SMSID As Integer)

        Dim SQLstring As String = ""
        Dim cmdGetMembers As SqlCommand
        Dim dtrGetMembers As SqlDataReader = Nothing

        SQLstring = "UPDATE prp_bulksms SET smsDest=@smsDest WHERE smsid=@SMSID"

        cmdGetMembers = New SqlCommand(SQLstring, Conn)
        cmdGetMembers.CommandType = CommandType.Text
        cmdGetMembers.Parameters.AddWithValue("@smsDest", smsDest)
        cmdGetMembers.Parameters.AddWithValue("@SMSID", SMSID)

        Try

            cmdGetMembers.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & vbNewLine)
        End Try
        cmdGetMembers.Connection.Close()
    End Sub

    ''' <summary>
    ''' Overwrites an employee's Mobile by Id. Later SMSMemberDetails calls return the new number in
    ''' smsMobile.
    ''' </summary>
    Public Sub UpdateContactDetails(ByVal ContactID As Integer, ByVal ContactMobile As String)

        Dim SQLstring As String = ""
        Dim cmdGetMembers As SqlCommand
        Dim dtrGetMembers As SqlDataReader = Nothing

        SQLstring = "UPDATE prp_employees SET Mobile=@ContactMobile WHERE Id=@ContactID"

        cmdGetMembers = New SqlCommand(SQLstring, Conn)
        cmdGetMembers.CommandType = CommandType.Text
        cmdGetMembers.Parameters.AddWithValue("@ContactID", ContactID)
        cmdGetMembers.Parameters.AddWithValue("@ContactMobile", ContactMobile)

        Try

            cmdGetMembers.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & vbNewLine)
        End Try
        cmdGetMembers.Connection.Close()
    End Sub

End Module
