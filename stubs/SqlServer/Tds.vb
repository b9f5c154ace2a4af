' Stands in for SQL Server's TDS 7.4 encoder/decoder: token stream writing (COLMETADATA, ROW,
' DONE*, ERROR/INFO, ENVCHANGE, LOGINACK, RETURNSTATUS) and reading of typed RPC parameters.
Imports System.IO
Imports System.Text

Public Class TdsOut
    Public Buf As New MemoryStream
    Private Shared packetId As Integer

    Public Sub B(x As Integer)
        Buf.WriteByte(CByte(x And &HFF))
    End Sub
    Public Sub U16(x As Integer)
        B(x) : B(x >> 8)
    End Sub
    Public Sub I32(x As Long)
        Dim v = CUInt(x And &HFFFFFFFFL)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Public Sub I64(x As Long)
        Bytes(BitConverter.GetBytes(x))
    End Sub
    Public Sub Bytes(b As Byte())
        Buf.Write(b, 0, b.Length)
    End Sub
    Public Sub BVar(s As String)
        s = If(s, "")
        If s.Length > 255 Then s = s.Substring(0, 255)
        B(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub UsVar(s As String)
        s = If(s, "")
        U16(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>Sends the buffer as TDS packets of the given type.</summary>
    Public Sub Send(st As Stream, packetSize As Integer, Optional type As Byte = 4)
        Dim data = Buf.ToArray()
        Dim room = packetSize - 8
        Dim off = 0
        Do
            Dim n = Math.Min(room, data.Length - off)
            Dim last = off + n >= data.Length
            ' Every packet from every session carries the same SPID, 51, whereas SQL Server
            ' reports each session's own SPID.
            Dim h = New Byte() {type, CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And &HFF), 0, 51, CByte(Threading.Interlocked.Increment(packetId) And &HFF), 0}
            st.Write(h, 0, 8)
            st.Write(data, off, n)
            off += n
            If last Then Exit Do
        Loop
        st.Flush()
        Buf.SetLength(0)
    End Sub
End Class

''' <summary>Writes the results of one request as TDS tokens.</summary>
Public Class TdsSink
    Implements ISink
    Public O As New TdsOut
    Public InProc As Boolean
    Public Errored As Boolean
    Public ProcName As String = ""
    Private hasPend As Boolean
    Private pendStatus As Integer
    Private pendCount As Long
    Private pendCmd As Integer
    ''' <summary>
    ''' One fixed collation is sent for every string column and in the login's collation change,
    ''' whereas SQL Server reports each column's and database's own collation.
    ''' </summary>
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Private Sub Flush()
        If Not hasPend Then Return
        WriteDone(If(InProc, &HFF, &HFD), pendStatus Or 1, pendCount, pendCmd)
        hasPend = False
    End Sub

    Public Sub WriteDone(tok As Integer, status As Integer, count As Long, Optional cmd As Integer = &HC1)
        O.B(tok) : O.U16(status) : O.U16(cmd) : O.I64(count)
    End Sub

    Public Sub Done(count As Long, hasCount As Boolean, Optional cmd As Integer = &HC1) Implements ISink.Done
        Flush()
        hasPend = True : pendStatus = If(hasCount, &H10, 0) : pendCount = count : pendCmd = cmd
    End Sub

    Public Sub Info(num As Integer, msg As String) Implements ISink.Info
        Flush()
        Message(&HAB, num, 0, msg)
    End Sub

    Public Sub [Error](e As SqlError)
        Flush()
        Message(&HAA, e.Number, e.Cls, e.Message)
        Errored = True
    End Sub

    Private Sub Message(tok As Integer, num As Integer, cls As Integer, msg As String)
        Dim t As New TdsOut
        ' Server state and line number are always 1 here; SQL Server reports the actual line
        ' within the batch.
        t.I32(num) : t.B(1) : t.B(cls) : t.UsVar(msg) : t.BVar(Environment.MachineName) : t.BVar(ProcName) : t.I32(1)
        O.B(tok) : O.U16(CInt(t.Buf.Length)) : O.Bytes(t.Buf.ToArray())
    End Sub

    Public Sub EnvChange(type As Integer, newV As String, oldV As String)
        Dim t As New TdsOut
        t.B(type) : t.BVar(newV) : t.BVar(oldV)
        O.B(&HE3) : O.U16(CInt(t.Buf.Length)) : O.Bytes(t.Buf.ToArray())
    End Sub

    Public Sub DbChanged(newDb As String, oldDb As String) Implements ISink.DbChanged
        Flush()
        EnvChange(1, newDb, oldDb)
        Message(&HAB, 5701, 0, "Changed database context to '" & newDb & "'.")
    End Sub

    Public Sub FinishBatch()
        If hasPend Then
            WriteDone(&HFD, pendStatus Or If(Errored, 2, 0), pendCount, pendCmd)
            hasPend = False
        Else
            WriteDone(&HFD, If(Errored, 2, 0), 0)
        End If
    End Sub

    Public Sub FinishRpc(ret As Integer)
        Flush()
        If Not Errored Then O.B(&H79) : O.I32(ret)
        O.B(&HFE) : O.U16(If(Errored, 2, 0)) : O.U16(&HE0) : O.I64(0)
    End Sub

    ' ---------- result sets ----------

    Private Class ColT
        Public Kind As Char      ' I int, B bit, D decimal, F float, T datetime, S string, X binary
        Public Len As Integer
        Public Prec, Scale As Integer
        Public Max As Boolean
    End Class

    Private Shared ReadOnly IsoDate As New System.Text.RegularExpressions.Regex("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d$")

    Private Shared Function Choose(ci As ColInfo, rows As List(Of Object()), c As Integer) As ColT
        Dim p, s As Integer
        Dim d = ci.Decl
        ' Column types come from SQLite's declared type text or else from the values present, not
        ' from a SQL Server schema, so a column's reported type can differ from what SQL Server
        ' would send.
        Dim b = If(d Is Nothing OrElse d = "REAL" OrElse d = "TEXT" OrElse d = "BLOB", "", ParseType(d, p, s))
        Dim vals = rows.Select(Function(r) r(c)).Where(Function(v) Not IsNull(v)).ToList()
        Dim t As New ColT
        Select Case b
            Case "int", "integer" : t.Kind = "I"c : t.Len = 4
            Case "bigint" : t.Kind = "I"c : t.Len = 8
            Case "smallint" : t.Kind = "I"c : t.Len = 2
            Case "tinyint" : t.Kind = "I"c : t.Len = 1
            Case "bit" : t.Kind = "B"c
            Case "decimal", "numeric", "money", "smallmoney"
                If b.Contains("money") Then p = 19
                t.Kind = "D"c : t.Prec = Math.Min(38, Math.Max(p, 1)) : t.Scale = Math.Min(s, t.Prec)
            Case "float", "double" : t.Kind = "F"c : t.Len = 8
            Case "real" : t.Kind = "F"c : t.Len = 4
            Case "image", "varbinary", "binary", "blob" : t.Kind = "X"c
            Case Else
                If IsDateType(b) Then
                    t.Kind = "T"c
                ElseIf IsCharType(b) Then
                    t.Kind = "S"c
                ElseIf vals.Count > 0 AndAlso vals.All(Function(v) TypeOf v Is Long) Then
                    t.Kind = "I"c : t.Len = 4
                ElseIf vals.Count > 0 AndAlso vals.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Double) Then
                    t.Kind = "F"c : t.Len = 8
                ElseIf vals.Count > 0 AndAlso vals.All(Function(v) TypeOf v Is Byte()) Then
                    t.Kind = "X"c
                ElseIf vals.Count > 0 AndAlso vals.All(Function(v) TypeOf v Is String AndAlso IsoDate.IsMatch(CStr(v))) Then
                    t.Kind = "T"c
                Else
                    t.Kind = "S"c
                End If
        End Select
        If t.Kind = "I"c AndAlso t.Len = 4 AndAlso vals.Any(Function(v) TypeOf v Is Long AndAlso (CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue)) Then t.Len = 8
        ' String columns are always sent as nvarchar, 8000 bytes or max, and max only when some
        ' value in this result exceeds 4000 characters; SQL Server sends the declared char,
        ' varchar or nvarchar type and length.
        If t.Kind = "S"c Then t.Max = vals.Any(Function(v) Str(v).Length > 4000)
        If t.Kind = "X"c Then t.Max = vals.Any(Function(v) Bin(v).Length > 8000)
        Return t
    End Function

    Private Shared Function Str(v As Object) As String
        If TypeOf v Is String Then Return CStr(v)
        If TypeOf v Is Byte() Then Return Encoding.Unicode.GetString(CType(v, Byte()))
        Return NumText(v)
    End Function

    Private Shared Function Bin(v As Object) As Byte()
        If TypeOf v Is Byte() Then Return CType(v, Byte())
        Return Encoding.Unicode.GetBytes(Str(v))
    End Function

    Public Sub Result(rs As ResultSet) Implements ISink.Result
        Flush()
        Dim ts = rs.Cols.Select(Function(ci, c) Choose(ci, rs.Rows, c)).ToList()
        O.B(&H81) : O.U16(rs.Cols.Count)
        For c = 0 To rs.Cols.Count - 1
            Dim t = ts(c)
            ' Every column is flagged nullable, even one declared NOT NULL, unlike SQL Server.
            O.I32(0) : O.U16(&H1)
            Select Case t.Kind
                Case "I"c : O.B(&H26) : O.B(t.Len)
                Case "B"c : O.B(&H68) : O.B(1)
                Case "D"c : O.B(&H6A) : O.B(17) : O.B(t.Prec) : O.B(t.Scale)
                Case "F"c : O.B(&H6D) : O.B(t.Len)
                Case "T"c : O.B(&H6F) : O.B(8)
                Case "S"c : O.B(&HE7) : O.U16(If(t.Max, &HFFFF, 8000)) : O.Bytes(Collation)
                Case "X"c : O.B(&HA5) : O.U16(If(t.Max, &HFFFF, 8000))
            End Select
            O.BVar(rs.Cols(c).Name)
        Next
        For Each row In rs.Rows
            O.B(&HD1)
            For c = 0 To ts.Count - 1
                WriteValue(ts(c), row(c))
            Next
        Next
    End Sub

    Private Sub WriteValue(t As ColT, v As Object)
        If Not IsNull(v) Then
            Try
                Select Case t.Kind
                    Case "I"c
                        Dim n = CLng(Coerce(v, "bigint"))
                        O.B(t.Len)
                        O.Bytes(BitConverter.GetBytes(n).Take(t.Len).ToArray())
                    Case "B"c
                        O.B(1) : O.B(If(CDbl(ToNum(v)) <> 0, 1, 0))
                    Case "D"c
                        Dim dv = Math.Round(Convert.ToDecimal(ToNum(v), Inv), t.Scale, MidpointRounding.AwayFromZero)
                        For k = 1 To t.Scale : dv *= 10D : Next
                        Dim bits = Decimal.GetBits(Decimal.Truncate(dv))
                        O.B(17) : O.B(If(dv < 0, 0, 1))
                        O.I32(bits(0)) : O.I32(bits(1)) : O.I32(bits(2)) : O.I32(0)
                    Case "F"c
                        Dim dv = CDbl(ToNum(v))
                        If t.Len = 4 Then O.B(4) : O.Bytes(BitConverter.GetBytes(CSng(dv))) Else O.B(8) : O.Bytes(BitConverter.GetBytes(dv))
                    Case "T"c
                        Dim d = ToDate(v)
                        If d Is Nothing Then Exit Try
                        O.B(8) : O.I32(CInt((d.Value.Date - New Date(1900, 1, 1)).TotalDays))
                        O.I32(Math.Min(25919999L, CLng(Math.Round(d.Value.TimeOfDay.TotalMilliseconds * 0.3))))
                    Case "S"c, "X"c
                        Dim bytes = If(t.Kind = "S"c, Encoding.Unicode.GetBytes(Str(v)), Bin(v))
                        If t.Max Then
                            O.I64(bytes.Length)
                            If bytes.Length > 0 Then O.I32(bytes.Length) : O.Bytes(bytes)
                            O.I32(0)
                        Else
                            O.U16(bytes.Length) : O.Bytes(bytes)
                        End If
                End Select
                Return
            Catch ex As Exception When Not TypeOf ex Is IOException
            End Try
        End If
        Select Case t.Kind
            Case "S"c, "X"c
                If t.Max Then O.I64(-1) Else O.U16(&HFFFF)
            Case Else
                O.B(0)
        End Select
    End Sub
End Class

''' <summary>Reads RPC parameters (TYPE_INFO and value) as engine values.</summary>
Public Class TdsIn
    Public D As Byte()
    Public P As Integer

    Public Sub New(d As Byte(), p As Integer)
        Me.D = d : Me.P = p
    End Sub

    Public Function B() As Integer
        P += 1 : Return D(P - 1)
    End Function
    Public Function U16() As Integer
        P += 2 : Return D(P - 2) Or (CInt(D(P - 1)) << 8)
    End Function
    Public Function I32() As Integer
        P += 4 : Return BitConverter.ToInt32(D, P - 4)
    End Function
    Public Function Take(n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Array.Copy(D, P, r, 0, n) : P += n
        Return r
    End Function
    Public Function UStr(chars As Integer) As String
        Return Encoding.Unicode.GetString(Take(chars * 2))
    End Function

    Private Function Plp() As Byte()
        Dim total = BitConverter.ToInt64(D, P) : P += 8
        If total = -1 Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n = I32()
            If n = 0 Then Exit Do
            ms.Write(Take(n), 0, n)
        Loop
        Return ms.ToArray()
    End Function

    ''' <summary>Reads TYPE_INFO and the value; returns (T-SQL type name, value).</summary>
    Public Function TypedValue() As Tuple(Of String, Object)
        Dim t = B()
        Dim len As Integer, prec = 0, scale = 0
        Dim raw As Byte() = Nothing
        Dim text = False, uni = False
        Select Case t
            Case &H30, &H32, &H34, &H38, &H3A, &H3B, &H3C, &H3D, &H3E, &H7A, &H7F, &H1F
                len = If(t = &H30 OrElse t = &H32, 1, If(t = &H34, 2, If(t = &H38 OrElse t = &H3A OrElse t = &H3B OrElse t = &H7A, 4, If(t = &H1F, 0, 8))))
                raw = Take(len)
                t = If(t = &H30 OrElse t = &H34 OrElse t = &H38 OrElse t = &H7F, &H26, If(t = &H32, &H68, If(t = &H3B OrElse t = &H3E, &H6D, If(t = &H3C OrElse t = &H7A, &H6E, If(t = &H1F, 0, &H6F)))))
                If t = 0 Then raw = Nothing
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                B()
                len = B() : raw = If(len = 0, Nothing, Take(len))
            Case &H6A, &H6C
                B() : prec = B() : scale = B()
                len = B() : raw = If(len = 0, Nothing, Take(len))
            Case &H28
                len = B() : raw = If(len = 0, Nothing, Take(len))
            Case &H29, &H2A, &H2B
                scale = B()
                len = B() : raw = If(len = 0, Nothing, Take(len))
            Case &HA5, &HAD, &HA7, &HAF, &HE7, &HEF
                Dim max = U16()
                If t = &HA7 OrElse t = &HAF OrElse t = &HE7 OrElse t = &HEF Then Take(5) : text = True : uni = t >= &HE7
                If max = &HFFFF Then
                    raw = Plp()
                Else
                    len = U16() : raw = If(len = &HFFFF, Nothing, Take(len))
                End If
            Case &H22, &H23, &H63
                I32()
                If t <> &H22 Then Take(5) : text = True : uni = t = &H63
                len = I32() : raw = If(len = -1, Nothing, Take(len))
            Case Else
                ' Parameter types not listed here, such as xml, sql_variant or table-valued, are
                ' rejected with error 8016, though SQL Server accepts them.
                Throw New SqlError(8016, "The incoming TDS parameter type 0x" & t.ToString("X2") & " is outside the stand-in's subset.")
        End Select
        Dim name As String
        Dim v As Object = DBNull.Value
        Select Case t
            Case &H26
                name = If(raw Is Nothing, "int", If(raw.Length = 8, "bigint", If(raw.Length = 1, "tinyint", If(raw.Length = 2, "smallint", "int"))))
                If raw IsNot Nothing Then v = If(raw.Length = 1, CLng(raw(0)), If(raw.Length = 2, CLng(BitConverter.ToInt16(raw, 0)), If(raw.Length = 4, CLng(BitConverter.ToInt32(raw, 0)), BitConverter.ToInt64(raw, 0))))
            Case &H68
                name = "bit"
                If raw IsNot Nothing Then v = CLng(raw(0))
            Case &H6D
                name = "float"
                If raw IsNot Nothing Then v = If(raw.Length = 4, CDbl(BitConverter.ToSingle(raw, 0)), BitConverter.ToDouble(raw, 0))
            Case &H6E
                name = "money"
                ' Money arrives as Double rather than as an exact fixed-point value as in SQL
                ' Server, so large amounts can lose precision.
                If raw IsNot Nothing Then v = If(raw.Length = 4, BitConverter.ToInt32(raw, 0) / 10000.0, ((CLng(BitConverter.ToInt32(raw, 0)) << 32) Or BitConverter.ToUInt32(raw, 4)) / 10000.0)
            Case &H6F
                name = "datetime"
                If raw IsNot Nothing Then
                    Dim d = If(raw.Length = 4, New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(raw, 0)).AddMinutes(BitConverter.ToUInt16(raw, 2)),
                               New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(raw, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(raw, 4) / 0.3)))
                    v = DateText(d)
                End If
            Case &H24
                name = "uniqueidentifier"
                If raw IsNot Nothing Then v = New Guid(raw).ToString().ToUpperInvariant()
            Case &H6A, &H6C
                name = "decimal(" & prec & "," & scale & ")"
                If raw IsNot Nothing Then
                    Dim m As Decimal = 0
                    For k = raw.Length - 1 To 1 Step -1
                        m = m * 256D + raw(k)
                    Next
                    For k = 1 To scale : m /= 10D : Next
                    ' Decimal parameters also become Double, so values beyond about 15 significant
                    ' digits are rounded, unlike SQL Server's exact decimal.
                    v = CDbl(If(raw(0) = 0, -m, m))
                End If
            Case &H28, &H2A, &H2B
                ' datetimeoffset (0x2B) is read as datetime: its trailing offset bytes are
                ' ignored, unlike SQL Server, which keeps the offset.
                name = If(t = &H28, "date", "datetime")
                If raw IsNot Nothing Then
                    Dim tl = If(t = &H28, 0, If(scale <= 2, 3, If(scale <= 4, 4, 5)))
                    Dim ticks As Long = 0
                    For k = tl - 1 To 0 Step -1
                        ticks = ticks * 256 + raw(k)
                    Next
                    Dim days = raw(tl) Or (CInt(raw(tl + 1)) << 8) Or (CInt(raw(tl + 2)) << 16)
                    v = DateText(New Date(1, 1, 1).AddDays(days).AddTicks(ticks * CLng(Math.Pow(10, 7 - scale))))
                End If
            Case &H29
                name = "time"
                If raw IsNot Nothing Then
                    Dim ticks As Long = 0
                    For k = raw.Length - 1 To 0 Step -1
                        ticks = ticks * 256 + raw(k)
                    Next
                    v = New TimeSpan(ticks * CLng(Math.Pow(10, 7 - scale))).ToString()
                End If
            Case Else
                If text Then
                    ' Every character parameter is typed nvarchar(max) whatever its declared
                    ' length, and non-Unicode text is decoded as Latin-1 regardless of the
                    ' collation it was sent with, whereas SQL Server uses that collation's code
                    ' page.
                    name = "nvarchar(max)"
                    If raw IsNot Nothing Then v = If(uni, Encoding.Unicode.GetString(raw), Encoding.Latin1.GetString(raw))
                Else
                    name = "varbinary(max)"
                    If raw IsNot Nothing Then v = raw
                End If
        End Select
        Return Tuple.Create(name, v)
    End Function
End Class
