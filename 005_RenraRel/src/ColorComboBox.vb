''' <summary>
''' A drop-down list of colour names, each drawn with a swatch of its colour.
''' </summary>
Public Class ColorComboBox
    Inherits ComboBox

    Public Property SortAlphabetically As Boolean

    Public Sub New()
        ' OwnerDrawFixed makes OnDrawItem run for every item. DropDownList allows only names that
        ' are in the list, so Color.FromName in OnDrawItem always gets a name added by
        ' InitWithMembers.
        DrawMode = DrawMode.OwnerDrawFixed
        DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    ''' <summary>Fills the list with the system colours, Transparent and the named web colours, as asked.</summary>
    Public Sub InitWithMembers(aSystemColors As Boolean, aTransparent As Boolean, aWebColors As Boolean)
        Dim names As New List(Of String)
        ' Each known colour lands in exactly one group. The IsSystemColor test comes first,
        ' Transparent is tested second, and every remaining colour counts as a web colour.
        For Each known As KnownColor In [Enum].GetValues(GetType(KnownColor))
            Dim c = Color.FromKnownColor(known)
            If c.IsSystemColor Then
                If aSystemColors Then names.Add(c.Name)
            ElseIf known = KnownColor.Transparent Then
                If aTransparent Then names.Add(c.Name)
            ElseIf aWebColors Then
                names.Add(c.Name)
            End If
        Next
        ' SortAlphabetically is read only here, so it must be set before InitWithMembers is
        ' called. Otherwise the names keep the KnownColor enum order.
        If SortAlphabetically Then names.Sort()
        Items.Clear()
        Items.AddRange(names.ToArray())
    End Sub

    Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
        e.DrawBackground()
        ' Index is -1 when there is no item to draw, for example an empty box with no selection.
        ' Then only the background and the focus rectangle are painted.
        If e.Index >= 0 Then
            Dim name = CStr(Items(e.Index))
            ' The swatch colour comes back from the item's text, which works because every item is
            ' a KnownColor name.
            Using brush As New SolidBrush(Color.FromName(name))
                e.Graphics.FillRectangle(brush, e.Bounds.X + 2, e.Bounds.Y + 2, 20, e.Bounds.Height - 4)
            End Using
            e.Graphics.DrawRectangle(Pens.Black, e.Bounds.X + 2, e.Bounds.Y + 2, 20, e.Bounds.Height - 4)
            TextRenderer.DrawText(e.Graphics, name, e.Font, New Point(e.Bounds.X + 26, e.Bounds.Y), e.ForeColor)
        End If
        e.DrawFocusRectangle()
        MyBase.OnDrawItem(e)
    End Sub
End Class
