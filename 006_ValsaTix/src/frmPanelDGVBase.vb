''' <summary>
''' Child window with a filter panel over a grid panel.
''' </summary>
Public Class frmPanelDGVBase
    Inherits frmChildCytaNoBase

    Protected WithEvents SplitContainerHorizontalOuter As SplitContainer

    Public Sub New()
        ' The ActiveCaption colour shows only on the splitter bar, because both panels are set
        ' back to Control just below.
        SplitContainerHorizontalOuter = New SplitContainer With {
            .Name = "SplitContainerHorizontalOuter",
            .Dock = DockStyle.Fill,
            .Orientation = Orientation.Horizontal,
            .BackColor = SystemColors.ActiveCaption}
        SplitContainerHorizontalOuter.Panel1.BackColor = SystemColors.Control
        SplitContainerHorizontalOuter.Panel2.BackColor = SystemColors.Control
        Controls.Add(SplitContainerHorizontalOuter)
    End Sub
End Class
