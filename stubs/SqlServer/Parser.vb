' Stands in for SQL Server's batch parser: splits T-SQL into statements and control flow
' (BEGIN/END, IF/ELSE, WHILE, DECLARE, SET, RETURN, EXEC, CREATE PROCEDURE/FUNCTION headers).

Public Class Stmt
    Public Kind As String       ' BLOCK IF WHILE DECLARE SET SETOPT RETURN EXEC EXECSTR PRINT BREAK CONTINUE SQL MODULE NOP
    Public Toks As List(Of Tok)
    Public Cond As List(Of Tok)
    Public Body As List(Of Stmt)
    Public Then1 As Stmt
    Public Else1 As Stmt
    Public Text As String       ' MODULE: definition text
End Class

Public Class ParamDef
    Public Name As String       ' lower-case, with @
    Public Type As String
    Public DefaultToks As List(Of Tok)
End Class

Public Class ModuleDef
    Public Name As String
    Public IsFunc As Boolean
    Public Params As New List(Of ParamDef)
    Public Returns As String
    Public Body As List(Of Stmt)
End Class

Public Module Parser
    Private ReadOnly Starts As New HashSet(Of String) From {
        "SELECT", "INSERT", "UPDATE", "DELETE", "SET", "DECLARE", "IF", "ELSE", "WHILE", "BEGIN", "END", "RETURN",
        "EXEC", "EXECUTE", "PRINT", "CREATE", "ALTER", "DROP", "USE", "TRUNCATE", "BACKUP", "RESTORE", "BREAK",
        "CONTINUE", "GO", "RAISERROR", "COMMIT", "ROLLBACK"}

    Public Function ParseBatch(toks As List(Of Tok), src As String) As List(Of Stmt)
        Dim i = 0
        Dim res = ParseBlock(toks, i, src, False)
        If i < toks.Count Then Throw New SqlError(156, "Incorrect syntax near the keyword '" & toks(i).T & "'.", 15)
        Return res
    End Function

    Private Function ParseBlock(L As List(Of Tok), ByRef i As Integer, src As String, inBegin As Boolean) As List(Of Stmt)
        Dim res As New List(Of Stmt)
        While i < L.Count
            If L(i).IsOp(";") Then i += 1 : Continue While
            If L(i).U = "END" OrElse L(i).U = "ELSE" Then
                If inBegin AndAlso L(i).U = "END" Then Return res
                Throw New SqlError(156, "Incorrect syntax near the keyword '" & L(i).T & "'.", 15)
            End If
            res.Add(ParseStmt(L, i, src))
        End While
        If inBegin Then Throw New SqlError(102, "Incorrect syntax near 'BEGIN': END expected.", 15)
        Return res
    End Function

    ''' <summary>Tokens of one statement from i: up to the next statement keyword at this level.</summary>
    Public Function ReadUntil(L As List(Of Tok), ByRef i As Integer, includeFirst As Boolean) As List(Of Tok)
        Dim res As New List(Of Tok)
        Dim mode = If(includeFirst AndAlso i < L.Count, L(i).U, "")
        If mode = "ALTER" AndAlso i + 1 < L.Count AndAlso L(i + 1).U = "DATABASE" Then mode = "UPDATE"
        Dim caseD = 0, first = includeFirst, sawValues = False, sawSelect = False, sawSet = False
        While i < L.Count
            Dim t = L(i)
            Dim u = t.U
            If t.IsOp(";") Then Exit While
            If u = "CASE" Then
                caseD += 1
            ElseIf u = "END" AndAlso caseD > 0 Then
                caseD -= 1
            ElseIf Not first AndAlso caseD = 0 AndAlso Starts.Contains(u) Then
                Dim prev = If(res.Count > 0, res(res.Count - 1).U, "")
                Dim ok = prev = "WITH"
                If u = "SELECT" AndAlso (prev = "UNION" OrElse prev = "ALL" OrElse prev = "EXCEPT" OrElse prev = "INTERSECT") Then ok = True
                If mode = "INSERT" AndAlso (u = "SELECT" OrElse u = "EXEC" OrElse u = "EXECUTE") AndAlso Not sawValues AndAlso Not sawSelect Then ok = True
                If mode = "UPDATE" AndAlso u = "SET" AndAlso Not sawSet Then ok = True : sawSet = True
                If Not ok Then Exit While
            End If
            If u = "VALUES" Then sawValues = True
            If u = "SELECT" OrElse u = "EXEC" OrElse u = "EXECUTE" Then sawSelect = True
            res.Add(t) : i += 1 : first = False
        End While
        Return res
    End Function

    Private Function ParseStmt(L As List(Of Tok), ByRef i As Integer, src As String) As Stmt
        Dim t = L(i)
        Dim u = t.U
        Select Case u
            Case "BEGIN"
                i += 1
                If i < L.Count AndAlso (L(i).U = "TRAN" OrElse L(i).U = "TRANSACTION") Then
                    i += 1
                    Return New Stmt With {.Kind = "NOP"}
                End If
                If i < L.Count AndAlso L(i).U = "TRY" Then Throw New SqlError(156, "BEGIN TRY is outside the stand-in's T-SQL subset.")
                Dim body = ParseBlock(L, i, src, True)
                i += 1 ' END
                Return New Stmt With {.Kind = "BLOCK", .Body = body}
            ' COMMIT and ROLLBACK, like BEGIN TRAN above, become NOP. Unlike SQL Server, no
            ' transaction is kept, and ROLLBACK undoes nothing.
            Case "COMMIT", "ROLLBACK"
                i += 1
                If i < L.Count AndAlso (L(i).U = "TRAN" OrElse L(i).U = "TRANSACTION") Then i += 1
                Return New Stmt With {.Kind = "NOP"}
            Case "IF", "WHILE"
                i += 1
                Dim cond = ReadUntil(L, i, False)
                If cond.Count = 0 OrElse i >= L.Count Then Throw New SqlError(102, "Incorrect syntax near '" & u & "'.", 15)
                Dim s As New Stmt With {.Kind = u, .Cond = cond}
                s.Then1 = ParseStmt(L, i, src)
                If u = "IF" Then
                    Dim j = i
                    While j < L.Count AndAlso L(j).IsOp(";") : j += 1 : End While
                    If j < L.Count AndAlso L(j).U = "ELSE" Then
                        i = j + 1
                        s.Else1 = ParseStmt(L, i, src)
                    End If
                End If
                Return s
            Case "DECLARE", "SET", "RETURN", "PRINT", "RAISERROR"
                i += 1
                Dim toks = ReadUntil(L, i, False)
                Dim k = u
                If u = "SET" AndAlso (toks.Count = 0 OrElse toks(0).K <> TK.Var) Then k = "SETOPT"
                Return New Stmt With {.Kind = k, .Toks = toks}
            ' GO is a batch separator of client tools, not server syntax; SQL Server rejects it
            ' inside a batch, while this stub skips it.
            Case "BREAK", "CONTINUE", "GO"
                i += 1
                Return New Stmt With {.Kind = If(u = "GO", "NOP", u)}
            Case "EXEC", "EXECUTE"
                i += 1
                If i < L.Count AndAlso L(i).K = TK.Grp Then
                    Dim g = L(i) : i += 1
                    Return New Stmt With {.Kind = "EXECSTR", .Toks = g.Kids}
                End If
                Return New Stmt With {.Kind = "EXEC", .Toks = ReadUntil(L, i, False)}
            Case "CREATE", "ALTER"
                Dim j = i + 1
                If j + 1 < L.Count AndAlso L(j).U = "OR" AndAlso L(j + 1).U = "ALTER" Then j += 2
                Dim w = If(j < L.Count, L(j).U, "")
                ' A procedure or function header takes the rest of the batch wherever it appears.
                ' This stub does not enforce SQL Server's rule that CREATE PROCEDURE or CREATE
                ' FUNCTION must be the first statement in the batch.
                If w = "PROC" OrElse w = "PROCEDURE" OrElse w = "FUNCTION" Then
                    Dim s As New Stmt With {.Kind = "MODULE", .Toks = L.GetRange(i, L.Count - i), .Text = src.Substring(t.Pos).TrimEnd()}
                    i = L.Count
                    Return s
                End If
                Return New Stmt With {.Kind = "SQL", .Toks = ReadUntil(L, i, True)}
            Case Else
                If t.K <> TK.Word OrElse Not (Starts.Contains(u)) Then
                    Throw New SqlError(102, "Incorrect syntax near '" & t.ToString() & "'.", 15)
                End If
                Return New Stmt With {.Kind = "SQL", .Toks = ReadUntil(L, i, True)}
        End Select
    End Function

    ''' <summary>Last part of a dotted name starting at i (skips dbo. and database prefixes).</summary>
    Public Function ReadName(L As List(Of Tok), ByRef i As Integer) As String
        Dim name As String = Nothing
        While i < L.Count
            If L(i).Name IsNot Nothing Then
                name = L(i).Name : i += 1
                If i >= L.Count OrElse Not L(i).IsOp(".") Then Exit While
            ElseIf L(i).IsOp(".") Then
                i += 1
            Else
                Exit While
            End If
        End While
        If name Is Nothing Then Throw New SqlError(102, "Incorrect syntax: a name was expected.", 15)
        Return name
    End Function

    ''' <summary>Type tokens from i: a name and an optional (n[,m]) group.</summary>
    Public Function ReadType(L As List(Of Tok), ByRef i As Integer) As String
        Dim s = L(i).T : i += 1
        While i < L.Count AndAlso L(i).K = TK.Word AndAlso (L(i).U = "PRECISION" OrElse L(i).U = "VARYING")
            i += 1
        End While
        If i < L.Count AndAlso L(i).K = TK.Grp Then s &= "(" & String.Join(",", L(i).Kids.Where(Function(x) Not x.IsOp(",")).Select(Function(x) x.T)) & ")" : i += 1
        Return s
    End Function

    Public Function ParseModule(L As List(Of Tok), src As String) As ModuleDef
        Dim i = 1
        If L(i).U = "OR" Then i += 2
        Dim m As New ModuleDef With {.IsFunc = L(i).U = "FUNCTION"}
        i += 1
        m.Name = ReadName(L, i)
        Dim ps As List(Of Tok)
        If i < L.Count AndAlso L(i).K = TK.Grp Then
            ps = L(i).Kids : i += 1
        Else
            ps = New List(Of Tok)
            While i < L.Count AndAlso L(i).U <> "AS" AndAlso L(i).U <> "WITH" AndAlso L(i).U <> "RETURNS"
                ps.Add(L(i)) : i += 1
            End While
        End If
        For Each p In SplitCommas(ps)
            If p.Count = 0 Then Continue For
            Dim k = 1
            If k < p.Count AndAlso p(k).U = "AS" Then k += 1
            Dim pd As New ParamDef With {.Name = p(0).T.ToLowerInvariant(), .Type = ReadType(p, k)}
            If k < p.Count AndAlso p(k).IsOp("=") Then
                pd.DefaultToks = New List(Of Tok)
                k += 1
                ' OUTPUT and READONLY only end the default here, and ParamDef keeps no record of
                ' them, unlike SQL Server, which marks the parameter as output or read-only.
                While k < p.Count AndAlso Not (p(k).U = "OUT" OrElse p(k).U = "OUTPUT" OrElse p(k).U = "READONLY")
                    pd.DefaultToks.Add(p(k)) : k += 1
                End While
            End If
            m.Params.Add(pd)
        Next
        If m.IsFunc Then
            If i >= L.Count OrElse L(i).U <> "RETURNS" Then Throw New SqlError(102, "Incorrect syntax near '" & m.Name & "': RETURNS expected.", 15)
            i += 1
            If L(i).K = TK.Var OrElse L(i).U = "TABLE" Then Throw New SqlError(156, "Table-valued functions are outside the stand-in's T-SQL subset.")
            m.Returns = ReadType(L, i)
        End If
        If i < L.Count AndAlso L(i).U = "WITH" Then
            i += 1
            ' Module options after WITH, such as RECOMPILE or EXECUTE AS, are skipped and not
            ' stored in the ModuleDef, unlike SQL Server, which applies them.
            While i < L.Count AndAlso L(i).U <> "AS" : i += 1 : End While
        End If
        If i >= L.Count OrElse L(i).U <> "AS" Then Throw New SqlError(156, "Incorrect syntax near '" & m.Name & "': AS expected.", 15)
        i += 1
        m.Body = ParseBatch(L.GetRange(i, L.Count - i), src)
        Return m
    End Function
End Module
