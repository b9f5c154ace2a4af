' Stands in for Crystal Reports' CrystalDecisions.CrystalReports.Engine. No .rpt is read or
' rendered: a ReportDocument keeps the loaded path, the logon info and every parameter set, and
' its "report" is that text, which Export() writes as a one-page PDF and PrintToPrinter prints.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Linq
Imports System.Text
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class Table
        Public Property LogOnInfo As TableLogOnInfo
        ''' <summary>
        ''' Only stores the logon info; Crystal's ApplyLogOnInfo applies it to the table's database
        ''' connection.
        ''' </summary>
        Public Sub ApplyLogOnInfo(logOnInfo As TableLogOnInfo)
            Me.LogOnInfo = logOnInfo
        End Sub
    End Class

    ' A report's tables come from the .rpt, which is not read, so there are none.
    Public Class Tables
        Private ReadOnly _items As New List(Of Table)
        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As Table
            Get
                Return _items(index)
            End Get
        End Property
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    Public Class PrintOptions
        Public Property PrinterName As String = ""
    End Class

    Public Class ReportDocument
        Inherits System.ComponentModel.Component
        Private ReadOnly _parameters As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Public Property FileName As String = ""
        Public ReadOnly Property Database As New Database
        Public ReadOnly Property PrintOptions As New PrintOptions
        Public ReadOnly Property ExportOptions As New ExportOptions

        ''' <summary>Every parameter set, by name, in the order first set.</summary>
        Public ReadOnly Property ParameterValues As IReadOnlyDictionary(Of String, Object)
            Get
                Return _parameters
            End Get
        End Property

        ' The .rpt files are not part of this project, so a missing file is accepted.
        Public Sub Load(fileName As String)
            Me.FileName = fileName
        End Sub

        Public Sub SetParameterValue(name As String, value As Object)
            ' Any name is accepted and a later value replaces an earlier one; Crystal rejects a
            ' name the report does not define.
            _parameters(name) = value
        End Sub

        ''' <summary>
        ''' Empty body: Crystal's Close releases the loaded report.
        ''' </summary>
        Public Sub Close()
        End Sub

        ''' <summary>Report name (the .rpt's base name), file and parameter values, one per line.</summary>
        Public Function ReportLines() As List(Of String)
            Dim f = If(FileName, "")
            Dim name = f.Substring(f.LastIndexOfAny({"\"c, "/"c}) + 1)
            If name.EndsWith(".rpt", StringComparison.OrdinalIgnoreCase) Then name = name.Substring(0, name.Length - 4)
            Dim lines As New List(Of String) From {"Report: " & name, "File: " & f, "Parameters:"}
            For Each p In _parameters
                lines.Add("  " & p.Key & " = " & If(p.Value Is Nothing, "", p.Value.ToString()))
            Next
            Return lines
        End Function

        Public Sub Export()
            Dim dest = TryCast(ExportOptions.DestinationOptions, DiskFileDestinationOptions)
            If ExportOptions.ExportDestinationType <> ExportDestinationType.DiskFile OrElse
               ExportOptions.ExportFormatType <> ExportFormatType.PortableDocFormat OrElse dest Is Nothing Then
                ' Crystal also exports to other formats and destinations; this stub throws for
                ' anything but a PDF disk file.
                Throw New NotSupportedException("Only export to a PDF disk file is supported.")
            End If
            Dim path = dest.DiskFileName
            If IO.Path.DirectorySeparatorChar = "/"c Then path = path.Replace("\"c, "/"c)
            File.WriteAllBytes(path, Pdf(ReportLines()))
        End Sub

        ' A minimal one-page PDF: Helvetica text lines, long lines wrapped.
        Private Shared Function Pdf(lines As List(Of String)) As Byte()
            Dim text As New StringBuilder("BT /F1 11 Tf 14 TL 50 760 Td" & vbLf)
            For Each line In lines
                Do
                    Dim part = If(line.Length > 90, line.Substring(0, 90), line)
                    line = line.Substring(part.Length)
                    text.Append("(" & part.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)") & ") Tj T*" & vbLf)
                Loop While line.Length > 0
            Next
            text.Append("ET")
            Dim latin = Encoding.GetEncoding(1252)
            Dim content = latin.GetBytes(text.ToString())
            Dim objs = {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Resources << /Font << /F1 4 0 R >> >> /Contents 5 0 R >>",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>",
                "<< /Length " & content.Length & " >>" & vbLf & "stream" & vbLf & text.ToString() & vbLf & "endstream"}
            Dim ms As New MemoryStream
            Dim put = Sub(s As String)
                          Dim b = latin.GetBytes(s)
                          ms.Write(b, 0, b.Length)
                      End Sub
            put("%PDF-1.4" & vbLf)
            Dim offsets As New List(Of Long)
            For i = 0 To objs.Length - 1
                offsets.Add(ms.Position)
                put((i + 1) & " 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
            Next
            Dim xref = ms.Position
            put("xref" & vbLf & "0 " & (objs.Length + 1) & vbLf & "0000000000 65535 f " & vbLf)
            For Each o In offsets
                put(o.ToString("D10") & " 00000 n " & vbLf)
            Next
            put("trailer" & vbLf & "<< /Size " & (objs.Length + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            Return ms.ToArray()
        End Function

        ''' <summary>
        ''' startPageN and endPageN are ignored and all text goes on one page; Crystal prints the
        ''' given page range.
        ''' </summary>
        Public Sub PrintToPrinter(nCopies As Integer, collated As Boolean, startPageN As Integer, endPageN As Integer)
            Dim lines = ReportLines()
            Using doc As New PrintDocument
                doc.DocumentName = lines(0)
                ' An empty name means the default printer. Mono fails with a NullReferenceException
                ' on a name it does not know, so say plainly that the printer is missing.
                Dim printer = PrintOptions.PrinterName
                If printer <> "" Then
                    If Not PrinterSettings.InstalledPrinters.Cast(Of String)().Contains(printer) Then
                        Throw New InvalidOperationException("Printer '" & printer & "' is not installed.")
                    End If
                    doc.PrinterSettings.PrinterName = printer
                End If
                doc.PrinterSettings.Copies = CShort(nCopies)
                doc.PrinterSettings.Collate = collated
                AddHandler doc.PrintPage,
                    Sub(sender, e)
                        Using font As New Font(FontFamily.GenericSansSerif, 10)
                            e.Graphics.DrawString(String.Join(vbLf, lines), font, Brushes.Black, e.MarginBounds)
                        End Using
                    End Sub
                doc.Print()
            End Using
        End Sub
    End Class

End Namespace
