' Stand-in for the outside printing library DGVPrinterHelper.DGVPrinter: a small working
' replacement with only the members the project calls. It prints a DataGridView through a
' PrintDocument (print dialog, preview, print to file): title, subtitle, header row, rows
' with paging, page numbers and footer.
Imports System.Drawing.Printing

Namespace DGVPrinterHelper
    Public Class DGVPrinter
        Public Enum PrintLocation
            All
            FirstOnly
            LastOnly
            None
        End Enum

        Public Enum ColumnWidthSetting
            Porportional
            DataWidth
            CellWidth
        End Enum

        Public Enum Alignment
            NotSet
            Left
            Right
            Center
        End Enum

        Public Property Title As String = ""
        Public Property DocName As String = ""
        Public Property SubTitle As String = ""
        Public Property Footer As String = ""
        Public Property PageText As String = "Page "
        Public Property PageSeparator As String = " of "
        Public Property PartText As String = " - Part "
        Public Property TitleFont As Font = New Font("Tahoma", 14, FontStyle.Bold)
        Public Property SubTitleFont As Font = New Font("Tahoma", 10)
        Public Property FooterFont As Font = New Font("Tahoma", 8)
        Public Property TitlePrint As PrintLocation = PrintLocation.All
        Public Property SubTitlePrint As PrintLocation = PrintLocation.All
        Public Property PageNumberPrint As PrintLocation = PrintLocation.All
        Public Property FooterPrint As PrintLocation = PrintLocation.All
        Public Property TitleSpacing As Single
        Public Property SubTitleSpacing As Single
        Public Property FooterSpacing As Single
        Public Property SubTitleFormatFlags As StringFormatFlags
        Public Property SubTitleAlignment As StringAlignment = StringAlignment.Center
        Public Property FooterFormat As New StringFormat()
        Public Property PageNumbers As Boolean = True
        Public Property PageNumberInHeader As Boolean
        Public Property ShowTotalPageNumber As Boolean
        Public Property ColumnWidth As ColumnWidthSetting = ColumnWidthSetting.CellWidth
        Public Property HeaderCellAlignment As StringAlignment = StringAlignment.Near
        Public Property TableAlignment As Alignment = Alignment.NotSet
        Public ReadOnly Property PrintDialogSettings As New PrintDialog()
        Public printDocument As New PrintDocument()

        Private mGrid As DataGridView
        Private mColumns As List(Of DataGridViewColumn)
        Private mRow As Integer
        Private mPage As Integer
        Private mPages As Integer

        Public ReadOnly Property PageSettings As PageSettings
            Get
                Return printDocument.DefaultPageSettings
            End Get
        End Property

        Public Function DisplayPrintDialog() As DialogResult
            PrintDialogSettings.Document = printDocument
            PrintDialogSettings.UseEXDialog = True
            Return PrintDialogSettings.ShowDialog()
        End Function

        ''' <summary>Shows the preview of the grid without showing the print dialog again.</summary>
        ''' <remarks>
        ''' Mono's print dialog leaves its own controller on the document, which its preview then
        ''' prints through instead of previewing, and the Print button of Mono's preview (a ToolBar;
        ''' .NET's is a ToolStrip) does nothing. So the preview gets a controller of its own, and
        ''' that button prints through the dialog's. Mono's preview also asks for the file name of
        ''' "Print to file" again on every repaint, so that choice waits for the button.
        ''' </remarks>
        Public Sub PrintPreviewNoDisplay(dgv As DataGridView)
            Prepare(dgv)
            Dim chosen = printDocument.PrintController
            Dim toFile = printDocument.PrinterSettings.PrintToFile
            printDocument.PrintController = New StandardPrintController()
            Using preview As New PrintPreviewDialog()
                preview.Document = printDocument
                For Each bar In preview.Controls.OfType(Of ToolBar)()
                    printDocument.PrinterSettings.PrintToFile = False
                    AddHandler bar.ButtonClick, Sub(sender, e)
                                                    If e.Button IsNot bar.Buttons(0) Then Exit Sub
                                                    Dim shown = printDocument.PrintController
                                                    printDocument.PrintController = chosen
                                                    printDocument.PrinterSettings.PrintToFile = toFile
                                                    printDocument.Print()
                                                    printDocument.PrinterSettings.PrintToFile = False
                                                    printDocument.PrintController = shown
                                                End Sub
                Next
                preview.ShowDialog()
            End Using
        End Sub

        ''' <summary>Prints the grid without showing the print dialog again.</summary>
        Public Sub PrintNoDisplay(dgv As DataGridView)
            Prepare(dgv)
            printDocument.Print()
        End Sub

        Private Sub Prepare(dgv As DataGridView)
            mGrid = dgv
            mColumns = dgv.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            printDocument.DocumentName = DocName
            RemoveHandler printDocument.BeginPrint, AddressOf OnBeginPrint
            RemoveHandler printDocument.PrintPage, AddressOf OnPrintPage
            AddHandler printDocument.BeginPrint, AddressOf OnBeginPrint
            AddHandler printDocument.PrintPage, AddressOf OnPrintPage
        End Sub

        Private Sub OnBeginPrint(sender As Object, e As PrintEventArgs)
            mRow = 0
            mPage = 0
            Dim bounds = printDocument.DefaultPageSettings.Bounds
            Dim rowsPerPage = Math.Max(1, CInt((bounds.Height - 250) \ RowHeight()))
            mPages = Math.Max(1, CInt(Math.Ceiling(PrintedRows().Count / rowsPerPage)))
        End Sub

        Private Function PrintedRows() As List(Of DataGridViewRow)
            Return mGrid.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible AndAlso Not r.IsNewRow).ToList()
        End Function

        Private Function RowHeight() As Single
            Return mGrid.Font.GetHeight() + 6
        End Function

        Private Function Shows(location As PrintLocation) As Boolean
            Return location = PrintLocation.All OrElse
                (location = PrintLocation.FirstOnly AndAlso mPage = 1) OrElse
                (location = PrintLocation.LastOnly AndAlso mPage = mPages)
        End Function

        ''' <summary>
        ''' The page is drawn on an image of 1/100 inch a pixel, and the image is printed: Mono's
        ''' print surface places text in points but lines in 1/100 inch, and clips the text away.
        ''' </summary>
        Private Sub OnPrintPage(sender As Object, e As PrintPageEventArgs)
            Dim page = e.PageBounds
            Using image As New Bitmap(page.Width, page.Height)
                image.SetResolution(100, 100)
                Using g = Graphics.FromImage(image)
                    g.Clear(Color.White)
                    DrawPage(g, e)
                End Using
                e.Graphics.DrawImage(image, New Rectangle(0, 0, page.Width, page.Height))
            End Using
        End Sub

        Private Sub DrawPage(g As Graphics, e As PrintPageEventArgs)
            mPage += 1
            Dim m = e.MarginBounds
            Dim y As Single = m.Top
            If Shows(TitlePrint) AndAlso Title <> "" Then
                g.DrawString(Title, TitleFont, Brushes.Black, New RectangleF(m.Left, y, m.Width, TitleFont.GetHeight(g) * 2), New StringFormat With {.Alignment = StringAlignment.Center})
                y += TitleFont.GetHeight(g) + TitleSpacing
            End If
            If Shows(SubTitlePrint) AndAlso SubTitle <> "" Then
                Dim fmt As New StringFormat(SubTitleFormatFlags) With {.Alignment = SubTitleAlignment}
                Dim size = g.MeasureString(SubTitle, SubTitleFont, m.Width, fmt)
                g.DrawString(SubTitle, SubTitleFont, Brushes.Black, New RectangleF(m.Left, y, m.Width, size.Height), fmt)
                y += size.Height + SubTitleSpacing
            End If

            Dim widths = ColumnWidths(g)
            Dim total = widths.Sum()
            ' Columns wider than the margins are shrunk to fit the page width here. The real
            ' DGVPrinter instead carries the columns that don't fit onto further pages, labelled
            ' with PartText, which this stub never reads.
            Dim scale = If(total > m.Width, m.Width / total, 1.0F)
            Dim x0 As Single = m.Left
            If TableAlignment = Alignment.Center Then x0 = m.Left + (m.Width - total * scale) / 2
            If TableAlignment = Alignment.Right Then x0 = m.Right - total * scale
            Dim h = RowHeight()
            Dim headerFmt As New StringFormat With {.Alignment = HeaderCellAlignment, .Trimming = StringTrimming.EllipsisCharacter}
            Dim x = x0
            For i = 0 To mColumns.Count - 1
                Dim r As New RectangleF(x, y, widths(i) * scale, h)
                g.FillRectangle(Brushes.LightGray, r)
                g.DrawRectangle(Pens.Black, r.X, r.Y, r.Width, r.Height)
                g.DrawString(mColumns(i).HeaderText, mGrid.ColumnHeadersDefaultCellStyle.Font, Brushes.Black, r, headerFmt)
                x += r.Width
            Next
            y += h

            Dim bottom = m.Bottom - FooterFont.GetHeight(g) - FooterSpacing
            Dim rows = PrintedRows()
            Dim cellFmt As New StringFormat With {.Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
            While mRow < rows.Count AndAlso y + h <= bottom
                x = x0
                For i = 0 To mColumns.Count - 1
                    Dim r As New RectangleF(x, y, widths(i) * scale, h)
                    g.DrawRectangle(Pens.Black, r.X, r.Y, r.Width, r.Height)
                    Dim cell = rows(mRow).Cells(mColumns(i).Index)
                    g.DrawString(If(cell.FormattedValue, "").ToString(), If(cell.InheritedStyle.Font, mGrid.Font), Brushes.Black, r, cellFmt)
                    x += r.Width
                Next
                y += h
                mRow += 1
            End While

            Dim fy = m.Bottom - FooterFont.GetHeight(g)
            If Shows(FooterPrint) AndAlso Footer <> "" Then
                g.DrawString(Footer, FooterFont, Brushes.Black, New RectangleF(m.Left, fy, m.Width, FooterFont.GetHeight(g) * 2), FooterFormat)
            End If
            If PageNumbers AndAlso Shows(PageNumberPrint) Then
                Dim text = PageText & mPage & If(ShowTotalPageNumber, PageSeparator & mPages, "")
                Dim py = If(PageNumberInHeader, CSng(e.MarginBounds.Top) - FooterFont.GetHeight(g), fy)
                g.DrawString(text, FooterFont, Brushes.Black, New RectangleF(m.Left, py, m.Width, FooterFont.GetHeight(g) * 2), New StringFormat With {.Alignment = StringAlignment.Far})
            End If
            e.HasMorePages = mRow < rows.Count
        End Sub

        Private Function ColumnWidths(g As Graphics) As List(Of Single)
            Dim result As New List(Of Single)
            For Each c In mColumns
                Dim w As Single = c.Width
                ' Only DataWidth changes a width here, so Porportional gives the grid's own column
                ' widths, the same as CellWidth. The real library stretches the columns in
                ' proportion so that they fill the page width.
                If ColumnWidth = ColumnWidthSetting.DataWidth Then
                    w = g.MeasureString(c.HeaderText, mGrid.ColumnHeadersDefaultCellStyle.Font).Width
                    For Each r In PrintedRows()
                        w = Math.Max(w, g.MeasureString(If(r.Cells(c.Index).FormattedValue, "").ToString(), mGrid.Font).Width)
                    Next
                    w += 8
                End If
                result.Add(w)
            Next
            Return result
        End Function
    End Class
End Namespace
