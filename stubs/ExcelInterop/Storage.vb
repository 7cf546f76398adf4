' Stand-in for the host program Microsoft Excel (Microsoft.Office.Interop.Excel): reading and
' writing the workbook files that Excel would. A workbook kept in memory is written with NPOI as
' .xls (HSSF) or .xlsx (XSSF): values, formulas (with their results worked out), fonts, fills,
' alignment, borders, number formats, merged cells, column widths and row heights; an existing
' file is read back into memory the same way.
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.XSSF.UserModel

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' Reads and writes workbook files for the in-memory workbook through NPOI, using HSSF for .xls
    ''' and XSSF for .xlsx on save. Load turns each sheet's rows and cells into one-based Worksheet
    ''' cells and reads each NPOI style index into an XStyle only once, giving every cell its own
    ''' clone. It then adds merges, and any row heights and column widths that differ from the sheet
    ''' default. Save works the other way: each distinct XStyle key becomes one NPOI cell style, and
    ''' cells, merges and sizes beyond the format's row and column limits are dropped. NPOI then
    ''' works out formula results before the file is written.
    ''' </summary>
    Friend Module Storage

        ''' <summary>Excel takes "\" as well as "/" between folders; here the system's separator is used.</summary>
        Public Function LocalPath(file As String) As String
            If Path.DirectorySeparatorChar <> "\"c Then file = file.Replace("\"c, Path.DirectorySeparatorChar)
            Return file
        End Function

        ' ---- reading ----

        Public Sub Load(wb As Workbook, file As String)
            Dim book As IWorkbook
            Using fs As New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                book = WorkbookFactory.Create(fs)
            End Using
            Dim styles As New Dictionary(Of Short, XStyle)
            For i As Integer = 0 To book.NumberOfSheets - 1
                Dim sh As ISheet = book.GetSheetAt(i)
                Dim ws As New Worksheet(wb, sh.SheetName)
                wb.SheetList.Add(ws)
                Dim lastColumn As Integer = 0
                For r As Integer = sh.FirstRowNum To sh.LastRowNum
                    Dim row As IRow = sh.GetRow(r)
                    If row Is Nothing Then Continue For
                    If row.Height <> sh.DefaultRowHeight Then ws.RowHeights(r + 1) = row.Height
                    For Each cell As ICell In row.Cells
                        Dim xc As XCell = ws.GetCell(r + 1, cell.ColumnIndex + 1, True)
                        lastColumn = Math.Max(lastColumn, cell.ColumnIndex)
                        Dim st As XStyle = Nothing
                        If Not styles.TryGetValue(cell.CellStyle.Index, st) Then
                            st = ReadStyle(book, cell.CellStyle)
                            styles(cell.CellStyle.Index) = st
                        End If
                        xc.Style = st.Clone()
                        Dim type As CellType = cell.CellType
                        If type = CellType.Formula Then
                            xc.Formula = "=" & cell.CellFormula
                            type = cell.CachedFormulaResultType
                        End If
                        Select Case type
                            Case CellType.Numeric
                                If DateUtil.IsCellDateFormatted(cell) Then xc.Value = cell.DateCellValue.GetValueOrDefault() Else xc.Value = cell.NumericCellValue
                            Case CellType.String : xc.Value = cell.StringCellValue
                            Case CellType.Boolean : xc.Value = cell.BooleanCellValue
                            ' Error cells are read as their text, such as "#DIV/0!", whereas
                            ' Excel's Range.Value gives an Integer error code for such a cell.
                            Case CellType.Error : xc.Value = FormulaError.ForInt(cell.ErrorCellValue).String
                        End Select
                    Next
                Next
                For m As Integer = 0 To sh.NumMergedRegions - 1
                    Dim a As CellRangeAddress = sh.GetMergedRegion(m)
                    ws.Merges.Add(New Area(a.FirstRow + 1, a.FirstColumn + 1, a.LastRow + 1, a.LastColumn + 1))
                Next
                For c As Integer = 0 To lastColumn
                    Dim w As Integer = CInt(sh.GetColumnWidth(c))
                    If w <> sh.DefaultColumnWidth * 256 Then ws.ColumnWidths(c + 1) = w
                Next
            Next
            If wb.SheetList.Count = 0 Then wb.SheetList.Add(New Worksheet(wb, "Sheet1"))
            wb.SheetCounter = wb.SheetList.Count
            wb.ActiveWorksheet = wb.SheetList(Math.Min(Math.Max(book.ActiveSheetIndex, 0), wb.SheetList.Count - 1))
        End Sub

        Private Function ReadStyle(book As IWorkbook, cs As ICellStyle) As XStyle
            Dim s As New XStyle
            Dim f As IFont = cs.GetFont(book)
            s.Bold = f.IsBold
            s.Italic = f.IsItalic
            s.FontSize = f.FontHeightInPoints
            s.FontName = f.FontName
            If TypeOf f Is XSSFFont Then
                s.FontColor = ToRgb(DirectCast(f, XSSFFont).GetXSSFColor())
            ElseIf TypeOf book Is HSSFWorkbook AndAlso f.Color <> IndexedColors.Automatic.Index AndAlso f.Color <> IndexedColors.Black.Index Then
                s.FontColor = ToRgb(DirectCast(book, HSSFWorkbook).GetCustomPalette().GetColor(f.Color))
            End If
            If cs.FillPattern = FillPattern.SolidForeground Then s.FillColor = ToRgb(cs.FillForegroundColorColor)
            s.HAlign = FromHAlign(cs.Alignment)
            s.VAlign = FromVAlign(cs.VerticalAlignment)
            s.Wrap = cs.WrapText
            Dim fmt As String = cs.GetDataFormatString()
            If fmt IsNot Nothing AndAlso fmt <> "General" Then s.NumberFormat = fmt
            Dim edges As BorderStyle() = {cs.BorderLeft, cs.BorderTop, cs.BorderRight, cs.BorderBottom}
            For e As Integer = 0 To 3
                FromBorder(edges(e), s.BorderStyle(e), s.BorderWeight(e))
            Next
            Return s
        End Function

        Private Function ToRgb(c As IColor) As Integer
            Dim rgb As Byte() = Nothing
            If TypeOf c Is ExtendedColor Then
                Dim x As ExtendedColor = DirectCast(c, ExtendedColor)
                If x.IsAuto Then Return -1
                rgb = x.RGBWithTint
            ElseIf TypeOf c Is NPOI.HSSF.Util.HSSFColor Then
                rgb = DirectCast(c, NPOI.HSSF.Util.HSSFColor).RGB
            End If
            If rgb Is Nothing OrElse rgb.Length < 3 Then Return -1
            Return (CInt(rgb(0)) << 16) Or (CInt(rgb(1)) << 8) Or rgb(2)
        End Function

        Private Function FromHAlign(a As HorizontalAlignment) As Integer
            Select Case a
                Case HorizontalAlignment.Left : Return Constants.xlLeft
                Case HorizontalAlignment.Center : Return Constants.xlCenter
                Case HorizontalAlignment.Right : Return Constants.xlRight
                Case HorizontalAlignment.Justify : Return Constants.xlJustify
                Case HorizontalAlignment.Fill : Return XlHAlign.xlHAlignFill
                Case HorizontalAlignment.CenterSelection : Return XlHAlign.xlHAlignCenterAcrossSelection
                Case HorizontalAlignment.Distributed : Return XlHAlign.xlHAlignDistributed
            End Select
            Return 0
        End Function

        Private Function FromVAlign(a As VerticalAlignment) As Integer
            Select Case a
                Case VerticalAlignment.Top : Return Constants.xlTop
                Case VerticalAlignment.Center : Return Constants.xlCenter
                Case VerticalAlignment.Justify : Return Constants.xlJustify
                Case VerticalAlignment.Distributed : Return XlHAlign.xlHAlignDistributed
            End Select
            Return 0   ' bottom, Excel's default
        End Function

        Private Sub FromBorder(b As BorderStyle, ByRef lineStyle As Integer, ByRef weight As Integer)
            weight = XlBorderWeight.xlThin
            Select Case b
                Case BorderStyle.None : lineStyle = 0 : weight = 0
                Case BorderStyle.Hair : lineStyle = XlLineStyle.xlContinuous : weight = XlBorderWeight.xlHairline
                Case BorderStyle.Thin : lineStyle = XlLineStyle.xlContinuous
                Case BorderStyle.Medium : lineStyle = XlLineStyle.xlContinuous : weight = XlBorderWeight.xlMedium
                Case BorderStyle.Thick : lineStyle = XlLineStyle.xlContinuous : weight = XlBorderWeight.xlThick
                Case BorderStyle.Dashed : lineStyle = XlLineStyle.xlDash
                Case BorderStyle.MediumDashed : lineStyle = XlLineStyle.xlDash : weight = XlBorderWeight.xlMedium
                Case BorderStyle.Dotted : lineStyle = XlLineStyle.xlDot
                Case BorderStyle.Double : lineStyle = XlLineStyle.xlDouble : weight = XlBorderWeight.xlThick
                Case BorderStyle.DashDot : lineStyle = XlLineStyle.xlDashDot
                Case BorderStyle.MediumDashDot : lineStyle = XlLineStyle.xlDashDot : weight = XlBorderWeight.xlMedium
                Case BorderStyle.DashDotDot : lineStyle = XlLineStyle.xlDashDotDot
                Case BorderStyle.MediumDashDotDot : lineStyle = XlLineStyle.xlDashDotDot : weight = XlBorderWeight.xlMedium
                Case BorderStyle.SlantedDashDot : lineStyle = XlLineStyle.xlSlantDashDot : weight = XlBorderWeight.xlMedium
                Case Else : lineStyle = XlLineStyle.xlContinuous
            End Select
        End Sub

        ' ---- writing ----

        Public Sub Save(wb As Workbook, file As String, xls As Boolean)
            Dim book As IWorkbook = If(xls, CType(New HSSFWorkbook(), IWorkbook), New XSSFWorkbook())
            Dim styles As New Dictionary(Of String, ICellStyle)
            Dim maxRows As Integer = If(xls, 65536, Worksheet.MaxRows), maxColumns As Integer = If(xls, 256, Worksheet.MaxColumns)
            Dim names As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each ws As Worksheet In wb.SheetList
                Dim name As String = WorkbookUtil.CreateSafeSheetName(ws.Name)
                Dim n As Integer = 1
                While names.Contains(name)
                    n += 1
                    name = WorkbookUtil.CreateSafeSheetName(ws.Name & " (" & n & ")")
                End While
                names.Add(name)
                Dim sh As ISheet = book.CreateSheet(name)
                For Each k As Long In ws.Data.Keys.OrderBy(Function(x) x)
                    Dim r As Integer = Worksheet.KeyRow(k), c As Integer = Worksheet.KeyColumn(k)
                    If r > maxRows OrElse c > maxColumns Then Continue For
                    Dim xc As XCell = ws.Data(k)
                    Dim row As IRow = If(sh.GetRow(r - 1), sh.CreateRow(r - 1))
                    Dim cell As ICell = row.CreateCell(c - 1)
                    WriteValue(cell, xc, xls)
                    Dim st As XStyle = xc.Style
                    If TypeOf xc.Value Is Date AndAlso st.NumberFormat Is Nothing Then
                        st = st.Clone()
                        st.NumberFormat = If(DirectCast(xc.Value, Date).TimeOfDay = TimeSpan.Zero, "yyyy-mm-dd", "yyyy-mm-dd hh:mm:ss")
                    End If
                    Dim key As String = st.Key()
                    Dim cs As ICellStyle = Nothing
                    If Not styles.TryGetValue(key, cs) Then
                        cs = MakeStyle(book, st)
                        styles(key) = cs
                    End If
                    cell.CellStyle = cs
                Next
                For Each m As Area In ws.Merges
                    If m.R2 > maxRows OrElse m.C2 > maxColumns OrElse (m.R1 = m.R2 AndAlso m.C1 = m.C2) Then Continue For
                    Try
                        sh.AddMergedRegion(New CellRangeAddress(m.R1 - 1, m.R2 - 1, m.C1 - 1, m.C2 - 1))
                    Catch ex As InvalidOperationException
                    End Try
                Next
                For Each kv As KeyValuePair(Of Integer, Integer) In ws.ColumnWidths
                    If kv.Key <= maxColumns Then sh.SetColumnWidth(kv.Key - 1, Math.Min(kv.Value, 255 * 256))
                Next
                For Each c As Integer In ws.AutoFitColumns
                    If c <= maxColumns Then
                        Dim w As Integer = FittedWidth(ws, c)
                        If w > 0 Then sh.SetColumnWidth(c - 1, w)
                    End If
                Next
                For Each kv As KeyValuePair(Of Integer, Short) In ws.RowHeights
                    If kv.Key <= maxRows Then
                        Dim row As IRow = If(sh.GetRow(kv.Key - 1), sh.CreateRow(kv.Key - 1))
                        row.Height = kv.Value
                    End If
                Next
            Next
            Dim active As Integer = Math.Max(0, wb.SheetList.IndexOf(wb.ActiveWorksheet))
            book.SetActiveSheet(active)
            book.SetSelectedTab(active)
            Try
                book.GetCreationHelper().CreateFormulaEvaluator().EvaluateAll()
            Catch ex As Exception
                ' A formula NPOI cannot work out keeps no cached result; Excel works it out on opening.
            End Try
            For i As Integer = 0 To book.NumberOfSheets - 1
                book.GetSheetAt(i).ForceFormulaRecalculation = True
            Next
            Dim dir As String = Path.GetDirectoryName(Path.GetFullPath(file))
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            Using fs As New FileStream(file, FileMode.Create, FileAccess.Write)
                book.Write(fs)
            End Using
            book.Close()
        End Sub

        Private Sub WriteValue(cell As ICell, xc As XCell, xls As Boolean)
            If xc.Formula IsNot Nothing Then
                Try
                    cell.SetCellFormula(xc.Formula.Substring(1))
                    Return
                Catch ex As Exception
                    ' Not a formula NPOI can read: kept as the text typed.
                    cell.SetCellValue(xc.Formula)
                    Return
                End Try
            End If
            Dim v As Object = xc.Value
            If v Is Nothing Then
                cell.SetBlank()
            ElseIf TypeOf v Is Double Then
                cell.SetCellValue(DirectCast(v, Double))
            ElseIf TypeOf v Is Boolean Then
                cell.SetCellValue(DirectCast(v, Boolean))
            ElseIf TypeOf v Is Date Then
                cell.SetCellValue(DirectCast(v, Date))
            Else
                Dim s As String = v.ToString()
                If s.Length > 32767 Then s = s.Substring(0, 32767)
                cell.SetCellValue(s)
            End If
        End Sub

        Private Function MakeStyle(book As IWorkbook, st As XStyle) As ICellStyle
            Dim cs As ICellStyle = book.CreateCellStyle()
            Dim f As IFont = book.CreateFont()
            f.IsBold = st.Bold
            f.IsItalic = st.Italic
            If st.FontSize > 0 Then f.FontHeightInPoints = st.FontSize
            If st.FontName IsNot Nothing Then f.FontName = st.FontName
            If st.FontColor >= 0 Then
                If TypeOf book Is XSSFWorkbook Then
                    DirectCast(f, XSSFFont).SetColor(New XSSFColor(RgbBytes(st.FontColor)))
                Else
                    f.Color = PaletteIndex(DirectCast(book, HSSFWorkbook), st.FontColor)
                End If
            End If
            cs.SetFont(f)
            If st.FillColor >= 0 Then
                cs.FillPattern = FillPattern.SolidForeground
                If TypeOf book Is XSSFWorkbook Then
                    DirectCast(cs, XSSFCellStyle).SetFillForegroundColor(New XSSFColor(RgbBytes(st.FillColor)))
                Else
                    cs.FillForegroundColor = PaletteIndex(DirectCast(book, HSSFWorkbook), st.FillColor)
                End If
            End If
            cs.Alignment = ToHAlign(st.HAlign)
            cs.VerticalAlignment = ToVAlign(st.VAlign)
            cs.WrapText = st.Wrap
            If st.NumberFormat IsNot Nothing Then cs.DataFormat = book.CreateDataFormat().GetFormat(st.NumberFormat)
            cs.BorderLeft = ToBorder(st.BorderStyle(0), st.BorderWeight(0))
            cs.BorderTop = ToBorder(st.BorderStyle(1), st.BorderWeight(1))
            cs.BorderRight = ToBorder(st.BorderStyle(2), st.BorderWeight(2))
            cs.BorderBottom = ToBorder(st.BorderStyle(3), st.BorderWeight(3))
            Return cs
        End Function

        Private Function RgbBytes(rgb As Integer) As Byte()
            Return New Byte() {CByte((rgb >> 16) And &HFF), CByte((rgb >> 8) And &HFF), CByte(rgb And &HFF)}
        End Function

        Private Function PaletteIndex(book As HSSFWorkbook, rgb As Integer) As Short
            Dim b As Byte() = RgbBytes(rgb)
            Dim c As NPOI.HSSF.Util.HSSFColor = book.GetCustomPalette().FindSimilarColor(b(0), b(1), b(2))
            Return If(c Is Nothing, IndexedColors.Automatic.Index, c.Indexed)
        End Function

        Private Function ToHAlign(a As Integer) As HorizontalAlignment
            Select Case a
                Case Constants.xlLeft : Return HorizontalAlignment.Left
                Case Constants.xlCenter : Return HorizontalAlignment.Center
                Case Constants.xlRight : Return HorizontalAlignment.Right
                Case Constants.xlJustify : Return HorizontalAlignment.Justify
                Case XlHAlign.xlHAlignFill : Return HorizontalAlignment.Fill
                Case XlHAlign.xlHAlignCenterAcrossSelection : Return HorizontalAlignment.CenterSelection
                Case XlHAlign.xlHAlignDistributed : Return HorizontalAlignment.Distributed
            End Select
            Return HorizontalAlignment.General
        End Function

        Private Function ToVAlign(a As Integer) As VerticalAlignment
            Select Case a
                Case Constants.xlTop : Return VerticalAlignment.Top
                Case Constants.xlCenter : Return VerticalAlignment.Center
                Case Constants.xlJustify : Return VerticalAlignment.Justify
                Case XlHAlign.xlHAlignDistributed : Return VerticalAlignment.Distributed
            End Select
            Return VerticalAlignment.Bottom
        End Function

        Private Function ToBorder(lineStyle As Integer, weight As Integer) As BorderStyle
            Dim medium As Boolean = (weight = XlBorderWeight.xlMedium OrElse weight = XlBorderWeight.xlThick)
            Select Case lineStyle
                Case 0, XlLineStyle.xlLineStyleNone : Return BorderStyle.None
                Case XlLineStyle.xlContinuous
                    Select Case weight
                        Case XlBorderWeight.xlHairline : Return BorderStyle.Hair
                        Case XlBorderWeight.xlMedium : Return BorderStyle.Medium
                        Case XlBorderWeight.xlThick : Return BorderStyle.Thick
                    End Select
                    Return BorderStyle.Thin
                Case XlLineStyle.xlDash : Return If(medium, BorderStyle.MediumDashed, BorderStyle.Dashed)
                Case XlLineStyle.xlDot : Return BorderStyle.Dotted
                Case XlLineStyle.xlDouble : Return BorderStyle.Double
                Case XlLineStyle.xlDashDot : Return If(medium, BorderStyle.MediumDashDot, BorderStyle.DashDot)
                Case XlLineStyle.xlDashDotDot : Return If(medium, BorderStyle.MediumDashDotDot, BorderStyle.DashDotDot)
                Case XlLineStyle.xlSlantDashDot : Return BorderStyle.SlantedDashDot
            End Select
            Return BorderStyle.Thin
        End Function

        ''' <summary>Width for the longest text of the column (cells merged across columns left out), in 1/256 of a character.</summary>
        Private Function FittedWidth(ws As Worksheet, column As Integer) As Integer
            Dim longest As Double = 0
            For Each kv As KeyValuePair(Of Long, XCell) In ws.Data
                If Worksheet.KeyColumn(kv.Key) <> column Then Continue For
                Dim r As Integer = Worksheet.KeyRow(kv.Key)
                If ws.Merges.Any(Function(m) m.C1 <> m.C2 AndAlso r >= m.R1 AndAlso r <= m.R2 AndAlso column >= m.C1 AndAlso column <= m.C2) Then Continue For
                Dim text As String = If(kv.Value.Formula IsNot Nothing AndAlso kv.Value.Value Is Nothing, "00000000", kv.Value.DisplayText())
                Dim lineLength As Integer = text.Split(ControlChars.Lf).Max(Function(l) l.Length)
                ' The width is estimated from the character count, not measured from the rendered
                ' font as Excel's AutoFit does, and it is only applied when the file is saved. For
                ' example, a 10-character line in bold at 11 points gives 10 × 1.15 × 1 = 11.5,
                ' plus 2, times 256 = 3456. A formula with no value counts as 8 characters.
                Dim w As Double = lineLength * If(kv.Value.Style.Bold, 1.15, 1.0) * If(kv.Value.Style.FontSize > 0, kv.Value.Style.FontSize / 11.0, 1.0)
                longest = Math.Max(longest, w)
            Next
            If longest = 0 Then Return 0
            Return CInt(Math.Min(255, longest + 2) * 256)
        End Function

    End Module

End Namespace
