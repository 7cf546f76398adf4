' Stand-in for the host program Microsoft Word (Microsoft.Office.Interop.Word): tables, rows,
' columns and cells, with only the members the project calls, working on the w:tbl elements of
' the document held in memory. Cell(row, column) counts the cells of a row as Word does, so after
' a merge or split the numbering follows the cells that are there.
Imports System.Runtime.InteropServices
Imports DocumentFormat.OpenXml
Imports W = DocumentFormat.OpenXml.Wordprocessing

Namespace Microsoft.Office.Interop.Word

    Public Class Tables
        Private ReadOnly doc As Document

        Friend Sub New(doc As Document)
            Me.doc = doc
        End Sub

        Private Function List() As List(Of W.Table)
            SyncLock doc.Sync
                Return Docx.Layout.Of(doc.Body).Tables
            End SyncLock
        End Function

        Default Public ReadOnly Property Item(Index As Integer) As Table
            Get
                Dim l As List(Of W.Table) = List()
                If Index < 1 OrElse Index > l.Count Then Throw New COMException("The requested member of the collection does not exist.")
                Return New Table(doc, l(Index - 1))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List().Count
            End Get
        End Property

        ''' <summary>A new table with borders where Range starts (right after a table: after it, kept apart by an empty paragraph).</summary>
        Public Function Add(Range As Range, NumRows As Integer, NumColumns As Integer, Optional DefaultTableBehavior As Object = Nothing, Optional AutoFitBehavior As Object = Nothing) As Table
            ' The table goes in at Range.Start and the range's text stays. Word replaces a range
            ' that is not collapsed. DefaultTableBehavior and AutoFitBehavior are ignored here,
            ' while Word applies them.
            Dim t As W.Table
            SyncLock doc.Sync
                t = Docx.NewTable(doc.Body, NumRows, NumColumns)
                Docx.InsertBlockAt(doc.Body, Range.Start, t)
            End SyncLock
            doc.Touch()
            Return New Table(doc, t)
        End Function

    End Class

    Public Class Table
        Friend ReadOnly Doc As Document
        Friend ReadOnly Element As W.Table

        Friend Sub New(doc As Document, element As W.Table)
            Me.Doc = doc
            Me.Element = element
        End Sub

        Public ReadOnly Property Rows As Rows
            Get
                Return New Rows(Doc, Me, Function() Element.Elements(Of W.TableRow)().ToList())
            End Get
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                Return New Columns(Me)
            End Get
        End Property

        Public Function Cell(Row As Integer, Column As Integer) As Cell
            Return Rows(Row).Cells(Column)
        End Function

        Public ReadOnly Property Range As Range
            Get
                Return New Range(Doc, RangeKind.Table, Element)
            End Get
        End Property

        Public Sub [Select]()
            Range.Select()
        End Sub

        ''' <summary>False keeps the column widths as they are (fixed layout).</summary>
        Public Property AllowAutoFit As Boolean
            Get
                Dim layout As W.TableLayout = Element.GetFirstChild(Of W.TableProperties)()?.TableLayout
                Return layout Is Nothing OrElse layout.Type Is Nothing OrElse layout.Type.Value <> W.TableLayoutValues.Fixed
            End Get
            Set(value As Boolean)
                SyncLock Doc.Sync
                    Dim tp As W.TableProperties = Element.GetFirstChild(Of W.TableProperties)()
                    If tp Is Nothing Then tp = Element.PrependChild(New W.TableProperties())
                    tp.TableLayout = New W.TableLayout With {.Type = If(value, W.TableLayoutValues.Autofit, W.TableLayoutValues.Fixed)}
                End SyncLock
                Doc.Touch()
            End Set
        End Property
    End Class

    Public Class Rows
        Private ReadOnly doc As Document
        Private ReadOnly table As Table
        Private ReadOnly source As Func(Of List(Of W.TableRow))

        Friend Sub New(doc As Document, table As Table, source As Func(Of List(Of W.TableRow)))
            Me.doc = doc
            Me.table = table
            Me.source = source
        End Sub

        Private Function List() As List(Of W.TableRow)
            SyncLock doc.Sync
                Return source()
            End SyncLock
        End Function

        Default Public ReadOnly Property Item(Index As Integer) As Row
            Get
                Dim l As List(Of W.TableRow) = List()
                If Index < 1 OrElse Index > l.Count Then Throw New COMException("The requested member of the collection does not exist.")
                Return New Row(doc, l(Index - 1))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List().Count
            End Get
        End Property

        ''' <summary>An empty row, formatted like the last one, at the end (or before BeforeRow).</summary>
        Public Function Add(Optional BeforeRow As Object = Nothing) As Row
            Dim l As List(Of W.TableRow) = List()
            If l.Count = 0 Then Throw New COMException("The table has no rows.")
            Dim r As W.TableRow
            SyncLock doc.Sync
                If TypeOf BeforeRow Is Row Then
                    Dim before As W.TableRow = DirectCast(BeforeRow, Row).Element
                    r = Docx.EmptyCopy(before)
                    before.InsertBeforeSelf(r)
                Else
                    r = Docx.EmptyCopy(l(l.Count - 1))
                    l(l.Count - 1).InsertAfterSelf(r)
                End If
            End SyncLock
            doc.Touch()
            Return New Row(doc, r)
        End Function

        ''' <summary>The borders of the rows taken together (outside edges and the lines between cells).</summary>
        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(doc, List())
            End Get
        End Property

    End Class

    Public Class Row
        Friend ReadOnly Doc As Document
        Friend ReadOnly Element As W.TableRow

        Friend Sub New(doc As Document, element As W.TableRow)
            Me.Doc = doc
            Me.Element = element
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return New Range(Doc, RangeKind.Row, Element)
            End Get
        End Property

        Public ReadOnly Property Cells As Cells
            Get
                Return New Cells(Me)
            End Get
        End Property

        Public ReadOnly Property Shading As Shading
            Get
                Return New Shading(Doc, Element.Elements(Of W.TableCell)())
            End Get
        End Property

        ''' <summary>Removes the row from its table.</summary>
        Public Sub Delete()
            SyncLock Doc.Sync
                Element.Remove()
            End SyncLock
            Doc.Touch()
        End Sub
    End Class

    Public Class Cells
        Private ReadOnly row As Row

        Friend Sub New(row As Row)
            Me.row = row
        End Sub

        Private Function List() As List(Of W.TableCell)
            SyncLock row.Doc.Sync
                Return row.Element.Elements(Of W.TableCell)().ToList()
            End SyncLock
        End Function

        Default Public ReadOnly Property Item(Index As Integer) As Cell
            Get
                Dim l As List(Of W.TableCell) = List()
                If Index < 1 OrElse Index > l.Count Then Throw New COMException("The requested member of the collection does not exist.")
                Return New Cell(row.Doc, l(Index - 1))
            End Get
        End Property

    End Class

    Public Class Columns
        Private ReadOnly table As Table

        Friend Sub New(table As Table)
            Me.table = table
        End Sub

        ''' <summary>The most cells any row has.</summary>
        Public ReadOnly Property Count As Integer
            Get
                SyncLock table.Doc.Sync
                    Return table.Element.Elements(Of W.TableRow)().Select(Function(r) r.Elements(Of W.TableCell)().Count()).DefaultIfEmpty(0).Max()
                End SyncLock
            End Get
        End Property

        ''' <summary>An empty column at the right, as wide as the last one.</summary>
        Public Function Add(Optional BeforeColumn As Object = Nothing) As Column
            ' BeforeColumn is ignored and the column always goes at the right. Word inserts the
            ' new column before the given one.
            SyncLock table.Doc.Sync
                Docx.AddColumn(table.Element)
            End SyncLock
            table.Doc.Touch()
            ' The Column returned has no members here, unlike Word's Column object.
            Return New Column
        End Function
    End Class

    Public Class Column
    End Class

    Public Class Cell
        Friend ReadOnly Doc As Document
        Friend ReadOnly Element As W.TableCell

        Friend Sub New(doc As Document, element As W.TableCell)
            Me.Doc = doc
            Me.Element = element
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return New Range(Doc, RangeKind.Cell, Element)
            End Get
        End Property

        Public Property VerticalAlignment As WdCellVerticalAlignment
            Get
                Dim v As W.TableCellVerticalAlignment = Element.TableCellProperties?.TableCellVerticalAlignment
                If v Is Nothing OrElse v.Val Is Nothing Then Return WdCellVerticalAlignment.wdCellAlignVerticalTop
                If v.Val.Value = W.TableVerticalAlignmentValues.Center Then Return WdCellVerticalAlignment.wdCellAlignVerticalCenter
                If v.Val.Value = W.TableVerticalAlignmentValues.Bottom Then Return WdCellVerticalAlignment.wdCellAlignVerticalBottom
                Return WdCellVerticalAlignment.wdCellAlignVerticalTop
            End Get
            Set(value As WdCellVerticalAlignment)
                Dim v As W.TableVerticalAlignmentValues = W.TableVerticalAlignmentValues.Top
                If value = WdCellVerticalAlignment.wdCellAlignVerticalCenter Then v = W.TableVerticalAlignmentValues.Center
                If value = WdCellVerticalAlignment.wdCellAlignVerticalBottom Then v = W.TableVerticalAlignmentValues.Bottom
                SyncLock Doc.Sync
                    Docx.CellProperties(Element).TableCellVerticalAlignment = New W.TableCellVerticalAlignment With {.Val = v}
                End SyncLock
                Doc.Touch()
            End Set
        End Property

        ''' <summary>Width in points.</summary>
        Public ReadOnly Property Width As Single
            Get
                SyncLock Doc.Sync
                    Return Docx.CellWidth(Element) / 20.0F
                End SyncLock
            End Get
        End Property

        Public Sub SetWidth(ColumnWidth As Single, RulerStyle As WdRulerStyle)
            SyncLock Doc.Sync
                ' RulerStyle is ignored, so only this cell's width changes. Word may also adjust
                ' the neighbouring cells according to the ruler style.
                Docx.CellProperties(Element).TableCellWidth = New W.TableCellWidth With {.Type = W.TableWidthUnitValues.Dxa, .Width = CInt(ColumnWidth * 20).ToString()}
            End SyncLock
            Doc.Touch()
        End Sub

        ''' <summary>Splits the cell into NumColumns cells side by side (only NumRows = 1 is done here).</summary>
        Public Sub Split(Optional NumRows As Object = Nothing, Optional NumColumns As Object = Nothing)
            Dim rows As Integer = If(NumRows Is Nothing OrElse TypeOf NumRows Is System.Reflection.Missing, 1, CInt(NumRows))
            Dim columns As Integer = If(NumColumns Is Nothing OrElse TypeOf NumColumns Is System.Reflection.Missing, 2, CInt(NumColumns))
            ' Word can split a cell into several rows as well, but this stub throws for any
            ' NumRows other than 1.
            If rows <> 1 Then Throw New COMException("Splitting a cell into more rows is not done by this stand-in.")
            If columns < 2 Then Return
            SyncLock Doc.Sync
                Docx.SplitCell(Element, columns)
            End SyncLock
            Doc.Touch()
        End Sub

        ''' <summary>Merges this cell with MergeTo and the cells between them (cells of one row).</summary>
        Public Sub Merge(MergeTo As Cell)
            ' Word merges any rectangular block of cells, also across rows. Here, cells of
            ' different rows raise a COMException.
            If MergeTo.Element.Parent IsNot Element.Parent Then Throw New COMException("Only cells of one row are merged by this stand-in.")
            SyncLock Doc.Sync
                Docx.MergeCells(Element, MergeTo.Element)
            End SyncLock
            Doc.Touch()
        End Sub
    End Class

    Public Class Shading
        Private ReadOnly doc As Document
        Private ReadOnly cells As IEnumerable(Of W.TableCell)

        Friend Sub New(doc As Document, cells As IEnumerable(Of W.TableCell))
            Me.doc = doc
            Me.cells = cells
        End Sub

        Public Property BackgroundPatternColor As WdColor
            Get
                ' Only the first cell is read. Where the cells' colours differ, Word reports
                ' wdUndefined instead.
                Dim s As W.Shading = cells.FirstOrDefault()?.TableCellProperties?.Shading
                If s Is Nothing OrElse s.Fill Is Nothing OrElse s.Fill.Value = "auto" Then Return WdColor.wdColorAutomatic
                Dim rgb As Integer = Convert.ToInt32(s.Fill.Value, 16)
                Return CType(((rgb And &HFF) << 16) Or (rgb And &HFF00) Or ((rgb >> 16) And &HFF), WdColor)
            End Get
            Set(value As WdColor)
                Dim fill As String = "auto"
                If value <> WdColor.wdColorAutomatic Then
                    Dim v As Integer = CInt(value)
                    fill = ((v And &HFF) << 16 Or (v And &HFF00) Or ((v >> 16) And &HFF)).ToString("X6")
                End If
                SyncLock doc.Sync
                    For Each c As W.TableCell In cells.ToList()
                        Docx.CellProperties(c).Shading = New W.Shading With {.Val = W.ShadingPatternValues.Clear, .Color = "auto", .Fill = fill}
                    Next
                End SyncLock
                doc.Touch()
            End Set
        End Property
    End Class

    ''' <summary>Borders of a block of rows: the outside edges and the lines inside.</summary>
    Public Class Borders
        Private ReadOnly doc As Document
        Private ReadOnly rows As List(Of W.TableRow)

        Friend Sub New(doc As Document, rows As List(Of W.TableRow))
            Me.doc = doc
            Me.rows = rows
        End Sub

        Public Property OutsideLineWidth As WdLineWidth
            Get
                ' The getter always gives 0.5 pt here, whatever the borders are. Word reports the
                ' width actually set.
                Return WdLineWidth.wdLineWidth050pt
            End Get
            Set(value As WdLineWidth)
                SyncLock doc.Sync
                    Docx.SetRowBorders(rows, CUInt(value), True)
                End SyncLock
                doc.Touch()
            End Set
        End Property

        Public Property InsideLineWidth As WdLineWidth
            Get
                ' As with the outside width, this getter always gives 0.5 pt, unlike Word, which
                ' reports the inside width actually set.
                Return WdLineWidth.wdLineWidth050pt
            End Get
            Set(value As WdLineWidth)
                SyncLock doc.Sync
                    Docx.SetRowBorders(rows, CUInt(value), False)
                End SyncLock
                doc.Touch()
            End Set
        End Property
    End Class

End Namespace
