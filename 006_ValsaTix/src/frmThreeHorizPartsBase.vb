' Sizes the top panel of SplitContainerHorizontalOuter to fit its controls. The splitter is
' recomputed on every resize and once when the form is first shown.
Imports JalbeRa.Core.Exception

Public Class frmThreeHorizPartsBase

    Private Sub frmThreeHorizPartsBase_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            frmThreeHorizPartsBase_Resize(sender, e)

        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmThreeHorizPartsBase.Shown")
            Exit Sub
        End Try

    End Sub

    Private Sub frmThreeHorizPartsBase_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        Try
            Dim iNewDistance As Integer
            Dim iMaxInControlsBottom As Integer = 0

            With SplitContainerHorizontalOuter
                For Each ctl As Control In .Panel1.Controls
                    ' Only the direct children of Panel1 count, and the lowest bottom edge among
                    ' them wins.
                    If (ctl.Top + ctl.Height) > iMaxInControlsBottom Then
                        iMaxInControlsBottom = ctl.Top + ctl.Height
                    End If
                Next

                If iMaxInControlsBottom > 0 Then
                    ' For example, a lowest bottom of 120 gives a distance of 128, an 8-pixel
                    ' margin. An empty panel falls back to Panel1MinSize.
                    iNewDistance = iMaxInControlsBottom + 8
                Else
                    iNewDistance = .Panel1MinSize
                End If

                ' The value is applied only if it lies between Panel1MinSize and the height left
                ' for Panel2MinSize and the splitter. Otherwise the old position stays, since
                ' SplitterDistance throws when out of range.
                If iNewDistance >= .Panel1MinSize And iNewDistance <= (.Height - .Panel2MinSize - .SplitterWidth) Then
                    .SplitterDistance = iNewDistance
                End If
            End With

        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmThreeHorizPartsBase.Resize")
            Exit Sub
        End Try

    End Sub
End Class
