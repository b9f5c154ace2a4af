' Shows the dashboard maximized without window buttons and centers Panel1 in its client area when
' the form loads.
Imports System.Windows.Forms
Public Class frmDashboard

    Private Sub frmDashboard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.WindowState = FormWindowState.Maximized
        Me.ControlBox = False
        
    End Sub
    
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' MyBase.OnLoad raises Load first, so the handler above has already maximized the form and
        ' centering uses the maximized client size.
        Panel1.Location = New Point((Me.ClientSize.Width - Panel1.Width) \ 2, (Me.ClientSize.Height - Panel1.Height) \ 2)

    End Sub

End Class
