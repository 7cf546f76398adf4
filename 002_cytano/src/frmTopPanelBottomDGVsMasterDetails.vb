''' <summary>
''' Empty form class: it declares no fields, methods or event handlers.
''' </summary>
Public Class frmTopPanelBottomDGVsMasterDetails

End Class
