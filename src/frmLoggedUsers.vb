' Shows the users whose System_users row has LoggedIn equal to 1 in a grid, and lets the operator
' end another user's sessions. Loading the form calls LoggedUsers, which refills the grid and the
' count label from a fresh query. The logout button passes the selected row's user name to
' LoggedIn with "Logout", then calls LoggedUsers again so the grid and count are current.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Public Class frmLoggedUsers

    ''' <summary>
    ''' Row counter behind the label text, reset at the start of each refresh.
    ''' </summary>
    Dim UsersNum As Integer = 0

    Private Sub frmLoggedUsers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Call LoggedUsers()
    End Sub
    Public Sub LoggedUsers()
        ' Clearing first stops repeated refreshes from appending duplicate rows; with no matching
        ' rows the label reads "0 Logged User(s)".
        UsersNum = 0
        dgvLoggedUsers.Rows.Clear()

        Dim cmmd As New SqlCommand
        Dim dr As SqlDataReader = Nothing

        ' In SQL Server a NULL FirstName or OtherNames makes the joined value NULL, and
        ' DBNull.ToString then puts an empty string in the cell.
        cmmd.CommandText = "SELECT UserID, UserName, (FirstName + ' ' +OtherNames) AS OtherNames FROM System_users where LoggedIn=1"
        cmmd.CommandType = CommandType.Text
        cmmd.Connection = Conn()
        dr = cmmd.ExecuteReader
        If dr.HasRows Then
            Do While dr.Read()
                Dim n As Integer
                n = dgvLoggedUsers.Rows.Add()
                Me.dgvLoggedUsers.Rows(n).Cells("ID").Value = dr("UserID").ToString
                Me.dgvLoggedUsers.Rows(n).Cells("UserNames").Value = dr("UserName").ToString
                Me.dgvLoggedUsers.Rows(n).Cells("OtherNames").Value = dr("OtherNames").ToString
                UsersNum += 1
            Loop
        Else

        End If
        dr.Close()
        cmmd.Connection.Close()
        lblRecords.Text = UsersNum & " Logged User(s)"
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Private Sub btnLogout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogout.Click
        If dgvLoggedUsers.Rows.Count > 0 Then
            Dim selectedUser As String
            ' The user name cell of the current row is what gets compared with username and passed
            ' to LoggedIn.
            selectedUser = dgvLoggedUsers.Rows(dgvLoggedUsers.CurrentRow.Index).Cells("UserNames").Value
            ' When the selected name equals username, the logout is refused.
            If selectedUser <> username Then

                Dim ans As String = MsgBox("The user is currently Logged in the System" & vbCrLf &
                                                "Logout All Current Session for User: " & selectedUser & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "System Logout")
                If ans = vbYes Then
                    Call LoggedIn(selectedUser, "Logout")
                    ' Re-querying after LoggedIn removes the user from the grid once their
                    ' LoggedIn flag is no longer 1.
                    Call LoggedUsers()
                Else : Exit Sub
                End If

            Else
                MsgBox("Operation Denied", MsgBoxStyle.Exclamation, "User Logout")
            End If
        End If

    End Sub

    Private Sub frmLoggedUsers_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseHover
        If Not CheckLoginStatus(username) Then
        End If
    End Sub

    Private Sub dgvLoggedUsers_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLoggedUsers.CellContentClick

    End Sub

    Private Sub dgvLoggedUsers_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvLoggedUsers.MouseHover

    End Sub
End Class
