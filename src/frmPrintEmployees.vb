Imports System.Data.SqlClient
Imports System.Drawing.Printing
''' <summary>
''' Lists the active employees and prints the list as it is shown, one line per employee.
''' </summary>
Public Class frmPrintEmployees

    ' The next grid row to print; a page that runs out of room continues from here.
    Dim PrintRow As Integer = 0

    Private Sub frmPrintEmployees_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dgvEmployees.Rows.Clear()
        Dim cmd As New SqlCommand("SELECT EmployeeNo, (FirstName + ' ' + MiddleName + ' ' + LastName) AS EmployeeName, IDNo, Mobile FROM prp_employees WHERE Status=1 ORDER BY EmployeeNo", Conn)
        cmd.CommandType = CommandType.Text
        Dim dr As SqlDataReader = Nothing
        Dim row As Integer
        Try
            dr = cmd.ExecuteReader()
            While dr.Read()
                row = dgvEmployees.Rows.Add()
                dgvEmployees.Rows(row).Cells("EmployeeNo").Value = dr("EmployeeNo").ToString
                dgvEmployees.Rows(row).Cells("EmployeeName").Value = dr("EmployeeName").ToString
                dgvEmployees.Rows(row).Cells("IDNo").Value = dr("IDNo").ToString
                dgvEmployees.Rows(row).Cells("Mobile").Value = dr("Mobile").ToString
            End While
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        cmd.Connection.Close()
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PrintDialog1.Document = PrintDocument1
        ' With no printer installed the dialog itself throws; the user reads why.
        Try
            If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PrintRow = 0
                PrintDocument1.Print()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Print Employees")
        End Try
    End Sub

    ''' <summary>
    ''' Each page has the title and the column headers, then as many rows as fit. The columns
    ''' share the printable width in the proportion of their widths on screen.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim PrintFont As Font = dgvEmployees.Font
        Dim HeadFont As New Font(PrintFont, FontStyle.Bold)
        Dim LineHeight As Single = PrintFont.GetHeight(e.Graphics) + 4
        Dim y As Single = e.MarginBounds.Top
        Dim GridWidth As Integer = 0
        For Each c As DataGridViewColumn In dgvEmployees.Columns
            GridWidth += c.Width
        Next

        e.Graphics.DrawString(CurrentCompanyName & " - Employees", HeadFont, Brushes.Black, e.MarginBounds.Left, y)
        y += LineHeight * 2
        PrintLine(e, y, LineHeight, GridWidth, HeadFont, -1)
        y += LineHeight
        While PrintRow < dgvEmployees.Rows.Count
            If y + LineHeight > e.MarginBounds.Bottom Then
                e.HasMorePages = True
                Exit Sub
            End If
            PrintLine(e, y, LineHeight, GridWidth, PrintFont, PrintRow)
            y += LineHeight
            PrintRow += 1
        End While
        e.HasMorePages = False
        PrintRow = 0
    End Sub

    ''' <summary>
    ''' Prints the column headers when RowIndex is -1, else the cells of that grid row.
    ''' </summary>
    Private Sub PrintLine(ByVal e As PrintPageEventArgs, ByVal y As Single, ByVal LineHeight As Single, ByVal GridWidth As Integer, ByVal LineFont As Font, ByVal RowIndex As Integer)
        Dim x As Single = e.MarginBounds.Left
        For Each c As DataGridViewColumn In dgvEmployees.Columns
            Dim w As Single = e.MarginBounds.Width * c.Width / GridWidth
            Dim CellText As String = c.HeaderText
            If RowIndex >= 0 Then CellText = CStr(dgvEmployees.Rows(RowIndex).Cells(c.Index).Value)
            e.Graphics.DrawString(CellText, LineFont, Brushes.Black, New RectangleF(x, y, w, LineHeight))
            x += w
        Next
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub
End Class
