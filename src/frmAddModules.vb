Imports System.Data.SqlClient
''' <summary>
''' Adds an active module to prp_Modules for the access rights form.
''' </summary>
Public Class frmAddModules

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If txtModuleName.Text = "" Then
            MsgBox("Enter the Module Name", MsgBoxStyle.Exclamation, "Add Module")
            Exit Sub
        End If
        ' A positive count from ItemExistsCheck means the name is already in prp_Modules, so a
        ' duplicate is refused before any insert.
        If ItemExistsCheck("prp_Modules", "ModuleName", "ModuleID", txtModuleName.Text) > 0 Then
            MsgBox("The Module already exists", MsgBoxStyle.Exclamation, "Add Module")
            Exit Sub
        End If
        ' The name goes in as a parameter, and IsActive is written as 1, so every module added
        ' here starts active.
        Dim cmd As New SqlCommand("INSERT INTO prp_Modules (ModuleName, IsActive) VALUES (@ModuleName, 1)", Conn)
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@ModuleName", txtModuleName.Text)
        Try
            cmd.ExecuteNonQuery()
            MsgBox("Module Added", MsgBoxStyle.Information, "Add Module")
            txtModuleName.Text = ""
            Me.Close()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try
        ' Runs after both success and failure, since Me.Close inside the Try does not end this
        ' handler.
        cmd.Connection.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
