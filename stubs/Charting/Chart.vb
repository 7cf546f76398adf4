' Stand-in for System.Windows.Forms.DataVisualization.Charting, whose Mono build throws
' NotImplementedException on ChartAreas.Add. Only the members the project calls (the designer
' of frmProductionPlanReport, its PrepareChart/FillChart, and saving, preview and printing of
' the chart). Chart is a plain control that draws titles, a legend, the axes and each series as
' plain bars: column series side by side, stacked column series stacked per StackedGroupName,
' one slot per point index with the X value as its label, point labels where asked.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.IO

Namespace System.Windows.Forms.DataVisualization.Charting
    ''' <summary>
    ''' This enum has only the two column types, while the real SeriesChartType has many more
    ''' (lines, bars, pies and others). Every series here is drawn as a column.
    ''' </summary>
    Public Enum SeriesChartType
        Column = 10
        StackedColumn = 11
    End Enum

    Public Enum Docking
        Top = 0
        Right = 1
        Bottom = 2
        Left = 3
    End Enum

    Public Enum LegendItemOrder
        Auto = 0
        ReversedSeriesOrder = 1
        SameAsSeriesOrder = 2
    End Enum

    <Flags>
    Public Enum LabelAutoFitStyles
        None = 0
        IncreaseFont = 1
        DecreaseFont = 2
        StaggeredLabels = 4
        LabelsAngleStep30 = 8
        LabelsAngleStep45 = 16
        LabelsAngleStep90 = 32
        WordWrap = 64
    End Enum

    Public Enum ChartImageFormat
        Jpeg = 0
        Png = 1
        Bmp = 2
        Tiff = 3
        Gif = 4
        Emf = 5
        EmfDual = 6
        EmfPlus = 7
    End Enum

    ''' <summary>A collection whose items can also be found by name, as the chart's are.</summary>
    Public MustInherit Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)

        Friend Owner As Chart

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                For Each e In Me
                    If e.Name = name Then Return e
                Next
                Throw New ArgumentException("A chart element with the name '" & name & "' could not be found in the '" & GetType(T).Name & "Collection'.")
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            If item.Name <> "" AndAlso Me.Any(Function(e) e.Name = item.Name) Then
                Throw New ArgumentException("A chart element with the name '" & item.Name & "' already exists in the '" & GetType(T).Name & "Collection'.")
            End If
            item.Owner = Owner
            MyBase.InsertItem(index, item)
            Owner?.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Owner?.Invalidate()
        End Sub
    End Class

    Public MustInherit Class ChartNamedElement
        Friend Owner As Chart
        Public Property Name As String = ""
    End Class

    Public Class ChartAreaCollection
        Inherits ChartNamedElementCollection(Of ChartArea)
    End Class

    Public Class LegendCollection
        Inherits ChartNamedElementCollection(Of Legend)
    End Class

    Public Class TitleCollection
        Inherits ChartNamedElementCollection(Of Title)
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)

        Public Overloads Function Add(name As String) As Series
            Dim s As New Series With {.Name = name}
            Add(s)
            Return s
        End Function
    End Class

    Public Class LabelStyle
        Public Property Interval As Double
        Public Property Enabled As Boolean = True
    End Class

    Public Class AxisScaleView
        Public Property Zoomable As Boolean = True
    End Class

    Public Class AxisScrollBar
        Public Property IsPositionedInside As Boolean = True
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
    End Class

    Public Class TickMark
        Public Property LineWidth As Integer = 1
    End Class

    Public Class Axis
        Public ReadOnly Property LabelStyle As New LabelStyle()
        ''' <summary>
        ''' Render never reads IsMarginVisible, IsLabelAutoFit, LabelAutoFitStyle, ScaleView or
        ''' ScrollBar. They only hold what is set, whereas the real axis uses them for margins,
        ''' label fitting, zooming and scrolling.
        ''' </summary>
        Public Property IsMarginVisible As Boolean = True
        Public Property IsLabelAutoFit As Boolean = True
        Public Property LabelAutoFitStyle As LabelAutoFitStyles = LabelAutoFitStyles.LabelsAngleStep30
        Public ReadOnly Property ScaleView As New AxisScaleView()
        Public ReadOnly Property ScrollBar As New AxisScrollBar()
        Public ReadOnly Property MajorGrid As New Grid()
        Public ReadOnly Property MajorTickMark As New TickMark()
        Public ReadOnly Property MinorTickMark As New TickMark With {.LineWidth = 0}
        Public Property Title As String = ""
        Public Property TitleFont As New Font("Microsoft Sans Serif", 8.0!)
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement

        Public ReadOnly Property AxisX As New Axis()
        Public ReadOnly Property AxisY As New Axis()
    End Class

    Public Class Legend
        Inherits ChartNamedElement

        Public Property Docking As Docking = Docking.Right
        Public Property LegendItemOrder As LegendItemOrder = LegendItemOrder.Auto
    End Class

    Public Class Title
        Inherits ChartNamedElement

        Public Property Text As String = ""
        Public Property Font As New Font("Microsoft Sans Serif", 8.0!)
    End Class

    Public Class SmartLabelStyle
        ''' <summary>
        ''' This setting is never read: each point label is drawn centred on its bar and turned by
        ''' LabelAngle, without the overlap avoidance that the real smart labels do.
        ''' </summary>
        Public Property Enabled As Boolean = True
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double() = {0.0}
        Public Property AxisLabel As String = ""
        Public Property Label As String = ""
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Friend Series As Series

        ''' <summary>Adds a point; X and Y may be numbers or their text (as the grid cells give them).</summary>
        Public Function AddXY(xValue As Object, ParamArray yValue As Object()) As Integer
            Dim p As New DataPoint()
            Dim x As Double
            If TryNumber(xValue, x) Then p.XValue = x Else p.AxisLabel = Convert.ToString(xValue)
            p.YValues = yValue.Select(Function(v)
                                          Dim y As Double
                                          Return If(TryNumber(v, y), y, 0.0)
                                      End Function).ToArray()
            If p.YValues.Length = 0 Then p.YValues = {0.0}
            Add(p)
            Return Count - 1
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
            MyBase.InsertItem(index, item)
            Series?.Owner?.Invalidate()
        End Sub

        Private Shared Function TryNumber(v As Object, ByRef d As Double) As Boolean
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return False
            If TypeOf v Is String Then
                Dim s = DirectCast(v, String).Trim()
                Return Double.TryParse(s, NumberStyles.Float, CultureInfo.CurrentCulture, d) OrElse Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, d)
            End If
            ' DateTime values do not count as numbers here. An X value becomes axis-label text and
            ' a Y value becomes 0, whereas the real AddXY stores dates as OLE Automation date
            ' numbers.
            If TypeOf v Is IConvertible AndAlso Not TypeOf v Is DateTime AndAlso Not TypeOf v Is Boolean AndAlso Not TypeOf v Is Char Then
                d = Convert.ToDouble(v, CultureInfo.InvariantCulture)
                Return True
            End If
            Return False
        End Function
    End Class

    Public Class Series
        Inherits ChartNamedElement

        Private ReadOnly customProperties As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
            Points = New DataPointCollection With {.Series = Me}
        End Sub

        Public ReadOnly Property Points As DataPointCollection
        ''' <summary>
        ''' Render ignores ChartArea and Legend. Every series is drawn in the first chart area and
        ''' listed in the first legend, unlike the real chart, which places each series in the area
        ''' and legend it names.
        ''' </summary>
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public Property Color As Color = Color.Empty
        Public Property Font As New Font("Microsoft Sans Serif", 8.0!)
        Public Property IsValueShownAsLabel As Boolean
        Public Property IsVisibleInLegend As Boolean = True
        Public Property LabelAngle As Integer
        Public ReadOnly Property SmartLabelStyle As New SmartLabelStyle()

        ''' <summary>Custom properties such as "PointWidth" and "StackedGroupName".</summary>
        Default Public Property Item(name As String) As String
            Get
                Dim v As String = Nothing
                Return If(customProperties.TryGetValue(name, v), v, "")
            End Get
            Set(value As String)
                customProperties(name) = value
            End Set
        End Property
    End Class

    ''' <summary>Print, preview and page setup of the chart, drawn to fit the page margins.</summary>
    Public Class PrintingManager
        Private ReadOnly chart As Chart

        Friend Sub New(chart As Chart)
            Me.chart = chart
            PrintDocument = New PrintDocument()
            PrintDocument.DefaultPageSettings.Landscape = True
            AddHandler PrintDocument.PrintPage, AddressOf OnPrintPage
        End Sub

        Public Property PrintDocument As PrintDocument

        Private Sub OnPrintPage(sender As Object, e As PrintPageEventArgs)
            Dim area = e.MarginBounds
            ' The chart keeps its proportions inside the margins.
            Dim w = Math.Max(1, chart.Width), h = Math.Max(1, chart.Height)
            Dim scale = Math.Min(area.Width / CDbl(w), area.Height / CDbl(h))
            Dim state = e.Graphics.Save()
            e.Graphics.TranslateTransform(area.Left, area.Top)
            e.Graphics.ScaleTransform(CSng(scale), CSng(scale))
            chart.Render(e.Graphics, New Rectangle(0, 0, w, h))
            e.Graphics.Restore(state)
            e.HasMorePages = False
        End Sub

        Public Sub Print(showPrintDialog As Boolean)
            If showPrintDialog Then
                Using dlg As New PrintDialog With {.Document = PrintDocument, .UseEXDialog = True}
                    If dlg.ShowDialog(chart) <> DialogResult.OK Then Exit Sub
                End Using
            End If
            PrintDocument.Print()
        End Sub

        Public Sub PrintPreview()
            Using dlg As New PrintPreviewDialog With {.Document = PrintDocument}
                dlg.ShowDialog(chart)
            End Using
        End Sub

        Public Sub PageSetup()
            Using dlg As New PageSetupDialog With {.Document = PrintDocument}
                dlg.ShowDialog(chart)
            End Using
        End Sub
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Private Shared ReadOnly Palette As Color() = {
            Color.FromArgb(65, 140, 240), Color.FromArgb(252, 180, 65), Color.FromArgb(224, 64, 10),
            Color.FromArgb(5, 100, 146), Color.FromArgb(191, 191, 191), Color.FromArgb(26, 59, 105),
            Color.FromArgb(255, 227, 130), Color.FromArgb(18, 156, 221), Color.FromArgb(202, 107, 75),
            Color.FromArgb(0, 92, 219), Color.FromArgb(243, 210, 136), Color.FromArgb(80, 99, 129)}

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
            ChartAreas = New ChartAreaCollection With {.Owner = Me}
            Legends = New LegendCollection With {.Owner = Me}
            Series = New SeriesCollection With {.Owner = Me}
            Titles = New TitleCollection With {.Owner = Me}
            Printing = New PrintingManager(Me)
        End Sub

        Public ReadOnly Property ChartAreas As ChartAreaCollection
        Public ReadOnly Property Legends As LegendCollection
        Public ReadOnly Property Series As SeriesCollection
        Public ReadOnly Property Titles As TitleCollection
        Public ReadOnly Property Printing As PrintingManager

        ''' <summary>
        ''' The body is empty here: nothing is held back between BeginInit and EndInit, and EndInit
        ''' only asks for a repaint. The real chart defers its set-up until EndInit.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Public Sub SaveImage(imageFileName As String, format As ChartImageFormat)
            SaveImage(imageFileName, ToImageFormat(format))
        End Sub

        Public Sub SaveImage(imageFileName As String, format As ImageFormat)
            Using fs As New FileStream(imageFileName, FileMode.Create, FileAccess.Write)
                SaveImage(fs, format)
            End Using
        End Sub

        Public Sub SaveImage(imageStream As Stream, format As ChartImageFormat)
            SaveImage(imageStream, ToImageFormat(format))
        End Sub

        Public Sub SaveImage(imageStream As Stream, format As ImageFormat)
            Using bmp As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
                Using g = Graphics.FromImage(bmp)
                    Render(g, New Rectangle(0, 0, bmp.Width, bmp.Height))
                End Using
                bmp.Save(imageStream, format)
            End Using
        End Sub

        Private Shared Function ToImageFormat(format As ChartImageFormat) As ImageFormat
            Select Case format
                Case ChartImageFormat.Jpeg : Return ImageFormat.Jpeg
                Case ChartImageFormat.Bmp : Return ImageFormat.Bmp
                Case ChartImageFormat.Tiff : Return ImageFormat.Tiff
                Case ChartImageFormat.Gif : Return ImageFormat.Gif
                Case Else : Return ImageFormat.Png ' Mono writes no EMF; PNG stands in.
            End Select
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Render(e.Graphics, ClientRectangle)
        End Sub

        Private Function SeriesColor(s As Series) As Color
            If Not s.Color.IsEmpty Then Return s.Color
            Return Palette(Math.Max(0, Series.IndexOf(s)) Mod Palette.Length)
        End Function

        ''' <summary>Draws the whole chart into bounds (screen, image or printed page).</summary>
        Friend Sub Render(g As Graphics, bounds As Rectangle)
            g.SmoothingMode = SmoothingMode.None
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            Using bg As New SolidBrush(BackColor)
                g.FillRectangle(bg, bounds)
            End Using
            Dim area = Rectangle.Inflate(bounds, -6, -4)

            ' Titles, top down.
            Using center As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Near}
                For Each t In Titles
                    If t.Text = "" Then Continue For
                    Dim size = g.MeasureString(t.Text, t.Font, area.Width, center)
                    g.DrawString(t.Text, t.Font, Brushes.Black, New RectangleF(area.Left, area.Top, area.Width, size.Height), center)
                    area = New Rectangle(area.Left, area.Top + CInt(size.Height) + 2, area.Width, Math.Max(0, area.Height - CInt(size.Height) - 2))
                Next
            End Using

            area = DrawLegend(g, area)

            Dim axisX = If(ChartAreas.Count > 0, ChartAreas(0).AxisX, New Axis())
            Dim axisY = If(ChartAreas.Count > 0, ChartAreas(0).AxisY, New Axis())
            Dim labelFont As New Font("Microsoft Sans Serif", 8.0!)

            ' Columns: one slot per point index. A stacked series joins the column of its
            ' StackedGroupName; any other series has a column of its own.
            Dim slots = If(Series.Count = 0, 0, Series.Max(Function(s) s.Points.Count))
            Dim groups As New List(Of List(Of Series))
            Dim groupKeys As New List(Of String)
            For Each s In Series
                Dim key = If(s.ChartType = SeriesChartType.StackedColumn, "stack:" & s("StackedGroupName"), "own:" & s.Name)
                Dim gi = groupKeys.IndexOf(key)
                If gi < 0 Then
                    groupKeys.Add(key)
                    groups.Add(New List(Of Series))
                    gi = groups.Count - 1
                End If
                groups(gi).Add(s)
            Next

            ' Value range from the stacked totals.
            Dim yMax = 0.0, yMin = 0.0
            For i = 0 To slots - 1
                For Each grp In groups
                    Dim up = 0.0, down = 0.0
                    For Each s In grp
                        If i < s.Points.Count Then
                            Dim v = s.Points(i).YValues(0)
                            If v >= 0 Then up += v Else down += v
                        End If
                    Next
                    yMax = Math.Max(yMax, up)
                    yMin = Math.Min(yMin, down)
                Next
            Next
            If yMax = yMin Then yMax = yMin + 1
            Dim stepY = NiceStep((yMax - yMin) / 5)
            yMax = Math.Ceiling(yMax / stepY) * stepY
            yMin = Math.Floor(yMin / stepY) * stepY

            ' Room for the Y labels and title on the left, the X labels and title below.
            Dim yLabelWidth = 0
            Dim v0 = yMin
            While v0 <= yMax + stepY / 2
                yLabelWidth = Math.Max(yLabelWidth, CInt(g.MeasureString(FormatValue(v0), labelFont).Width))
                v0 += stepY
            End While
            Dim yTitleWidth = If(axisY.Title <> "", CInt(g.MeasureString(axisY.Title, axisY.TitleFont).Height) + 4, 0)
            Dim xTitleHeight = If(axisX.Title <> "", CInt(g.MeasureString(axisX.Title, axisX.TitleFont).Height) + 4, 0)

            Dim xLabels(Math.Max(0, slots) - 1) As String
            Dim xLabelMax = 0
            For i = 0 To slots - 1
                xLabels(i) = ""
                For Each s In Series
                    If i < s.Points.Count Then
                        Dim p = s.Points(i)
                        xLabels(i) = If(p.AxisLabel <> "", p.AxisLabel, FormatValue(p.XValue))
                        Exit For
                    End If
                Next
                xLabelMax = Math.Max(xLabelMax, CInt(g.MeasureString(xLabels(i), labelFont).Width))
            Next
            Dim lineHeight = CInt(g.MeasureString("0", labelFont).Height)
            Dim plotWidthGuess = Math.Max(1, area.Width - yLabelWidth - yTitleWidth - 8)
            Dim slotWidthGuess = If(slots > 0, plotWidthGuess / slots, plotWidthGuess)
            ' X labels turn upright when they do not fit side by side.
            Dim verticalX = slots > 0 AndAlso xLabelMax + 4 > slotWidthGuess
            Dim xLabelHeight = If(axisX.LabelStyle.Enabled, If(verticalX, xLabelMax, lineHeight) + 4, 0)

            Dim plot = New Rectangle(area.Left + yTitleWidth + yLabelWidth + 6, area.Top + lineHeight \ 2,
                                     Math.Max(1, area.Width - yTitleWidth - yLabelWidth - 12),
                                     Math.Max(1, area.Height - lineHeight \ 2 - xLabelHeight - xTitleHeight))
            Dim yToPixel = Function(v As Double) CSng(plot.Bottom - (v - yMin) / (yMax - yMin) * plot.Height)

            ' Y axis: labels, optional grid lines.
            Using right As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
                Dim v = yMin
                While v <= yMax + stepY / 2
                    Dim y = yToPixel(v)
                    g.DrawString(FormatValue(v), labelFont, Brushes.Black, New RectangleF(plot.Left - yLabelWidth - 6, y - lineHeight / 2.0F, yLabelWidth + 2, lineHeight), right)
                    If axisY.MajorGrid.Enabled Then g.DrawLine(Pens.LightGray, plot.Left, y, plot.Right, y)
                    If axisY.MajorTickMark.LineWidth > 0 Then g.DrawLine(Pens.Black, plot.Left - 3, y, plot.Left, y)
                    v += stepY
                End While
            End Using

            ' Bars.
            If slots > 0 AndAlso groups.Count > 0 Then
                Dim slotWidth = plot.Width / CDbl(slots)
                For i = 0 To slots - 1
                    Dim slotLeft = plot.Left + i * slotWidth
                    For gi = 0 To groups.Count - 1
                        Dim grp = groups(gi)
                        Dim pointWidth = 0.8
                        Dim pw As Double
                        If Double.TryParse(grp(0)("PointWidth"), NumberStyles.Float, CultureInfo.InvariantCulture, pw) AndAlso pw > 0 AndAlso pw <= 2 Then pointWidth = pw
                        Dim used = slotWidth * pointWidth
                        Dim barWidth = used / groups.Count
                        Dim barLeft = slotLeft + (slotWidth - used) / 2 + gi * barWidth
                        Dim up = 0.0, down = 0.0
                        For Each s In grp
                            If i >= s.Points.Count Then Continue For
                            Dim p = s.Points(i)
                            Dim v = p.YValues(0)
                            Dim from = If(v >= 0, up, down)
                            Dim [to] = from + v
                            If v >= 0 Then up = [to] Else down = [to]
                            Dim yTop = yToPixel(Math.Max(from, [to])), yBottom = yToPixel(Math.Min(from, [to]))
                            Dim rect = New RectangleF(CSng(barLeft), yTop, CSng(Math.Max(1, barWidth)), Math.Max(0, yBottom - yTop))
                            Using b As New SolidBrush(SeriesColor(s))
                                g.FillRectangle(b, rect)
                            End Using
                            Dim text = If(p.Label <> "", p.Label, If(s.IsValueShownAsLabel, FormatValue(v), ""))
                            If text <> "" Then DrawPointLabel(g, text, s.Font, rect, s.LabelAngle)
                        Next
                    Next
                Next
            End If

            ' Axis lines, X labels, axis titles.
            g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
            ' The X axis's MajorGrid setting is never read, so no vertical grid lines are drawn at
            ' all. The real chart draws them for the X axis as well when its grid is enabled.
            g.DrawLine(Pens.Black, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
            If axisX.LabelStyle.Enabled AndAlso slots > 0 Then
                Dim slotWidth = plot.Width / CDbl(slots)
                Dim every = Math.Max(1, CInt(If(axisX.LabelStyle.Interval > 0, axisX.LabelStyle.Interval, 1)))
                For i = 0 To slots - 1 Step every
                    Dim cx = CSng(plot.Left + (i + 0.5) * slotWidth)
                    If verticalX Then
                        Dim state = g.Save()
                        g.TranslateTransform(cx, plot.Bottom + 2)
                        g.RotateTransform(-90)
                        Using sf As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
                            g.DrawString(xLabels(i), labelFont, Brushes.Black, New RectangleF(-xLabelMax - 2, -lineHeight / 2.0F, xLabelMax + 2, lineHeight), sf)
                        End Using
                        g.Restore(state)
                    Else
                        Using sf As New StringFormat With {.Alignment = StringAlignment.Center}
                            g.DrawString(xLabels(i), labelFont, Brushes.Black, New RectangleF(cx - CSng(slotWidth) / 2, plot.Bottom + 2, CSng(slotWidth), lineHeight), sf)
                        End Using
                    End If
                Next
            End If
            Using sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                If axisX.Title <> "" Then
                    g.DrawString(axisX.Title, axisX.TitleFont, Brushes.Black, New RectangleF(plot.Left, plot.Bottom + xLabelHeight, plot.Width, xTitleHeight), sf)
                End If
                If axisY.Title <> "" Then
                    Dim state = g.Save()
                    g.TranslateTransform(area.Left + yTitleWidth / 2.0F, plot.Top + plot.Height / 2.0F)
                    g.RotateTransform(-90)
                    g.DrawString(axisY.Title, axisY.TitleFont, Brushes.Black, New RectangleF(-plot.Height / 2.0F, -yTitleWidth / 2.0F, plot.Height, yTitleWidth), sf)
                    g.Restore(state)
                End If
            End Using
            labelFont.Dispose()
        End Sub

        Private Function DrawLegend(g As Graphics, area As Rectangle) As Rectangle
            If Legends.Count = 0 Then Return area
            Dim lg = Legends(0)
            Dim items = Series.Where(Function(s) s.IsVisibleInLegend).ToList()
            If lg.LegendItemOrder = LegendItemOrder.ReversedSeriesOrder Then items.Reverse()
            If items.Count = 0 Then Return area
            Using f As New Font("Microsoft Sans Serif", 8.0!)
                Dim lineHeight = CInt(g.MeasureString("0", f).Height)
                Dim widths = items.Select(Function(s) CInt(g.MeasureString(s.Name, f).Width) + lineHeight + 10).ToList()
                Dim horizontal = lg.Docking = Docking.Top OrElse lg.Docking = Docking.Bottom
                If horizontal Then
                    ' Rows of items, centred, wrapped to the width.
                    Dim rows As New List(Of List(Of Integer)) From {New List(Of Integer)}
                    Dim rowWidth = 0
                    For i = 0 To items.Count - 1
                        If rowWidth + widths(i) > area.Width AndAlso rows.Last().Count > 0 Then
                            rows.Add(New List(Of Integer))
                            rowWidth = 0
                        End If
                        rows.Last().Add(i)
                        rowWidth += widths(i)
                    Next
                    Dim height = rows.Count * (lineHeight + 2) + 4
                    Dim top = If(lg.Docking = Docking.Top, area.Top, area.Bottom - height)
                    For r = 0 To rows.Count - 1
                        Dim total = rows(r).Sum(Function(i) widths(i))
                        Dim x = area.Left + (area.Width - total) \ 2
                        For Each i In rows(r)
                            DrawLegendItem(g, items(i), f, x, top + 2 + r * (lineHeight + 2), lineHeight)
                            x += widths(i)
                        Next
                    Next
                    If lg.Docking = Docking.Top Then Return New Rectangle(area.Left, area.Top + height, area.Width, Math.Max(0, area.Height - height))
                    Return New Rectangle(area.Left, area.Top, area.Width, Math.Max(0, area.Height - height))
                Else
                    Dim width = widths.Max() + 4
                    Dim left = If(lg.Docking = Docking.Left, area.Left, area.Right - width)
                    For i = 0 To items.Count - 1
                        DrawLegendItem(g, items(i), f, left + 2, area.Top + 2 + i * (lineHeight + 2), lineHeight)
                    Next
                    If lg.Docking = Docking.Left Then Return New Rectangle(area.Left + width, area.Top, Math.Max(0, area.Width - width), area.Height)
                    Return New Rectangle(area.Left, area.Top, Math.Max(0, area.Width - width), area.Height)
                End If
            End Using
        End Function

        Private Sub DrawLegendItem(g As Graphics, s As Series, f As Font, x As Integer, y As Integer, size As Integer)
            Using b As New SolidBrush(SeriesColor(s))
                g.FillRectangle(b, x, y + 2, size - 4, size - 4)
            End Using
            g.DrawRectangle(Pens.Gray, x, y + 2, size - 4, size - 4)
            g.DrawString(s.Name, f, Brushes.Black, x + size, y)
        End Sub

        Private Shared Sub DrawPointLabel(g As Graphics, text As String, f As Font, rect As RectangleF, angle As Integer)
            Dim size = g.MeasureString(text, f)
            Dim state = g.Save()
            g.TranslateTransform(rect.Left + rect.Width / 2, rect.Top + rect.Height / 2)
            g.RotateTransform(angle)
            g.DrawString(text, f, Brushes.Black, -size.Width / 2, -size.Height / 2)
            g.Restore(state)
        End Sub

        Private Shared Function FormatValue(v As Double) As String
            Return v.ToString("0.##", CultureInfo.CurrentCulture)
        End Function

        Private Shared Function NiceStep(raw As Double) As Double
            If raw <= 0 Then Return 1
            Dim p = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            Dim m = raw / p
            Return If(m <= 1, 1, If(m <= 2, 2, If(m <= 5, 5, 10))) * p
        End Function
    End Class
End Namespace
