Imports System.Data.SqlClient

Public Class frmListUsers

    ''' <summary>
    ''' pass holds the password to submit on save, and SaveUserDetails falls back to oldpass when it
    ''' is empty; oldpass is the stored password read when a row is picked, so an update without a
    ''' new password sends the existing one back unchanged.
    ''' </summary>
    Public pass, oldpass As String
    ''' <summary>
    ''' Username of the row last picked in the list or grid; it is the key for the password lookup
    ''' that follows.
    ''' </summary>
    Dim user As String
    Dim ActiveUser As Integer = 0

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both checks stop before anything is saved; the yellow highlight stays until the matching
    ''' TextChanged or SelectedIndexChanged handler turns the control white again.
    ''' </summary>
    Private Sub btnadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnadd.Click
        If txtUserName.Text = "" Then
            MsgBox("UserName is Required", MsgBoxStyle.Exclamation)
            txtUserName.BackColor = Color.LightYellow
            Exit Sub
        End If
        If String.IsNullOrEmpty(cboUserGroup.SelectedValue) Then
            MsgBox("Please select the UserGroup", MsgBoxStyle.Exclamation)
            cboUserGroup.BackColor = Color.LightYellow
            Exit Sub
        End If

        SaveUserDetails()
    End Sub
    ''' <summary>
    ''' One stored procedure serves both add and update, and it receives every form field. After it
    ''' runs, the form sets the activity-log globals, refreshes the list and clears the form.
    ''' </summary>
    Sub SaveUserDetails()
        Dim cmd As SqlCommand
        Dim Usercmd, strMessage, CurrentName As String
        Dim rs As SqlDataReader = Nothing

        Usercmd = "AddUpdateSystemUsers"
        strMessage = ""
        ' Captured before clear() empties the textbox, so the log description still carries the
        ' name.
        CurrentName = txtUserName.Text

        cmd = New SqlCommand(Usercmd, Conn)
        cmd.CommandType = CommandType.StoredProcedure
        ' With no new password chosen, pass takes the value loaded for the picked user; for a
        ' brand-new user both are empty after clear().
        If String.IsNullOrEmpty(pass) Then pass = oldpass
        cmd.Parameters.AddWithValue("@UserName", txtUserName.Text)
        cmd.Parameters.AddWithValue("@Password", pass)
        cmd.Parameters.AddWithValue("@FirstName", txtSurname.Text)
        cmd.Parameters.AddWithValue("@OtherNames", txtOtherNames.Text)
        ' The group's display text and its id are both passed, so the list must hold the matching
        ' pair.
        cmd.Parameters.AddWithValue("@UserGroup", cboUserGroup.Text)
        cmd.Parameters.AddWithValue("@Enabled", ActiveUser)
        cmd.Parameters.AddWithValue("@UserGroupID", cboUserGroup.SelectedValue)
        cmd.Parameters.AddWithValue("@CompanyID", CurrentCompanyID)
        Try
            rs = cmd.ExecuteReader()
            ' Only the first column of the last row survives, so the message shown is the
            ' procedure's final result row; with no rows the message box is empty.
            While (rs.Read())
                strMessage = (rs.Item(0).ToString())
            End While
            ' The button caption picks the log wording: the row-click handlers set "Update" and
            ' clear() sets "Save".
            If btnadd.Text = "Update" Then
                ActivityLog = "User Details Edited"
                DescriptionLog = "User : " & CurrentName & "'s Details Edited"
            Else
                ActivityLog = "User Details Added"
                DescriptionLog = "User : " & CurrentName & "'s Details Added"
            End If
            EmpLogID = usergroup
            MsgBox(strMessage, MsgBoxStyle.Information, "User Details")
            ' Refreshing before clear() means the list already shows the saved row when the form
            ' resets.
            reload()
            clear()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message & vbCrLf)
        End Try
        ' Runs whether or not the procedure failed, so the connection is not left open after an
        ' error message.
        cmd.Connection.Close()
    End Sub
    Sub clear()
        ' Besides emptying the fields, this drops pass and oldpass so no password carries over
        ' into the next new user, and it unlocks the username.
        txtSurname.Text = "" : cboUserGroup.SelectedValue = -1
        txtOtherNames.Text = "" : chkenabled.Checked = False
        txtUserName.Text = "" : pass = "" : oldpass = ""
        btnadd.Text = "Save"
        txtUserName.ReadOnly = False
    End Sub

    ''' <summary>
    ''' Fills ListView1 from the LoadUsers procedure; nothing is shown or reported when connected is
    ''' false.
    ''' </summary>
    Sub reload()
        Conn()
        If connected = True Then
            Dim cmd As SqlCommand
            Dim dtr As SqlDataReader = Nothing
            cmd = New SqlCommand("LoadUsers", Conn)
            cmd.CommandType = CommandType.StoredProcedure
            dtr = cmd.ExecuteReader()
            FillListView(ListView1, dtr)
            Conn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Column 0 becomes the item text and each later column becomes one subitem, with DBNull
    ''' written as "" so positions never shift. For a six-column row, SubItems(0) is the username
    ''' and SubItems(5) is column 5, which is the index ListView1_Click reads the group id from.
    ''' </summary>
    Sub FillListView(ByRef lvList As ListView, ByRef myData As SqlDataReader)
        Dim lvi As ListViewItem
        lvList.Items.Clear()
        While myData.Read
            lvi = New ListViewItem
            lvi.Text = IIf(myData.IsDBNull(0), "", myData.GetValue(0))
            For i As Long = 1 To myData.FieldCount - 1
                If myData.IsDBNull(i) Then lvi.SubItems.Add("") : Continue For
                lvi.SubItems.Add(myData.GetValue(i))
            Next
            lvList.Items.Add(lvi)
        End While
    End Sub

    ''' <summary>
    ''' Adds group names as plain items with no values behind them, then selects the first group
    ''' when any exist.
    ''' </summary>
    Sub fiilcbo()
        Conn()
        cboUserGroup.Items.Clear()
        Dim cmd As SqlCommand
        Dim groupReader As SqlDataReader = Nothing
        cmd = New SqlCommand("SELECT GroupName FROM  prp_UserGroups ", Conn)
        groupReader = cmd.ExecuteReader()
        cboUserGroup.Items.Clear()
        While (groupReader.Read())
            cboUserGroup.Items.Add(groupReader("GroupName"))
        End While
        Conn.Close()
        If cboUserGroup.Items.Count > 0 Then
            cboUserGroup.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Groups are loaded before the list so that SelectedValue can match a group id once a row is
    ''' clicked.
    ''' </summary>
    Private Sub frmusers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        PopulateUserGrp(cboUserGroup)
        reload()
    End Sub

    Private Sub username_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserName.TextChanged
        txtUserName.BackColor = Color.White
    End Sub

    Private Sub surname_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSurname.TextChanged
        txtSurname.BackColor = Color.White
    End Sub

    Private Sub othernames_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOtherNames.TextChanged
        txtOtherNames.BackColor = Color.White
    End Sub

    Private Sub usergroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboUserGroup.SelectedIndexChanged
        cboUserGroup.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Clears pass, then opens the password dialog modally in "New" mode, with the current stored
    ''' password shown in a disabled box.
    ''' </summary>
    Private Sub setpass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles setpass.Click
        pass = ""
        My.Forms.frmsetpassword1.setpass = "New"
        My.Forms.frmsetpassword1.newpass.Text = ""
        My.Forms.frmsetpassword1.confirmpass.Text = ""
        My.Forms.frmsetpassword1.oldpass.Text = oldpass
        My.Forms.frmsetpassword1.oldpass.Enabled = False
        My.Forms.frmsetpassword1.ShowDialog()
    End Sub
    ''' <summary>
    ''' Loads the picked row into the form and switches to update mode. The username is made
    ''' read-only because it identifies the record being updated. The stored password is then read
    ''' into oldpass.
    ''' </summary>
    Private Sub ListView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.Click
        If ListView1.SelectedItems.Count > 0 Then
            btndelete.Enabled = True
            btnadd.Text = "Update"
            txtUserName.ReadOnly = True
            txtUserName.Text = ListView1.SelectedItems(0).SubItems(0).Text
            txtSurname.Text = ListView1.SelectedItems(0).SubItems(1).Text
            txtOtherNames.Text = ListView1.SelectedItems(0).SubItems(2).Text
            ' The group ids in the list are numbers; Mono matches the value only when it has their type.
            cboUserGroup.SelectedValue = CInt(ListView1.SelectedItems(0).SubItems(5).Text)
            ' The enabled column arrives as display text, so only the exact text "Yes" ticks the
            ' box.
            If ListView1.SelectedItems(0).SubItems(3).Text = "Yes" Then
                chkenabled.Checked = True
            Else
                chkenabled.Checked = False
            End If
            user = ListView1.SelectedItems(0).SubItems(0).Text
            Dim cmd As SqlClient.SqlCommand
            Dim dt As SqlDataReader = Nothing
            Conn()
            dt = Nothing
            cmd = New SqlClient.SqlCommand("Select password from [System_users] where username=@username", Conn)
            cmd.Parameters.AddWithValue("@username", user)
            dt = cmd.ExecuteReader()
            ' With no matching row, oldpass keeps whatever value it held before.
            While dt.Read()
                oldpass = dt(0).ToString()
            End While
            Conn.Close()
        End If
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Works only with a selected row and after a Yes answer; the connection check happens after
    ''' the question is asked. The form fields are not cleared afterwards.
    ''' </summary>
    Private Sub btndelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelete.Click
        Dim cmd As SqlCommand
        Dim param(0) As SqlParameter
        If ListView1.SelectedItems.Count > 0 Then
            Conn()
            If MsgBox("Are you sure you want to delete user: " & vbCrLf & ListView1.SelectedItems(0).SubItems(0).Text, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If connected = True Then
                    cmd = New SqlCommand
                    cmd.CommandText = "DELETE_User"
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.Connection = Conn()
                    ' The username is the only key the delete procedure receives.
                    param(0) = New SqlParameter("@UserName", SqlDbType.Text)
                    param(0).Value = ListView1.SelectedItems(0).SubItems(0).Text
                    cmd.Parameters.Add(param(0))
                    cmd.ExecuteNonQuery()
                    Conn.Close()
                    cmd.Parameters.Clear()
                    MsgBox("Record deleted")
                    reload()
                Else
                    MsgBox("Error occured while deleting the record: Please check on database connection")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to add mode; btndelete stays disabled until a row is picked again.
    ''' </summary>
    Private Sub btnedit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnedit.Click
        clear()
        oldpass = ""
        btndelete.Enabled = False
        txtUserName.ReadOnly = False
    End Sub

    Private Sub chkenabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkenabled.CheckedChanged
        If chkenabled.Checked = True Then
            ActiveUser = 1
        Else
            ActiveUser = 0
        End If
    End Sub

    ''' <summary>
    ''' Fills dgvUsers with the first six LoadUsers columns. Each value goes through ToString, so a
    ''' DBNull becomes "". When there are no rows, the reader and connection are closed here
    ''' instead.
    ''' </summary>
    Sub LoadUsers()
        dgvUsers.Rows.Clear()

        Dim loaduser As SqlCommand = New SqlCommand
        Dim rs As SqlDataReader = Nothing
        loaduser.CommandText = "LoadUsers"
        loaduser.CommandType = CommandType.StoredProcedure
        loaduser.Connection = Conn()
        rs = loaduser.ExecuteReader()
        Dim n As Integer
        If rs.HasRows() Then
            While rs.Read()
                ' Rows.Add() returns the index of the new empty row, which is then filled cell by
                ' cell.
                n = dgvUsers.Rows.Add()
                dgvUsers.Rows(n).Cells(0).Value = rs(0).ToString()
                dgvUsers.Rows(n).Cells(1).Value = rs(1).ToString()
                dgvUsers.Rows(n).Cells(2).Value = rs(2).ToString()
                dgvUsers.Rows(n).Cells(3).Value = rs(3).ToString()
                dgvUsers.Rows(n).Cells(4).Value = rs(4).ToString()
                dgvUsers.Rows(n).Cells(5).Value = rs(5).ToString()
            End While
            Conn.Close()
        Else
            dgvUsers.Rows.Clear()
            rs.Close()
            loaduser.Connection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Does the same job as ListView1_Click but for the grid, and does nothing while btnedit is
    ''' disabled. Here the username comes from the "UnitID" column and the username field is not
    ''' locked.
    ''' </summary>
    Private Sub dgvUsers_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvUsers.CellClick
        If btnedit.Enabled = False Then Exit Sub
        If dgvUsers.SelectedRows.Count > 0 Then
            btndelete.Enabled = True
            btnadd.Text = "Update"
            txtUserName.Text = dgvUsers.Rows(dgvUsers.CurrentRow.Index).Cells("UnitID").Value
            txtSurname.Text = Convert.ToString(dgvUsers.CurrentRow.Cells(1).Value)
            txtOtherNames.Text = Convert.ToString(dgvUsers.CurrentRow.Cells(2).Value)
            ' Unlike ListView1_Click, the group id is set here as a string, not an integer.
            cboUserGroup.SelectedValue = Convert.ToString(dgvUsers.CurrentRow.Cells(5).Value)
            If Convert.ToString(dgvUsers.CurrentRow.Cells(3).Value) = "Yes" Then
                chkenabled.Checked = True
            Else
                chkenabled.Checked = False
            End If
            user = Convert.ToString(dgvUsers.CurrentRow.Cells(0).Value)
            Dim cmd As SqlClient.SqlCommand
            Dim dt As SqlDataReader = Nothing
            Conn()
            dt = Nothing
            cmd = New SqlClient.SqlCommand("Select password from [System_users] where username=@username", Conn)
            cmd.Parameters.AddWithValue("@username", user)
            dt = cmd.ExecuteReader()
            While dt.Read()
                oldpass = dt(0).ToString()
            End While
            Conn.Close()
        End If
    End Sub

    Private Sub dgvUsers_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvUsers.CellContentClick

    End Sub
End Class
