Namespace My

    ' The following events are available for MyApplication:
    ' Startup: Raised when the application starts, before the startup form is created.
    Partial Friend Class MyApplication

        ''' <summary>
        ''' Every company in companies.xml needs its database. A missing one opens frmCreateDatabase
        ''' (through CheckDB2) before the company screen is created.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim xml As New Xml.XmlDocument()
            xml.Load(App_Path() & "companies.xml")
            For Each company As Xml.XmlNode In xml.SelectNodes(SelectedNodePath & "company")
                frmCreateDatabase.txtDatabaseName.Text = company("Db_Name").InnerText
                CheckDB2(company("Db_Name").InnerText)
            Next
        End Sub

    End Class

End Namespace
