' Stands in for SQL Server's execution engine for one session: runs parsed T-SQL statements,
' keeps variables, table variables, stored procedures and scalar functions (kept as T-SQL
' text in the __modules table of each SQLite file) and hands everything else to SQLite.
Imports System.IO
Imports Microsoft.Data.Sqlite

''' <summary>
''' Runs parsed T-SQL batches for one session over a SQLite connection. Control flow, variables,
''' table variables and procedure or function calls are handled here through a Frame per batch or
''' call, while expressions and statements are translated and run by SQLite, with result sets and
''' counts sent to the current ISink. Conn stays Nothing until Use opens a database, which also
''' registers each stored scalar function with SQLite. Procedures and functions are kept as T-SQL
''' text in __modules and parsed again whenever that text changes.
''' </summary>
Public Class ColInfo
    Public Name As String
    Public Decl As String
End Class

Public Class ResultSet
    Public Cols As New List(Of ColInfo)
    Public Rows As New List(Of Object())
End Class

Public Interface ISink
    Sub Result(rs As ResultSet)
    Sub Done(count As Long, hasCount As Boolean, Optional cmd As Integer = &HC1)
    Sub Info(num As Integer, msg As String)
    Sub DbChanged(newDb As String, oldDb As String)
End Interface

''' <summary>Collects the result sets of INSERT ... EXEC.</summary>
Public Class CaptureSink
    Implements ISink
    Public Sets As New List(Of ResultSet)
    Public Sub Result(rs As ResultSet) Implements ISink.Result
        Sets.Add(rs)
    End Sub
    Public Sub Done(count As Long, hasCount As Boolean, Optional cmd As Integer = &HC1) Implements ISink.Done
    End Sub
    Public Sub Info(num As Integer, msg As String) Implements ISink.Info
    End Sub
    Public Sub DbChanged(newDb As String, oldDb As String) Implements ISink.DbChanged
    End Sub
End Class

Public Class Frame
    Public Vars As New Dictionary(Of String, Object)
    Public Types As New Dictionary(Of String, String)
    Public Tables As New Dictionary(Of String, String)
    Public Returned, Breaking, Continuing As Boolean
    Public RetVal As Object = DBNull.Value
    Public ProcName As String = ""

    Public Function Lookup(n As String) As String
        If Tables.ContainsKey(n) Then Return Tables(n)
        If Vars.ContainsKey(n) Then Return ""
        Return Nothing
    End Function

    Public Sub Define(n As String, type As String, v As Object)
        Vars(n) = Coerce(v, type) : Types(n) = type
    End Sub
End Class

Public Class Engine
    Public Conn As SqliteConnection
    Public DbName As String = "master"
    Private DbGen As Integer
    Public Sink As ISink
    Public NoCount As Boolean
    Public RowCount As Long
    Private tvSeq As Integer
    Private sysReady As Boolean
    Private udfError As SqlError
    Private registered As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly modCache As New Dictionary(Of String, Tuple(Of String, ModuleDef))(StringComparer.OrdinalIgnoreCase)
    Public Shared ReadOnly Missing As New Object
    Private Const ModulesDdl = "CREATE TABLE IF NOT EXISTS __modules(object_id INTEGER PRIMARY KEY AUTOINCREMENT, name nvarchar COLLATE NOCASE UNIQUE, type char, definition nvarchar, create_date datetime, modify_date datetime)"

    ' ---------- databases ----------

    Public Sub Use(name As String, Optional announce As Boolean = True)
        Dim path As String = Nothing
        If Not name.Equals("master", StringComparison.OrdinalIgnoreCase) Then
            path = Server.DbPath(name)
            If path Is Nothing Then Throw New SqlError(911, "Database '" & name & "' does not exist. Make sure that the name is entered correctly.")
        End If
        ' master is opened as an in-memory SQLite database, so anything created in it is lost once
        ' the session switches database, whereas SQL Server's master persists.
        Dim c As New SqliteConnection(If(path Is Nothing, "Data Source=:memory:", "Data Source=" & path & ";Pooling=False"))
        c.Open()
        Dim old = DbName
        If Conn IsNot Nothing Then Conn.Dispose()
        Conn = c
        DbName = If(path Is Nothing, "master", IO.Path.GetFileNameWithoutExtension(path))
        DbGen = Server.Gen(DbName)
        sysReady = False
        registered.Clear()
        NonQuery(ModulesDdl)
        Builtins.Register(c, Me)
        RegisterUserFunctions()
        If announce AndAlso Sink IsNot Nothing Then Sink.DbChanged(DbName, old)
    End Sub

    ''' <summary>Reopens the database when a RESTORE replaced its file.</summary>
    Public Sub CheckGen()
        If DbName <> "master" AndAlso Server.Gen(DbName) <> DbGen Then Use(DbName, False)
    End Sub

    Private Sub NonQuery(sql As String, Optional c As SqliteConnection = Nothing)
        Using cmd = If(c, Conn).CreateCommand()
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Function Scalar(sql As String, ParamArray args As Object()) As Object
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = sql
            For k = 0 To args.Length - 1
                cmd.Parameters.AddWithValue("@p" & k, If(args(k), DBNull.Value))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Function ObjectId(name As String, type As String) As Object
        If IsNull(name) Then Return DBNull.Value
        Dim n = name.Split("."c).Last().Trim("["c, "]"c, """"c)
        ' Only objects recorded in __modules are found, and any schema or database prefix is
        ' dropped, so OBJECT_ID('tempdb..#t') gives NULL here, where SQL Server finds the temp
        ' table.
        Dim r = Scalar("SELECT object_id FROM __modules WHERE name = @p0 AND (@p1 IS NULL OR trim(type) = upper(trim(@p1)))", n, type)
        Return If(r Is Nothing, DBNull.Value, r)
    End Function

    Private Function ObjectType(name As String) As String
        Dim r = Scalar("SELECT type FROM __modules WHERE name = @p0", name)
        Return If(r Is Nothing OrElse IsNull(r), Nothing, CStr(r).Trim())
    End Function

    Private Sub RefreshDbList()
        NonQuery("CREATE TEMP TABLE IF NOT EXISTS sysdatabases(name nvarchar COLLATE NOCASE, dbid smallint, sid varbinary, mode smallint, status int, status2 int, crdate datetime, reserved datetime, category int, cmptlevel tinyint, filename nvarchar, version smallint);" &
                 "CREATE TEMP TABLE IF NOT EXISTS sys_databases(name nvarchar COLLATE NOCASE, database_id int, create_date datetime, compatibility_level tinyint, collation_name nvarchar, user_access_desc nvarchar, state_desc nvarchar);" &
                 "CREATE TEMP TABLE IF NOT EXISTS sysservers(srvid smallint, srvstatus smallint, srvname nvarchar COLLATE NOCASE, srvproduct nvarchar COLLATE NOCASE, providername nvarchar, datasource nvarchar);" &
                 "DELETE FROM temp.sysdatabases; DELETE FROM temp.sys_databases; DELETE FROM temp.sysservers;")
        Dim dbs As New List(Of Tuple(Of String, String, Date)) From {Tuple.Create("master", "", Server.Started)}
        dbs.AddRange(Server.ListDbs().Select(Function(p) Tuple.Create(IO.Path.GetFileNameWithoutExtension(p), p, File.GetLastWriteTime(p))))
        For k = 0 To dbs.Count - 1
            Dim id = If(k = 0, 1, k + 4)
            Scalar("INSERT INTO temp.sysdatabases(name, dbid, mode, status, crdate, cmptlevel, filename, version) VALUES (@p0, @p1, 0, 65536, @p2, 110, @p3, 706);" &
                   "INSERT INTO temp.sys_databases VALUES (@p0, @p1, @p2, 110, 'SQL_Latin1_General_CP1_CI_AS', 'MULTI_USER', 'ONLINE')",
                   dbs(k).Item1, id, DateText(dbs(k).Item3), dbs(k).Item2)
        Next
        Scalar("INSERT INTO temp.sysservers VALUES (0, 1089, @p0, 'SQL Server', 'SQLOLEDB', @p0)", Environment.MachineName)
    End Sub

    Private Sub EnsureSys()
        If sysReady Then Return
        Dim obj = "SELECT name, object_id, 1 AS schema_id, type, CASE type WHEN 'U' THEN 'USER_TABLE' WHEN 'P' THEN 'SQL_STORED_PROCEDURE' ELSE 'SQL_SCALAR_FUNCTION' END AS type_desc, create_date, modify_date FROM main.__modules"
        NonQuery("CREATE TEMP VIEW IF NOT EXISTS sys_objects AS " & obj & ";" &
                 "CREATE TEMP VIEW IF NOT EXISTS sys_all_objects AS " & obj & ";" &
                 "CREATE TEMP VIEW IF NOT EXISTS sys_procedures AS " & obj & " WHERE type = 'P';" &
                 "CREATE TEMP VIEW IF NOT EXISTS sys_tables AS " & obj & " WHERE type = 'U';" &
                 "CREATE TEMP VIEW IF NOT EXISTS sys_sql_modules AS SELECT object_id, definition FROM main.__modules WHERE definition IS NOT NULL;" &
                 "CREATE TEMP VIEW IF NOT EXISTS sys_columns AS SELECT m.object_id AS object_id, p.name AS name, p.cid + 1 AS column_id, tsql_typename(p.type) AS user_type_id, tsql_typename(p.type) AS system_type_id, 1 - p.""notnull"" AS is_nullable FROM main.__modules m, pragma_table_info(m.name) p WHERE m.type = 'U';" &
                 "CREATE TEMP VIEW IF NOT EXISTS sys_types AS SELECT DISTINCT user_type_id AS name, user_type_id, system_type_id FROM sys_columns;" &
                 "CREATE TEMP VIEW IF NOT EXISTS sys_schemas AS SELECT 1 AS schema_id, 'dbo' AS name;")
        sysReady = True
    End Sub

    ' ---------- batches ----------

    Public Sub ExecBatch(text As String, vars As List(Of Tuple(Of String, String, Object)))
        CheckGen()
        Dim f As New Frame
        If vars IsNot Nothing Then
            For Each v In vars
                f.Define(v.Item1, v.Item2, v.Item3)
            Next
        End If
        Dim stmts = ParseBatch(Lex(text), text)
        Try
            Run(stmts, f)
        Finally
            DropTables(f)
        End Try
    End Sub

    Private Sub DropTables(f As Frame)
        For Each t In f.Tables.Values
            Try
                NonQuery("DROP TABLE IF EXISTS " & t)
            Catch
            End Try
        Next
        f.Tables.Clear()
    End Sub

    Private Sub Run(stmts As List(Of Stmt), f As Frame)
        For Each s In stmts
            RunOne(s, f)
            If f.Returned OrElse f.Breaking OrElse f.Continuing Then Exit For
        Next
    End Sub

    Private Sub RunOne(s As Stmt, f As Frame)
        Select Case s.Kind
            Case "BLOCK" : Run(s.Body, f)
            Case "IF"
                If Truth(s.Cond, f) Then
                    RunOne(s.Then1, f)
                ElseIf s.Else1 IsNot Nothing Then
                    RunOne(s.Else1, f)
                End If
            Case "WHILE"
                Dim guard = 0
                While Truth(s.Cond, f)
                    RunOne(s.Then1, f)
                    f.Continuing = False
                    If f.Breaking Then f.Breaking = False : Exit While
                    If f.Returned Then Exit While
                    guard += 1
                    ' Any WHILE loop is stopped after 1,000,000 passes with error 50000; SQL
                    ' Server puts no such limit on loops.
                    If guard > 1000000 Then Throw New SqlError(50000, "WHILE loop ran away.")
                End While
            Case "DECLARE" : DeclareVars(s.Toks, f)
            Case "SET"
                Dim n = s.Toks(0).T.ToLowerInvariant()
                If Not f.Vars.ContainsKey(n) Then Throw New SqlError(137, "Must declare the scalar variable """ & s.Toks(0).T & """.", 15)
                Dim op = s.Toks(1).T
                Dim ex = s.Toks.GetRange(2, s.Toks.Count - 2)
                If op.Length = 2 Then ex = New List(Of Tok) From {s.Toks(0), New Tok(TK.Op, op.Substring(0, 1)), New Tok(TK.Grp, "") With {.Kids = ex}}
                f.Vars(n) = Coerce(Eval(ex, f), f.Types(n))
            Case "SETOPT"
                ' Every SET option except NOCOUNT is accepted and ignored, whereas SQL Server
                ' applies options such as XACT_ABORT or ANSI_NULLS.
                If s.Toks.Count >= 2 AndAlso s.Toks(0).U = "NOCOUNT" Then NoCount = s.Toks(1).U = "ON"
            Case "RETURN"
                If s.Toks.Count > 0 Then f.RetVal = Eval(s.Toks, f)
                f.Returned = True
            Case "PRINT" : Sink.Info(0, Convert.ToString(Eval(s.Toks, f), Inv))
            Case "RAISERROR"
                Dim a = SplitCommas(s.Toks(0).Kids)
                Dim sev = If(a.Count > 1, CInt(ToNum(Eval(a(1), f))), 16)
                Dim msg = Convert.ToString(Eval(a(0), f), Inv)
                ' Only the message and severity are read. Arguments after the state are not
                ' substituted for %s or %d as SQL Server does, and severities above 18 are lowered
                ' to 18, where SQL Server requires WITH LOG for them.
                If sev > 10 Then Throw New SqlError(50000, msg, CByte(Math.Min(sev, 18)))
                Sink.Info(50000, msg)
            Case "BREAK" : f.Breaking = True
            Case "CONTINUE" : f.Continuing = True
            Case "EXEC" : ExecStmt(s.Toks, f, Sink)
            Case "EXECSTR" : RunDynamic(Convert.ToString(Eval(s.Toks, f), Inv), Sink)
            Case "MODULE" : CreateModule(s)
            Case "SQL" : Sql(s.Toks, f)
        End Select
    End Sub

    Private Sub DeclareVars(toks As List(Of Tok), f As Frame)
        For Each item In SplitCommas(toks)
            Dim n = item(0).T.ToLowerInvariant()
            Dim k = 1
            If item(k).U = "AS" Then k += 1
            If item(k).U = "TABLE" Then
                tvSeq += 1
                Dim tn = "temp." & Translator.Quote("tv_" & tvSeq & "_" & n.TrimStart("@"c))
                NonQuery("CREATE TABLE " & tn & " (" & String.Join(", ", ColumnsSql(item(k + 1).Kids)) & ")")
                f.Tables(n) = tn
                Continue For
            End If
            Dim type = ReadType(item, k)
            Dim v As Object = DBNull.Value
            If k < item.Count AndAlso item(k).IsOp("=") Then v = Eval(item.GetRange(k + 1, item.Count - k - 1), f)
            f.Define(n, type, v)
        Next
    End Sub

    Private Function Truth(cond As List(Of Tok), f As Frame) As Boolean
        Dim tr As New Translator(AddressOf f.Lookup)
        Dim rs = RunSql("SELECT CASE WHEN " & tr.Sql(cond) & " THEN 1 ELSE 0 END", tr, f, 0)
        Return CLng(rs.Rows(0)(0)) = 1
    End Function

    Public Function Eval(toks As List(Of Tok), f As Frame) As Object
        If toks.Count = 1 Then
            Dim t = toks(0)
            If t.K = TK.Str Then Return t.T
            If t.K = TK.Var AndAlso f.Vars.ContainsKey(t.T.ToLowerInvariant()) Then Return f.Vars(t.T.ToLowerInvariant())
            If t.K = TK.Num Then Return ToNum(t.T)
            If t.U = "NULL" Then Return DBNull.Value
        End If
        Dim tr As New Translator(AddressOf f.Lookup)
        Dim rs = RunSql("SELECT " & tr.Sql(toks), tr, f, 0)
        Return If(rs.Rows.Count > 0, rs.Rows(0)(0), DBNull.Value)
    End Function

    ' ---------- running SQLite ----------

    Private Function RunSql(sql As String, tr As Translator, f As Frame, ByRef changes As Integer, Optional extra As Dictionary(Of String, Object) = Nothing) As ResultSet
        If tr.NeedDbList Then RefreshDbList()
        If tr.NeedSys Then EnsureSys()
        For attempt = 0 To 1
            Try
                Using cmd = Conn.CreateCommand()
                    cmd.CommandText = sql
                    For Each u In tr.Used
                        Dim v = If(u = "@__rowcount", CObj(RowCount), f.Vars(u))
                        cmd.Parameters.AddWithValue(u, If(IsNull(v), DBNull.Value, v))
                    Next
                    If extra IsNot Nothing Then
                        For Each kv In extra
                            cmd.Parameters.AddWithValue(kv.Key, If(IsNull(kv.Value), DBNull.Value, kv.Value))
                        Next
                    End If
                    Using r = cmd.ExecuteReader()
                        If r.FieldCount = 0 Then
                            changes = r.RecordsAffected
                            Return Nothing
                        End If
                        Dim rs As New ResultSet
                        For c = 0 To r.FieldCount - 1
                            Dim nm = r.GetName(c)
                            ' T-SQL leaves unaliased expressions unnamed
                            If nm.StartsWith("@") OrElse nm.Contains("(") OrElse nm.StartsWith("'") OrElse Double.TryParse(nm, 0) Then nm = ""
                            rs.Cols.Add(New ColInfo With {.Name = nm})
                        Next
                        Dim first = True
                        While r.Read()
                            Dim row(r.FieldCount - 1) As Object
                            For c = 0 To r.FieldCount - 1
                                If first Then rs.Cols(c).Decl = Decl(r, c)
                                row(c) = r.GetValue(c)
                            Next
                            first = False
                            rs.Rows.Add(row)
                        End While
                        If first Then
                            For c = 0 To r.FieldCount - 1
                                rs.Cols(c).Decl = Decl(r, c)
                            Next
                        End If
                        Return rs
                    End Using
                End Using
            Catch ex As SqliteException When ex.Message.Contains("no such function: ")
                Dim fname = ex.Message.Substring(ex.Message.IndexOf("no such function: ") + 18).Trim("'"c, "."c, " "c)
                If attempt > 0 OrElse ObjectType(fname) <> "FN" Then Throw New SqlError(4121, "Cannot find either column ""dbo"" or the user-defined function or aggregate ""dbo." & fname & """, or the name is ambiguous.")
                RegisterUserFunctions()
            Catch ex As SqliteException
                Dim ue = udfError
                udfError = Nothing
                If ue IsNot Nothing Then Throw ue
                Throw MapError(ex, sql)
            End Try
        Next
        Return Nothing
    End Function

    Private Shared Function Decl(r As SqliteDataReader, c As Integer) As String
        Try
            Return r.GetDataTypeName(c)
        Catch
            Return Nothing
        End Try
    End Function

    Private Shared Function MapError(ex As SqliteException, sql As String) As Exception
        Console.Error.WriteLine("SQLite error: " & ex.Message & vbLf & "  in: " & sql)
        If TypeOf ex.InnerException Is SqlError Then Return ex.InnerException
        Dim m = ex.Message
        Dim p = m.IndexOf("SQLite Error ")
        If p >= 0 Then m = m.Substring(m.IndexOf(":"c, p) + 1).Trim().TrimEnd("."c)
        p = m.IndexOf(" - should this be")
        If p >= 0 Then m = m.Substring(0, p)
        m = m.Replace("'", "").Replace("""", "")
        If m.StartsWith("no such table: ") Then Return New SqlError(208, "Invalid object name '" & m.Substring(15) & "'.")
        If m.StartsWith("no such column: ") Then Return New SqlError(207, "Invalid column name '" & m.Substring(16) & "'.")
        If m.StartsWith("UNIQUE constraint failed") Then Return New SqlError(2627, "Violation of PRIMARY KEY or UNIQUE constraint: " & m & ".", 14)
        If m.StartsWith("NOT NULL constraint failed: ") Then Return New SqlError(515, "Cannot insert the value NULL into column '" & m.Substring(28) & "'; column does not allow nulls. INSERT fails.")
        ' SQLite errors other than the four mapped above come back as error 50000 with SQLite's
        ' wording, not with SQL Server's own numbers and messages.
        Return New SqlError(50000, m)
    End Function

    ''' <summary>Runs one DML/query statement, sending any result set.</summary>
    Private Sub Exec(toks As List(Of Tok), f As Frame, Optional sink As ISink = Nothing)
        Dim tr As New Translator(AddressOf f.Lookup)
        Dim changes = 0
        Dim rs = RunSql(tr.Sql(toks), tr, f, changes)
        Dim sk = If(sink, Me.Sink)
        If rs IsNot Nothing Then
            RowCount = rs.Rows.Count
            sk.Result(rs)
            ' A result set always reports its row count here, even under SET NOCOUNT ON, which in
            ' SQL Server suppresses that count for SELECT as well.
            sk.Done(rs.Rows.Count, True)
        Else
            RowCount = Math.Max(changes, 0)
            Dim u = toks(0).U
            sk.Done(RowCount, Not NoCount, If(u = "INSERT", &HC3, If(u = "DELETE", &HC4, If(u = "UPDATE", &HC5, &HC1))))
        End If
    End Sub

    Private Sub Sql(toks As List(Of Tok), f As Frame)
        Select Case toks(0).U
            Case "CREATE" : CreateStmt(toks, f)
            Case "ALTER" : AlterStmt(toks)
            Case "DROP" : DropStmt(toks)
            Case "USE"
                Dim i = 1
                Use(ReadName(toks, i))
                Sink.Done(0, False)
            Case "TRUNCATE"
                Dim i = 2
                Dim n = ReadName(toks, i)
                NonQuery("DELETE FROM " & Translator.Quote(n))
                If Scalar("SELECT count(*) FROM sqlite_master WHERE name = 'sqlite_sequence'") > 0 Then Scalar("DELETE FROM sqlite_sequence WHERE name = @p0", n)
                Sink.Done(0, False)
            Case "BACKUP", "RESTORE" : BackupRestore(toks, f)
            Case "SELECT"
                If Not SelectAssign(toks, f) Then Exec(toks, f)
            Case "INSERT"
                If toks.Count > 1 AndAlso toks(1).U <> "INTO" Then toks = New List(Of Tok)(toks) : toks.Insert(1, New Tok(TK.Word, "INTO"))
                Dim e = toks.FindIndex(Function(t) t.U = "EXEC" OrElse t.U = "EXECUTE")
                If e > 0 Then InsertExec(toks, e, f) Else Exec(toks, f)
            Case "DELETE"
                If toks.Count > 1 AndAlso toks(1).U <> "FROM" Then toks = New List(Of Tok)(toks) : toks.Insert(1, New Tok(TK.Word, "FROM"))
                Exec(toks, f)
            Case Else
                Exec(toks, f)
        End Select
    End Sub

    Private Function SelectAssign(toks As List(Of Tok), f As Frame) As Boolean
        Dim k = 1
        While k < toks.Count AndAlso (toks(k).U = "DISTINCT" OrElse toks(k).U = "ALL") : k += 1 : End While
        If k < toks.Count AndAlso toks(k).U = "TOP" Then k += 2
        If k < toks.Count AndAlso toks(k).U = "PERCENT" Then k += 1
        If k + 1 >= toks.Count OrElse toks(k).K <> TK.Var OrElse Not toks(k + 1).IsOp("=") Then Return False
        Dim stops = {"FROM", "WHERE", "GROUP", "ORDER", "HAVING", "UNION"}
        Dim e = k
        While e < toks.Count AndAlso Not stops.Contains(toks(e).U) : e += 1 : End While
        Dim targets As New List(Of String)
        Dim nt = toks.GetRange(0, k)
        For Each item In SplitCommas(toks.GetRange(k, e - k))
            targets.Add(item(0).T.ToLowerInvariant())
            If nt.Count > k Then nt.Add(New Tok(TK.Op, ","))
            nt.AddRange(item.GetRange(2, item.Count - 2))
        Next
        nt.AddRange(toks.GetRange(e, toks.Count - e))
        Dim tr As New Translator(AddressOf f.Lookup)
        Dim rs = RunSql(tr.Sql(nt), tr, f, 0)
        If rs.Rows.Count > 0 Then
            Dim last = rs.Rows(rs.Rows.Count - 1)
            For c = 0 To targets.Count - 1
                If Not f.Vars.ContainsKey(targets(c)) Then Throw New SqlError(137, "Must declare the scalar variable """ & targets(c) & """.", 15)
                f.Vars(targets(c)) = Coerce(last(c), f.Types(targets(c)))
            Next
        End If
        RowCount = rs.Rows.Count
        Return True
    End Function

    Private Sub InsertExec(toks As List(Of Tok), e As Integer, f As Frame)
        Dim cap As New CaptureSink
        Dim ex = toks.GetRange(e + 1, toks.Count - e - 1)
        If ex.Count > 0 AndAlso ex(0).K = TK.Grp Then
            RunDynamic(Convert.ToString(Eval(ex(0).Kids, f), Inv), cap)
        Else
            ExecStmt(ex, f, cap)
        End If
        Dim n = 0
        For Each rs In cap.Sets
            For Each row In rs.Rows
                Dim tr As New Translator(AddressOf f.Lookup)
                Dim extra As New Dictionary(Of String, Object)
                For c = 0 To row.Length - 1
                    extra("@__v" & c) = row(c)
                Next
                RunSql(tr.Sql(toks.GetRange(0, e)) & " VALUES (" & String.Join(", ", extra.Keys) & ")", tr, f, 0, extra)
                n += 1
            Next
        Next
        RowCount = n
        Sink.Done(n, Not NoCount, &HC3)
    End Sub

    ' ---------- procedures and functions ----------

    Private Sub ExecStmt(toks As List(Of Tok), f As Frame, sink As ISink)
        Dim i = 0
        Dim retVar As String = Nothing
        If toks.Count > 1 AndAlso toks(0).K = TK.Var AndAlso toks(1).IsOp("=") Then retVar = toks(0).T.ToLowerInvariant() : i = 2
        Dim name = ReadName(toks, i)
        Dim positional As New List(Of Object)
        Dim named As New Dictionary(Of String, Object)
        If i < toks.Count Then
            For Each a In SplitCommas(toks.GetRange(i, toks.Count - i))
                ' OUTPUT is only stripped, and the caller's variable never receives the
                ' procedure's final value, unlike SQL Server, which copies OUTPUT parameters back
                ' to the caller.
                If a.Count > 0 AndAlso (a(a.Count - 1).U = "OUTPUT" OrElse a(a.Count - 1).U = "OUT") Then a.RemoveAt(a.Count - 1)
                If a.Count >= 2 AndAlso a(0).K = TK.Var AndAlso a(1).IsOp("=") Then
                    Dim vt = a.GetRange(2, a.Count - 2)
                    named(a(0).T.ToLowerInvariant()) = If(vt.Count = 1 AndAlso vt(0).U = "DEFAULT", Missing, Eval(vt, f))
                Else
                    positional.Add(If(a.Count = 1 AndAlso a(0).U = "DEFAULT", Missing, Eval(a, f)))
                End If
            Next
        End If
        Dim rv = CallProc(name, positional, named, sink)
        If retVar IsNot Nothing Then f.Vars(retVar) = Coerce(rv, f.Types(retVar))
    End Sub

    ''' <summary>Runs dynamic SQL in its own scope.</summary>
    Public Sub RunDynamic(sql As String, sink As ISink, Optional vars As List(Of Tuple(Of String, String, Object)) = Nothing)
        Dim save = Me.Sink
        Me.Sink = sink
        Try
            Dim f As New Frame
            If vars IsNot Nothing Then
                For Each v In vars
                    f.Define(v.Item1, v.Item2, v.Item3)
                Next
            End If
            Try
                Run(ParseBatch(Lex(sql), sql), f)
            Finally
                DropTables(f)
            End Try
        Finally
            Me.Sink = save
        End Try
    End Sub

    Public Function CallProc(name As String, positional As List(Of Object), named As Dictionary(Of String, Object), sink As ISink) As Integer
        If name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            Dim sql = If(positional.Count > 0, positional(0), If(named.ContainsKey("@stmt"), named("@stmt"), ""))
            ' The @params declarations are ignored, each named argument is bound as sql_variant,
            ' and positional arguments after the statement are dropped. SQL Server instead types
            ' and matches parameters from @params and returns OUTPUT values.
            Dim vars = named.Where(Function(kv) kv.Key <> "@stmt" AndAlso kv.Key <> "@params").Select(Function(kv) Tuple.Create(kv.Key, "sql_variant", kv.Value)).ToList()
            RunDynamic(Convert.ToString(sql, Inv), sink, vars)
            Return 0
        End If
        Dim m = LoadModule(name, "P")
        If m Is Nothing Then Throw New SqlError(2812, "Could not find stored procedure '" & name & "'.")
        For Each k In named.Keys
            If Not m.Params.Any(Function(p) p.Name = k) Then Throw New SqlError(8145, k & " is not a parameter for procedure " & m.Name & ".")
        Next
        Dim f As New Frame With {.ProcName = m.Name}
        For i = 0 To m.Params.Count - 1
            Dim p = m.Params(i)
            Dim v As Object = Missing
            If named.ContainsKey(p.Name) Then
                v = named(p.Name)
            ElseIf i < positional.Count Then
                v = positional(i)
            End If
            If v Is Missing Then
                If p.DefaultToks Is Nothing Then Throw New SqlError(201, "Procedure or function '" & m.Name & "' expects parameter '" & p.Name & "', which was not supplied.")
                v = Eval(p.DefaultToks, New Frame)
            End If
            f.Define(p.Name, p.Type, v)
        Next
        Dim saveSink = Me.Sink, saveNoCount = NoCount
        Me.Sink = sink
        Try
            Run(m.Body, f)
        Finally
            DropTables(f)
            Me.Sink = saveSink : NoCount = saveNoCount
        End Try
        Return If(IsNull(f.RetVal), 0, CInt(ToNum(f.RetVal)))
    End Function

    Private Function LoadModule(name As String, type As String) As ModuleDef
        Dim def = Scalar("SELECT definition FROM __modules WHERE name = @p0 AND trim(type) = @p1", name, type)
        If def Is Nothing OrElse IsNull(def) Then Return Nothing
        Dim key = DbName & "." & name
        Dim c As Tuple(Of String, ModuleDef) = Nothing
        If modCache.TryGetValue(key, c) AndAlso c.Item1 = CStr(def) Then Return c.Item2
        Dim m = ParseModule(Lex(CStr(def)), CStr(def))
        modCache(key) = Tuple.Create(CStr(def), m)
        Return m
    End Function

    Public Function CallFunction(name As String, args As Object()) As Object
        Dim m = LoadModule(name, "FN")
        If m Is Nothing Then Throw New SqlError(4121, "Cannot find either column ""dbo"" or the user-defined function or aggregate ""dbo." & name & """.")
        Dim f As New Frame With {.ProcName = m.Name}
        For i = 0 To m.Params.Count - 1
            Dim p = m.Params(i)
            ' Missing arguments take the parameter's default or NULL, where SQL Server rejects a
            ' scalar function call that supplies too few arguments.
            f.Define(p.Name, p.Type, If(i < args.Length, args(i), If(p.DefaultToks IsNot Nothing, Eval(p.DefaultToks, New Frame), DBNull.Value)))
        Next
        Dim saveCount = RowCount
        Try
            Run(m.Body, f)
        Finally
            DropTables(f)
            RowCount = saveCount
        End Try
        Return Coerce(f.RetVal, m.Returns)
    End Function

    Private Sub RegisterUserFunctions()
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = "SELECT name FROM __modules WHERE trim(type) = 'FN'"
            Using r = cmd.ExecuteReader()
                While r.Read()
                    RegisterFunction(r.GetString(0))
                End While
            End Using
        End Using
    End Sub

    ''' <summary>Registers a stored scalar function with SQLite once per connection (it reads
    ''' the current definition at each call, so ALTER needs no new registration).</summary>
    Private Sub RegisterFunction(name As String)
        If Not registered.Add(name) Then Return
        Dim fn As Func(Of Object(), Object) = Function(a)
                                                  Try
                                                      Return CallFunction(name, a)
                                                  Catch ex As SqlError
                                                      udfError = ex
                                                      Throw
                                                  End Try
                                              End Function
        Conn.CreateFunction(Of Object)(name, fn, False)
    End Sub

    Private Sub CreateModule(s As Stmt)
        Dim m = ParseModule(s.Toks, s.Text)
        Dim isAlter = s.Toks(0).U = "ALTER", orAlter = s.Toks(1).U = "OR"
        Dim text = s.Text
        If isAlter Then text = "CREATE" & text.Substring(5)
        Dim typ = If(m.IsFunc, "FN", "P")
        Dim existing = ObjectType(m.Name)
        If existing IsNot Nothing AndAlso Not isAlter AndAlso Not orAlter Then Throw New SqlError(2714, "There is already an object named '" & m.Name & "' in the database.")
        If existing Is Nothing AndAlso isAlter Then Throw New SqlError(208, "Invalid object name '" & m.Name & "'.")
        Dim now = DateText(Date.Now)
        If existing IsNot Nothing Then
            Scalar("UPDATE __modules SET definition = @p1, type = @p2, modify_date = @p3 WHERE name = @p0", m.Name, text, typ, now)
        Else
            Scalar("INSERT INTO __modules(name, type, definition, create_date, modify_date) VALUES (@p0, @p2, @p1, @p3, @p3)", m.Name, text, typ, now)
        End If
        If m.IsFunc Then RegisterFunction(m.Name)
        Sink.Done(0, False)
    End Sub

    ' ---------- DDL ----------

    Private Function TableExists(name As String) As Boolean
        Return CLng(Scalar("SELECT count(*) FROM sqlite_master WHERE type = 'table' AND name = @p0 COLLATE NOCASE", name)) > 0
    End Function

    ''' <summary>Column definitions and table constraints of CREATE TABLE, as SQLite text.</summary>
    Private Function ColumnsSql(kids As List(Of Tok), Optional forAlter As Boolean = False) As List(Of String)
        Dim items = SplitCommas(kids)
        Dim identCol = items.Where(Function(it) it.Any(Function(t) t.U = "IDENTITY")).Select(Function(it) it(0).T).FirstOrDefault()
        Dim res As New List(Of String)
        Dim tr As New Translator(Function(n) Nothing)
        For Each it In items
            If it.Count = 0 Then Continue For
            Dim u0 = it(0).U
            ' Only PRIMARY KEY and UNIQUE table constraints are kept. FOREIGN KEY and CHECK
            ' constraints, here and inline on columns, are dropped and never enforced, whereas SQL
            ' Server enforces them.
            If it(0).K = TK.Word AndAlso {"CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "INDEX"}.Contains(u0) Then
                Dim k = If(u0 = "CONSTRAINT", 2, 0)
                If k >= it.Count Then Continue For
                Dim g = it.FirstOrDefault(Function(t) t.K = TK.Grp)
                If g Is Nothing Then Continue For
                Dim cols = SplitCommas(g.Kids).Select(Function(c) Translator.Quote(c(0).T)).ToList()
                If it(k).U = "PRIMARY" Then
                    If identCol Is Nothing Then
                        res.Add("PRIMARY KEY (" & String.Join(", ", cols) & ")")
                    ElseIf Not (cols.Count = 1 AndAlso cols(0).Equals(Translator.Quote(identCol), StringComparison.OrdinalIgnoreCase)) Then
                        res.Add("UNIQUE (" & String.Join(", ", cols) & ")")
                    End If
                ElseIf it(k).U = "UNIQUE" Then
                    res.Add("UNIQUE (" & String.Join(", ", cols) & ")")
                End If
                Continue For
            End If
            Dim i = 1
            Dim type = ReadType(it, i)
            Dim p, s As Integer
            Dim b = ParseType(type, p, s)
            Dim decl = If(b = "decimal" OrElse b = "numeric", b & "_" & p & "_" & s, b.Replace(" ", "_"))
            Dim isIdent = it.Any(Function(t) t.U = "IDENTITY")
            ' IDENTITY becomes an AUTOINCREMENT primary key, so its seed and increment are ignored
            ' and numbering starts at 1. A PRIMARY KEY declared on other columns is turned into
            ' UNIQUE, unlike SQL Server, which keeps both as declared.
            Dim sb As New Text.StringBuilder(Translator.Quote(it(0).T) & " " & If(isIdent, "INTEGER PRIMARY KEY AUTOINCREMENT", decl))
            Dim hasDefault = False, notNull = False
            While i < it.Count
                Dim u = it(i).U
                Select Case u
                    Case "NOT"
                        If i + 1 < it.Count AndAlso it(i + 1).U = "NULL" Then notNull = True : i += 1
                    Case "NULL"
                    Case "CONSTRAINT", "COLLATE" : i += 1
                    Case "DEFAULT"
                        Dim j = i + 1
                        Dim n = 1
                        If it(j).K = TK.Op Then n = 2
                        If j + 1 < it.Count AndAlso it(j + 1).K = TK.Grp AndAlso it(j).K = TK.Word Then n = 2
                        sb.Append(" DEFAULT (" & tr.Sql(it.GetRange(j, n)) & ")")
                        hasDefault = True
                        i = j + n - 1
                    Case "PRIMARY"
                        If Not isIdent Then sb.Append(If(identCol Is Nothing, " PRIMARY KEY", " UNIQUE"))
                        i += 1
                    Case "UNIQUE"
                        If Not forAlter Then sb.Append(" UNIQUE")
                    Case "REFERENCES", "FOREIGN" : i = it.Count
                End Select
                i += 1
            End While
            ' For ALTER TABLE ADD, a NOT NULL column with no DEFAULT is created nullable and
            ' UNIQUE is dropped, whereas SQL Server keeps both constraints on the new column.
            If notNull AndAlso Not isIdent AndAlso (hasDefault OrElse Not forAlter) Then sb.Append(" NOT NULL")
            If IsCharType(b) Then sb.Append(" COLLATE NOCASE")
            res.Add(sb.ToString())
        Next
        Return res
    End Function

    Private Sub CreateStmt(toks As List(Of Tok), f As Frame)
        Select Case toks(1).U
            Case "TABLE"
                Dim i = 2
                Dim name = ReadName(toks, i)
                Dim temp = name.StartsWith("#")
                If Not temp AndAlso TableExists(name) Then Throw New SqlError(2714, "There is already an object named '" & name & "' in the database.")
                NonQuery("CREATE " & If(temp, "TEMP ", "") & "TABLE " & Translator.Quote(name) & " (" & String.Join(", ", ColumnsSql(toks(i).Kids)) & ")")
                If Not temp Then
                    Dim now = DateText(Date.Now)
                    Scalar("INSERT OR REPLACE INTO __modules(name, type, create_date, modify_date) VALUES (@p0, 'U', @p1, @p1)", name, now)
                End If
            Case "DATABASE"
                Dim i = 2
                Dim name = ReadName(toks, i)
                SyncLock Server.Lock
                    If Server.DbPath(name) IsNot Nothing OrElse name.Equals("master", StringComparison.OrdinalIgnoreCase) Then
                        Throw New SqlError(1801, "Database '" & name & "' already exists. Choose a different database name.")
                    End If
                    Using c As New SqliteConnection("Data Source=" & IO.Path.Combine(Server.DataDir, name & ".db") & ";Pooling=False")
                        c.Open()
                        NonQuery(ModulesDdl, c)
                    End Using
                    Server.Bump(name)
                End SyncLock
            ' CREATE INDEX, STATISTICS and their variants only report completion and build no
            ' index, so a unique index is not enforced as it is in SQL Server.
            Case "INDEX", "UNIQUE", "CLUSTERED", "NONCLUSTERED", "STATISTICS"
            Case Else
                Throw New SqlError(156, "CREATE " & toks(1).T & " is outside the stand-in's T-SQL subset.")
        End Select
        Sink.Done(0, False)
    End Sub

    Private Sub AlterStmt(toks As List(Of Tok))
        If toks(1).U = "TABLE" Then
            Dim i = 2
            Dim name = ReadName(toks, i)
            If i < toks.Count AndAlso toks(i).U = "WITH" Then i += 2
            Dim act = If(i < toks.Count, toks(i).U, "")
            Dim rest = toks.GetRange(i + 1, toks.Count - i - 1)
            ' Only ADD of columns and DROP COLUMN change the table. ADD CONSTRAINT, ALTER COLUMN
            ' and every ALTER DATABASE are accepted with no effect, where SQL Server carries them
            ' out.
            If act = "ADD" AndAlso rest.Count > 0 AndAlso Not {"CONSTRAINT", "PRIMARY", "FOREIGN", "UNIQUE", "CHECK", "DEFAULT"}.Contains(rest(0).U) Then
                For Each c In ColumnsSql(rest, True)
                    NonQuery("ALTER TABLE " & Translator.Quote(name) & " ADD COLUMN " & c)
                Next
            ElseIf act = "DROP" AndAlso rest.Count > 1 AndAlso rest(0).U = "COLUMN" Then
                NonQuery("ALTER TABLE " & Translator.Quote(name) & " DROP COLUMN " & Translator.Quote(rest(1).T))
            End If
        ElseIf toks(1).U <> "DATABASE" Then
            Throw New SqlError(156, "ALTER " & toks(1).T & " is outside the stand-in's T-SQL subset.")
        End If
        Sink.Done(0, False)
    End Sub

    Private Sub DropStmt(toks As List(Of Tok))
        Dim what = toks(1).U
        Dim i = 2
        Dim ifExists = False
        If i + 1 < toks.Count AndAlso toks(i).U = "IF" AndAlso toks(i + 1).U = "EXISTS" Then ifExists = True : i += 2
        For Each part In SplitCommas(toks.GetRange(i, toks.Count - i))
            Dim k = 0
            Dim name = ReadName(part, k)
            Select Case what
                Case "TABLE"
                    If TableExists(name) Then
                        NonQuery("DROP TABLE " & Translator.Quote(name))
                        Scalar("DELETE FROM __modules WHERE name = @p0 AND type = 'U'", name)
                    ElseIf Not ifExists Then
                        Throw New SqlError(3701, "Cannot drop the table '" & name & "', because it does not exist or you do not have permission.", 11)
                    End If
                Case "PROC", "PROCEDURE", "FUNCTION"
                    Dim t = If(what = "FUNCTION", "FN", "P")
                    If ObjectType(name) = t Then
                        Scalar("DELETE FROM __modules WHERE name = @p0", name)
                    ElseIf Not ifExists Then
                        Throw New SqlError(3701, "Cannot drop the " & If(t = "P", "procedure", "function") & " '" & name & "', because it does not exist or you do not have permission.", 11)
                    End If
                Case "DATABASE"
                    SyncLock Server.Lock
                        Dim path = Server.DbPath(name)
                        If path Is Nothing Then
                            If ifExists Then Continue For
                            Throw New SqlError(3701, "Cannot drop the database '" & name & "', because it does not exist or you do not have permission.", 11)
                        End If
                        If name.Equals(DbName, StringComparison.OrdinalIgnoreCase) Then Throw New SqlError(3702, "Cannot drop database """ & name & """ because it is currently in use.")
                        File.Delete(path)
                        Server.Bump(name)
                    End SyncLock
                Case "INDEX", "STATISTICS"
                Case Else
                    Throw New SqlError(156, "DROP " & toks(1).T & " is outside the stand-in's T-SQL subset.")
            End Select
        Next
        Sink.Done(0, False)
    End Sub

    ' ---------- BACKUP / RESTORE: copies of the SQLite file ----------

    Private Function DiskPath(toks As List(Of Tok), f As Frame) As String
        Dim d = toks.FindIndex(Function(t) t.U = "DISK")
        If d < 0 OrElse d + 2 >= toks.Count Then Throw New SqlError(102, "Incorrect syntax near '" & toks(0).T & "': DISK = expected.", 15)
        Dim e = toks.FindIndex(d, Function(t) t.U = "WITH")
        If e < 0 Then e = toks.Count
        Return Server.MapPath(Convert.ToString(Eval(toks.GetRange(d + 2, e - d - 2), f), Inv))
    End Function

    Private Sub BackupRestore(toks As List(Of Tok), f As Frame)
        Dim isBackup = toks(0).U = "BACKUP"
        Dim kind = toks(1).U
        Dim path = DiskPath(toks, f)
        If isBackup Then
            Dim i = 2
            Dim name = ReadName(toks, i)
            Dim src = Server.DbPath(name)
            If src Is Nothing Then Throw New SqlError(911, "Database '" & name & "' does not exist. Make sure that the name is entered correctly.")
            Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
            If File.Exists(path) Then File.Delete(path)
            Using c As New SqliteConnection("Data Source=" & src & ";Pooling=False")
                c.Open()
                ' The backup file is always replaced by one fresh copy and WITH options are
                ' ignored, unlike SQL Server, which by default appends a new backup set to an
                ' existing device.
                NonQuery("VACUUM INTO " & Translator.Lit(path), c)
            End Using
            Sink.Info(3014, "BACKUP DATABASE successfully processed.")
        Else
            If Not File.Exists(path) Then Throw New SqlError(3201, "Cannot open backup device '" & path & "'. Operating system error 2(The system cannot find the file specified.).")
            If kind = "FILELISTONLY" Then
                Dim rs As New ResultSet
                For Each c In {"LogicalName", "PhysicalName", "Type", "FileGroupName", "Size", "MaxSize", "FileId", "CreateLSN", "DropLSN", "UniqueId", "ReadOnlyLSN", "ReadWriteLSN", "BackupSizeInBytes", "SourceBlockSize", "FileGroupId", "LogGroupGUID", "DifferentialBaseLSN", "DifferentialBaseGUID", "IsReadOnly", "IsPresent", "TDEThumbprint"}
                    rs.Cols.Add(New ColInfo With {.Name = c, .Decl = "nvarchar"})
                Next
                Dim bn = IO.Path.GetFileNameWithoutExtension(path)
                Dim size = New FileInfo(path).Length
                rs.Rows.Add(New Object() {bn & "_Data", path, "D", "PRIMARY", size, 0, 1, 0, 0, Guid.Empty.ToString(), 0, 0, size, 512, 1, DBNull.Value, 0, Guid.Empty.ToString(), 0, 1, DBNull.Value})
                rs.Rows.Add(New Object() {bn & "_Log", path, "L", DBNull.Value, 0, 0, 2, 0, 0, Guid.Empty.ToString(), 0, 0, 0, 512, 0, DBNull.Value, 0, Guid.Empty.ToString(), 0, 1, DBNull.Value})
                Sink.Result(rs)
                Sink.Done(2, True)
                Return
            End If
            Dim i = 2
            Dim name = ReadName(toks, i)
            SyncLock Server.Lock
                ' WITH options such as MOVE are not read. The copy always goes to the database's
                ' existing file, or to a new file in the data directory, whereas SQL Server
                ' honours MOVE.
                Dim target = If(Server.DbPath(name), IO.Path.Combine(Server.DataDir, name & ".db"))
                Dim tmp = target & ".restoring"
                File.Copy(path, tmp, True)
                File.Move(tmp, target, True)
                Server.Bump(name)
            End SyncLock
            CheckGen()
            Sink.Info(3014, "RESTORE DATABASE successfully processed.")
        End If
        Sink.Done(0, False)
    End Sub
End Class
