' Sizes the top panel of SplitContainerHorizontal to fit its controls. The splitter is
' recalculated whenever the form resizes and once at first display.
Imports JalbeRa.Core.Exception

Public Class frmThreePartsAsTBase

    Private Sub frmThreePartsAsTBase_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            frmThreePartsAsTBase_Resize(sender, e)

        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmThreePartsAsTBase.Shown")
            Exit Sub
        End Try

    End Sub

    Private Sub frmThreePartsAsTBase_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        Try
            Dim iNewDistance As Integer
            Dim iMaxInControlsBottom As Integer = 0

            With SplitContainerHorizontal
                For Each ctl As Control In .Panel1.Controls
                    ' The lowest bottom edge among Panel1's direct children sets the needed
                    ' height.
                    If (ctl.Top + ctl.Height) > iMaxInControlsBottom Then
                        iMaxInControlsBottom = ctl.Top + ctl.Height
                    End If
                Next

                If iMaxInControlsBottom > 0 Then
                    ' For example, controls ending at 200 give 208, an 8-pixel gap. With no
                    ' controls, the minimum size is used.
                    iNewDistance = iMaxInControlsBottom + 8
                Else
                    iNewDistance = .Panel1MinSize
                End If

                ' A distance outside the range Panel1MinSize to Height minus Panel2MinSize minus
                ' SplitterWidth is ignored. The splitter stays where it was instead of throwing.
                If iNewDistance >= .Panel1MinSize And iNewDistance <= (.Height - .Panel2MinSize - .SplitterWidth) Then
                    .SplitterDistance = iNewDistance
                End If
            End With

        Catch ex As Exception
            ExceptionMessage(ex.Message, "frmThreePartsAsTBase.Resize")
            Exit Sub
        End Try

    End Sub
End Class
