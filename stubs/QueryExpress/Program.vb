' Stands in for QueryExpress.exe, the SQL query tool that frmSystemUpdates starts from the
' program's folder: a plain window saying so.
Imports System.Drawing
Imports System.Windows.Forms

Module Program
    Sub Main()
        Dim form As New Form With {.Text = "QueryExpress", .Width = 420, .Height = 160}
        form.Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
            .Text = "This window stands in for the QueryExpress query tool."})
        Application.Run(form)
    End Sub
End Module
