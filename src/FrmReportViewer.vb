''' <summary>
''' Hosts CrystalReportViewer1. Callers set its ReportSource and show the form on its own, as an
''' MDI child, or inside another form's panel with TopLevel False.
''' </summary>
Public Class FrmReportViewer

End Class
