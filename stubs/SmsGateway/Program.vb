' Stands in for the SMS gateway (messaging.advantasms.com/sendsms.jsp, called by ModSMS.SendSMS_Adv)
' and for www.google.com (ModSMS.CheckForInternetConnection): an HTTP server on 127.0.0.1:80.
' Each message sent is recorded as one line "mobile<TAB>senderid<TAB>text" in the log file
' given as first argument (or in SMS_GATEWAY_LOG); line breaks in the text are written as \n.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading.Tasks

Module Program
    Private LogPath As String
    Private ReadOnly LogLock As New Object

    Sub Main(args As String())
        LogPath = If(args.Length > 0, args(0), If(Environment.GetEnvironmentVariable("SMS_GATEWAY_LOG"), "sms-gateway.log"))
        Dim listener As New TcpListener(IPAddress.Loopback, 80)
        listener.Start()
        Console.WriteLine("SMS gateway stand-in on 127.0.0.1:80, log " & LogPath)
        Do
            Dim client = listener.AcceptTcpClient()
            Task.Run(Sub() Serve(client))
        Loop
    End Sub

    Private Sub Serve(client As TcpClient)
        Using client
            Try
                Dim stream = client.GetStream()
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                Dim requestLine = reader.ReadLine()
                If String.IsNullOrEmpty(requestLine) Then Return   ' a bare connect (port check)
                Do While Not String.IsNullOrEmpty(reader.ReadLine())   ' headers: not needed
                Loop
                Dim target = requestLine.Split(" "c)(1)
                If target.StartsWith("http://") Then target = target.Substring(target.IndexOf("/"c, 7))
                Dim path = target.Split("?"c)(0)
                Dim status = "200 OK", body As String
                If path = "/" Then
                    body = "<html><body>Search</body></html>"
                ElseIf path = "/sendsms.jsp" Then
                    body = Send(If(target.Contains("?"), target.Substring(target.IndexOf("?"c) + 1), ""))
                Else
                    status = "404 Not Found" : body = "Not found"
                End If
                Dim bytes = Encoding.UTF8.GetBytes(body)
                Dim head = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: text/plain; charset=utf-8" & vbCrLf &
                    "Content-Length: " & bytes.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                stream.Write(head, 0, head.Length)
                stream.Write(bytes, 0, bytes.Length)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
        End Using
    End Sub

    ' Returns the gateway's status: 1 = sent, -10 = invalid mobile.
    Private Function Send(query As String) As String
        Dim q As New Dictionary(Of String, String)
        For Each pair In query.Split("&"c)
            Dim kv = pair.Split({"="c}, 2)
            If kv.Length = 2 Then q(kv(0)) = WebUtility.UrlDecode(kv(1))
        Next
        Dim mobile = If(q.ContainsKey("mobiles"), q("mobiles"), "")
        If mobile = "" OrElse Not mobile.All(AddressOf Char.IsDigit) Then Return "-10"
        Dim text = If(q.ContainsKey("sms"), q("sms"), "").Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Replace(vbLf, "\n")
        SyncLock LogLock
            File.AppendAllText(LogPath, mobile & vbTab & If(q.ContainsKey("senderid"), q("senderid"), "") & vbTab & text & vbLf)
        End SyncLock
        Return "1"
    End Function
End Module
