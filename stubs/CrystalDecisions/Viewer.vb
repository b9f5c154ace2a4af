' Stands in for Crystal Reports' CrystalDecisions.Windows.Forms.CrystalReportViewer: instead of a
' rendered report it shows the report's name, file and parameter values as read-only text.
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits Control

        Private ReadOnly _box As New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Both, .WordWrap = False}
        Private _source As Object

        Public Sub New()
            Controls.Add(_box)
        End Sub

        Public Property ShowPrintButton As Boolean = True
        Public Property ShowExportButton As Boolean = True
        Public Property ShowTextSearchButton As Boolean = True

        Public Property ReportSource As Object
            Get
                Return _source
            End Get
            Set(value As Object)
                _source = value
                ShowReport()
            End Set
        End Property

        Public Overrides Sub Refresh()
            ShowReport()
            MyBase.Refresh()
        End Sub

        ' The shown text is also the control's Text.
        Private Sub ShowReport()
            Dim doc = TryCast(_source, ReportDocument)
            Text = If(doc Is Nothing, "", String.Join(Environment.NewLine, doc.ReportLines()))
            _box.Text = Text
        End Sub
    End Class

End Namespace
