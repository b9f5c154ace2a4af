Imports System.Data.SqlClient
''' <summary>
''' With setpass "New" (from the user list) the hash of the new password is handed back in
''' frmListUsers.pass, which that form saves. Otherwise the logged-in user changes his own
''' password here, after the old one is checked.
''' </summary>
Public Class frmsetpassword1

    Public setpass As String = ""

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        If newpass.Text = "" Then
            MsgBox("Enter the New Password", MsgBoxStyle.Exclamation, "Set Password")
            Exit Sub
        End If
        If newpass.Text <> confirmpass.Text Then
            MsgBox("The New Password and its Confirmation do not match", MsgBoxStyle.Exclamation, "Set Password")
            Exit Sub
        End If

        If setpass = "New" Then
            frmListUsers.pass = getMd5Hash(newpass.Text)
            Me.Close()
            Exit Sub
        End If

        ' An unknown user gives an empty stored password, which no hash matches.
        If GetUserPass(username) <> getMd5Hash(oldpass.Text) Then
            MsgBox("The Old Password is wrong", MsgBoxStyle.Critical, "Change Password")
            Exit Sub
        End If

        Dim cmd As New SqlCommand("UPDATE System_users SET Password=@Password WHERE UserName=@UserName", Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@Password", getMd5Hash(newpass.Text))
        cmd.Parameters.AddWithValue("@UserName", username)
        Try
            cmd.ExecuteNonQuery()
            MsgBox("Password Changed Successfully", MsgBoxStyle.Information, "Change Password")
            Me.Close()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try
        cmd.Connection.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The default instance lives on after the dialog closes, so what the user list set up is
    ''' cleared for the next caller.
    ''' </summary>
    Private Sub frmsetpassword1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        setpass = ""
        oldpass.Text = ""
        newpass.Text = ""
        confirmpass.Text = ""
        oldpass.Enabled = True
    End Sub
End Class
