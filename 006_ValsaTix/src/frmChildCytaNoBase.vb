''' <summary>
''' Base of the program's MDI child layouts in this library.
''' </summary>
Public Class frmChildCytaNoBase
    Inherits frmChildMdiMultiCult
End Class
