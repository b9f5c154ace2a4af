Public Class frmProgress
    Public i As Long = 0 'Total records to process in progressbar 
    Public j As Long = 0 'Processed records, however some may not have records that have been downloaded after filtering while downloading files into excel
    ''' <summary>
    ''' Closing is cancelled until j equals i.
    ''' </summary>
    Private Sub frmProgress_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If i = j Then
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub frmProgress_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ProgressBar1.Minimum = 0
        ' Set i before the form loads.
        ProgressBar1.Maximum = CInt(i)

    End Sub
End Class
