Imports System.Drawing.Printing
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Save, preview and print of a chart as a picture.
''' </summary>
Module modGraphFunctions
    ''' <summary>
    ''' Unlike PreviewGraph and PrintGraph, this saves the chart's own rendering through
    ''' Chart.SaveImage rather than a bitmap grabbed from the screen.
    ''' </summary>
    Public Sub SaveGraph(aChart As Chart)
        Using dialog As New SaveFileDialog With {.Filter = "PNG (*.png)|*.png|JPEG (*.jpg)|*.jpg|BMP (*.bmp)|*.bmp", .FileName = aChart.Name & ".png"}
            If dialog.ShowDialog() <> DialogResult.OK Then Exit Sub
            ' FilterIndex is 1-based and this array follows the order of the three filters, so
            ' choosing "JPEG (*.jpg)" (index 2) picks element 1, ChartImageFormat.Jpeg.
            Dim format = {ChartImageFormat.Png, ChartImageFormat.Jpeg, ChartImageFormat.Bmp}(dialog.FilterIndex - 1)
            aChart.SaveImage(dialog.FileName, format)
        End Using
    End Sub

    Public Sub PreviewGraph(aChart As Chart)
        ' Each call builds a new document from GraphDocument, so the PrintPage handler added there
        ' is attached once. The document is disposed together with the dialog when the preview
        ' closes.
        Using document = GraphDocument(aChart), preview As New PrintPreviewDialog With {.Document = document}
            preview.ShowDialog()
        End Using
    End Sub

    Public Sub PrintGraph(aChart As Chart)
        Using document = GraphDocument(aChart), dialog As New PrintDialog With {.Document = document, .UseEXDialog = True}
            ' Nothing is printed unless the user confirms the dialog with OK.
            If dialog.ShowDialog() = DialogResult.OK Then document.Print()
        End Using
    End Sub

    ''' <summary>A one-page document with the chart scaled into the margins, landscape.</summary>
    Private Function GraphDocument(aChart As Chart) As PrintDocument
        Dim document As New PrintDocument With {.DocumentName = aChart.Name}
        document.DefaultPageSettings.Landscape = True
        AddHandler document.PrintPage,
            Sub(sender As Object, e As PrintPageEventArgs)
                ' The chart is captured again each time a page is printed, so the picture follows
                ' the chart's current size. Math.Max(1, …) keeps the Bitmap from being asked for a
                ' zero width or height when the chart is collapsed.
                Using picture As New Bitmap(Math.Max(1, aChart.Width), Math.Max(1, aChart.Height))
                    aChart.DrawToBitmap(picture, New Rectangle(0, 0, picture.Width, picture.Height))
                    ' The smaller ratio keeps the chart's proportions. For example, margins of
                    ' 1000×700 and a 500×500 chart give Min(2, 1.4) = 1.4, so the chart is drawn
                    ' 700×700 at the top-left of the margins.
                    Dim scale = Math.Min(e.MarginBounds.Width / picture.Width, e.MarginBounds.Height / picture.Height)
                    e.Graphics.DrawImage(picture, e.MarginBounds.Left, e.MarginBounds.Top, CSng(picture.Width * scale), CSng(picture.Height * scale))
                End Using
            End Sub
        Return document
    End Function
End Module
