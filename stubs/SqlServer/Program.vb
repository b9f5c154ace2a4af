' Stands in for Microsoft SQL Server as the payroll program reaches it through
' System.Data.SqlClient: listens on port 1433 of 127.0.0.1 (and of this machine's own
' addresses) (TDS 7.4, no encryption), one thread per
' connection, one SQLite file per database in the data folder given on the command line.
' Usage: dotnet SqlServer.dll <datafolder>
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Module Server
    Public DataDir As String
    Public ReadOnly Started As Date = Date.Now
    Public ReadOnly Lock As New Object
    Private ReadOnly Gens As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

    Public Function ListDbs() As List(Of String)
        Return Directory.GetFiles(DataDir, "*.db").OrderBy(Function(p) p, StringComparer.OrdinalIgnoreCase).ToList()
    End Function

    ''' <summary>The SQLite file of a database (names compare case-insensitively), or Nothing.</summary>
    Public Function DbPath(name As String) As String
        Return ListDbs().FirstOrDefault(Function(p) Path.GetFileNameWithoutExtension(p).Equals(name, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function Gen(name As String) As Integer
        SyncLock Gens
            Dim g = 0
            Gens.TryGetValue(name, g)
            Return g
        End SyncLock
    End Function

    Public Sub Bump(name As String)
        SyncLock Gens
            Gens(name) = Gen(name) + 1
        End SyncLock
    End Sub

    ''' <summary>Maps a Windows path (C:\x\y.bak) to a file under the data folder (C/x/y.bak).</summary>
    Public Function MapPath(p As String) As String
        If p.StartsWith("/") Then Return p
        Dim parts = p.Replace("\"c, "/"c).Split("/"c).Where(Function(x) x <> "").Select(Function(x) x.TrimEnd(":"c)).ToArray()
        Return Path.Combine({DataDir}.Concat(parts).ToArray())
    End Function

    Sub Main(args As String())
        DataDir = Path.GetFullPath(If(args.Length > 0, args(0), "data"))
        Directory.CreateDirectory(DataDir)
        ' 127.0.0.1, plus this machine's own IPv4 addresses: Mono resolves the machine name
        ' (sysservers.srvname, which frmBackandRestore connects to) to those, not to loopback.
        Dim addrs = {IPAddress.Loopback}.Concat(NetworkInformation.NetworkInterface.GetAllNetworkInterfaces().
            SelectMany(Function(n) n.GetIPProperties().UnicastAddresses).Select(Function(u) u.Address).
            Where(Function(a) a.AddressFamily = AddressFamily.InterNetwork AndAlso Not IPAddress.IsLoopback(a))).ToList()
        Dim ls = addrs.Select(Function(a) New TcpListener(a, 1433)).ToList()
        For Each l In ls
            l.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
            l.Start()
        Next
        Console.WriteLine("SQL Server stand-in listening on " & String.Join(", ", addrs) & " port 1433, data in " & DataDir)
        For Each l In ls.Skip(1)
            Dim t As New Threading.Thread(Sub() Accept(l)) With {.IsBackground = True}
            t.Start()
        Next
        Accept(ls(0))
    End Sub

    Private Sub Accept(l As TcpListener)
        Do
            Dim c = l.AcceptTcpClient()
            Dim t As New Threading.Thread(Sub() Call New Session(c).Run()) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub
End Module

''' <summary>One client connection: PRELOGIN, LOGIN7, SQL batches, RPC and attention.</summary>
Public Class Session
    Private ReadOnly client As TcpClient
    Private ReadOnly st As NetworkStream
    Private packetSize As Integer = 4096
    Private ReadOnly eng As New Engine
    Private loginDb As String = "master"

    Public Sub New(c As TcpClient)
        client = c : st = c.GetStream()
    End Sub

    Public Sub Run()
        Try
            Do
                Dim typ As Byte, status As Byte
                Dim msg = ReadMessage(typ, status)
                If msg Is Nothing Then Exit Do
                ' Only NOCOUNT and the current database are restored when a message carries the
                ' reset flag; SQL Server's connection reset also drops temporary tables, open
                ' transactions and other SET options.
                If (status And &H8) <> 0 Then ResetConnection()
                Select Case typ
                    Case &H12 : Prelogin()
                    Case &H10 : If Not Login(msg) Then Exit Do
                    Case &H1 : Batch(msg)
                    Case &H3 : Rpc(msg)
                    ' An attention (0x06) gets a DONE with the attention bit and cancels nothing.
                    ' A transaction-manager request (0x0E) gets a bare DONE, with no transaction
                    ' begun, committed or rolled back, unlike SQL Server.
                    Case &H6, &HE
                        Dim s As New TdsSink
                        s.WriteDone(&HFD, If(typ = 6, &H20, 0), 0)
                        s.O.Send(st, packetSize)
                    Case Else : Exit Do
                End Select
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine("session ended: " & ex.ToString())
        Finally
            If eng.Conn IsNot Nothing Then eng.Conn.Dispose()
            client.Close()
        End Try
    End Sub

    Private Function ReadExact(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim got = 0
        While got < n
            Dim r = st.Read(b, got, n - got)
            If r <= 0 Then Return Nothing
            got += r
        End While
        Return b
    End Function

    Private Function ReadMessage(ByRef typ As Byte, ByRef status As Byte) As Byte()
        Dim ms As New MemoryStream
        Dim first = True
        Do
            Dim h = ReadExact(8)
            If h Is Nothing Then Return Nothing
            typ = h(0)
            If first Then status = h(1) : first = False
            Dim body = ReadExact((CInt(h(2)) << 8 Or h(3)) - 8)
            If body Is Nothing Then Return Nothing
            ms.Write(body, 0, body.Length)
            If (h(1) And 1) = 1 Then Return ms.ToArray()
        Loop
    End Function

    Private Sub ResetConnection()
        eng.NoCount = False
        If Not eng.DbName.Equals(loginDb, StringComparison.OrdinalIgnoreCase) Then
            Try
                eng.Use(loginDb, False)
            Catch
            End Try
        End If
    End Sub

    Private Sub Prelogin()
        ' options: VERSION, ENCRYPTION (2 = not supported), INSTOPT, THREADID, MARS
        Dim o As New TdsOut
        Dim opts = {New Byte() {&HB, 0, &H8, &H34, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim off = opts.Length * 5 + 1
        For k = 0 To opts.Length - 1
            o.B(k) : o.B(off >> 8) : o.B(off And &HFF) : o.B(0) : o.B(opts(k).Length)
            off += opts(k).Length
        Next
        o.B(&HFF)
        For Each x In opts : o.Bytes(x) : Next
        o.Send(st, packetSize)
    End Sub

    Private Function Login(d As Byte()) As Boolean
        Dim rd = Function(at As Integer) As String
                     Dim off = BitConverter.ToUInt16(d, at), len = BitConverter.ToUInt16(d, at + 2)
                     Return Encoding.Unicode.GetString(d, off, len * 2)
                 End Function
        ' The password is never read or checked, so any login succeeds once its database opens,
        ' whereas SQL Server authenticates the login.
        Dim user = rd(40)
        If (d(25) And &H80) <> 0 AndAlso user = "" Then user = Environment.UserName
        Dim db = rd(68)
        If db = "" Then db = "master"
        packetSize = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(d, 8)))
        If packetSize = 0 Then packetSize = 4096
        Dim s As New TdsSink
        eng.Sink = s
        Try
            eng.Use(db)
        Catch ex As SqlError
            s.Error(New SqlError(4060, "Cannot open database """ & db & """ requested by the login. The login failed.", 11))
            s.Error(New SqlError(18456, "Login failed for user '" & user & "'.", 14))
            s.FinishBatch()
            s.O.Send(st, 4096)
            Return False
        End Try
        loginDb = eng.DbName
        Dim t As New TdsOut
        t.B(7) : t.B(5) : t.Bytes(TdsSink.Collation) : t.B(0)
        s.O.B(&HE3) : s.O.U16(CInt(t.Buf.Length)) : s.O.Bytes(t.Buf.ToArray())
        s.EnvChange(2, "us_english", "")
        s.Info(5703, "Changed language setting to us_english.")
        Dim la As New TdsOut
        la.B(1) : la.B(&H74) : la.B(0) : la.B(0) : la.B(4) : la.BVar("Microsoft SQL Server") : la.B(11) : la.B(0) : la.B(8) : la.B(&H34)
        s.O.B(&HAD) : s.O.U16(CInt(la.Buf.Length)) : s.O.Bytes(la.Buf.ToArray())
        s.EnvChange(4, packetSize.ToString(), "4096")
        s.FinishBatch()
        s.O.Send(st, 4096)
        Return True
    End Function

    Private Shared Function SkipHeaders(d As Byte()) As Integer
        Return If(d.Length >= 4, BitConverter.ToInt32(d, 0), 0)
    End Function

    Private Sub Batch(d As Byte())
        Dim p = SkipHeaders(d)
        Dim text = Encoding.Unicode.GetString(d, p, d.Length - p)
        Dim s As New TdsSink
        eng.Sink = s
        Try
            eng.ExecBatch(text, Nothing)
        Catch ex As Exception
            s.Error(ToSqlError(ex, text))
        End Try
        eng.Sink = Nothing
        s.FinishBatch()
        s.O.Send(st, packetSize)
    End Sub

    Private Shared Function ToSqlError(ex As Exception, what As String) As SqlError
        If TypeOf ex Is SqlError Then Return CType(ex, SqlError)
        If TypeOf ex.InnerException Is SqlError Then Return CType(ex.InnerException, SqlError)
        Console.Error.WriteLine("error: " & ex.ToString() & vbLf & "  in: " & what)
        Return New SqlError(50000, ex.Message)
    End Function

    Private Sub Rpc(d As Byte())
        Dim r As New TdsIn(d, SkipHeaders(d))
        Dim s As New TdsSink With {.InProc = True}
        eng.Sink = s
        While r.P < d.Length
            Dim nl = r.U16()
            ' Of the numbered system procedures only ID 10 (sp_executesql) is known here; any
            ' other ID, such as those for prepare and execute, is called as sp_unknown, though SQL
            ' Server supports them.
            Dim name = If(nl = &HFFFF, If(r.U16() = 10, "sp_executesql", "sp_unknown"), r.UStr(nl))
            name = name.Split("."c).Last().Trim("["c, "]"c)
            r.U16() ' option flags
            Dim ps As New List(Of Tuple(Of String, String, Object))
            While r.P < d.Length AndAlso d(r.P) <> &HFF AndAlso d(r.P) <> &H80
                Dim pn = r.UStr(r.B()).ToLowerInvariant()
                If pn <> "" AndAlso Not pn.StartsWith("@") Then pn = "@" & pn
                r.B() ' status flags
                Dim tv = r.TypedValue()
                ps.Add(Tuple.Create(pn, tv.Item1, tv.Item2))
            End While
            If r.P < d.Length Then r.P += 1
            s.ProcName = name
            Dim ret = 0
            Try
                eng.CheckGen()
                If name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                    eng.RunDynamic(Convert.ToString(ps(0).Item3), s, ps.Skip(2).ToList())
                Else
                    Dim named = ps.Where(Function(x) x.Item1 <> "").ToDictionary(Function(x) x.Item1, Function(x) x.Item3)
                    Dim positional = ps.Where(Function(x) x.Item1 = "").Select(Function(x) x.Item3).ToList()
                    ret = eng.CallProc(name, positional, named, s)
                End If
            Catch ex As Exception
                s.Error(ToSqlError(ex, name))
            End Try
            s.FinishRpc(ret)
            If s.Errored Then Exit While
        End While
        eng.Sink = Nothing
        s.O.Send(st, packetSize)
    End Sub
End Class
