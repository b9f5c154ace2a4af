' Fills a ListView with the employee rows returned by the GetAllEmployees stored procedure, and
' opens frmEmployeeDetails to add or edit an employee. Load and F5 both run CreateConnection. It
' calls Conn, checks the shared connected flag, runs the procedure on ModConnect.Conn and passes
' the reader to DisplayEmployees. Buttons, menu items, function keys and double-click all go
' through a few handlers, which set the shared frmStatus value before showing the details dialog.
Imports System.Data.SqlClient
Imports System.Windows.Forms.ListView

Public Class frmEmployees

    Private Sub frmEmployees_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1 'help
                MessageBox.Show("Help is on the way")
            Case Keys.F5 'refresh
                ' F5 reruns the load handler, which queries again and refills the list from
                ' scratch.
                frmEmployees_Load(sender, e)
            Case Keys.F9
                MessageBox.Show("You have pressed F9")
        End Select
    End Sub

    Private Sub frmEmployees_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Prepare the list 
        CreateConnection()
    End Sub

    Sub CreateConnection()
        Call Conn()
        ' If the connection attempt leaves connected False, nothing is queried and the list keeps
        ' whatever it already shows.
        If connected = True Then
            Dim MyCommand As SqlCommand
            Dim dr As SqlDataReader = Nothing
            MyCommand = New SqlCommand("GetAllEmployees", ModConnect.Conn)
            MyCommand.CommandType = CommandType.StoredProcedure

            Try
                dr = MyCommand.ExecuteReader()
                DisplayEmployees(lstvEmployees, dr)
            Finally
                If dr IsNot Nothing Then dr.Close()
                MyCommand.Connection.Close()
            End Try
        End If
    End Sub

    Sub DisplayEmployees(ByRef lvList As ListView, ByRef datayangu As SqlDataReader)
        Dim lstvi As ListViewItem
        Dim strvalue As String
        Dim i As Long
        ' Clearing first means each refresh replaces the rows rather than adding duplicates.
        lvList.Items.Clear()
        Do While datayangu.Read()
            lstvi = New ListViewItem
            ' Column 0 becomes the item text and each later column becomes a subitem, with
            ' database nulls shown as empty strings; a row (5, NULL, "Clerk") becomes text "5"
            ' with subitems "" and "Clerk".
            strvalue = IIf(datayangu.IsDBNull(0), "", datayangu.GetValue(0))
            lstvi.Text = strvalue
            For i = 1 To datayangu.FieldCount - 1
                If datayangu.IsDBNull(i) Then
                    lstvi.SubItems.Add("")
                Else
                    lstvi.SubItems.Add(datayangu.GetValue(i))
                End If
            Next
            lvList.Items.Add(lstvi)
        Loop
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' The mode is stored before ShowDialog, so it already reads "Add" when the modal details
        ' form opens.
        frmStatus = "Add"
        frmEmployeeDetails.ShowDialog()

    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ' The mode is set to "Edit" even when no row is selected; in that case LoadRecordtoEdit
        ' only shows a message.
        frmStatus = "Edit"
        Call LoadRecordtoEdit()
    End Sub

    Private Sub lstvEmployees_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstvEmployees.KeyDown
        Select Case e.KeyCode
            Case Keys.F1 'help
                MessageBox.Show("Help is on the way", "System Help")
            Case Keys.F2 'add a new employee
                ' F2 and F3 reuse the button handlers, so the keyboard path behaves exactly like
                ' the buttons.
                btnAdd_Click(sender, e)
            Case Keys.F3 'edit an existing employee's details
                btnEdit_Click(sender, e)
        End Select
    End Sub

    Private Sub lstvEmployees_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstvEmployees.MouseDoubleClick
        ' Double-click follows the same path as the Edit button.
        frmStatus = "Edit"
        Call LoadRecordtoEdit()
    End Sub

    Sub LoadRecordtoEdit()
        If Me.lstvEmployees.SelectedItems.Count > 0 Then
            ' The first column is the hidden zero-width "ID" column, so SubItems(0) holds the
            ' employee key. Only the first selected row counts; ticked checkboxes are ignored.
            ' frmEmployeeDetails loads the employee named by EditEmpNo when it opens.
            frmEmployeeDetails.EditEmpNo = Me.lstvEmployees.SelectedItems.Item(0).SubItems(0).Text
            frmEmployeeDetails.ShowDialog()
        Else
            ' With nothing selected, the details dialog is not opened.
            MsgBox("Please Select Record to Edit")
        End If
    End Sub

    Private Sub AddNewEmployeeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewEmployeeToolStripMenuItem.Click
        ' The menu items hand off to the button handlers, so the menu and the buttons share one
        ' code path.
        Call btnAdd_Click(sender, e)
    End Sub

    Private Sub EditEmployeeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditEmployeeToolStripMenuItem.Click
        Call btnEdit_Click(sender, e)
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Call BtnClose_Click(sender, e)
    End Sub

    Private Sub DeleteEmployeeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteEmployeeToolStripMenuItem.Click

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

    End Sub

    Private Sub lstvEmployees_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstvEmployees.SelectedIndexChanged

    End Sub
End Class
