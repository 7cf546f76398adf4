Imports JalbeRa.Core
Imports System.Windows.Forms
''' <summary>
''' A top panel over two side-by-side panels. The designer fixes Panel1, so resizing the window
''' leaves the top panel's height alone and only this code moves it.
''' </summary>
Public Class frmThreePartsAsT
    Private Sub frmThreePartsAsT_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            frmThreePartsAsT_Resize(sender, e)
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmThreePartsAsT.Shown")
        End Try
    End Sub
    Private Sub frmThreePartsAsT_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            'esto es para esconder todo lo que haya arriba del splitter horizontal fuera visible... Propósito: mostrar al usuario SOLO los objetos siguientes en el panel superior que son visibles....
            Dim positionLower As Integer = 0
            ' Only visible controls count; their bottom edge sets the splitter.
            For Each c As Control In SplitContainerHorizontal.Panel1.Controls
                If c.Visible AndAlso c.Top + c.Height > positionLower Then
                    positionLower = c.Top + c.Height
                End If
            Next
            Dim positionSplitterHorizontal As Integer
            If positionLower > 0 Then
                ' Example: lowest bottom at 63 gives a splitter at 71.
                positionSplitterHorizontal = positionLower + 8
            Else
                positionSplitterHorizontal = SplitContainerHorizontal.Panel1MinSize
            End If
            ' Values outside the panel minimums are ignored.
            If positionSplitterHorizontal >= SplitContainerHorizontal.Panel1MinSize And positionSplitterHorizontal <= SplitContainerHorizontal.Height - SplitContainerHorizontal.Panel2MinSize - SplitContainerHorizontal.SplitterWidth Then
                SplitContainerHorizontal.SplitterDistance = positionSplitterHorizontal
            End If
        Catch ex As System.Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "frmThreePartsAsT.Resize")
        End Try
    End Sub
End Class
