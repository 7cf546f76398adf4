''' <summary>
''' Declares the frmChildCytaNo class, whose body defines no members of its own.
''' </summary>
Public Class frmChildCytaNo

End Class
