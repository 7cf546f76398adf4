' Runs a project form's monthly work grid and its outputs. It clamps each edited completed amount
' and re-prices it into the job, chapter and estimate totals, moves amounts forward through a
' stored procedure, expands rows, exports the grid and fills an Excel "Forma 3" template. The
' template path is stored as a registry parameter keyed by arguments(6), the form name and
' "Forma3". Button7 and Button8 open frmWriteToRegistry on that key, and Button8 reads it back to
' open the workbook. Template filling copies a block marked [start]…[end] once per estimate with a
' nonzero monthly price, then walks the cells in row order, replacing placeholders while stepping
' through the estimates, chapters and jobs held in cP.
Imports MySql.Data.MySqlClient
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.IO
Imports System.IO.File
Imports Microsoft.Office.Core
Imports JalbeRa.Core
Partial Public Class frmBuilding
    Inherits ValsaTix.frmAny

    ''' <summary>
    ''' Windows API function used after the template is filled, to bring the shown Excel window to
    ''' the front by its handle.
    ''' </summary>
    Declare Function SetForegroundWindow Lib "User32.dll" (ByVal hWnd As IntPtr) As Boolean

    ''' <summary>
    ''' When the OpenTemplateWindows parameter is "1", the path dialog opens every time and nothing
    ''' is generated. Otherwise an empty stored path opens the same dialog. Only a stored path
    ''' together with a loaded project produces the workbook.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        If VelroroRegistry.GetVelroroParameter(arguments(6) & "_" & Name & "_OpenTemplateWindows", "0") = "1" Then
            Dim frm As New frmWriteToRegistry(arguments(6) & "_" & Name & "_" & "Forma3", "Formos 3 šablono vieta", "Išsaugoti", fileLoc)
            frm.Owner = Me
            frm.ShowDialog()
        Else
            If VelroroRegistry.GetVelroroParameter(arguments(6) & "_" & Name & "_" & "Forma3", "") = "" Then
                Dim frm As New frmWriteToRegistry(arguments(6) & "_" & Name & "_" & "Forma3", "Formos 3 šablono vieta", "Išsaugoti", fileLoc)
                frm.Owner = Me
                frm.ShowDialog()
            Else
                If cP IsNot Nothing Then


                    Dim lastMenKaina As Decimal = 0
                    For m = 0 To cP.Samatos.Count - 1
                        lastMenKaina += cP.Samatos(m).MenKaina
                        If cP.Samatos(m).MenKaina > 0 Then
                            Exit For
                        Else
                            If lastMenKaina = 0 Then
                            End If
                        End If
                    Next

                    Dim xlcRepublic As Excel.Application = Nothing
                    Try
                        Dim arrValues(,) As Object = Nothing
                        Dim lockedFilePath As String = VelroroRegistry.GetVelroroParameter(arguments(6) & "_" & Name & "_" & "Forma3", "")
                        ' The Office owner-lock name sits beside the workbook, so C:\t\f.xlsx
                        ' gives C:\t\~$f.xlsx. If that file exists, the workbook is already open
                        ' elsewhere.
                        Dim fileNameLocked As String = lockedFilePath.Insert(lockedFilePath.LastIndexOf("\") + 1, "~$")

                        xlcRepublic = New Excel.Application With {.DisplayAlerts = False, .Visible = False}
                        Dim wbRepublic As Excel.Workbook = Nothing
                        Try
                            wbRepublic = xlcRepublic.Workbooks.Open(lockedFilePath)
                        Catch ex As System.Exception
                            Dim f2 As New FileInfo(fileNameLocked)
                            If f2.Exists Then
                                Dim xlBook = GetObject(lockedFilePath)
                                xlBook.close(False)
                            End If
                            wbRepublic = xlcRepublic.Workbooks.Open(lockedFilePath)
                        End Try
                        Dim sheetRepublic As Excel.Worksheet = wbRepublic.Sheets(1)
                        Dim sheet As Excel.Worksheet = sheetRepublic
                        Dim rowCellStart = -1
                        Dim colCellStart = -1
                        Dim rowCellEnd = -1
                        Dim colCellEnd = -1
                        Dim rowDif = 0
                        Dim colDif = 0
                        ' Later matches overwrite earlier ones, so the last [start] and the last
                        ' [end] found in row-major order define the block to repeat.
                        Dim usedValues As Object(,) = sheet.UsedRange.Value2
                        For i As Integer = 1 To usedValues.GetLength(0)
                            For j As Integer = 1 To usedValues.GetLength(1)
                                Dim t As String = usedValues(i, j)
                                If t = Nothing Then
                                    Continue For
                                End If
                                If t.Contains("[start]") Then
                                    colCellStart = j
                                    rowCellStart = i

                                ElseIf t.Contains("[end]") Then
                                    colCellEnd = j
                                    rowCellEnd = i
                                End If
                            Next
                        Next
                        rowDif = colCellEnd - colCellStart
                        ' Despite its name, colDif is the block height in rows and the step
                        ' between repeated blocks: [start] on row 5 and [end] on row 12 give 8.
                        ' rowDif holds the column span.
                        colDif = rowCellEnd + 1 - rowCellStart
                        ' samatosSk ends as the count of estimates whose monthly price is not
                        ' exactly zero, minus one; this is the number of extra copies needed. A
                        ' value of -1 means no estimate qualifies, and negative prices still
                        ' count.
                        Dim samatosSk As Integer = -1
                        Dim counter As Integer = 0

                        For i As Integer = 0 To cP.Samatos.Count - 1
                            If cP.Samatos(i).MenKaina = 0 Then
                                Continue For
                            Else
                                samatosSk += 1
                            End If
                        Next
                        If samatosSk = -1 Then
                            MessageBox.Show("Visos mėnesio kainos lygios nuliui, nėra ko formuoti.", "Informacija", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ' Nothing to fill, so the hidden workbook is closed unsaved and the
                            ' Excel instance is shut down before leaving.
                            wbRepublic.Close(False)
                            xlcRepublic.Quit()
                            Return
                        End If

                        For i As Integer = 0 To cP.Samatos.Count - 1
                            If counter = samatosSk Then
                                Exit For
                            End If
                            If cP.Samatos(i).MenKaina = 0 Then
                                Continue For
                            End If
                            ' Each pass copies the block at offset counter*colDif and inserts the
                            ' copy at the same place, pushing the earlier block down. With three
                            ' qualifying estimates, samatosSk is 2, which leaves three stacked
                            ' blocks. Only counter decides when the loop stops.
                            sheet.Range(sheet.Cells(rowCellStart + counter * colDif, colCellStart), sheet.Cells(rowCellEnd + counter * colDif, colCellEnd)).Copy()
                            sheet.Range(sheet.Cells(rowCellStart + counter * colDif, colCellStart), sheet.Cells(rowCellEnd + counter * colDif, colCellEnd)).Insert(Excel.XlInsertShiftDirection.xlShiftDown)
                            counter += 1
                        Next

                        ' Formula is read rather than Value2 so that formulas survive the
                        ' write-back. Cells are visited row by row, left to right. Inside one
                        ' cell, the fields are filled before any [next_job] or [next_estimate]
                        ' advance, so those advances affect only later cells.
                        arrValues = sheet.UsedRange.Formula
                        Dim samata As Samata = cP.Samatos(0)
                        Dim samatosIndex As Integer = 0
                        Dim skyriausIndex As Integer = -1
                        Dim skyrius As Skyrius = samata.skyriai(0)
                        Dim darbas As Darbas = skyrius.darbai(0)
                        Dim darbasIndex As Integer = 0
                        Dim sutKiekValues As Integer = 0
                        For i As Integer = 1 To arrValues.GetLength(0)
                            For j As Integer = 1 To arrValues.GetLength(1)
                                Dim s As String = arrValues(i, j)
                                If s = Nothing Then
                                    Continue For
                                End If
                                If s.Contains("[start]") Then
                                    ' Skips estimates with a zero monthly price, but stops at the
                                    ' last estimate even when that one is zero, so samata is never
                                    ' out of range.
                                    Do While samata.MenKaina = 0
                                        If cP.Samatos.Count - 1 = samatosIndex Then
                                            Exit Do
                                        End If
                                        samatosIndex += 1
                                        samata = cP.Samatos(samatosIndex)
                                    Loop
                                    ' Counts the [start] markers met so far, so the nth block
                                    ' receives n for both [contract_number] and [seq_number].
                                    sutKiekValues += 1
                                    ' Each [start] moves to the next chapter of the current estimate
                                    ' and stays on the last chapter once the list runs out; the
                                    ' job position resets to the first job.
                                    If samata.skyriai.Count - 1 > skyriausIndex Then
                                        skyriausIndex += 1
                                    End If
                                    skyrius = samata.skyriai(skyriausIndex)
                                    darbasIndex = 0
                                    darbas = skyrius.darbai(darbasIndex)
                                    s = s.Replace("[start]", "")
                                End If
                                If s.Contains("[end]") Then
                                    s = s.Replace("[end]", "")
                                End If
                                If s.Contains("[client]") Then
                                    ' Numeric values are turned into text through implicit
                                    ' conversion, which follows the current culture's number
                                    ' format.
                                    s = s.Replace("[client]", cP.klientas)
                                End If
                                If s.Contains("[project_name]") Then
                                    s = s.Replace("[project_name]", cP.pavadinimas)
                                End If
                                If s.Contains("[contract_number]") Then
                                    s = s.Replace("[contract_number]", sutKiekValues)
                                End If

                                If s.Contains("[seq_number]") Then
                                    s = s.Replace("[seq_number]", sutKiekValues)
                                End If

                                If s.Contains("[year]") Then
                                    ' Year and month come from the date picker, while [day] below
                                    ' uses today's day.
                                    s = s.Replace("[year]", DateTimePicker1.Value.Year)
                                End If

                                If s.Contains("[month]") Then
                                    s = s.Replace("[month]", DateTimePicker1.Value.Month)
                                End If
                                If s.Contains("[day]") Then
                                    s = s.Replace("[day]", Date.Now.Day)
                                End If
                                If s.Contains("[chapter_number]") Then
                                    s = s.Replace("[chapter_number]", skyrius.id)
                                End If
                                If s.Contains("[chapter_name]") Then
                                    s = s.Replace("[chapter_name]", skyrius.pavadinimas)
                                End If
                                If s.Contains("[estimate_name]") Then
                                    s = s.Replace("[estimate_name]", samata.pavadinimas)
                                End If
                                If s.Contains("[job_number]") Then
                                    ' The job number is one-based within the current chapter and
                                    ' restarts at 1 after every [start].
                                    s = s.Replace("[job_number]", darbasIndex + 1)
                                End If


                                If s.Contains("[job_name]") Then
                                    s = s.Replace("[job_name]", darbas.pavadinimas)

                                End If
                                If s.Contains("[unit_of_measurement]") Then
                                    s = s.Replace("[unit_of_measurement]", darbas.vnt)


                                End If
                                If s.Contains("[amount]") Then
                                    s = s.Replace("[amount]", darbas.atlikta)
                                End If
                                If s.Contains("[unit_price]") Then
                                    s = s.Replace("[unit_price]", darbas.vnt_kaina)

                                End If

                                If s.Contains("[cost]") Then
                                    s = s.Replace("[cost]", darbas.MenKaina)

                                End If

                                ' Past the last job the lookup throws and the error is swallowed.
                                ' darbas then keeps the last job while darbasIndex keeps growing,
                                ' so later [job_number] values still count up.
                                If s.Contains("[next_job]") Then
                                    s = s.Replace("[next_job]", "")
                                    darbasIndex += 1
                                    Try
                                        darbas = skyrius.darbai(darbasIndex)
                                    Catch

                                    End Try


                                End If

                                If s.Contains("[chapter_total]") Then
                                    s = s.Replace("[chapter_total]", Math.Round(skyrius.MenKaina, 2))

                                End If
                                If s.Contains("[total]") Then
                                    s = s.Replace("[total]", Math.Round(samata.MenKaina, 2))

                                End If
                                ' VAT uses a fixed 21% rate: a monthly price of 1000 gives 210 and
                                ' 1210, each rounded to two decimals. Every token is matched with
                                ' both brackets, so [total] never matches inside [total_vat].
                                If s.Contains("[total_vat]") Then
                                    s = s.Replace("[total_vat]", Math.Round(CType(samata.MenKaina, Double) * 0.21, 2))

                                End If
                                If s.Contains("[total_with_vat]") Then
                                    s = s.Replace("[total_with_vat]", Math.Round(CType(samata.MenKaina, Double) * 1.21, 2))

                                End If
                                If s.Contains("[total_sum]") Then
                                    s = s.Replace("[total_sum]", Math.Round(samata.sKaina, 2))

                                End If
                                If s.Contains("[total_sum_vat]") Then
                                    s = s.Replace("[total_sum_vat]", Math.Round(CType(samata.sKaina, Double) * 0.21, 2))

                                End If
                                If s.Contains("[total_sum_with_vat]") Then
                                    s = s.Replace("[total_sum_with_vat]", Math.Round(CType(samata.sKaina, Double) * 1.21, 2))

                                End If

                                If s.Contains("[total_so_far]") Then
                                    s = s.Replace("[total_so_far]", Math.Round(samata.tKaina, 2))

                                End If
                                If s.Contains("[total_so_far_vat]") Then
                                    s = s.Replace("[total_so_far_vat]", Math.Round(CType(samata.tKaina, Double) * 0.21, 2))

                                End If
                                If s.Contains("[total_so_far_with_vat]") Then
                                    s = s.Replace("[total_so_far_with_vat]", Math.Round(CType(samata.tKaina, Double) * 1.21, 2))

                                End If
                                If s.Contains("[difference]") Then
                                    ' The difference is sKaina minus tKaina rounded to two places,
                                    ' so 5000 and 3200 give 1800.
                                    s = s.Replace("[difference]", Math.Round(samata.sKaina - samata.tKaina, 2))

                                End If

                                ' Moving past the last estimate keeps the current one; the next
                                ' estimate's block begins with its first chapter.
                                If s.Contains("[next_estimate]") Then
                                    s = s.Replace("[next_estimate]", "")
                                    samatosIndex += 1
                                    Try
                                        samata = cP.Samatos(samatosIndex)
                                        skyriausIndex = -1
                                    Catch

                                    End Try


                                End If

                                Dim sReplacedToPrice As Decimal = 0

                                ' On failure, TryParse leaves sReplacedToPrice at 0, and parsing
                                ' follows the current culture.
                                Decimal.TryParse(s, sReplacedToPrice)
                                ' A result that parses as a positive decimal is stored as a number
                                ' so Excel treats it numerically. Zero, negatives and other text
                                ' stay strings, and text beginning with "=" becomes a formula when
                                ' written through Formula.
                                arrValues(i, j) = If(sReplacedToPrice > 0, sReplacedToPrice, s)
                            Next
                        Next


                        ' The whole array is written back in one call, over the same used range it
                        ' was read from.
                        sheet.UsedRange.Formula = arrValues
                        xlcRepublic.Visible = True
                        xlcRepublic.WindowState = Excel.XlWindowState.xlMaximized
                        wbRepublic.Activate()
                        ' The window handle comes back as a value that is parsed to an integer and
                        ' passed as an IntPtr. This is done only on Windows NT platforms.
                        If Environment.OSVersion.Platform = PlatformID.Win32NT Then SetForegroundWindow(CType(Integer.Parse(xlcRepublic.ActiveWindow.Hwnd), IntPtr))

                        sheet = Nothing
                    Catch ex As System.Exception
                        ' On any error the message is shown, and an Excel instance that was
                        ' already created is made visible so the user can see or close it. The
                        ' workbook itself stays open.
                        MessageBox.Show(ex.Message)
                        If Not IsNothing(xlcRepublic) Then
                            xlcRepublic.Visible = True
                        End If
                    End Try

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores an edited completed amount on the matching job and keeps the chapter and estimate
    ''' monthly totals in step with it.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        Dim l As Decimal = 0
        Dim faktas As Decimal = -1
        Decimal.TryParse(DataGridView1(e.ColumnIndex, e.RowIndex).Value.ToString, l)
        ' TryParse sets 0 on failure, so the -1 start value of faktas is overwritten and an
        ' unreadable entry becomes 0.
        Decimal.TryParse(DataGridView1("faktas", e.RowIndex).Value.ToString, faktas)
        ' Clamps the entry to the range 0 to faktas: with faktas 10, an entry of 12 becomes 10 and
        ' an entry of -3 becomes 0.
        If l > faktas Then
            l = faktas
        End If
        If l < 0 Then
            l = 0
        End If
        For Each s As Samata In cP.Samatos
            For Each skyrius As Skyrius In s.skyriai
                For Each darbas As Darbas In skyrius.darbai
                    ' Jobs are matched by grid row index, and only the first match is changed.
                    If darbas.index = e.RowIndex Then
                        darbas.atlikta = l
                        ' Totals are updated incrementally: the job's old amounts are taken off
                        ' the chapter and the estimate, recomputed from the unit prices, then
                        ' added back. With vnt_kaina 100 and the amount going from 2 to 5, the
                        ' chapter drops by 200 and then rises by 500.
                        skyrius.MenKainaBePrisk -= darbas.MenKainaBePrisk
                        skyrius.MenKaina -= darbas.MenKaina
                        s.MenKainaBePrisk -= darbas.MenKainaBePrisk
                        s.MenKaina -= darbas.MenKaina
                        darbas.MenKainaBePrisk = l * darbas.vnt_kainaBePrisk
                        darbas.MenKaina = l * darbas.vnt_kaina
                        skyrius.MenKainaBePrisk += darbas.MenKainaBePrisk
                        skyrius.MenKaina += darbas.MenKaina
                        s.MenKainaBePrisk += darbas.MenKainaBePrisk
                        s.MenKaina += darbas.MenKaina
                        AdjustDatagridValues()
                        ' The clamped value is written back into the cell after the grid is
                        ' recalculated, so an entry above faktas shows as faktas.
                        DataGridView1(e.ColumnIndex, e.RowIndex).Value = l
                        Return
                    End If
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' Runs the stored relocation procedure for the selected month and project, then reloads the
    ''' grid.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim s = CnMain.Connection
        Try
            ' The shared connection is opened only when it is not already open, but Finally closes
            ' it whatever its earlier state.
            If s.State <> ConnectionState.Open Then s.Open()
            Dim sql As String = "call prc_perform_relocation(@date,@id)"
            Using c As New MySqlCommand(sql, s)
                ' The procedure gets the last day of the selected month, e.g. month 2 of a leap year
                ' gives day 29, sent as year-month-day.
                c.Parameters.AddWithValue("@date", New Date(DateTimePicker1.Value.Year, DateTimePicker1.Value.Month, Date.DaysInMonth(DateTimePicker1.Value.Year, DateTimePicker1.Value.Month)).ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture))
                c.Parameters.AddWithValue("@id", cP.id)
                c.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' Returning on error skips the refresh and the success message, while Finally still
            ' closes the connection.
            Return
        Finally
            If s.State = ConnectionState.Open Then s.Close()
        End Try
        RefreshGrid()
        MessageBox.Show("Kiekiai sėkmingai perkelti.", "Informacija", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Drops the last backslash segment times times: "C:\a\b\c.xls" with 2 gives "C:\a". The path
    ''' needs at least times backslashes, because Mid is given a negative length when none is left.
    ''' </summary>
    Private Function NavigateBackwards(path As String, times As Integer) As String
        If times = 0 Then
            Return path
        Else
            Return NavigateBackwards(Mid(path, 1, InStrRev(path, "\", -1, CompareMethod.Binary) - 1), times - 1)
        End If
    End Function

    ''' <summary>
    ''' Both check boxes re-run the grid value adjustment.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged, CheckBox1.CheckedChanged
        AdjustDatagridValues()
    End Sub

    ''' <summary>
    ''' Expands everything: estimates and sections as Button2 does, then the parts of every shown
    ''' work that has any.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Button2_Click(sender, e)
        ' Button2 runs first, so the visibility test below sees the rows it has just shown.
        If IsNothing(cP) Then Exit Sub
        For Each samata As Samata In cP.Samatos
            For Each skyrius As Skyrius In samata.skyriai
                For Each darbas As Darbas In skyrius.darbai
                    ' Each job's index is its grid row, so Expand gets the row of a visible job
                    ' that has items in medziagos.
                    If darbas.medziagos.Count > 0 AndAlso DataGridView1.Rows(darbas.index).Visible Then Expand(darbas.index)
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Form settings: the columns to hide (read back by GetDgvText through frmHideColumns.FromReg),
    ''' filling the form on opening (FillFormAfterOpeningIt) and asking for the template every time
    ''' (OpenTemplateWindows, read by Button8_Click).
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' The grid's columns are passed only when it has some; an empty grid passes Nothing.
        Dim frm As New frmFormParameters(If(DataGridView1.ColumnCount > 0, DataGridView1.Columns, Nothing), {0, 1, 2}, Nothing, {True, False, True, False, False, True})
        frm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Exports the grid as shown to an Excel file the user names.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Exporting needs both rows and a loaded project.
        If DataGridView1.RowCount = 0 OrElse IsNothing(cP) Then Exit Sub
        ' The suggested name has the form Projektas_<id>_<year-month>.xls, taken from the project
        ' id and the picked month; a cancelled dialog ends without exporting.
        Using sfd As New SaveFileDialog With {.Filter = "Excel (*.xls)|*.xls", .FileName = "Projektas_" & cP.id & "_" & DateTimePicker1.Value.ToString("yyyy-MM") & ".xls"}
            If sfd.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Dim excelDGV As New JalbeRaExcel.Export.ExcelDGV(DataGridView1, Text, cP.pavadinimas, DateTimePicker1.Value.ToString("yyyy-MM"))
            excelDGV.ToExcel("xls", sfd.FileName, Nothing)
        End Using
    End Sub

    ''' <summary>
    ''' Changes where the "Forma 3" template lies, the key Button8_Click reads.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim key As String = arguments(6) & "_" & Name & "_" & "Forma3"
        ' The dialog opens prefilled with the stored path, or with fileLoc when none is stored
        ' yet.
        Dim frm As New frmWriteToRegistry(key, "Formos 3 šablono vieta", "Išsaugoti", VelroroRegistry.GetVelroroParameter(key, fileLoc))
        frm.Owner = Me
        frm.ShowDialog()
    End Sub

End Class
