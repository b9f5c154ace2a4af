Imports System.Data.SqlClient
Public Class frmLogin

    ''' <summary>
    ''' The stored password is the MD5 hex text getMd5Hash makes, so the typed one is hashed the
    ''' same way before the two are compared.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        ' Both boxes must be filled before any database call is made.
        If UsernameTextBox.Text = "" Or PasswordTextBox.Text = "" Then
            MsgBox("Enter your User Name and Password", MsgBoxStyle.Exclamation, "Login")
            Exit Sub
        End If

        Dim StoredPass As String = GetUserPass(UsernameTextBox.Text)
        ' A user name with no stored password gets the same message as a wrong password, and the
        ' password box is cleared for another try.
        If StoredPass = "" Or StoredPass <> getMd5Hash(PasswordTextBox.Text) Then
            MsgBox("Invalid User Name or Password", MsgBoxStyle.Critical, "Login")
            PasswordTextBox.Text = ""
            PasswordTextBox.Focus()
            Exit Sub
        End If

        ' Account details are read only after the password has matched.
        Dim cmd As New SqlCommand("SELECT UserID, UserName, UserGroupID, UserGroup, Enabled FROM System_users WHERE UserName=@UserName", Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@UserName", UsernameTextBox.Text)
        Dim dr As SqlDataReader = Nothing
        Try
            dr = cmd.ExecuteReader()
            While dr.Read()
                ' The user list's Enabled box switches an account off.
                If dr("Enabled").ToString = "0" Then
                    ' A disabled account leaves before any of the session globals below are set.
                    MsgBox("This User Account is Disabled", MsgBoxStyle.Critical, "Login")
                    cmd.Connection.Close()
                    Exit Sub
                End If
                ' These globals hold the session user for the rest of the program. If several rows
                ' came back, the last one read wins.
                username = dr("UserName").ToString
                UserID = CInt(dr("UserID").ToString)
                LoggedUserID = UserID
                UserGroupID = CInt(dr("UserGroupID").ToString)
                usergroup = dr("UserGroup").ToString
            End While
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            ' On a read error the login stops before LoggedIn or SetAccessLevel runs.
            Exit Sub
        End Try
        cmd.Connection.Close()

        LoggedIn(username, "Login")

        frmSelectCompany.Hide()
        Me.Close()
        MDIPayRoll.MenuStrip1.Enabled = True
        MDIPayRoll.ToolStrip1.Enabled = True
        ' Access is set from the group just read, after the menus are enabled and before the main
        ' window is shown.
        SetAccessLevel(UserGroupID)
        MDIPayRoll.Show()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub
End Class
