' Stand-in for the outside control Oli.Controls.DragDropListBox: a small replacement with only
' what the project uses. It is a ListBox (AllowDrop, FormattingEnabled, Items come from
' ListBox) whose items move between two such lists by drag and drop: pressing the mouse on an
' item and moving it starts the drag, and dropping it on the other list moves the item there,
' at the place where it is dropped.
Namespace Oli.Controls
    Public Class DragDropListBox
        Inherits ListBox

        ' What travels in the drag: the list it comes from and the item itself (any object, for
        ' example a ValueText).
        Private Class DragItem
            Public Source As DragDropListBox
            Public Item As Object
        End Class

        Private dragStartIndex As Integer = -1
        Private dragBox As Rectangle = Rectangle.Empty

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            dragStartIndex = -1
            If e.Button <> MouseButtons.Left Then Exit Sub
            Dim index = IndexFromPoint(e.Location)
            If index < 0 OrElse index >= Items.Count Then Exit Sub
            ' The drag starts only once the mouse leaves this box, so a plain click still selects.
            dragStartIndex = index
            Dim size = SystemInformation.DragSize
            dragBox = New Rectangle(e.X - size.Width \ 2, e.Y - size.Height \ 2, size.Width, size.Height)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If dragStartIndex < 0 OrElse (e.Button And MouseButtons.Left) <> MouseButtons.Left Then Exit Sub
            If dragBox.Contains(e.Location) Then Exit Sub
            Dim index = dragStartIndex
            dragStartIndex = -1
            If index >= Items.Count Then Exit Sub
            DoDragDrop(New DragItem With {.Source = Me, .Item = Items(index)}, DragDropEffects.Move)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            dragStartIndex = -1
        End Sub

        Private Shared Function GetDragItem(e As DragEventArgs) As DragItem
            If e.Data Is Nothing OrElse Not e.Data.GetDataPresent(GetType(DragItem)) Then Return Nothing
            Return TryCast(e.Data.GetData(GetType(DragItem)), DragItem)
        End Function

        Protected Overrides Sub OnDragOver(e As DragEventArgs)
            MyBase.OnDragOver(e)
            Dim d = GetDragItem(e)
            If d IsNot Nothing AndAlso d.Source IsNot Me AndAlso AllowDrop Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        End Sub

        Protected Overrides Sub OnDragDrop(e As DragEventArgs)
            MyBase.OnDragDrop(e)
            Dim d = GetDragItem(e)
            If d Is Nothing OrElse d.Source Is Me OrElse Not AllowDrop Then Exit Sub
            If Not d.Source.Items.Contains(d.Item) Then Exit Sub
            d.Source.Items.Remove(d.Item)
            Dim index = IndexFromPoint(PointToClient(New Point(e.X, e.Y)))
            If index < 0 OrElse index > Items.Count Then index = Items.Count
            Items.Insert(index, d.Item)
            SelectedIndex = index
        End Sub
    End Class
End Namespace
