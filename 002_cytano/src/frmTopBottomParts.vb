' Fits the horizontal splitter to the visible controls of the top panel, so the upper part is only
' as tall as its contents. Shown runs the resize logic once on first display and Resize repeats it
' on every size change. Errors are shown through ExceptionMessage, tagged with the form and event,
' and never rethrown.
Imports JalbeRa.Core
Imports System.Windows.Forms
Public Class frmTopBottomParts
    Private Sub frmTopBottomParts_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            frmTopBottomParts_Resize(sender, e)
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmTopBottomParts.Shown")
        End Try
    End Sub
    ''' <summary>
    ''' Protected, so derived forms can call it to redo the layout after changing the top panel.
    ''' </summary>
    Protected Sub frmTopBottomParts_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            'esto es para esconder todo lo que haya arriba del splitter horizontal fuera visible... Propósito: mostrar al usuario SOLO los objetos siguientes en el panel superior que son visibles....
            Dim positionLower As Integer = 0
            For Each c As Control In SplitContainerHorizontal.Panel1.Controls
                ' Hidden controls are skipped, so one lying below the others does not push the
                ' splitter down.
                If c.Visible AndAlso c.Top + c.Height > positionLower Then
                    positionLower = c.Top + c.Height
                End If
            Next
            Dim positionSplitterHorizontal As Integer
            If positionLower > 0 Then
                positionSplitterHorizontal = positionLower + 8
            Else
                ' With no visible control, or none reaching below the panel top, the splitter
                ' falls back to its minimum.
                positionSplitterHorizontal = SplitContainerHorizontal.Panel1MinSize
            End If
            ' Out-of-range values are skipped and the splitter stays where it was.
            If positionSplitterHorizontal >= SplitContainerHorizontal.Panel1MinSize And positionSplitterHorizontal <= SplitContainerHorizontal.Height - SplitContainerHorizontal.Panel2MinSize - SplitContainerHorizontal.SplitterWidth Then
                SplitContainerHorizontal.SplitterDistance = positionSplitterHorizontal
            End If
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmTopBottomParts.Resize")
        End Try
    End Sub
End Class
