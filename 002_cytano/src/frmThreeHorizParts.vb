' Keeps the outer horizontal splitter just below the lowest control in the top panel. The Shown
' handler runs the Resize logic once when the form first appears, and each later resize repeats
' it. Any exception is reported through ExceptionMessage with the form and event name rather than
' propagated.
Imports JalbeRa.Core
Imports System.Windows.Forms
Imports system.Data
Public Class frmThreeHorizParts
    Private Sub frmThreeHorizParts_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            frmThreeHorizParts_Resize(sender, e)
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmThreeHorizParts.Shown")
        End Try
    End Sub
    Private Sub frmThreeHorizParts_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            'esto es para esconder todo lo que haya arriba del splitter horizontal fuera visible... Propósito: mostrar al usuario SOLO los objetos siguientes en el panel superior que son visibles....
            Dim positionLower As Integer = 0
            ' Every child control counts, hidden or not, so positionLower ends as the largest
            ' bottom edge found.
            For Each c As Control In SplitContainerHorizontalOuter.Panel1.Controls
                If c.Top + c.Height > positionLower Then
                    positionLower = c.Top + c.Height
                End If
            Next
            Dim positionSplitterHorizontalOuter As Integer
            If positionLower > 0 Then
                ' An 8-pixel gap is left below the lowest control: a bottom edge of 120 gives a
                ' splitter distance of 128.
                positionSplitterHorizontalOuter = positionLower + 8
            Else
                positionSplitterHorizontalOuter = SplitContainerHorizontalOuter.Panel1MinSize
            End If
            ' Applied only between Panel1MinSize and the largest distance the lower panel allows
            ' (400 - 25 - 4 = 371 for a 400-pixel container with Panel2MinSize 25 and
            ' SplitterWidth 4); otherwise the splitter keeps its position.
            If positionSplitterHorizontalOuter >= SplitContainerHorizontalOuter.Panel1MinSize And positionSplitterHorizontalOuter <= SplitContainerHorizontalOuter.Height - SplitContainerHorizontalOuter.Panel2MinSize - SplitContainerHorizontalOuter.SplitterWidth Then
                SplitContainerHorizontalOuter.SplitterDistance = positionSplitterHorizontalOuter
            End If
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmThreeHorizParts.Resize")
        End Try
    End Sub
End Class
