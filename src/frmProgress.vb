''' <summary>
''' Progress form class whose body defines no members or handlers.
''' </summary>
Public Class frmProgress

End Class
