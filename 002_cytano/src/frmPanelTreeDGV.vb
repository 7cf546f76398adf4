''' <summary>
''' Declares the class with an empty body, adding no fields, methods or behavior.
''' </summary>
Public Class frmPanelTreeDGV
End Class
