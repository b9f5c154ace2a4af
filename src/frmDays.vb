Imports System.Windows.Forms
''' <summary>
''' Turns a typed count of days absent into an absenteeism deduction for the selected employee and
''' hands it to the payroll form by name. On load the box is set to zero and focused, key presses go
''' through onlynumbers, and the button works out the amount from the payroll form's basic pay and
''' then closes.
''' </summary>
Public Class frmDays

    Private Sub frmDays_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.txtDaysAbsent.Text = 0
        txtDaysAbsent.Focus()
    End Sub

    Private Sub txtDaysAbsent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDaysAbsent.KeyPress
        onlynumbers(e)
    End Sub

    Private Sub txtDaysAbsent_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDaysAbsent.TextChanged

    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click

        If (CurrentEmployeeID > 0) Then
            If (Not String.IsNullOrEmpty(txtDaysAbsent.Text) And Not String.IsNullOrEmpty(frmProcessPayroll.txtBasicPay.Text)) Then
                ' Zero days adds no deduction.
                Dim vDaysEntered As Double
                ' TryParse guards the later CDec of the same text, so non-numeric or negative
                ' entries add nothing.
                If Double.TryParse(txtDaysAbsent.Text, vDaysEntered) AndAlso vDaysEntered > 0 Then
                    Dim vAbsent As Decimal
                    ' The daily rate depends on the payroll month's length, anywhere from 28 to 31
                    ' days.
                    Dim vdays As Integer = Date.DaysInMonth(cCurrentYear, cCurrentMonth)
                    Dim vTotalAbsentDays As Decimal = CDec(txtDaysAbsent.Text)

                    ' Basic pay over the days in the current month, times days absent, rounded to
                    ' 2 places: 31000 / 31 * 3 = 3000.00.
                    vAbsent = FormatNumber(((CDbl(frmProcessPayroll.txtBasicPay.Text) / vdays) * CDbl(vTotalAbsentDays)), 2)
                    ' CInt rounds the day count to even, so 2.5 days is passed as 2, while the
                    ' amount uses the full 2.5.
                    frmProcessPayroll.LoadNonStatutoryDeductsByName(ModPayRoll.AbsentismText, vAbsent, CInt(vTotalAbsentDays))

                End If
            End If
        End If

        ' Closes whether or not a deduction was added.
        Me.Close()
    End Sub
End Class
