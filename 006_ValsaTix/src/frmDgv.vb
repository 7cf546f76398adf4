''' <summary>
''' A window that shows one table in a grid ("more info" popups).
''' </summary>
Public Class frmDgv
    Inherits Form

    Private ReadOnly dgv As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}

    Public Sub New(aTable As DataTable)
        Size = New Size(800, 450)
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(dgv)
        dgv.DataSource = aTable
        ' Mono binds the grid again when its handle is made, which would show the columns callers
        ' hide before Show; the handle is made here.
        dgv.Handle.ToInt64()
    End Sub

    Public Sub SetHeaderStyle(aAlignment As DataGridViewContentAlignment)
        dgv.ColumnHeadersDefaultCellStyle.Alignment = aAlignment
        dgv.ColumnHeadersDefaultCellStyle.Font = New Font(dgv.Font, FontStyle.Bold)
    End Sub

    Public Sub ResizeColumns()
        dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
    End Sub

    ''' <summary>Shows a hidden column or hides a shown one, for each index given.</summary>
    Public Sub ToggleColumnsVisiblity(aIndexes As Integer())
        For Each i In aIndexes
            If i >= 0 AndAlso i < dgv.Columns.Count Then dgv.Columns(i).Visible = Not dgv.Columns(i).Visible
        Next
    End Sub
End Class
