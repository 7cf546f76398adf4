' Stand-in for the host program Microsoft Excel (Microsoft.Office.Interop.Excel), with only the
' members the project calls: Application, Workbooks, Workbook, Sheets, Worksheet, Window and the
' print dialog. There is no Excel here: workbooks live in memory (see Range.vb and Storage.vb),
' SaveAs writes a real .xls or .xlsx file with NPOI, Workbooks.Open reads one. Printing and
' dialogs do nothing. Visible = True stands for showing the workbook: a workbook not saved since
' its last change is written to the temp folder under its name (Book1.xlsx, or the opened file's
' name), so what the user would have seen exists as a file; no window stays open, so Visible
' reads False again.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application")>
    Public Class Application
        ' Cells taken by Range.Copy, put back by Range.Insert (Excel's "insert copied cells").
        Friend CopiedCells As CellBlock
        Friend ActiveBook As Workbook

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Workbooks As Workbooks
        Public ReadOnly Property ErrorCheckingOptions As New ErrorCheckingOptions
        Public ReadOnly Property Dialogs As New Dialogs
        Public ReadOnly Property ActiveWindow As New Window
        Public Property DisplayAlerts As Boolean = True
        Public Property UserControl As Boolean
        Public Property WindowState As XlWindowState = XlWindowState.xlNormal

        Public ReadOnly Property Caption As String
            Get
                If ActiveBook Is Nothing Then Return "Excel"
                Return ActiveBook.Name & " - Excel"
            End Get
        End Property

        ''' <summary>Setting True "shows" the workbooks: those not saved since their last change are written to the temp
        ''' folder. No window stays open for the user to close, so it reads False again (code waiting for the user goes on).</summary>
        Public Property Visible As Boolean
            Get
                Return False
            End Get
            Set(value As Boolean)
                If value Then
                    For Each wb As Workbook In Workbooks.List.ToArray()
                        If Not wb.Saved Then wb.WriteTo(Path.Combine(Path.GetTempPath(), wb.ShownFileName()))
                    Next
                End If
            End Set
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return ActiveWorksheet().Cells
            End Get
        End Property

        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Return ActiveWorksheet().Range(Cell1, Cell2)
            End Get
        End Property

        Public Sub Quit()
            For Each wb As Workbook In Workbooks.List.ToArray()
                wb.Close(False)
            Next
        End Sub

        Private Function ActiveWorksheet() As Worksheet
            If ActiveBook Is Nothing Then Throw New COMException("No workbook is open.")
            Return ActiveBook.ActiveWorksheet
        End Function
    End Class

    Public Class ErrorCheckingOptions
        Public Property NumberAsText As Boolean = True
    End Class

    Public Class Window
        Public Property Hwnd As Integer
    End Class

    Public Class Dialogs
        Default Public ReadOnly Property Item(Index As XlBuiltInDialog) As Dialog
            Get
                Return New Dialog
            End Get
        End Property
    End Class

    ''' <summary>A built-in dialog. There is no Excel to show it, so Show does nothing and answers False (cancelled).</summary>
    Public Class Dialog
        Public Property NumCopies As Integer = 1

        Public Function Show(ParamArray Args As Object()) As Boolean
            Return False
        End Function
    End Class

    Public Class Workbooks
        Private ReadOnly app As Application
        Friend ReadOnly List As New List(Of Workbook)
        Private Shared counter As Integer

        Friend Sub New(app As Application)
            Me.app = app
        End Sub

        ''' <summary>A new workbook (Book1, Book2...) with one empty sheet, or a copy of the template file given.</summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Dim n As Integer = Threading.Interlocked.Increment(counter)
            Dim wb As New Workbook(app, "Book" & n)
            If TypeOf Template Is String AndAlso CStr(Template) <> "" Then
                Storage.Load(wb, Storage.LocalPath(CStr(Template)))
            Else
                wb.SheetList.Add(New Worksheet(wb, "Sheet1"))
            End If
            Register(wb)
            Return wb
        End Function

        ''' <summary>Reads an .xls or .xlsx file into a workbook; Save writes it back there.</summary>
        Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing) As Workbook
            Dim file As String = Storage.LocalPath(Filename)
            Dim wb As New Workbook(app, Path.GetFileName(file))
            Storage.Load(wb, file)
            wb.FullName = Path.GetFullPath(file)
            Register(wb)
            wb.Saved = True
            Return wb
        End Function

        Private Sub Register(wb As Workbook)
            List.Add(wb)
            app.ActiveBook = wb
        End Sub

    End Class

    Public Class Workbook
        Friend ReadOnly App As Application
        Friend ReadOnly SheetList As New List(Of Worksheet)
        Friend ActiveWorksheet As Worksheet
        Friend SheetCounter As Integer = 1

        Friend Sub New(app As Application, name As String)
            Me.App = app
            Me.Name = name
            Sheets = New Sheets(Me)
        End Sub

        Public ReadOnly Property Sheets As Sheets

        Friend Name As String
        Friend FullName As String = ""
        Friend Saved As Boolean
        Public Property Visible As Boolean = True
        Public Property WindowState As XlWindowState = XlWindowState.xlNormal
        Public ReadOnly Property ActiveWindow As New Window

        Public Sub Activate()
            App.ActiveBook = Me
        End Sub

        ''' <summary>Closes the workbook; with SaveChanges True a workbook that has a file is saved first.</summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing, Optional RouteWorkbook As Object = Nothing)
            If SaveChanges IsNot Nothing AndAlso Not TypeOf SaveChanges Is System.Reflection.Missing AndAlso CBool(SaveChanges) Then
                If TypeOf Filename Is String AndAlso CStr(Filename) <> "" Then
                    SaveAs(Filename)
                ElseIf FullName <> "" Then
                    Save()
                End If
            End If
            App.Workbooks.List.Remove(Me)
            If App.ActiveBook Is Me Then App.ActiveBook = App.Workbooks.List.LastOrDefault()
        End Sub

        Friend Sub Save()
            If FullName = "" Then Throw New COMException("The workbook has no file yet; use SaveAs.")
            WriteTo(FullName)
            Saved = True
        End Sub

        ''' <summary>Writes the workbook; .xls (or FileFormat 56, -4143) gives the old binary format, anything else .xlsx.</summary>
        Public Sub SaveAs(Optional Filename As Object = Nothing, Optional FileFormat As Object = Nothing, Optional Password As Object = Nothing,
                          Optional WriteResPassword As Object = Nothing, Optional ReadOnlyRecommended As Object = Nothing,
                          Optional CreateBackup As Object = Nothing, Optional AccessMode As Object = Nothing,
                          Optional ConflictResolution As Object = Nothing, Optional AddToMru As Object = Nothing)
            Dim file As String = If(TypeOf Filename Is String AndAlso CStr(Filename) <> "", Storage.LocalPath(CStr(Filename)), Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), Name & ".xlsx"))
            Dim xls As Boolean = Path.GetExtension(file).Equals(".xls", StringComparison.OrdinalIgnoreCase)
            If FileFormat IsNot Nothing AndAlso Not TypeOf FileFormat Is System.Reflection.Missing Then
                Dim f As Integer = CInt(FileFormat)
                xls = (f = 56 OrElse f = -4143 OrElse f = 39)
            End If
            Storage.Save(Me, file, xls)
            FullName = Path.GetFullPath(file)
            Name = Path.GetFileName(file)
            Saved = True
        End Sub

        Friend Sub WriteTo(file As String)
            Storage.Save(Me, file, Path.GetExtension(file).Equals(".xls", StringComparison.OrdinalIgnoreCase))
        End Sub

        Friend Function ShownFileName() As String
            If Path.HasExtension(Name) Then Return Name
            Return Name & ".xlsx"
        End Function
    End Class

    Public Class Sheets
        Private ReadOnly book As Workbook

        Friend Sub New(book As Workbook)
            Me.book = book
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then Return book.SheetList.First(Function(s) String.Equals(s.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return book.SheetList(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>Adds an empty sheet before the active one (or before/after the sheet given) and makes it active.</summary>
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing, Optional Count As Object = Nothing, Optional Type As Object = Nothing) As Worksheet
            book.SheetCounter += 1
            Dim ws As New Worksheet(book, "Sheet" & book.SheetCounter)
            Dim at As Integer = If(book.ActiveWorksheet Is Nothing, 0, book.SheetList.IndexOf(book.ActiveWorksheet))
            If TypeOf Before Is Worksheet Then at = book.SheetList.IndexOf(DirectCast(Before, Worksheet))
            If TypeOf After Is Worksheet Then at = book.SheetList.IndexOf(DirectCast(After, Worksheet)) + 1
            book.SheetList.Insert(Math.Max(0, at), ws)
            book.ActiveWorksheet = ws
            book.Saved = False
            Return ws
        End Function

    End Class

    Public Class Worksheet
        Friend ReadOnly Book As Workbook
        ' The sheet's cells by Key(row, column), 1-based like Excel.
        Friend ReadOnly Data As New Dictionary(Of Long, XCell)
        Friend ReadOnly Merges As New List(Of Area)
        Friend ReadOnly ColumnWidths As New Dictionary(Of Integer, Integer)   ' 1-based column -> 1/256 of a character
        Friend ReadOnly RowHeights As New Dictionary(Of Integer, Short)       ' 1-based row -> twips
        Friend ReadOnly AutoFitColumns As New HashSet(Of Integer)
        Friend Const MaxRows As Integer = 1048576
        Friend Const MaxColumns As Integer = 16384

        Friend Sub New(book As Workbook, name As String)
            Me.Book = book
            Me.Name = name
            If book.ActiveWorksheet Is Nothing Then book.ActiveWorksheet = Me
        End Sub

        Public Property Name As String

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, MaxRows, MaxColumns)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, 1, 1, MaxRows, MaxColumns, RangeKind.Columns)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1, MaxRows, MaxColumns, RangeKind.Rows)
            End Get
        End Property

        ''' <summary>A1 "A1:C5" or two corner cells / ranges.</summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Dim a As Area = ToArea(Cell1)
                If Cell2 IsNot Nothing AndAlso Not TypeOf Cell2 Is System.Reflection.Missing Then a = a.Union(ToArea(Cell2))
                Return New Range(Me, a.R1, a.C1, a.R2, a.C2)
            End Get
        End Property

        ''' <summary>From A1 to the last row and column that hold anything (values or formats).</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                Dim maxR As Integer = 1, maxC As Integer = 1
                For Each k As Long In Data.Keys
                    maxR = Math.Max(maxR, KeyRow(k))
                    maxC = Math.Max(maxC, KeyColumn(k))
                Next
                Return New Range(Me, 1, 1, maxR, maxC)
            End Get
        End Property

        Public Sub Activate()
            Book.ActiveWorksheet = Me
            Book.App.ActiveBook = Book
        End Sub

        ''' <summary>Printing: there is no Excel here, nothing is printed.</summary>
        Public Sub PrintOut(Optional From As Object = Nothing, Optional [To] As Object = Nothing, Optional Copies As Object = Nothing,
                            Optional Preview As Object = Nothing, Optional ActivePrinter As Object = Nothing, Optional PrintToFile As Object = Nothing,
                            Optional Collate As Object = Nothing, Optional PrToFileName As Object = Nothing, Optional IgnorePrintAreas As Object = Nothing)
        End Sub

        ''' <summary>Saves the whole workbook under the name given, as Excel does.</summary>
        Public Sub SaveAs(Filename As String, Optional FileFormat As Object = Nothing, Optional Password As Object = Nothing,
                          Optional WriteResPassword As Object = Nothing, Optional ReadOnlyRecommended As Object = Nothing,
                          Optional CreateBackup As Object = Nothing, Optional AddToMru As Object = Nothing)
            Book.SaveAs(Filename, FileFormat)
        End Sub

        Friend Function ToArea(cell As Object) As Area
            If TypeOf cell Is Range Then Return DirectCast(cell, Range).Area
            Return Area.Parse(CStr(cell))
        End Function

        Friend Shared Function Key(row As Integer, column As Integer) As Long
            Return (CLng(row) << 16) Or column
        End Function

        Friend Shared Function KeyRow(k As Long) As Integer
            Return CInt(k >> 16)
        End Function

        Friend Shared Function KeyColumn(k As Long) As Integer
            Return CInt(k And &HFFFF)
        End Function

        Friend Function GetCell(row As Integer, column As Integer, create As Boolean) As XCell
            Dim c As XCell = Nothing
            If Not Data.TryGetValue(Key(row, column), c) AndAlso create Then
                c = New XCell
                Data(Key(row, column)) = c
            End If
            Return c
        End Function

        Friend Function LastRow() As Integer
            Dim m As Integer = 0
            For Each k As Long In Data.Keys
                m = Math.Max(m, KeyRow(k))
            Next
            Return m
        End Function

        Friend Function LastColumn() As Integer
            Dim m As Integer = 0
            For Each k As Long In Data.Keys
                m = Math.Max(m, KeyColumn(k))
            Next
            Return m
        End Function
    End Class

End Namespace
