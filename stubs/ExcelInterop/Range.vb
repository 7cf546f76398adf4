' Stand-in for the host program Microsoft Excel (Microsoft.Office.Interop.Excel): Range and its
' Font, Interior and Borders, with only the members the project calls, over a sheet kept in
' memory. Values are taken as Excel takes them: numbers, dates and booleans as such, a text that
' reads as a number (in the current culture) or a short date as that number or date, a text
' starting with "=" as a formula, "" as an empty cell.
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Excel

    Friend Enum RangeKind
        Cells
        Columns
        Rows
    End Enum

    Public Class Range
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly R1, C1, R2, C2 As Integer
        Friend ReadOnly Kind As RangeKind

        Friend Sub New(sheet As Worksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer, Optional kind As RangeKind = RangeKind.Cells)
            If r1 < 1 OrElse c1 < 1 OrElse r2 > Worksheet.MaxRows OrElse c2 > Worksheet.MaxColumns Then Throw New System.Runtime.InteropServices.COMException("Exception from HRESULT: 0x800A03EC")
            Me.Sheet = sheet
            Me.R1 = Math.Min(r1, r2) : Me.R2 = Math.Max(r1, r2)
            Me.C1 = Math.Min(c1, c2) : Me.C2 = Math.Max(c1, c2)
            Me.Kind = kind
        End Sub

        Friend ReadOnly Property Area As Area
            Get
                Return New Area(R1, C1, R2, C2)
            End Get
        End Property

        ''' <summary>Cells(row, column) counted from the range's top left corner; a single index counts cells row by row
        ''' (or columns / rows for Columns and Rows). Setting it sets that cell's value.</summary>
        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                Return Cell(RowIndex, ColumnIndex)
            End Get
            Set(value As Object)
                Cell(RowIndex, ColumnIndex).Value = value
            End Set
        End Property

        Private Function Cell(rowIndex As Object, columnIndex As Object) As Range
            If columnIndex Is Nothing OrElse TypeOf columnIndex Is System.Reflection.Missing Then
                Dim i As Integer = CInt(rowIndex)
                Select Case Kind
                    Case RangeKind.Columns
                        Return New Range(Sheet, 1, C1 + i - 1, Worksheet.MaxRows, C1 + i - 1, RangeKind.Columns)
                    Case RangeKind.Rows
                        Return New Range(Sheet, R1 + i - 1, 1, R1 + i - 1, Worksheet.MaxColumns, RangeKind.Rows)
                End Select
                Dim w As Integer = C2 - C1 + 1
                Return New Range(Sheet, R1 + (i - 1) \ w, C1 + (i - 1) Mod w, R1 + (i - 1) \ w, C1 + (i - 1) Mod w)
            End If
            Dim r As Integer = R1 + CInt(rowIndex) - 1, c As Integer = C1 + ColumnNumber(columnIndex) - 1
            Return New Range(Sheet, r, c, r, c)
        End Function

        Private Shared Function ColumnNumber(c As Object) As Integer
            If TypeOf c Is String AndAlso Not IsNumeric(c) Then Return Area.Parse(CStr(c) & "1").C1
            Return CInt(c)
        End Function

        Public ReadOnly Property Cells As Range
            Get
                Return Me
            End Get
        End Property

        ' ---- values ----

        ''' <summary>One cell: its value (a Date for dates). More cells: a 1-based Object(,) array. Setting takes a
        ''' single value for every cell or an array laid from the top left corner (cells beyond it get #N/A).</summary>
        Public Property Value As Object
            Get
                Return GetValues(False)
            End Get
            Set(value As Object)
                SetValues(value)
            End Set
        End Property

        ''' <summary>As Value, but dates as numbers (Excel's serial dates).</summary>
        Public Property Value2 As Object
            Get
                Return GetValues(True)
            End Get
            Set(value As Object)
                SetValues(value)
            End Set
        End Property

        ' A cell's formula, or its value as invariant text; a range of several cells gives an array of them, as Excel's does.
        Public Property Formula As Object
            Get
                Return GetValues(True, True)
            End Get
            Set(value As Object)
                SetValues(value, CultureInfo.InvariantCulture)
            End Set
        End Property

        Private Function CellFormula(r As Integer, c As Integer) As String
            Dim cell As XCell = Sheet.GetCell(r, c, False)
            If cell Is Nothing Then Return ""
            If cell.Formula IsNot Nothing Then Return cell.Formula
            Return If(cell.Value Is Nothing, "", Convert.ToString(cell.Value, CultureInfo.InvariantCulture))
        End Function

        Private Function GetValues(serialDates As Boolean, Optional formulas As Boolean = False) As Object
            ' A range over whole columns or rows is cut here to the sheet's last used row and
            ' column, so Columns(1).Value gives an array only as tall as the data. Excel gives all
            ' 1048576 rows.
            Dim last As Area = Clamp()
            If R1 = R2 AndAlso C1 = C2 Then Return If(formulas, CellFormula(R1, C1), CellValue(R1, C1, serialDates))
            Dim a As Array = Array.CreateInstance(GetType(Object), New Integer() {last.R2 - R1 + 1, last.C2 - C1 + 1}, New Integer() {1, 1})
            For r As Integer = R1 To last.R2
                For c As Integer = C1 To last.C2
                    a.SetValue(If(formulas, CellFormula(r, c), CellValue(r, c, serialDates)), r - R1 + 1, c - C1 + 1)
                Next
            Next
            Return a
        End Function

        Private Function CellValue(r As Integer, c As Integer, serialDates As Boolean) As Object
            Dim cell As XCell = Sheet.GetCell(r, c, False)
            If cell Is Nothing Then Return Nothing
            If serialDates AndAlso TypeOf cell.Value Is Date Then Return DirectCast(cell.Value, Date).ToOADate()
            ' Only values stored as Date come back as Date here, and NumberFormat plays no part.
            ' Excel's Value also gives a Date for a number shown in a date format.
            Return cell.Value
        End Function

        Private Sub SetValues(value As Object, Optional culture As CultureInfo = Nothing)
            Dim last As Area = Clamp()
            Dim arr As Array = TryCast(value, Array)
            For r As Integer = R1 To last.R2
                For c As Integer = C1 To last.C2
                    Dim v As Object = value
                    ' Cells beyond the array get the text "#N/A", which SetCell keeps as a plain
                    ' string. Excel puts the #N/A error value there instead.
                    If arr IsNot Nothing Then
                        If arr.Rank = 1 Then
                            Dim j As Integer = c - C1
                            v = If(j < arr.Length, arr.GetValue(arr.GetLowerBound(0) + j), "#N/A")
                        Else
                            Dim i As Integer = r - R1, j As Integer = c - C1
                            v = If(i < arr.GetLength(0) AndAlso j < arr.GetLength(1), arr.GetValue(arr.GetLowerBound(0) + i, arr.GetLowerBound(1) + j), "#N/A")
                        End If
                    End If
                    SetCell(r, c, v, If(culture, CultureInfo.CurrentCulture))
                Next
            Next
            Sheet.Book.Saved = False
        End Sub

        Private Sub SetCell(r As Integer, c As Integer, v As Object, culture As CultureInfo)
            Dim cell As XCell = Sheet.GetCell(r, c, True)
            cell.Formula = Nothing
            If v Is Nothing OrElse TypeOf v Is DBNull OrElse TypeOf v Is System.Reflection.Missing Then
                cell.Value = Nothing
            ElseIf TypeOf v Is String Then
                Dim s As String = DirectCast(v, String)
                Dim d As Double, t As Date
                If s = "" Then
                    cell.Value = Nothing
                ElseIf s.StartsWith("=") AndAlso s.Length > 1 Then
                    cell.Formula = s
                    ' No formula is calculated in this class: the cell keeps Nothing as its value,
                    ' so Value and Value2 read Nothing for it. Excel gives the formula's result.
                    cell.Value = Nothing
                ElseIf Double.TryParse(s, NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint Or NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite, culture, d) Then
                    cell.Value = d
                ElseIf Date.TryParseExact(s.Trim(), DateFormats(), CultureInfo.CurrentCulture, DateTimeStyles.None, t) Then
                    cell.Value = t
                Else
                    cell.Value = s
                End If
            ElseIf TypeOf v Is Boolean OrElse TypeOf v Is Date Then
                cell.Value = v
            ElseIf TypeOf v Is Byte OrElse TypeOf v Is SByte OrElse TypeOf v Is Short OrElse TypeOf v Is UShort OrElse TypeOf v Is Integer OrElse
                   TypeOf v Is UInteger OrElse TypeOf v Is Long OrElse TypeOf v Is ULong OrElse TypeOf v Is Single OrElse TypeOf v Is Double OrElse TypeOf v Is Decimal Then
                cell.Value = Convert.ToDouble(v)
            Else
                cell.Value = v.ToString()
            End If
        End Sub

        Private Shared Function DateFormats() As String()
            Dim f As DateTimeFormatInfo = CultureInfo.CurrentCulture.DateTimeFormat
            Return {f.ShortDatePattern, f.ShortDatePattern & " " & f.ShortTimePattern, f.ShortDatePattern & " " & f.LongTimePattern,
                    "yyyy-MM-dd", "yyyy-MM-dd HH:mm", "yyyy-MM-dd HH:mm:ss"}
        End Function

        ''' <summary>The range cut down to the cells in use where it spans whole columns or rows.</summary>
        Friend Function Clamp() As Area
            Dim lastRow As Integer = R2, lastColumn As Integer = C2
            If lastRow = Worksheet.MaxRows Then lastRow = Math.Max(R1, Sheet.LastRow())
            If lastColumn = Worksheet.MaxColumns Then lastColumn = Math.Max(C1, Sheet.LastColumn())
            Return New Area(R1, C1, lastRow, lastColumn)
        End Function

        ' ---- formats ----

        Friend Sub ForEachStyle(change As Action(Of XStyle))
            ' Over whole columns or rows, formats reach only the last used row and column, so
            ' cells filled in later have no format. Excel formats the whole column or row.
            Dim last As Area = Clamp()
            For r As Integer = R1 To last.R2
                For c As Integer = C1 To last.C2
                    change(Sheet.GetCell(r, c, True).Style)
                Next
            Next
            Sheet.Book.Saved = False
        End Sub

        Friend Function FirstStyle() As XStyle
            Dim c As XCell = Sheet.GetCell(R1, C1, False)
            Return If(c Is Nothing, New XStyle, c.Style)
        End Function

        Public Property NumberFormat As Object
            Get
                ' The first cell's format stands for the whole range here. Excel gives Null when
                ' the cells' formats differ.
                Return If(FirstStyle().NumberFormat, "General")
            End Get
            Set(value As Object)
                Dim f As String = CStr(value)
                ForEachStyle(Sub(s) s.NumberFormat = If(f = "General", Nothing, f))
            End Set
        End Property

        Public Property HorizontalAlignment As Object
            Get
                ' An unformatted cell reads 0 here, where Excel reads xlGeneral (1). The first
                ' cell also stands for the whole range, where Excel gives Null for cells that
                ' differ.
                Return FirstStyle().HAlign
            End Get
            Set(value As Object)
                Dim v As Integer = CInt(value)
                ForEachStyle(Sub(s) s.HAlign = v)
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Me)
            End Get
        End Property

        ' ---- layout ----

        ''' <summary>Merges the range into one cell (any merge it overlaps is undone first).</summary>
        Public Sub Merge(Optional Across As Object = Nothing)
            ' Across is ignored: the whole range always becomes one merge. Excel, with Across
            ' True, merges each row of the range on its own.
            Dim a As Area = Area
            Sheet.Merges.RemoveAll(Function(m) m.Overlaps(a))
            If R1 <> R2 OrElse C1 <> C2 Then Sheet.Merges.Add(a)
            Sheet.Book.Saved = False
        End Sub

        ''' <summary>Columns: their width is fitted to the text when the file is written. Rows fit by themselves.</summary>
        Public Function AutoFit() As Object
            ' Here any range not made of rows marks its columns, up to the last used one, to be
            ' fitted when the file is written, and row ranges do nothing. Excel fails unless the
            ' range is whole rows or columns, and it fits rows and columns at once.
            If Kind <> RangeKind.Rows Then
                Dim last As Area = Clamp()
                For c As Integer = C1 To last.C2
                    Sheet.AutoFitColumns.Add(c)
                Next
            End If
            Return True
        End Function

        ''' <summary>Copies the cells to Destination, or keeps them for a following Insert.</summary>
        Public Function Copy(Optional Destination As Object = Nothing) As Object
            Dim block As New CellBlock(Sheet, Area)
            If TypeOf Destination Is Range Then
                Dim d As Range = DirectCast(Destination, Range)
                block.PasteTo(d.Sheet, d.R1, d.C1)
            Else
                ' Nothing goes to the Windows clipboard, unlike Excel; the copied cells are kept
                ' only on the Application, for a following Insert.
                Sheet.Book.App.CopiedCells = block
            End If
            Return True
        End Function

        ''' <summary>Inserts cells the size of the range, moving the cells below down (xlShiftDown, the only shift done
        ''' here); cells kept by Copy are put into the new place, as Excel's "insert copied cells".</summary>
        Public Function Insert(Optional Shift As Object = Nothing, Optional CopyOrigin As Object = Nothing) As Object
            Dim app As Application = Sheet.Book.App
            If Shift IsNot Nothing AndAlso Not TypeOf Shift Is System.Reflection.Missing AndAlso CInt(Shift) = XlInsertShiftDirection.xlShiftToRight Then
                Throw New System.Runtime.InteropServices.COMException("Insert with xlShiftToRight is not done by this stand-in.")
            End If
            Dim block As CellBlock = app.CopiedCells
            ' With no Shift, Excel picks the direction from the range's shape; here the cells
            ' always move down.
            Dim h As Integer = R2 - R1 + 1, w As Integer = C2 - C1 + 1
            If block IsNot Nothing Then h = block.Height : w = block.Width
            CellBlock.ShiftDown(Sheet, R1, C1, C1 + w - 1, h)
            If block IsNot Nothing Then block.PasteTo(Sheet, R1, C1)
            Sheet.Book.Saved = False
            Return True
        End Function

    End Class

    Public Class Font
        Private ReadOnly rng As Range

        Friend Sub New(rng As Range)
            Me.rng = rng
        End Sub

        Public Property Bold As Object
            Get
                Return rng.FirstStyle().Bold
            End Get
            Set(value As Object)
                Dim v As Boolean = CBool(value)
                rng.ForEachStyle(Sub(s) s.Bold = v)
            End Set
        End Property

        Public Property Size As Object
            Get
                Dim s As Double = rng.FirstStyle().FontSize
                Return If(s = 0, 11.0, s)
            End Get
            Set(value As Object)
                Dim v As Double = CDbl(value)
                rng.ForEachStyle(Sub(s) s.FontSize = v)
            End Set
        End Property

        ''' <summary>Excel's colour number (BGR); a System.Drawing.Color is taken too.</summary>
        Public Property Color As Object
            Get
                Return XStyle.ToOle(rng.FirstStyle().FontColor)
            End Get
            Set(value As Object)
                Dim v As Integer = XStyle.ToRgb(value)
                rng.ForEachStyle(Sub(s) s.FontColor = v)
            End Set
        End Property
    End Class

    Public Class Interior
        Private ReadOnly rng As Range

        Friend Sub New(rng As Range)
            Me.rng = rng
        End Sub

        ''' <summary>Excel's colour number (BGR); a System.Drawing.Color is taken too.</summary>
        Public Property Color As Object
            Get
                ' A cell with no fill reads 0 (black) here, where Excel's Interior.Color gives
                ' 16777215 (white).
                Return XStyle.ToOle(rng.FirstStyle().FillColor)
            End Get
            Set(value As Object)
                Dim v As Integer = XStyle.ToRgb(value)
                rng.ForEachStyle(Sub(s) s.FillColor = v)
            End Set
        End Property
    End Class

    ''' <summary>All borders of a range (every edge of every cell), or one of them by index.</summary>
    Public Class Borders
        Private ReadOnly rng As Range

        Friend Sub New(rng As Range)
            Me.rng = rng
        End Sub

        Default Public ReadOnly Property Item(Index As XlBordersIndex) As Border
            Get
                Return New Border(rng, Index)
            End Get
        End Property

        Public Property LineStyle As Object
            Get
                Return Item(XlBordersIndex.xlEdgeTop).LineStyle
            End Get
            Set(value As Object)
                For Each i As XlBordersIndex In AllEdges
                    Item(i).LineStyle = value
                Next
            End Set
        End Property

        Public Property Weight As Object
            Get
                Return Item(XlBordersIndex.xlEdgeTop).Weight
            End Get
            Set(value As Object)
                For Each i As XlBordersIndex In AllEdges
                    Item(i).Weight = value
                Next
            End Set
        End Property

        Private Shared ReadOnly AllEdges As XlBordersIndex() = {XlBordersIndex.xlEdgeLeft, XlBordersIndex.xlEdgeTop, XlBordersIndex.xlEdgeRight,
            XlBordersIndex.xlEdgeBottom, XlBordersIndex.xlInsideVertical, XlBordersIndex.xlInsideHorizontal}
    End Class

    Public Class Border
        Private ReadOnly rng As Range
        Private ReadOnly index As XlBordersIndex

        Friend Sub New(rng As Range, index As XlBordersIndex)
            Me.rng = rng
            Me.index = index
        End Sub

        Public Property LineStyle As Object
            Get
                ' A cell with no border reads 0 here, where Excel reads xlLineStyleNone (-4142).
                Return rng.FirstStyle().BorderStyle(EdgeOf(index))
            End Get
            Set(value As Object)
                Dim v As Integer = CInt(value)
                Apply(Sub(s, e)
                          s.BorderStyle(e) = v
                          If v <> XlLineStyle.xlLineStyleNone AndAlso s.BorderWeight(e) = 0 Then s.BorderWeight(e) = XlBorderWeight.xlThin
                      End Sub)
            End Set
        End Property

        Public Property Weight As Object
            Get
                Return rng.FirstStyle().BorderWeight(EdgeOf(index))
            End Get
            Set(value As Object)
                Dim v As Integer = CInt(value)
                Apply(Sub(s, e)
                          s.BorderWeight(e) = v
                          If s.BorderStyle(e) = 0 OrElse s.BorderStyle(e) = XlLineStyle.xlLineStyleNone Then s.BorderStyle(e) = XlLineStyle.xlContinuous
                      End Sub)
            End Set
        End Property

        ' Edges in XStyle: 0 left, 1 top, 2 right, 3 bottom.
        Private Shared Function EdgeOf(i As XlBordersIndex) As Integer
            Select Case i
                Case XlBordersIndex.xlEdgeLeft, XlBordersIndex.xlInsideVertical : Return 0
                Case XlBordersIndex.xlEdgeRight : Return 2
                Case XlBordersIndex.xlEdgeBottom : Return 3
                ' The diagonal indexes land here, so their LineStyle and Weight read the top edge,
                ' while Apply sets nothing for them. Excel draws diagonal lines across each cell.
                Case Else : Return 1
            End Select
        End Function

        ''' <summary>Sets the edge on the cells that have it: the outer edges on the range's first/last row or column,
        ''' the inside ones on both cells that share them.</summary>
        Private Sub Apply(change As Action(Of XStyle, Integer))
            Dim s As Worksheet = rng.Sheet
            Dim last As Area = rng.Clamp()
            For r As Integer = rng.R1 To last.R2
                For c As Integer = rng.C1 To last.C2
                    Select Case index
                        Case XlBordersIndex.xlEdgeLeft : If c = rng.C1 Then change(s.GetCell(r, c, True).Style, 0)
                        Case XlBordersIndex.xlEdgeTop : If r = rng.R1 Then change(s.GetCell(r, c, True).Style, 1)
                        Case XlBordersIndex.xlEdgeRight : If c = last.C2 Then change(s.GetCell(r, c, True).Style, 2)
                        Case XlBordersIndex.xlEdgeBottom : If r = last.R2 Then change(s.GetCell(r, c, True).Style, 3)
                        Case XlBordersIndex.xlInsideVertical
                            If c > rng.C1 Then change(s.GetCell(r, c, True).Style, 0)
                            If c < last.C2 Then change(s.GetCell(r, c, True).Style, 2)
                        Case XlBordersIndex.xlInsideHorizontal
                            If r > rng.R1 Then change(s.GetCell(r, c, True).Style, 1)
                            If r < last.R2 Then change(s.GetCell(r, c, True).Style, 3)
                    End Select
                Next
            Next
            s.Book.Saved = False
        End Sub
    End Class

    ' ---- the sheet model ----

    Friend Class XCell
        Public Value As Object        ' Nothing, Double, String, Boolean or Date
        Public Formula As String      ' "=..." or Nothing
        Public Style As New XStyle

        Public Function Clone() As XCell
            Return New XCell With {.Value = Value, .Formula = Formula, .Style = Style.Clone()}
        End Function

        Public Function DisplayText() As String
            If Value Is Nothing Then Return ""
            If TypeOf Value Is Date Then Return DirectCast(Value, Date).ToString("yyyy-MM-dd")
            If TypeOf Value Is Double AndAlso Style.NumberFormat IsNot Nothing AndAlso Style.NumberFormat.Contains("0") Then
                Try
                    Return DirectCast(Value, Double).ToString(Style.NumberFormat.Replace("""", ""))
                Catch ex As FormatException
                End Try
            End If
            Return Convert.ToString(Value)
        End Function
    End Class

    Friend Class XStyle
        Public Bold, Italic, Wrap As Boolean
        Public FontSize As Double              ' 0 = default
        Public FontName As String
        Public FontColor As Integer = -1       ' RGB, -1 = automatic
        Public FillColor As Integer = -1       ' RGB, -1 = none
        Public HAlign, VAlign As Integer       ' Excel constants, 0 = general
        Public NumberFormat As String
        Public BorderStyle(3) As Integer       ' left, top, right, bottom: XlLineStyle, 0 = none
        Public BorderWeight(3) As Integer      ' XlBorderWeight

        Public Function Clone() As XStyle
            Dim s As XStyle = DirectCast(MemberwiseClone(), XStyle)
            s.BorderStyle = DirectCast(BorderStyle.Clone(), Integer())
            s.BorderWeight = DirectCast(BorderWeight.Clone(), Integer())
            Return s
        End Function

        Public Function Key() As String
            Return String.Join("|", Bold, Italic, Wrap, FontSize, FontName, FontColor, FillColor, HAlign, VAlign, NumberFormat,
                               String.Join(",", BorderStyle), String.Join(",", BorderWeight))
        End Function

        Public Shared Function ToRgb(value As Object) As Integer
            If TypeOf value Is Drawing.Color Then
                Dim c As Drawing.Color = DirectCast(value, Drawing.Color)
                Return (CInt(c.R) << 16) Or (CInt(c.G) << 8) Or c.B
            End If
            Dim v As Integer = CInt(value)
            Return ((v And &HFF) << 16) Or (v And &HFF00) Or ((v >> 16) And &HFF)
        End Function

        Public Shared Function ToOle(rgb As Integer) As Object
            If rgb < 0 Then Return 0.0
            Return CDbl(((rgb And &HFF) << 16) Or (rgb And &HFF00) Or ((rgb >> 16) And &HFF))
        End Function
    End Class

    Friend Structure Area
        Public R1, C1, R2, C2 As Integer

        Public Sub New(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            Me.R1 = r1 : Me.C1 = c1 : Me.R2 = r2 : Me.C2 = c2
        End Sub

        Public Function Union(o As Area) As Area
            Return New Area(Math.Min(R1, o.R1), Math.Min(C1, o.C1), Math.Max(R2, o.R2), Math.Max(C2, o.C2))
        End Function

        Public Function Overlaps(o As Area) As Boolean
            Return R1 <= o.R2 AndAlso o.R1 <= R2 AndAlso C1 <= o.C2 AndAlso o.C1 <= C2
        End Function

        Private Shared ReadOnly Ref As New Regex("^\$?([A-Za-z]{1,3})\$?(\d+)$")

        ''' <summary>"B3" or "A1:C5" (with or without $).</summary>
        Public Shared Function Parse(a1 As String) As Area
            Dim parts As String() = a1.Trim().Split(":"c)
            Dim first As Area = Cell(parts(0))
            If parts.Length = 1 Then Return first
            Return first.Union(Cell(parts(1)))
        End Function

        Private Shared Function Cell(s As String) As Area
            Dim m As Match = Ref.Match(s.Trim())
            If Not m.Success Then Throw New System.Runtime.InteropServices.COMException("Exception from HRESULT: 0x800A03EC (bad reference " & s & ")")
            Dim c As Integer = ColumnIndex(m.Groups(1).Value)
            Dim r As Integer = Integer.Parse(m.Groups(2).Value)
            Return New Area(r, c, r, c)
        End Function

        Public Shared Function ColumnIndex(letters As String) As Integer
            Dim c As Integer = 0
            For Each ch As Char In letters.ToUpperInvariant()
                c = c * 26 + (AscW(ch) - AscW("A"c) + 1)
            Next
            Return c
        End Function

        Public Shared Function ColumnLetters(c As Integer) As String
            Dim s As String = ""
            While c > 0
                Dim m As Integer = (c - 1) Mod 26
                s = ChrW(AscW("A"c) + m) & s
                c = (c - m - 1) \ 26
            End While
            Return s
        End Function
    End Structure

    ''' <summary>Cells (values, formulas, formats, merges) taken from a sheet, to be put elsewhere; relative
    ''' references in formulas move with them, as Excel's copy and insert do.</summary>
    Friend Class CellBlock
        Private ReadOnly source As Area
        Private ReadOnly cells As New Dictionary(Of Long, XCell)
        Private ReadOnly merges As New List(Of Area)

        Public Sub New(sheet As Worksheet, a As Area)
            source = a
            For Each kv As KeyValuePair(Of Long, XCell) In sheet.Data
                Dim r As Integer = Worksheet.KeyRow(kv.Key), c As Integer = Worksheet.KeyColumn(kv.Key)
                If r >= a.R1 AndAlso r <= a.R2 AndAlso c >= a.C1 AndAlso c <= a.C2 Then cells(kv.Key) = kv.Value.Clone()
            Next
            For Each m As Area In sheet.Merges
                If m.R1 >= a.R1 AndAlso m.R2 <= a.R2 AndAlso m.C1 >= a.C1 AndAlso m.C2 <= a.C2 Then merges.Add(m)
            Next
        End Sub

        Public ReadOnly Property Height As Integer
            Get
                Return source.R2 - source.R1 + 1
            End Get
        End Property

        Public ReadOnly Property Width As Integer
            Get
                Return source.C2 - source.C1 + 1
            End Get
        End Property

        Public Sub PasteTo(sheet As Worksheet, row As Integer, column As Integer)
            Dim dr As Integer = row - source.R1, dc As Integer = column - source.C1
            Dim target As New Area(row, column, row + Height - 1, column + Width - 1)
            For r As Integer = target.R1 To target.R2
                For c As Integer = target.C1 To target.C2
                    sheet.Data.Remove(Worksheet.Key(r, c))
                Next
            Next
            For Each kv As KeyValuePair(Of Long, XCell) In cells
                Dim cell As XCell = kv.Value.Clone()
                If cell.Formula IsNot Nothing Then cell.Formula = MoveReferences(cell.Formula, dr, dc, Function(r, c) True, True)
                sheet.Data(Worksheet.Key(Worksheet.KeyRow(kv.Key) + dr, Worksheet.KeyColumn(kv.Key) + dc)) = cell
            Next
            sheet.Merges.RemoveAll(Function(m) m.Overlaps(target))
            For Each m As Area In merges
                sheet.Merges.Add(New Area(m.R1 + dr, m.C1 + dc, m.R2 + dr, m.C2 + dc))
            Next
        End Sub

        ''' <summary>Moves the cells of columns c1..c2 from row r on down by n rows; formulas that point at them follow.</summary>
        Public Shared Sub ShiftDown(sheet As Worksheet, r As Integer, c1 As Integer, c2 As Integer, n As Integer)
            Dim moved As New Dictionary(Of Long, XCell)
            For Each kv As KeyValuePair(Of Long, XCell) In sheet.Data.ToArray()
                Dim kr As Integer = Worksheet.KeyRow(kv.Key), kc As Integer = Worksheet.KeyColumn(kv.Key)
                If kr >= r AndAlso kc >= c1 AndAlso kc <= c2 Then
                    sheet.Data.Remove(kv.Key)
                    moved(Worksheet.Key(kr + n, kc)) = kv.Value
                End If
            Next
            For Each kv As KeyValuePair(Of Long, XCell) In moved
                sheet.Data(kv.Key) = kv.Value
            Next
            For i As Integer = 0 To sheet.Merges.Count - 1
                Dim m As Area = sheet.Merges(i)
                If m.R1 >= r AndAlso m.C1 >= c1 AndAlso m.C2 <= c2 Then sheet.Merges(i) = New Area(m.R1 + n, m.C1, m.R2 + n, m.C2)
            Next
            For Each cell As XCell In sheet.Data.Values
                If cell.Formula IsNot Nothing Then
                    ' Only this sheet's own formulas move, and RefPattern skips sheet-qualified
                    ' references such as Sheet1!A5. Excel also updates those, and formulas on
                    ' other sheets that point at the shifted cells.
                    cell.Formula = MoveReferences(cell.Formula, n, 0, Function(rr, cc) rr >= r AndAlso cc >= c1 AndAlso cc <= c2, False)
                End If
            Next
        End Sub

        ' A1 references outside string literals, not sheet-qualified, not function names.
        Private Shared ReadOnly RefPattern As New Regex("(?<![A-Za-z0-9_!.$])(\$?)([A-Z]{1,3})(\$?)(\d+)(?![A-Za-z0-9_(!])")

        ''' <summary>Moves the references of a formula by dr rows and dc columns: for a copy (relativeOnly) the ones
        ''' without $, for an insert every one whose cell (which) moved.</summary>
        Private Shared Function MoveReferences(formula As String, dr As Integer, dc As Integer, which As Func(Of Integer, Integer, Boolean), relativeOnly As Boolean) As String
            Dim parts As String() = formula.Split(""""c)
            For i As Integer = 0 To parts.Length - 1 Step 2
                parts(i) = RefPattern.Replace(parts(i),
                    Function(m As Match)
                        Dim col As Integer = Area.ColumnIndex(m.Groups(2).Value), row As Integer = Integer.Parse(m.Groups(4).Value)
                        If Not which(row, col) Then Return m.Value
                        Dim newCol As Integer = col, newRow As Integer = row
                        If Not relativeOnly OrElse m.Groups(1).Value = "" Then newCol = col + dc
                        If Not relativeOnly OrElse m.Groups(3).Value = "" Then newRow = row + dr
                        If newCol < 1 OrElse newRow < 1 Then Return "#REF!"
                        Return m.Groups(1).Value & Area.ColumnLetters(newCol) & m.Groups(3).Value & newRow
                    End Function)
            Next
            Return String.Join("""", parts)
        End Function
    End Class

End Namespace
