''' <summary>
''' Form whose load event and preview button click are routed to handlers that perform no action.
''' </summary>
Public Class frmReports

    Private Sub frmReports_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click

    End Sub
End Class
