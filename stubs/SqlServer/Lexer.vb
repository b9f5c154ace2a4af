' Stands in for SQL Server's T-SQL tokenizer: splits batch text into tokens and nests
' parenthesised groups, which the interpreter and the SQLite translator work on.
Imports System.Text

Public Enum TK
    Word    ' identifier or keyword, unquoted
    QId     ' [quoted] or "quoted" identifier
    Var     ' @name or @@name
    Str     ' 'text' or N'text' (T holds the value)
    Num
    Op
    Grp     ' ( ... ) with Kids
    Raw     ' SQLite text written by the translator
End Enum

Public Class Tok
    Public K As TK
    Public T As String
    Public Pos As Integer
    Public EndPos As Integer
    Public Kids As List(Of Tok)

    Public Sub New(k As TK, t As String, Optional pos As Integer = 0)
        Me.K = k : Me.T = t : Me.Pos = pos
    End Sub

    ''' <summary>Upper-case text for words (keywords), "" otherwise.</summary>
    Public ReadOnly Property U As String
        Get
            Return If(K = TK.Word, T.ToUpperInvariant(), "")
        End Get
    End Property

    Public Function IsOp(s As String) As Boolean
        Return K = TK.Op AndAlso T = s
    End Function

    ''' <summary>Name of an identifier (word or quoted), Nothing otherwise.</summary>
    Public ReadOnly Property Name As String
        Get
            Return If(K = TK.Word OrElse K = TK.QId, T, Nothing)
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return Lexer.Show(New List(Of Tok) From {Me})
    End Function
End Class

Public Module Lexer
    Public Function Lex(src As String) As List(Of Tok)
        Dim flat As New List(Of Tok)
        Dim i = 0, n = src.Length
        While i < n
            Dim c = src(i)
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso src(i + 1) = "-"c Then
                While i < n AndAlso src(i) <> vbLf : i += 1 : End While
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso src(i + 1) = "*"c Then
                Dim e = src.IndexOf("*/", i + 2)
                i = If(e < 0, n, e + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso src(i + 1) = "'"c) Then
                Dim st = i
                If c <> "'"c Then i += 1
                Dim sb As New StringBuilder
                i += 1
                While i < n
                    If src(i) = "'"c Then
                        If i + 1 < n AndAlso src(i + 1) = "'"c Then
                            sb.Append("'"c) : i += 2 : Continue While
                        End If
                        Exit While
                    End If
                    sb.Append(src(i)) : i += 1
                End While
                If i >= n Then Throw New SqlError(105, "Unclosed quotation mark after the character string '" & sb.ToString() & "'.")
                i += 1
                flat.Add(New Tok(TK.Str, sb.ToString(), st) With {.EndPos = i})
            ElseIf c = "["c OrElse c = """"c Then
                Dim close = If(c = "["c, "]"c, """"c)
                Dim st = i
                Dim sb As New StringBuilder
                i += 1
                While i < n
                    If src(i) = close Then
                        If i + 1 < n AndAlso src(i + 1) = close Then
                            sb.Append(close) : i += 2 : Continue While
                        End If
                        Exit While
                    End If
                    sb.Append(src(i)) : i += 1
                End While
                ' A bracketed or double-quoted identifier with no closing mark is accepted here up
                ' to the end of the text; SQL Server rejects it as an unclosed quotation mark.
                i += 1
                flat.Add(New Tok(TK.QId, sb.ToString(), st) With {.EndPos = i})
            ElseIf c = "@"c OrElse Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                Dim st = i
                i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(src(i)) OrElse src(i) = "_"c OrElse src(i) = "@"c OrElse src(i) = "#"c OrElse src(i) = "$"c)
                    i += 1
                End While
                flat.Add(New Tok(If(c = "@"c, TK.Var, TK.Word), src.Substring(st, i - st), st) With {.EndPos = i})
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(src(i + 1))) Then
                Dim st = i
                If c = "0"c AndAlso i + 1 < n AndAlso (src(i + 1) = "x"c OrElse src(i + 1) = "X"c) Then
                    i += 2
                    While i < n AndAlso Uri.IsHexDigit(src(i)) : i += 1 : End While
                    flat.Add(New Tok(TK.Raw, "X'" & src.Substring(st + 2, i - st - 2) & "'", st) With {.EndPos = i})
                    Continue While
                End If
                While i < n AndAlso (Char.IsDigit(src(i)) OrElse src(i) = "."c) : i += 1 : End While
                If i < n AndAlso (src(i) = "e"c OrElse src(i) = "E"c) Then
                    i += 1
                    If i < n AndAlso (src(i) = "+"c OrElse src(i) = "-"c) Then i += 1
                    While i < n AndAlso Char.IsDigit(src(i)) : i += 1 : End While
                End If
                flat.Add(New Tok(TK.Num, src.Substring(st, i - st), st) With {.EndPos = i})
            Else
                Dim two = If(i + 1 < n, src.Substring(i, 2), "")
                Dim op As String
                ' Only these pairs are joined, so SQL Server's compound operators %=, &=, |= and
                ' ^= come out of this stub as two separate Op tokens.
                If two = "<>" OrElse two = "<=" OrElse two = ">=" OrElse two = "!=" OrElse two = "+=" OrElse two = "-=" OrElse two = "*=" OrElse two = "/=" OrElse two = "!<" OrElse two = "!>" OrElse two = "||" Then
                    op = two
                Else
                    op = c.ToString()
                End If
                flat.Add(New Tok(TK.Op, op, i) With {.EndPos = i + op.Length})
                i += op.Length
            End If
        End While
        Dim p = 0
        Dim res = Nest(flat, p, src)
        If p < flat.Count Then Throw New SqlError(102, "Incorrect syntax near ')'.")
        Return res
    End Function

    Private Function Nest(flat As List(Of Tok), ByRef p As Integer, src As String) As List(Of Tok)
        Dim res As New List(Of Tok)
        While p < flat.Count
            Dim t = flat(p)
            If t.IsOp(")") Then Return res
            p += 1
            If t.IsOp("(") Then
                Dim g As New Tok(TK.Grp, "", t.Pos)
                g.Kids = Nest(flat, p, src)
                If p >= flat.Count Then Throw New SqlError(102, "Incorrect syntax near '('.")
                g.EndPos = flat(p).EndPos
                p += 1
                res.Add(g)
            Else
                res.Add(t)
            End If
        End While
        Return res
    End Function

    ''' <summary>Writes tokens back as T-SQL-like text (messages, stored definitions of pieces).</summary>
    Public Function Show(toks As IEnumerable(Of Tok)) As String
        Dim sb As New StringBuilder
        For Each t In toks
            If sb.Length > 0 Then sb.Append(" "c)
            Select Case t.K
                Case TK.Str : sb.Append("'" & t.T.Replace("'", "''") & "'")
                Case TK.QId : sb.Append("[" & t.T & "]")
                Case TK.Grp : sb.Append("(" & Show(t.Kids) & ")")
                Case Else : sb.Append(t.T)
            End Select
        Next
        Return sb.ToString()
    End Function

    ''' <summary>Splits a token list at top-level commas.</summary>
    Public Function SplitCommas(toks As List(Of Tok)) As List(Of List(Of Tok))
        Dim res As New List(Of List(Of Tok))
        Dim cur As New List(Of Tok)
        For Each t In toks
            If t.IsOp(",") Then
                res.Add(cur) : cur = New List(Of Tok)
            Else
                cur.Add(t)
            End If
        Next
        If cur.Count > 0 OrElse res.Count > 0 Then res.Add(cur)
        Return res
    End Function
End Module

''' <summary>A T-SQL error sent back as an ERROR token (class 16 unless given).</summary>
Public Class SqlError
    Inherits Exception
    Public Number As Integer
    Public Cls As Byte = 16
    Public Sub New(number As Integer, msg As String, Optional cls As Byte = 16)
        MyBase.New(msg)
        Me.Number = number : Me.Cls = cls
    End Sub
End Class
