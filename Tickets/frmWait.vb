''' <summary>
''' Declares a class that adds no members or handlers of its own.
''' </summary>
Public Class frmWait

End Class
