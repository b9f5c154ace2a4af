' Stands in for SQL Server's query compiler: rewrites one T-SQL statement or expression
' (as tokens) into SQLite text. T-SQL built-ins missing from SQLite are SQLite functions
' registered in Builtins.vb.
Imports System.Text

Public Class Translator
    ''' <summary>Looks up a variable (lower-case, with @): returns the temp table name of a table
    ''' variable, "" for a scalar variable, Nothing when undeclared.</summary>
    Public Lookup As Func(Of String, String)
    ''' <summary>Scalar variables used (lower-case with @), to be bound as parameters.</summary>
    Public Used As New HashSet(Of String)
    Public NeedDbList As Boolean
    Public NeedSys As Boolean

    Public Shared ReadOnly Keywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "DISTINCT", "ALL", "FROM", "WHERE", "GROUP", "BY", "HAVING", "ORDER", "ASC", "DESC", "UNION",
        "EXCEPT", "INTERSECT", "JOIN", "INNER", "LEFT", "RIGHT", "OUTER", "FULL", "CROSS", "ON", "AS", "AND", "OR",
        "NOT", "IN", "IS", "NULL", "LIKE", "ESCAPE", "BETWEEN", "EXISTS", "CASE", "WHEN", "THEN", "ELSE", "END",
        "INSERT", "INTO", "VALUES", "UPDATE", "SET", "DELETE", "DEFAULT", "TOP", "PERCENT", "COLLATE", "WITH", "OVER",
        "PARTITION", "OFFSET", "ROWS", "FETCH", "NEXT", "ONLY", "ANY", "SOME", "PRIMARY", "KEY", "UNIQUE", "CHECK"}

    Private Shared ReadOnly FuncMap As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"ISNULL", "ifnull"}, {"SUBSTRING", "substr"}, {"LEN", "tsql_len"}, {"CHARINDEX", "tsql_charindex"},
        {"GETDATE", "tsql_getdate"}, {"CURRENT_TIMESTAMP", "tsql_getdate"}, {"SYSDATETIME", "tsql_getdate"},
        {"SCOPE_IDENTITY", "last_insert_rowid"}, {"IDENT_CURRENT", "last_insert_rowid"}, {"DATALENGTH", "length"},
        {"LEFT", "tsql_left"}, {"RIGHT", "tsql_right"}, {"CEILING", "tsql_ceiling"}, {"FLOOR", "tsql_floor"},
        {"ROUND", "tsql_round"}, {"NEWID", "tsql_newid"}, {"SPACE", "tsql_space"}, {"REPLICATE", "tsql_replicate"}}

    Public Sub New(lookup As Func(Of String, String))
        Me.Lookup = lookup
    End Sub

    ''' <summary>Translates tokens into SQLite text.</summary>
    Public Function Sql(toks As List(Of Tok)) As String
        Return Render(Level(toks))
    End Function

    Public Shared Function Render(l As List(Of Tok)) As String
        Dim sb As New StringBuilder
        For Each t In l
            If sb.Length > 0 Then sb.Append(" "c)
            If t.K = TK.Grp Then
                sb.Append("(").Append(Render(t.Kids)).Append(")")
            Else
                sb.Append(t.T)
            End If
        Next
        Return sb.ToString()
    End Function

    Public Shared Function Quote(name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function

    Public Shared Function Lit(s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function

    Private Shared Function R(s As String) As Tok
        Return New Tok(TK.Raw, s)
    End Function

    ''' <summary>Pass over one nesting level: names, variables, functions, then TOP and + chains.</summary>
    Private Function Level(src As List(Of Tok)) As List(Of Tok)
        Dim o As New List(Of Tok)
        Dim i = 0
        While i < src.Count
            Dim t = src(i)
            Select Case t.K
                Case TK.Word, TK.QId
                    If t.K = TK.Word AndAlso t.U = "COLLATE" AndAlso i + 1 < src.Count Then
                        ' Any COLLATE clause becomes SQLite's NOCASE, which folds only ASCII
                        ' letters, so a case-sensitive collation compares case-insensitively here,
                        ' unlike SQL Server.
                        o.Add(R("COLLATE NOCASE")) : i += 2 : Continue While
                    End If
                    If t.K = TK.Word AndAlso t.U = "WITH" AndAlso i + 1 < src.Count AndAlso src(i + 1).K = TK.Grp AndAlso
                       src(i + 1).Kids.Count > 0 AndAlso src(i + 1).Kids(0).U = "NOLOCK" Then
                        i += 2 : Continue While
                    End If
                    ' dotted name: a.b.c (parts may be empty as in master..sysdatabases)
                    Dim parts As New List(Of String) From {t.T}
                    Dim j = i + 1
                    While j + 1 < src.Count AndAlso src(j).IsOp(".")
                        Dim nx = src(j + 1)
                        If nx.K = TK.Word OrElse nx.K = TK.QId Then
                            parts.Add(nx.T) : j += 2
                        ElseIf nx.IsOp("*") Then
                            parts.Add("*") : j += 2
                        ElseIf nx.IsOp(".") Then
                            parts.Add("") : j += 1
                        Else
                            Exit While
                        End If
                    End While
                    Dim isCall = j < src.Count AndAlso src(j).K = TK.Grp
                    If parts.Count = 1 AndAlso t.K = TK.Word AndAlso Keywords.Contains(t.T) AndAlso
                       Not (isCall AndAlso (t.U = "LEFT" OrElse t.U = "RIGHT")) Then
                        o.Add(New Tok(TK.Word, t.U)) : i += 1 : Continue While
                    End If
                    ' drop database and schema qualifiers (x.dbo.t, dbo.t, master..t)
                    Dim di = parts.FindLastIndex(Function(p) p.Equals("dbo", StringComparison.OrdinalIgnoreCase) OrElse p = "")
                    If di >= 0 AndAlso di < parts.Count - 1 Then parts.RemoveRange(0, di + 1)
                    If parts.Count >= 2 AndAlso parts(0).Equals("sys", StringComparison.OrdinalIgnoreCase) Then
                        Dim v = "sys_" & parts(1).ToLowerInvariant()
                        parts.RemoveAt(0) : parts(0) = v
                        If v = "sys_databases" Then NeedDbList = True Else NeedSys = True
                    End If
                    If parts.Count = 1 Then
                        Dim lw = parts(0).ToLowerInvariant()
                        If lw = "sysdatabases" OrElse lw = "sysservers" Then NeedDbList = True
                    End If
                    If isCall Then
                        o.AddRange(CallTo(parts(parts.Count - 1), src(j)))
                        i = j + 1 : Continue While
                    End If
                    o.Add(R(String.Join(".", parts.Select(Function(p) If(p = "*", p, Quote(p))))))
                    i = j
                    Continue While
                Case TK.Var
                    Dim lw = t.T.ToLowerInvariant()
                    Select Case lw
                        Case "@@identity" : o.Add(R("last_insert_rowid()"))
                        ' @@ERROR, @@TRANCOUNT and @@FETCH_STATUS always read 0, whereas SQL
                        ' Server reports the last error number, the open transaction depth and the
                        ' last fetch result.
                        Case "@@error", "@@trancount", "@@fetch_status" : o.Add(R("0"))
                        Case "@@servername" : o.Add(R(Lit(Environment.MachineName)))
                        Case "@@version" : o.Add(R("'Microsoft SQL Server (stand-in over SQLite)'"))
                        Case "@@rowcount" : Used.Add("@__rowcount") : o.Add(R("@__rowcount"))
                        Case Else
                            Dim tv = Lookup(lw)
                            If tv Is Nothing Then Throw New SqlError(137, "Must declare the scalar variable """ & t.T & """.", 15)
                            If tv = "" Then
                                Used.Add(lw) : o.Add(R(lw))
                            Else
                                o.Add(R(tv))
                            End If
                    End Select
                Case TK.Str
                    o.Add(R(Lit(t.T)))
                Case TK.Grp
                    o.Add(New Tok(TK.Grp, "") With {.Kids = Level(t.Kids)})
                Case TK.Op
                    Select Case t.T
                        Case "!<" : o.Add(R(">="))
                        Case "!>" : o.Add(R("<="))
                        Case Else : o.Add(t)
                    End Select
                Case Else
                    o.Add(t)
            End Select
            i += 1
        End While
        Top(o)
        Chains(o)
        Return o
    End Function

    ''' <summary>A function call: special forms (CONVERT, CAST, DATEADD...) and renames.</summary>
    Private Function CallTo(name As String, g As Tok) As List(Of Tok)
        Dim args = SplitCommas(g.Kids)
        Dim up = name.ToUpperInvariant()
        Dim kids As New List(Of Tok)
        Select Case up
            Case "CONVERT", "TRY_CONVERT"
                kids.Add(R(Lit(Show(args(0)))))
                For k = 1 To args.Count - 1
                    kids.Add(New Tok(TK.Op, ",")) : kids.AddRange(Level(args(k)))
                Next
                name = "tsql_convert"
            Case "CAST", "TRY_CAST"
                Dim a = g.Kids.FindLastIndex(Function(x) x.U = "AS")
                If a < 0 Then Throw New SqlError(102, "Incorrect syntax near 'CAST'.")
                kids.Add(R(Lit(Show(g.Kids.GetRange(a + 1, g.Kids.Count - a - 1)))))
                kids.Add(New Tok(TK.Op, ","))
                kids.AddRange(Level(g.Kids.GetRange(0, a)))
                name = "tsql_convert"
            Case "DATENAME", "DATEPART", "DATEADD", "DATEDIFF"
                kids.Add(R(Lit(Show(args(0)))))
                For k = 1 To args.Count - 1
                    kids.Add(New Tok(TK.Op, ",")) : kids.AddRange(Level(args(k)))
                Next
            Case "COUNT", "SUM", "AVG", "MIN", "MAX"
                kids = Level(g.Kids)
            Case Else
                kids = Level(g.Kids)
                Dim m As String = Nothing
                If FuncMap.TryGetValue(name, m) Then name = m
                If up = "CURRENT_TIMESTAMP" Then Return New List(Of Tok) From {R("tsql_getdate()")}
        End Select
        Return New List(Of Tok) From {R(name), New Tok(TK.Grp, "") With {.Kids = kids}}
    End Function

    ''' <summary>SELECT TOP n ... becomes SELECT ... LIMIT n (at the end of that query level).</summary>
    Private Sub Top(o As List(Of Tok))
        For i = 0 To o.Count - 2
            If o(i).K = TK.Word AndAlso o(i).T = "TOP" Then
                Dim n = o(i + 1)
                Dim cnt = 2
                ' TOP n PERCENT keeps n rows, not n percent of the rows as SQL Server does.
                If i + 2 < o.Count AndAlso o(i + 2).K = TK.Word AndAlso o(i + 2).T = "PERCENT" Then cnt = 3
                o.RemoveRange(i, cnt)
                Dim e = o.FindIndex(i, Function(x) x.K = TK.Word AndAlso (x.T = "UNION" OrElse x.T = "EXCEPT" OrElse x.T = "INTERSECT"))
                If e < 0 Then e = o.Count
                o.Insert(e, R("LIMIT " & Render(New List(Of Tok) From {n})))
                Exit For
            End If
        Next
    End Sub

    ' ---- additive chains: a + b becomes tsql_add(a, b) so strings join and numbers add ----

    Private Shared Function Primary(o As List(Of Tok), j As Integer) As Integer
        If j >= o.Count Then Return -1
        Dim t = o(j)
        If t.K = TK.Op AndAlso (t.T = "-" OrElse t.T = "+" OrElse t.T = "~") Then
            Return Primary(o, j + 1)
        End If
        If t.K = TK.Raw OrElse t.K = TK.Num Then
            If j + 1 < o.Count AndAlso o(j + 1).K = TK.Grp Then Return j + 2
            Return j + 1
        End If
        If t.K = TK.Grp Then Return j + 1
        If t.K = TK.Word AndAlso t.T = "NULL" Then Return j + 1
        If t.K = TK.Word AndAlso t.T = "CASE" Then
            Dim d = 0
            For k = j To o.Count - 1
                If o(k).K = TK.Word AndAlso o(k).T = "CASE" Then d += 1
                If o(k).K = TK.Word AndAlso o(k).T = "END" Then
                    d -= 1
                    If d = 0 Then Return k + 1
                End If
            Next
        End If
        Return -1
    End Function

    Private Shared Function Term(o As List(Of Tok), j As Integer) As Integer
        Dim e = Primary(o, j)
        While e > 0 AndAlso e < o.Count - 1 AndAlso o(e).K = TK.Op AndAlso (o(e).T = "*" OrElse o(e).T = "/" OrElse o(e).T = "%")
            Dim e2 = Primary(o, e + 1)
            If e2 < 0 Then Exit While
            e = e2
        End While
        Return e
    End Function

    Private Shared Sub Chains(o As List(Of Tok))
        Dim i = 0
        While i < o.Count
            Dim e = Term(o, i)
            If e < 0 Then i += 1 : Continue While
            Dim acc = Render(o.GetRange(i, e - i))
            Dim hasPlus = False
            Dim k = e
            While k < o.Count - 1 AndAlso o(k).K = TK.Op AndAlso (o(k).T = "+" OrElse o(k).T = "-")
                Dim e2 = Term(o, k + 1)
                If e2 < 0 Then Exit While
                Dim rhs = Render(o.GetRange(k + 1, e2 - k - 1))
                If o(k).T = "+" Then
                    acc = "tsql_add(" & acc & ", " & rhs & ")" : hasPlus = True
                Else
                    acc = "(" & acc & ") - " & rhs
                End If
                k = e2
            End While
            If hasPlus Then
                o.RemoveRange(i, k - i)
                o.Insert(i, R(acc))
            End If
            i = If(hasPlus, i + 1, e)
        End While
    End Sub
End Class
