Public Class frmBW

    Private Sub frmBW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtCount.Text = 500
        Call LoadList()
    End Sub
    '// The BackgroundWorker's DoWork event handler
    Private Sub bwList_DoWork(ByVal sender As Object, _
    ByVal e As System.ComponentModel.DoWorkEventArgs) _
    Handles bwList.DoWork
        '// Grab the event params and set the max count
        Dim intMax As Integer = txtCount.Text
        '// Used to hold the percent complete
        Dim intPercentComplete As Integer = 100
        Dim intCurrentPercent As Integer = 0
        '// The item we add to the ListView
        Dim newItem As ListViewItem = Nothing
        Dim newItem2 As DataGridViewRow = Nothing
        ' The bounds are inclusive, so a count of 500 adds 501 rows, and the final message reports
        ' 501.
        For i As Integer = 0 To CInt(txtCount.Text)
            '// Check if cancel was pressed
            If bwList.CancellationPending = False Then
                newItem = New ListViewItem
                ' A fresh row is built on every pass because one row instance cannot be added to
                ' the grid twice.
                newItem2 = New DataGridViewRow
                ' The cells are created from lvItems2's two columns, so the row fits that grid
                ' when it is added.
                newItem2.CreateCells(lvItems2, "Bla Bla Bla", "test")
                newItem.Text = "Item " & i.ToString
                '// Invoke the cross thread add
                AddDataRow(newItem2)
                '// A brief pause to slow things down
                System.Threading.Thread.Sleep(1)
            Else
                '// Operation was cancelled, let's cancel :)
                If bwList.CancellationPending Then
                    ' RunWorkerCompleted then sees Cancelled set to True.
                    e.Cancel = True
                    Exit For
                End If
            End If
            '// Calculate % of work done and report it
            intCurrentPercent = If(intMax > 0, CInt((CSng(i) / intMax) * 100), 100)
            ' Only values below 100 are reported, for example i = 250 of 500 reports 50. The final
            ' 100% is set in RunWorkerCompleted. A count of 0 is treated as already at 100%.
            If intCurrentPercent < intPercentComplete Then
                bwList.ReportProgress(intCurrentPercent)
            End If
            If Not newItem Is Nothing Then newItem = Nothing
        Next
    End Sub

    '// The BackgroundWorker's ProgressChanged event handler
    Private Sub bwList_ProgressChanged(ByVal sender As Object, _
    ByVal e As System.ComponentModel.ProgressChangedEventArgs) _
    Handles bwList.ProgressChanged

        '// Scroll to the last item
        lvItems2.FirstDisplayedScrollingRowIndex = lvItems2.RowCount - 1
        '// Record the % complete
        pbList.Value = e.ProgressPercentage
    End Sub

    '// The BackgroundWorker's RunWorkerCompleted event handler
    Private Sub bwList_RunWorkerCompleted(ByVal sender As Object, _
    ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
    Handles bwList.RunWorkerCompleted

        If e.Error IsNot Nothing Then
            MessageBox.Show("The list could not be loaded: " & e.Error.Message)
            Return
        End If
        If e.Cancelled Then
            MessageBox.Show(lvItems2.RowCount.ToString & " items were added before the list was cancelled.")
            Return
        End If
        '// Set the percentage complete to 100
        If pbList.Value < 100 Then pbList.Value = 100
        '// Highlight the last item
        lvItems2.FirstDisplayedScrollingRowIndex = lvItems2.RowCount - 1
        ' Rows(RowCount - 1) needs at least one row in the grid.
        lvItems2.CurrentCell = lvItems2.Rows(lvItems2.RowCount - 1).Cells(0)
        '// Show completion messages
        MessageBox.Show(lvItems2.RowCount.ToString & " items were added!")
    End Sub

    '// Loads the initial list of items
    Private Sub btnStartProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartProcess.Click
        '// Clear the item list
        Call LoadList()
    End Sub

    '// Loads the list using the BackgroundWorker
    Public Sub LoadList1()
        '// Clear the item list
        lvItems.Clear()
        lvItems2.Rows.Clear()
        '// Start working
        bwList.RunWorkerAsync()
    End Sub

    Public Sub LoadList()

        ' A click while the worker is still busy is ignored, since RunWorkerAsync would throw.
        If bwList.IsBusy Then Return
        lvItems2.Rows.Clear()
        '// Start working
        bwList.RunWorkerAsync()

    End Sub


    '// Called on the UI thread to avoid cross threading calls
    Public Delegate Sub SetListItem(ByVal lstItem As ListViewItem)
    Public Delegate Sub SetListItem2(ByVal lstItem2 As DataGridViewRow)
    Public Delegate Sub SetDataRow(ByVal DataRow As DataGridViewRow)
    '// Adds an item to the ListView
    Private Sub AddListItem(ByVal lstItem As ListViewItem)
        If lvItems.InvokeRequired = True Then
            Dim d As New SetListItem(AddressOf AddListItem)
            Me.Invoke(d, New Object() {lstItem})
        Else
            lvItems.Items.Add(lstItem)
        End If
    End Sub
    Private Sub AddListItem2(ByVal lstItem2 As DataGridViewRow)
        If lvItems2.InvokeRequired = True Then
            Dim d As New SetListItem2(AddressOf AddListItem2)
            Me.Invoke(d, New Object() {lstItem2})
        Else
            lvItems2.Rows.Add(lstItem2)
        End If
    End Sub
    ''' <summary>
    ''' Invoke waits for the UI thread, so rows arrive in order and the worker is paced by the grid.
    ''' </summary>
    Private Sub AddDataRow(ByVal DataRow As DataGridViewRow)
        If lvItems2.InvokeRequired = True Then
            Dim d As New SetDataRow(AddressOf AddDataRow)
            Me.Invoke(d, New Object() {DataRow})
        Else
            lvItems2.Rows.Add(DataRow)
        End If
    End Sub
End Class
