''' <summary>
''' Declares the form class, adding no members or behaviour of its own.
''' </summary>
Public Class frmTopPanelBottomDGVsMasterDetailsBase
End Class
