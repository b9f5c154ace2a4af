''' <summary>
''' A modeless "please wait" window. Callers show it, do their work on the same thread and then
''' hide or close it.
''' </summary>
Public Class frmProcessing

    ''' <summary>
    ''' The caller keeps the thread busy right after Show, so the window paints itself at once.
    ''' </summary>
    Private Sub frmProcessing_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then Me.Refresh()
    End Sub
End Class
