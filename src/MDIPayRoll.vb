' Declares the designer-maintained half of this form: the constructor builds its controls, Dispose
' releases them, and the fields hold toolbar and menu items whose events can be handled by name,
' plus a report-type string and one SQL command and reader shared by the form's methods.
Imports System.Drawing.Printing

Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Data.SqlClient
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MDIPayRoll
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first, because the WithEvents fields stay Nothing until it
    ''' does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base form is released even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tsbBackupRestore As System.Windows.Forms.ToolStripButton
    Friend WithEvents DefinedAllowancesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefinedDeductionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PayHeadsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllowancesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PayVariablesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManageAbsenteeismToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private TypeofReport As String = ""
    Dim cmd2 As New SqlCommand
    ''' <summary>
    ''' Starts as Nothing, so code must check it before reading or closing it.
    ''' </summary>
    Dim dr2 As SqlDataReader = Nothing
    Private m_ChildFormNumber As Integer
End Class
