''' <summary>
''' Base of the e-mail windows.
''' </summary>
Public Class frmMail
    Inherits frmAny
End Class
