''' <summary>
''' A small window that asks the user to wait while a long call runs.
''' </summary>
Public Class frmWait

End Class
