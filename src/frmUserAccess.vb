Imports System.Xml
''' <summary>
''' Server Settings of the company picked in the company list: edits that company's entry in
''' companies.xml. The company code is the one the list stored in frmServerDetails.CompanyCode.
''' </summary>
Public Class frmUserAccess

    ''' <summary>
    ''' Code of the company being edited, copied in at load so Save writes back to the same entry.
    ''' </summary>
    Dim CompanyCode As Integer = 0

    Private Sub frmUserAccess_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' frmServerDetails is read through its default instance, so this is the value the company
        ' list left there, or 0 if none was set.
        CompanyCode = frmServerDetails.CompanyCode
        ' Fills the Current* globals and DbConnString from the company's entry, which the text
        ' boxes then show.
        GetCompanySettings("company", CompanyCode, CompanyFileName)
        txtServerName.Text = CurrentServerName
        txtDatabaseName.Text = CurrentDatabase
        txtUserName.Text = CurrentUserID
        txtPassword.Text = CurrentPassword
        txtConnString.Text = DbConnString
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Dim xml As New XmlDocument()
            xml.Load(App_Path() & CompanyFileName)
            ' With code 3 the path ends in company[@Id=3], which picks the company element whose
            ' Id attribute is 3; with no match the node is Nothing.
            Dim CompanyNode As XmlNode = xml.SelectSingleNode(SelectedNodePath & "company[@Id=" & CompanyCode & "]")
            If CompanyNode Is Nothing Then
                MsgBox("The Company was not found in " & CompanyFileName, MsgBoxStyle.Exclamation, "Server Settings")
                Exit Sub
            End If
            ' Each child element must exist: CompanyNode("Server_Name") gives Nothing for a
            ' missing one, so setting InnerText throws, the Catch reports it and the file is not
            ' saved.
            CompanyNode("Server_Name").InnerText = txtServerName.Text
            CompanyNode("Db_Name").InnerText = txtDatabaseName.Text
            CompanyNode("Db_Uname").InnerText = txtUserName.Text
            CompanyNode("Db_Pwd").InnerText = txtPassword.Text
            CompanyNode("CON_STR").InnerText = txtConnString.Text
            xml.Save(App_Path() & CompanyFileName)
            ' The session picks up the saved settings at once.
            GetCompanySettings("company", CompanyCode, CompanyFileName)
            MsgBox("Server Settings Saved", MsgBoxStyle.Information, "Server Settings")
            Me.Close()
        Catch ex As Exception
            ' Any load, lookup or save error lands here, and the form stays open.
            MsgBox("Error: " & ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
