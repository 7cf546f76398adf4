''' <summary>
''' Main window base: an MDI container whose Windows menu handlers arrange or close the child
''' windows.
''' </summary>
Public Class frmMainMdi
    Inherits frmAny

    Public Sub New()
        ' Forms that set this window as their MdiParent are shown inside it only because it is an
        ' MDI container.
        IsMdiContainer = True
    End Sub

    ''' <summary>
    ''' These handlers have no Handles clause, so a derived window must attach them to its own menu
    ''' items.
    ''' </summary>
    Protected Sub CascadeToolStripMenuItem_Click(sender As Object, e As EventArgs)
        LayoutMdi(MdiLayout.Cascade)
    End Sub

    Protected Sub TileVerticalToolStripMenuItem_Click(sender As Object, e As EventArgs)
        LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Protected Sub TileHorizontalToolStripMenuItem_Click(sender As Object, e As EventArgs)
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Protected Sub CloseActiveToolStripMenuItem_Click(sender As Object, e As EventArgs)
        If ActiveMdiChild IsNot Nothing Then ActiveMdiChild.Close()
    End Sub

    Protected Sub CloseAllToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' MdiChildren returns an array taken at the call, so closing children does not change the
        ' sequence being walked. A child that cancels its closing stays open.
        For Each childForm As Form In MdiChildren
            childForm.Close()
        Next
    End Sub
End Class
