Imports System.Data.SqlClient
''' <summary>
''' Lists the SMS queue, newest first: messages waiting to be sent (ResponseID 0) and those sent.
''' </summary>
Public Class frmScheduledSMS

    Private Sub frmScheduledSMS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid is cleared first so it holds only the rows this read returns.
        dgvSMS.Rows.Clear()
        ' ORDER BY smsid DESC puts the most recently queued message first; the command runs on the
        ' shared connection Conn, which is closed at the end of this method.
        Dim cmd As New SqlCommand("SELECT smsid, ContactName, smsDest, smsContent, DateQueued, DateSent, ResponseID FROM prp_bulksms ORDER BY smsid DESC", Conn)
        cmd.CommandType = CommandType.Text
        Dim dr As SqlDataReader = Nothing
        Dim row As Integer
        Try
            dr = cmd.ExecuteReader()
            While dr.Read()
                ' Rows.Add returns the index of the new row, which the cells below address.
                row = dgvSMS.Rows.Add()
                ' ToString turns a database NULL into an empty string, so a message not yet sent
                ' shows a blank DateSent.
                dgvSMS.Rows(row).Cells("smsid").Value = dr("smsid").ToString
                dgvSMS.Rows(row).Cells("ContactName").Value = dr("ContactName").ToString
                dgvSMS.Rows(row).Cells("smsDest").Value = dr("smsDest").ToString
                dgvSMS.Rows(row).Cells("smsContent").Value = dr("smsContent").ToString
                dgvSMS.Rows(row).Cells("DateQueued").Value = dr("DateQueued").ToString
                dgvSMS.Rows(row).Cells("DateSent").Value = dr("DateSent").ToString
                ' ResponseID is compared as text: 0 gives Pending, and any other value, NULL
                ' included (empty text), gives Sent.
                dgvSMS.Rows(row).Cells("SmsStatus").Value = If(dr("ResponseID").ToString = "0", "Pending", "Sent")
            End While
        Catch ex As Exception
            ' On a failed query or read the error text is shown, and the rows filled so far stay
            ' in the grid.
            MsgBox(ex.Message)
        End Try
        cmd.Connection.Close()
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub
End Class
