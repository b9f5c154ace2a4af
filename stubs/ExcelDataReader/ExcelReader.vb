' Stands in for ExcelDataReader 2.x (ExcelReaderFactory, IExcelDataReader), as frmImports calls
' it, by handing on to the served ExcelDataReader 3.x row reader.
' 2.x declared these in a root namespace "Excel"; a root namespace of that name makes every
' "Imports Excel = Microsoft.Office.Interop.Excel" in the program an error (BC31403), so they
' are declared in that namespace instead and reached through the same alias.
Imports System.Data
Imports System.IO

Namespace Microsoft.Office.Interop.Excel

    Public Interface IExcelDataReader
        Property IsFirstRowAsColumnNames As Boolean
        Function AsDataSet() As DataSet
        Sub Close()
    End Interface

    Public Class ExcelReaderFactory
        ' A binary (.xls) workbook.
        Public Shared Function CreateBinaryReader(fileStream As Stream) As IExcelDataReader
            Return New ExcelBinaryReader(Global.ExcelDataReader.ExcelReaderFactory.CreateBinaryReader(fileStream))
        End Function
    End Class

    Friend Class ExcelBinaryReader
        Implements IExcelDataReader
        Private ReadOnly _reader As Global.ExcelDataReader.IExcelDataReader

        Friend Sub New(reader As Global.ExcelDataReader.IExcelDataReader)
            _reader = reader
        End Sub

        Public Property IsFirstRowAsColumnNames As Boolean Implements IExcelDataReader.IsFirstRowAsColumnNames

        ' One table per sheet, in workbook order, named as the sheet; blank cells are DBNull.
        Public Function AsDataSet() As DataSet Implements IExcelDataReader.AsDataSet
            Dim ds As New DataSet
            _reader.Reset()
            Do
                Dim table As New DataTable(_reader.Name)
                For c = 0 To _reader.FieldCount - 1
                    table.Columns.Add("Column" & c, GetType(Object))
                Next
                Dim first = IsFirstRowAsColumnNames
                While _reader.Read()
                    Dim values(_reader.FieldCount - 1) As Object
                    For c = 0 To values.Length - 1
                        Dim v = _reader.GetValue(c)
                        If v Is Nothing OrElse (TypeOf v Is String AndAlso v = "") Then v = DBNull.Value
                        values(c) = v
                    Next
                    If first Then
                        first = False
                        For c = 0 To values.Length - 1
                            If values(c) Is DBNull.Value Then Continue For
                            Dim name = values(c).ToString()
                            If table.Columns.Contains(name) Then name &= "_" & c
                            table.Columns(c).ColumnName = name
                        Next
                    Else
                        table.Rows.Add(values)
                    End If
                End While
                ds.Tables.Add(table)
            Loop While _reader.NextResult()
            Return ds
        End Function

        Public Sub Close() Implements IExcelDataReader.Close
            _reader.Close()
        End Sub
    End Class

End Namespace
