' Holds shared database setup state: a connection to the master database on the local server, the
' company list file name, and RestoreBD, which tells the main window to open backup and restore
' when it closes. CheckDB2 queries sysdatabases for the given name and opens the create-database
' dialog when no row comes back. The Finally block leaves the shared connection closed on every
' path.
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Xml.Serialization

Module ModConfigureDB

    ''' <summary>
    ''' With Pooling=False, each Close ends the physical connection instead of returning it to a
    ''' pool.
    ''' </summary>
    Public myConn As New System.Data.SqlClient.SqlConnection("Data Source=(local);Initial Catalog=master;Integrated Security=True;Pooling=False")
    Public CompanyFileName As String = "CompaniesDemo.xml"
    Public RestoreBD As Boolean = False
    Public Sub CheckDB2(ByVal DBName As String)
        Try
            Dim sqlstring As String = "SELECT * FROM master.dbo.sysdatabases WHERE name = @DBName "
            Dim com As New SqlCommand(sqlstring, myConn)
            ' AddWithValue cannot send Nothing as a value, so a missing name is replaced with an
            ' empty string.
            com.Parameters.AddWithValue("@DBName", If(DBName, String.Empty))
            Dim dr As SqlDataReader = Nothing

            If myConn.State = ConnectionState.Closed Then
                myConn.Open()
            End If
            dr = com.ExecuteReader
            If dr.HasRows Then
                If myConn.State = ConnectionState.Open Then
                    myConn.Close()
                End If
                If myConn.State = ConnectionState.Open Then
                    myConn.Close()
                End If
            Else
                ' The connection is closed before the modal dialog, so it is not held open while
                ' the dialog runs.
                If myConn.State = ConnectionState.Open Then
                    myConn.Close()
                End If
                frmCreateDatabase.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            If myConn.State = ConnectionState.Open Then
                myConn.Close()
            End If
        End Try

    End Sub

End Module
