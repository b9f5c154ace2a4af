''' <summary>
''' Adds a DataGridViewRow to lvItems2 on the first open frmBW. When called from another thread, it
''' re-invokes itself on the form's thread through the SetDataRow delegate.
''' </summary>
Module ModBackGroundWorker

    Public Delegate Sub SetDataRow(ByVal DataRow As DataGridViewRow)
    Private Sub AddDataRow(ByVal DataRow As DataGridViewRow)
        Dim frm As frmBW = Application.OpenForms.OfType(Of frmBW)().FirstOrDefault()
        If frm.lvItems2.InvokeRequired Then
            Dim SetDataRowCallBack As New SetDataRow(AddressOf AddDataRow)
            frm.Invoke(SetDataRowCallBack, New Object() {DataRow})
        Else
            frm.lvItems2.Rows.Add(DataRow)
        End If

    End Sub
End Module
