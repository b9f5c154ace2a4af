''' <summary>
''' Holds the company code the company list picks for Server Settings. frmUserAccess is the form
''' that is shown; it reads CompanyCode from here. This form itself is never shown.
''' </summary>
Public Class frmServerDetails

    Public CompanyCode As Integer = 0

End Class
