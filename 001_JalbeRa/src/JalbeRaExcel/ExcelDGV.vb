Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

Namespace Global.JalbeRaExcel.Export
    ''' <summary>
    ''' Writes a grid to an Excel file: the title and subtitles, the header row of the visible
    ''' columns in display order, and every row. Column types come from a list counted from 1
    ''' by the grid column's index; "decimal" (and other number types) are written as numbers.
    ''' Without a list, cells holding numbers (not text) are written as numbers.
    ''' </summary>
    Public Class ExcelDGV
        Private ReadOnly mDGV As DataGridView
        Private ReadOnly mTitles As String()

        Public Sub New(aDGV As DataGridView, aTitle As String, aSubtitle As String, aSubtitle1 As String)
            mDGV = aDGV
            mTitles = {aTitle, aSubtitle, aSubtitle1}
        End Sub

        Public Sub ToExcel(aFormat As String, aFile As String, aDataTypes As List(Of String))
            Dim book As IWorkbook = If(LCase(aFormat) = "xlsx", CType(New XSSFWorkbook(), IWorkbook), New HSSFWorkbook())
            Dim sheet = book.CreateSheet("Sheet1")
            Dim bold = book.CreateFont()
            bold.IsBold = True
            Dim boldStyle = book.CreateCellStyle()
            boldStyle.SetFont(bold)
            Dim r As Integer = 0
            For Each title In mTitles
                If Not String.IsNullOrEmpty(title) Then
                    Dim cell = sheet.CreateRow(r).CreateCell(0)
                    cell.SetCellValue(title)
                    cell.CellStyle = boldStyle
                    r += 1
                End If
            Next
            If r > 0 Then r += 1

            Dim columns = mDGV.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            Dim header = sheet.CreateRow(r)
            For i = 0 To columns.Count - 1
                header.CreateCell(i).SetCellValue(columns(i).HeaderText)
                header.GetCell(i).CellStyle = boldStyle
            Next
            For Each dgvRow As DataGridViewRow In mDGV.Rows
                If dgvRow.IsNewRow Then Continue For
                r += 1
                Dim row = sheet.CreateRow(r)
                For i = 0 To columns.Count - 1
                    Dim value = dgvRow.Cells(columns(i).Index).Value
                    If value Is Nothing OrElse IsDBNull(value) Then Continue For
                    Dim own = If(aDataTypes Is Nothing AndAlso TypeOf value IsNot String AndAlso IsNumeric(value), "decimal", "")
                    Dim type = If(aDataTypes IsNot Nothing AndAlso columns(i).Index + 1 < aDataTypes.Count, LCase(aDataTypes(columns(i).Index + 1)), own)
                    Dim number As Double
                    If (type = "decimal" OrElse type = "double" OrElse type = "integer" OrElse type = "int") AndAlso Double.TryParse(CStr(value), number) Then
                        row.CreateCell(i).SetCellValue(number)
                    Else
                        row.CreateCell(i).SetCellValue(CStr(dgvRow.Cells(columns(i).Index).FormattedValue))
                    End If
                Next
            Next
            For i = 0 To columns.Count - 1
                sheet.AutoSizeColumn(i)
            Next
            Dim folder = Path.GetDirectoryName(aFile)
            If folder <> "" AndAlso Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
            Using stream As New FileStream(aFile, FileMode.Create, FileAccess.Write)
                book.Write(stream)
            End Using
            Try
                Process.Start(aFile)
            Catch ex As System.ComponentModel.Win32Exception
                ' No program here opens the file; it stays written.
            End Try
        End Sub
    End Class
End Namespace
