' Fills the recipient checklist with active employees, each shown by name and email in brackets
' and identified by Id.
Imports System.Data.SqlClient

Public Class frmEmailPayslips

    Private Sub frmEmailPayslips_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ListEmployees(Me.clbRecepients)

    End Sub
   
    Public Sub LoadEmployees()

    End Sub
    
    Public Sub ListEmployees(ByRef clb As CheckedListBox)
        Dim dt As New DataTable
        ' Because the text is built with +, a NULL in any name part or in Email makes the whole
        ' display text NULL in SQL Server.
        SQLText = "SELECT Id, (MiddleName+' '+ FirstName+' '+ LastName+' ('+Email+')') AS Names  FROM [prp_employees] WHERE Status =1"
        Call cmdString(SQLText)
        cmd.CommandType = CommandType.Text
        da.SelectCommand = cmd
        da.Fill(dt)
        With clb
            .DataSource = dt
            .DisplayMember = "Names"
            .ValueMember = "Id"
        End With
        Conn.Close()
    End Sub


   
End Class
