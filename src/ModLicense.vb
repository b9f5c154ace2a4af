''' <summary>
''' Derives a private status message from the trial and validity flags and the days left before
''' ExpiryDate.
''' </summary>
Module ModLicense
    Public ExpiryDate As Date = #4/7/2018#
    Public ExpiryText As String = "Server Connection Error"
    Private LicenseStatus As String = ""
    Public IsTrialVersion As Boolean = True
    Public IsValid As Boolean = True
    Public Sub CheckLicense()
        Dim daysRemain As Integer = CInt(DateDiff(DateInterval.Day, Today, ExpiryDate))
        If IsTrialVersion Then
            ' A trial counts as expired with fewer than 6 days left, so five days before
            ' ExpiryDate already reports expiry; past dates give negative counts.
            If daysRemain < 6 Then
                LicenseStatus = "Trial Version has Expired"
            Else
                LicenseStatus = "Trial Version License"
            End If
        Else
            If IsValid Then
                LicenseStatus = "Valid License"
            Else
                LicenseStatus = "License Not Valid"
            End If
        End If
    End Sub
End Module
