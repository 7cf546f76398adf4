''' <summary>
''' Base of the windows shown inside the main MDI window.
''' </summary>
Public Class frmChildMdiMultiCult
    Inherits frmAny
End Class
