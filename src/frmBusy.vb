''' <summary>
''' Declares the class; its body here adds no members or behavior.
''' </summary>
Public Class frmBusy

End Class
