''' <summary>
''' Adds one recipient, ticked, to the e-mail form's recipient list.
''' </summary>
Public Class frmAddEmail

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        If Not txtEmail.Text Like "?*@?*.?*" Then
            MsgBox("Enter a valid Email Address", MsgBoxStyle.Exclamation, "Add Recipient")
            Exit Sub
        End If
        frmSendEmail.chkRecepients.Items.Add(txtEmail.Text, True)
        txtEmail.Text = ""
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
