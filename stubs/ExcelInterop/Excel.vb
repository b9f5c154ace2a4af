' Stands in for Excel's COM object model (Microsoft.Office.Interop.Excel): an in-memory
' workbook whose SaveAs writes a real CSV, .xls (NPOI HSSF) or .xlsx (NPOI XSSF) file.
' Only the members the program calls. frmBankBranches imports this namespace without an alias,
' so no type here may share a name it uses unqualified (ComboBox, DataGridViewRow, Exception...).
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlFileFormat
        xlCSV = 6
        xlOpenXMLWorkbook = 51
        xlExcel8 = 56
    End Enum

    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks(Me)
        Public Property ActiveWorkbook As Workbook
        ''' <summary>
        ''' Stored but never read: SaveAs here overwrites an existing file and Delete drops a sheet
        ''' without a prompt, whereas Excel prompts in both cases when this is True.
        ''' </summary>
        Public Property DisplayAlerts As Boolean = True
        ''' <summary>
        ''' Fixed here, whereas Excel reports the version of the installed application.
        ''' </summary>
        Public ReadOnly Property Version As String = "16.0"
        Public ReadOnly Property Build As Integer = 0
        Public ReadOnly Property DefaultSaveFormat As XlFileFormat = XlFileFormat.xlOpenXMLWorkbook

        Public Sub Quit()
            Workbooks.Close()
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly _app As Application
        Private ReadOnly _books As New List(Of Workbook)
        Friend Sub New(app As Application)
            _app = app
        End Sub

        ' A new workbook has three sheets, as Excel's default.
        Public Function Add() As Workbook
            Dim book As New Workbook
            ' There are always three sheets here, whereas Excel takes the count from
            ' Application.SheetsInNewWorkbook.
            For i = 1 To 3
                book.Sheets.Add(New Worksheet With {.Name = "Sheet" & i})
            Next
            _books.Add(book)
            _app.ActiveWorkbook = book
            Return book
        End Function

        Public Sub Close()
            _books.Clear()
            _app.ActiveWorkbook = Nothing
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly _book As Workbook
        Friend ReadOnly List As New List(Of Worksheet)
        Friend Sub New(book As Workbook)
            _book = book
        End Sub

        Default Public ReadOnly Property Item(index As Object) As Object
            Get
                ' An unknown name gives Nothing here, unlike Excel, which raises an error.
                If TypeOf index Is String Then Return List.Find(Function(s) String.Equals(s.Name, index, StringComparison.OrdinalIgnoreCase))
                Return List(CInt(index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Friend Sub Add(sheet As Worksheet)
            sheet.Book = _book
            List.Add(sheet)
        End Sub
    End Class

    Public Class Workbook
        Public ReadOnly Property Sheets As Sheets

        Public Sub New()
            Sheets = New Sheets(Me)
        End Sub

        ' FileFormat arrives as XlFileFormat or as its number in a String; without it the
        ' extension decides.
        Public Sub SaveAs(Filename As Object, Optional FileFormat As Object = Nothing)
            Dim path As String = Filename
            Dim format As Integer
            ' Choosing the format by extension happens only in this stub; given no FileFormat for
            ' a new workbook, Excel uses its default format whatever the extension.
            If FileFormat Is Nothing OrElse TypeOf FileFormat Is System.Reflection.Missing Then
                Select Case System.IO.Path.GetExtension(path).ToLowerInvariant()
                    Case ".csv" : format = XlFileFormat.xlCSV
                    Case ".xls" : format = XlFileFormat.xlExcel8
                    Case Else : format = XlFileFormat.xlOpenXMLWorkbook
                End Select
            Else
                format = CInt(FileFormat)
            End If
            Select Case format
                Case XlFileFormat.xlCSV : SaveCsv(path)
                Case XlFileFormat.xlExcel8 : SaveNpoi(path, New HSSFWorkbook)
                Case XlFileFormat.xlOpenXMLWorkbook : SaveNpoi(path, New XSSFWorkbook)
                Case Else : Throw New ArgumentException("File format " & format & " is not supported.")
            End Select
        End Sub

        ' Excel writes only the active (first) sheet to CSV.
        Private Sub SaveCsv(path As String)
            Dim sb As New StringBuilder
            Dim sheet = Sheets.List(0)
            Dim maxRow = 0, maxCol = 0
            For Each k In sheet.Values.Keys
                maxRow = Math.Max(maxRow, k.Item1) : maxCol = Math.Max(maxCol, k.Item2)
            Next
            For r = 1 To maxRow
                Dim fields As New List(Of String)
                For c = 1 To maxCol
                    Dim cell As CellData = Nothing
                    Dim s = ""
                    If sheet.Values.TryGetValue(Tuple.Create(r, c), cell) Then s = CsvText(cell.Value)
                    If s.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then s = """" & s.Replace("""", """""") & """"
                    fields.Add(s)
                Next
                sb.Append(String.Join(",", fields)).Append(ControlChars.CrLf)
            Next
            ' Written as UTF-8 here, whereas Excel's xlCSV format uses the system ANSI code page.
            File.WriteAllText(path, sb.ToString())
        End Sub

        Private Shared Function CsvText(v As Object) As String
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
            If TypeOf v Is IFormattable Then Return DirectCast(v, IFormattable).ToString(Nothing, CultureInfo.CurrentCulture)
            Return v.ToString()
        End Function

        Private Sub SaveNpoi(path As String, wb As IWorkbook)
            Dim styles As New Dictionary(Of String, ICellStyle)
            For Each sheet In Sheets.List
                Dim ws = wb.CreateSheet(sheet.Name)
                For Each col In sheet.ColumnWidths
                    ws.SetColumnWidth(col.Key - 1, CInt(Math.Min(255, col.Value) * 256))
                Next
                For Each kv In sheet.Values
                    Dim row = If(ws.GetRow(kv.Key.Item1 - 1), ws.CreateRow(kv.Key.Item1 - 1))
                    Dim cell = row.CreateCell(kv.Key.Item2 - 1)
                    Dim d = kv.Value
                    Dim v = d.Value
                    If v Is Nothing OrElse TypeOf v Is DBNull Then
                    ElseIf TypeOf v Is Boolean Then
                        cell.SetCellValue(CBool(v))
                    ElseIf TypeOf v Is Date Then
                        cell.SetCellValue(CDate(v))
                    ElseIf TypeOf v Is String OrElse TypeOf v Is Char Then
                        cell.SetCellValue(v.ToString())
                    ElseIf TypeOf v Is IConvertible Then
                        cell.SetCellValue(Convert.ToDouble(v))
                    Else
                        cell.SetCellValue(v.ToString())
                    End If
                    ' Dates with no format get dd/mm/yyyy here, whereas Excel applies the locale's
                    ' short date format.
                    Dim fmt = If(d.NumberFormat, If(TypeOf v Is Date, "dd/mm/yyyy", Nothing))
                    Dim key = fmt & "|" & d.FontSize & "|" & d.Bold & "|" & d.Color
                    If fmt Is Nothing AndAlso d.FontSize Is Nothing AndAlso Not d.Bold AndAlso d.Color Is Nothing Then Continue For
                    Dim style As ICellStyle = Nothing
                    If Not styles.TryGetValue(key, style) Then
                        style = wb.CreateCellStyle()
                        If fmt IsNot Nothing Then style.DataFormat = wb.CreateDataFormat().GetFormat(fmt)
                        Dim font = wb.CreateFont()
                        If d.FontSize IsNot Nothing Then font.FontHeightInPoints = CDbl(d.FontSize)
                        font.IsBold = d.Bold
                        ' Excel colours are 0x00BBGGRR; only black is set by the program.
                        If d.Color IsNot Nothing AndAlso CInt(d.Color) = 0 Then font.Color = IndexedColors.Black.Index
                        style.SetFont(font)
                        styles(key) = style
                    End If
                    cell.CellStyle = style
                Next
            Next
            Using fs As New FileStream(path, FileMode.Create, FileAccess.Write)
                wb.Write(fs)
            End Using
        End Sub
    End Class

    Friend Class CellData
        Public Value As Object
        Public NumberFormat As String
        Public FontSize As Object
        Public Bold As Boolean
        Public Color As Object
    End Class

    Public Class Worksheet
        Friend Book As Workbook
        Friend ReadOnly Values As New Dictionary(Of Tuple(Of Integer, Integer), CellData)
        Friend ReadOnly ColumnWidths As New SortedDictionary(Of Integer, Double)
        Private _cells As Range

        Public Property Name As String = "Sheet1"

        ' All cells of the sheet; Cells(row, col) is one cell.
        Public ReadOnly Property Cells As Range
            Get
                If _cells Is Nothing Then _cells = New Range(Me, 1, 1, 1048576, 16384)
                Return _cells
            End Get
        End Property

        ' Range("A1") or Range("A1", "Z1").
        Public Function Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Dim a = ParseRef(Cell1.ToString())
            Dim b = If(Cell2 Is Nothing, a, ParseRef(Cell2.ToString()))
            Return New Range(Me, Math.Min(a.Item1, b.Item1), Math.Min(a.Item2, b.Item2), Math.Max(a.Item1, b.Item1), Math.Max(a.Item2, b.Item2))
        End Function

        Private Shared Function ParseRef(ref As String) As Tuple(Of Integer, Integer)
            Dim col = 0, i = 0
            ref = ref.Replace("$", "").ToUpperInvariant()
            While i < ref.Length AndAlso Char.IsLetter(ref(i))
                col = col * 26 + (AscW(ref(i)) - AscW("A"c) + 1)
                i += 1
            End While
            ' Only single A1-style references parse; "A1:B2" in one argument or a defined name
            ' throws a FormatException here, while Excel accepts both.
            Return Tuple.Create(Integer.Parse(ref.Substring(i)), col)
        End Function

        Public Sub Delete()
            If Book IsNot Nothing Then Book.Sheets.List.Remove(Me)
            Book = Nothing
        End Sub
    End Class

    ' A rectangle of cells on one sheet (rows r1..r2, columns c1..c2, 1-based).
    Public Class Range
        Friend ReadOnly Sheet As Worksheet
        Private ReadOnly r1, c1, r2, c2 As Integer

        Friend Sub New(sheet As Worksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            Me.Sheet = sheet : Me.r1 = r1 : Me.c1 = c1 : Me.r2 = r2 : Me.c2 = c2
        End Sub

        ' Cells(row, col): the cell at that offset from this range's top-left corner.
        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                ' Given one index, Excel counts across and then down within the range, so
                ' Range("A1:C3").Item(2) is B1; here one index always steps down the rows of the
                ' first column.
                Dim r = r1 + CInt(RowIndex) - 1, c = c1 + If(ColumnIndex Is Nothing, 1, CInt(ColumnIndex)) - 1
                Return New Range(Sheet, r, c, r, c)
            End Get
            Set(value As Object)
                DirectCast(Item(RowIndex, ColumnIndex), Range).Value = value
            End Set
        End Property

        Friend Iterator Function AllCells() As IEnumerable(Of CellData)
            For r = r1 To r2
                For c = c1 To c2
                    Dim key = Tuple.Create(r, c)
                    Dim d As CellData = Nothing
                    If Not Sheet.Values.TryGetValue(key, d) Then
                        d = New CellData
                        Sheet.Values(key) = d
                    End If
                    Yield d
                Next
            Next
        End Function

        Friend Function First() As CellData
            Dim d As CellData = Nothing
            Sheet.Values.TryGetValue(Tuple.Create(r1, c1), d)
            Return If(d, New CellData)
        End Function

        Public Property Value As Object
            Get
                ' Gives only the top-left cell, whereas Excel returns a two-dimensional array for
                ' a multi-cell range.
                Return First().Value
            End Get
            Set(v As Object)
                If TypeOf v Is Range Then v = DirectCast(v, Range).Value
                For Each d In AllCells()
                    d.Value = v
                Next
            End Set
        End Property

        Public Property NumberFormat As Object
            Get
                Return If(First().NumberFormat, "General")
            End Get
            Set(v As Object)
                For Each d In AllCells()
                    d.NumberFormat = If(v Is Nothing OrElse v.ToString() = "General", Nothing, v.ToString())
                Next
            End Set
        End Property

        Public ReadOnly Property Font As New Font(Me)

        Public ReadOnly Property Columns As Range
            Get
                ' Returns the same range, so Columns(n) here steps down rows, unlike Excel, where
                ' it selects the nth column.
                Return Me
            End Get
        End Property

        Public Property ColumnWidth As Object
            Get
                Dim w As Double = 8.43
                Sheet.ColumnWidths.TryGetValue(c1, w)
                Return w
            End Get
            Set(v As Object)
                For c = c1 To c2
                    Sheet.ColumnWidths(c) = CDbl(v)
                Next
            End Set
        End Property
    End Class

    Public Class Font
        Private ReadOnly _range As Range
        Friend Sub New(range As Range)
            _range = range
        End Sub

        Public Property Size As Object
            Get
                Return If(_range.First().FontSize, 11.0)
            End Get
            Set(v As Object)
                For Each d In _range.AllCells() : d.FontSize = CDbl(v) : Next
            End Set
        End Property

        Public Property Bold As Object
            Get
                Return _range.First().Bold
            End Get
            Set(v As Object)
                For Each d In _range.AllCells() : d.Bold = CBool(v) : Next
            End Set
        End Property

        Public Property Color As Object
            Get
                Return If(_range.First().Color, 0.0)
            End Get
            Set(v As Object)
                For Each d In _range.AllCells() : d.Color = CInt(v) : Next
            End Set
        End Property
    End Class

End Namespace
