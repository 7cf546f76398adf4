' Builds a monthly account-statement report from a MySQL stored procedure and shows it in a grid
' with a checkbox column, a sequence-number column and a red totals row. It lets the user write
' invoices for ticked rows and exports the same data to an Excel workbook. Connection details come
' from command-line arguments, and one shared connection is opened and closed around each database
' step. FillDataGridView runs the report procedure twice: once into a DataTable kept for export
' and once to fill the grid cell by cell. The trigger flag mutes the checkbox and cell-change
' handlers while code changes values, and column widths are saved to the current user's registry
' before each refill and on closing, then restored after each fill.
Option Explicit On 'Galima deklaruoti tipą ir kitus kintamuosius:Dim kintamasis as tipas


Imports System.Data.OleDb
Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports JalbeRa.Core.CharsConversions
Imports JalbeRa.Core.Exception
Imports JalbeRa.Core.StringFunctions
Imports JalbeRa.Core.FileRoutines
Imports JalbeRa.Core.Month
Imports JalbeRa.MySQL.ConnInfo
Imports JalbeRa.Controls.ComboBox


Imports JalbeRaExcel.Export
Imports JalbeRaExcel.Export.ExcelDGV
Imports Microsoft.Office.Interop


Imports System.Collections.Generic

Public Class BillReport
    Inherits ValsaTix.frmAny

    ReadOnly arguments() As String = Environment.GetCommandLineArgs
    ''' <summary>
    ''' Convert Zero Datetime=True makes the connector return zero MySQL dates as DateTime.MinValue
    ''' instead of failing when they are read.
    ''' </summary>
    ReadOnly sqlStr As String = "Server=" & arguments(1) & ";Database=" & arguments(2) & ";Uid=" & _
                        arguments(3) & ";Pwd=" & arguments(4) & ";Port=" & arguments(5) & _
                        ";Convert Zero Datetime=True"


    ''' <summary>
    ''' Shared by every database method of the form; each one opens it when it is not open, and
    ''' FillDataGridView closes it again in its Finally block.
    ''' </summary>
    Public conn As New MySql.Data.MySqlClient.MySqlConnection(sqlStr)        'Jungtis su MySQL DB
    ReadOnly Reg_AppName As String = "VELRORO9001_" & JalbeRa.MySQL.ConnInfo.CustomerCompany 'Kliento aplikacijos pavadinimas registre, Pastaba Nenaudojamas veiksmas_programos_pavadinimas projekte, kuris yra kituose projektuose darbe!
    ''' <summary>
    ''' Re-entry guard: while it is False, CellValueChanged and the four filter checkbox handlers
    ''' return at once, so values set by code do not cascade into further handlers.
    ''' </summary>
    Dim trigger As Boolean = True
    ''' <summary>
    ''' Holds the raw procedure result for the Excel export; it is replaced on each fill and then
    ''' reshaped once in place by ReadyForExcel.
    ''' </summary>
    Dim dtable As New DataTable
    ''' <summary>
    ''' Set to False after each fill and to True once ReadyForExcel has reshaped dtable, so
    ''' exporting the same data again skips the reshaping.
    ''' </summary>
    Dim ready As Boolean = False

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' Sets the thread culture before anything else, so the decimal separator used in
        ' FillDataGridView and the short dates in the export follow it.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(ResMan.Culture, False)

        ' The default selection below needs the loaded years to be items whose text matches
        ' Year.ToString.
        Fill_ComboBox(conn, CType(Me.ComboBox1, ComboBox), "call prc_get_year()", 0, 1)
        ' Falls back to the last year in the list when the previous month's year is missing.
        Me.ComboBox1.SelectedIndex = CInt(IIf(Me.ComboBox1.FindStringExact(Date.Now.AddMonths(-1).Year.ToString) = -1, Me.ComboBox1.Items.Count - 1, Me.ComboBox1.FindStringExact(Date.Now.AddMonths(-1).Year.ToString)))
        ' In January AddMonths(-1) gives month 12, and the year box shows the previous
        ' year.
        Me.ComboBox2.SelectedIndex = CInt(Date.Now.AddMonths(-1).Month) - 1

        LbYear.Text = ResMan.GetResourceString(LbYear.Name, "Year")
        LbMonth.Text = ResMan.GetResourceString(LbMonth.Name, "Month")
        CbClient.Text = ResMan.GetResourceString(CbClient.Name, "Client")
        BReport.Text = ResMan.GetResourceString(BReport.Name, "Report")
        BBill.Text = ResMan.GetResourceString(BBill.Name, BBill.Text)
        CbWithoutRentContract.Text = ResMan.GetResourceString(CbWithoutRentContract.Name, CbWithoutRentContract.Text)
        CbWithRentContract.Text = ResMan.GetResourceString(CbWithRentContract.Name, CbWithRentContract.Text)
        CbWithoutWrittenBill.Text = ResMan.GetResourceString(CbWithoutWrittenBill.Name, CbWithoutWrittenBill.Text)
        CbWithWrittenBill.Text = ResMan.GetResourceString(CbWithWrittenBill.Name, CbWithWrittenBill.Text)
        Me.Text = ResMan.GetResourceString(MyBase.Name, Me.Text)
        BExport.Text = ResMan.GetResourceString(BExport.Name, BExport.Text)

        'DoubleBuffering
        DataGridView1.GetType().InvokeMember("DoubleBuffered", _
                                        System.Reflection.BindingFlags.NonPublic Or _
                                        System.Reflection.BindingFlags.Instance Or _
                                        System.Reflection.BindingFlags.SetProperty, _
                                        Nothing, DataGridView1, New Object() {True})
    End Sub
    ''' <summary>
    ''' Every control is disabled during the fill so no button or filter can start another operation
    ''' meanwhile; FillDataGridView catches its own exceptions, so the re-enable loop still runs
    ''' after a failed fill.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BReport.Click
        For Each con As Control In Me.Controls
            con.Enabled = False
        Next
        FillDataGridView()
        For Each con As Control In Me.Controls
            con.Enabled = True
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from scratch. It saves the widths, clears the columns and queries the
    ''' procedure twice. It builds columns from the first record and adds the checkbox and sequence
    ''' columns and a totals row. Then it locks rows that cannot be selected, sums, aligns and
    ''' formats the money columns, restores widths and translates headers. Last, it ticks the totals
    ''' checkbox, which selects every editable row.
    ''' </summary>
    Private Sub FillDataGridView()
        Dim s As String
        Dim i As Integer
        Dim i1, i2, i3, i4 As Integer
        Dim i5 As Int16
        Dim columnsArray() As String
        Dim Columns1() As String

        Try

            ' Keeps CellValueChanged quiet while cells are filled; it is set back to True on each
            ' exit path, including both early exits and the Catch.
            trigger = False
            dtable = New DataTable 'DatatTable saugokla pradinius duomenis ExportExcel formos atsisakymui

            If conn.State <> ConnectionState.Open Then conn.Open()
            ' Saves the current widths before the columns are cleared, so the user's resizing
            ' survives the refill; on the first fill there are no columns and nothing is saved.
            If DataGridView1.ColumnCount <> 0 Then ToReg()
            DataGridView1.Columns.Clear()

            s = "call prc_get_account_statement_report(@p_adrid,@p_year,@p_month,@p_invoice,@p_contract)"
            i = 0
            Using cmd As New MySql.Data.MySqlClient.MySqlCommand(s, conn)

                ' Each filter pair is packed into one number: the "with" box counts 1 and the
                ' "without" box counts 2. Only "with" gives 1, only "without" gives 2 and neither
                ' gives 0. The CheckedChanged handlers, which untick the partner box, keep 3 from
                ' arising through them.
                cmd.Parameters.AddWithValue("@p_invoice", (Convert.ToInt32(Me.CbWithWrittenBill.Checked) + Convert.ToInt32(Me.CbWithoutWrittenBill.Checked) * 2))
                cmd.Parameters.AddWithValue("@p_contract", (Convert.ToInt32(Me.CbWithRentContract.Checked) + Convert.ToInt32(Me.CbWithoutRentContract.Checked) * 2))

                ' Year and month are sent as the combo texts, exactly as the lists show them.
                cmd.Parameters.AddWithValue("@p_year", Me.ComboBox1.Text)
                cmd.Parameters.AddWithValue("@p_month", Me.ComboBox2.Text)

                ' With no client typed, or with the client box hidden because CbClient is
                ' unticked, -1 is sent as the address id instead.
                If Me.ComboBox3.Text <> "" And Me.ComboBox3.Visible Then
                    ' FindStringExact matches the whole name, and that item is selected before
                    ' its SelectedValue is sent below.
                    If Me.ComboBox3.FindStringExact(Me.ComboBox3.Text) = -1 Then
                        ' Leaving here shows an empty grid, because its columns were already
                        ' cleared above; the Finally block still closes the connection.
                        MessageBox.Show(ResMan.GetResourceString("Client with that name does not exist.", "TRANSLATION NOT FOUND"), ResMan.GetResourceString("Information", "TRANSLATION NOT FOUND"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        trigger = True
                        Exit Sub
                    Else
                        Me.ComboBox3.SelectedIndex = Me.ComboBox3.FindStringExact(Me.ComboBox3.Text)
                        cmd.Parameters.AddWithValue("@p_adrid", Me.ComboBox3.SelectedValue)
                    End If

                Else
                    cmd.Parameters.AddWithValue("@p_adrid", (-1))
                End If

                ' The first run only fills dtable for the export. Its reader is closed before the
                ' same command runs again, because the connection allows one open reader at a
                ' time.
                Using reader As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader()
                    dtable.Load(reader)
                End Using

                ' The second run fills the grid. Columns are created only while the first record
                ' is read, when FieldCount still exceeds ColumnCount, and each later record adds a
                ' row before its cells are written, so record i1 lands in grid row i1.
                Using reader As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader()
                    i1 = 0
                    Do While reader.Read()

                        If DataGridView1.RowCount <> 0 Then DataGridView1.Rows.Add()

                        For i2 = 0 To reader.FieldCount - 1
                            If reader.FieldCount > DataGridView1.ColumnCount Then
                                DataGridView1.Columns.Add(reader.GetName(i2), reader.GetName(i2))
                            End If
                            If DataGridView1.RowCount = 0 Then
                                DataGridView1.Rows.Add()
                            End If

                            ' Every cell is stored as a string: NULL becomes an empty string, and
                            ' other values are converted to String and passed through Charc_swli.
                            DataGridView1.Item(i2, i1).Value = If(IsDBNull(reader.Item(i2)), "", Charc_swli(CType(reader.Item(i2), String)))

                            ' Numeric text has both ',' and '.' replaced by the culture's decimal
                            ' separator; in a comma culture "12.50" becomes "12,50".
                            If IsNumber(New String() {DataGridView1.Item(i2, i1).Value.ToString}) Then
                                DataGridView1.Item(i2, i1).Value = DataGridView1.Item(i2, i1).Value.ToString().Replace(",", Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator).Replace(".", Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator)
                            End If
                        Next i2
                        i1 = i1 + 1
                    Loop
                End Using

                ' dtable is a fresh table, so the next export must reshape it again.
                ready = False

                ' No columns means the procedure returned no records, since columns are only added
                ' inside the read loop.
                If DataGridView1.ColumnCount = 0 Then
                    MessageBox.Show(ResMan.GetResourceString("Data not found in database.", "TRANSLATION NOT FOUND"), ResMan.GetResourceString("Info", "TRANSLATION NOT FOUND"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    trigger = True
                    Exit Sub
                Else
                    DataGridView1.Columns.Item(1).Visible = False
                End If

            End Using
            ' Database work for the fill ends here; the rest of the method only reshapes the grid.
            If conn.State <> ConnectionState.Closed Then conn.Close()

            'Add "Select" control column
            DataGridView1.Columns.Insert(0, New DataGridViewCheckBoxColumn)
            ' Column 0 is the row-selection checkbox that BBill_Click reads and CellValueChanged
            ' drives.
            DataGridView1.Columns(0).HeaderText = ""
            DataGridView1.Columns(0).MinimumWidth = 20
            DataGridView1.Columns(0).Width = 20

            ' Item(3) is read after the checkbox insert and before this one, so it is the
            ' procedure's third field. Clone copies the column's settings, not its cell values.
            ' After both inserts the procedure's fields start at index 2, and the column hidden
            ' above moves to index 3. The clone gets a blank header cell of its own, since Mono's
            ' Clone shares the original's.
            DataGridView1.Columns.Insert(1, CType(DataGridView1.Columns.Item(3).Clone(), DataGridViewColumn))
            DataGridView1.Columns(1).HeaderCell = New DataGridViewColumnHeaderCell
            ' Adds the totals row at the bottom. From here on RowCount - 1 is that row, and loops
            ' up to RowCount - 2 cover only data rows.
            DataGridView1.Rows.Add(1)

            DataGridView1.Columns.Item(1).Name = "Sequence number"

            ' VB's And binds tighter than Or, so a row is locked when cell 5 is empty, or when
            ' cells 6 and 7 are both filled. Locked checkboxes are grayed and read-only, and the
            ' select-all logic skips them. Each data row also gets its 1-based sequence number in
            ' column 1.
            For i2 = 0 To DataGridView1.RowCount - 2
                If DataGridView1.Rows(i2).Cells(5).Value = "" Or DataGridView1.Rows(i2).Cells(6).Value <> "" And DataGridView1.Rows(i2).Cells(7).Value <> "" Then
                    DataGridView1.Item(0, i2).ReadOnly = True
                    DataGridView1.Item(0, i2).Style.ForeColor = Color.FromArgb(160, 160, 160)
                    DataGridView1.Item(0, i2).Style.BackColor = Color.FromArgb(204, 204, 204)
                    DataGridView1.Item(0, i2).Style.SelectionForeColor = Color.FromArgb(160, 160, 160)
                    DataGridView1.Item(0, i2).Style.SelectionBackColor = Color.FromArgb(204, 204, 204)
                End If
                DataGridView1.Item(1, i2).Value = i2 + 1
            Next i2


            'SUMS
            Columns1 = {"Rental fee", "Amount excluding VAT", "VAT amount", "Amount with VAT"}

            ' Each listed column that exists is summed over the data rows, skipping empty strings.
            ' The cell texts are converted by late binding under the current culture, so in a
            ' comma culture "10,50" and "4,25" give 14.75. The total goes into the totals row.
            Dim sum As Decimal = Nothing
            For Each ColumnName As String In Columns1

                If DataGridView1.Columns.Contains(ColumnName) Then
                    sum = Nothing
                    For i1 = 0 To DataGridView1.RowCount - 2
                        If DataGridView1.Rows(i1).Cells(DataGridView1.Columns(ColumnName).Index).Value <> "" Then
                            sum = sum + DataGridView1.Rows(i1).Cells(DataGridView1.Columns(ColumnName).Index).Value
                        End If
                    Next i1
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(DataGridView1.Columns(ColumnName).Index).Value = sum
                    ' The red colour is also how DataGridView_Sorted finds the totals row, through
                    ' column 4.
                    DataGridView1.Item(DataGridView1.Columns(ColumnName).Index, DataGridView1.RowCount - 1).Style.ForeColor = Color.Red
                End If
            Next
            'Lygiavimas
            Columns1 = {"Rental fee", "Amount excluding VAT", "VAT amount", "Amount with VAT"}
            columnsArray = {"Invoice date"}
            ' Programmatic sort mode stops header clicks from sorting by themselves. The columns
            ' in columnsArray are centred and the money columns right-aligned, and ExportToExcel
            ' copies these alignments into the sheet.
            For i3 = 0 To DataGridView1.Columns.Count - 1
                DataGridView1.Columns.Item(i3).SortMode = DataGridViewColumnSortMode.Programmatic
                If columnsArray.Contains(DataGridView1.Columns.Item(i3).Name) Then
                    DataGridView1.Columns.Item(i3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                End If
                If Columns1.Contains(DataGridView1.Columns.Item(i3).Name) Then
                    DataGridView1.Columns.Item(i3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End If
            Next
            'PHP-IT KODO PERKĖLIMAS(CAST klaidos vėl išnyko- formato keitimas)
            If DataGridView1.Columns.Contains("Rental fee") _
                AndAlso DataGridView1.Columns.Contains("Amount excluding VAT") _
                AndAlso DataGridView1.Columns.Contains("VAT amount") _
                AndAlso DataGridView1.Columns.Contains("Amount with VAT") _
            Then
                ' Runs only when all four money columns exist. Rental fee gets four decimals and
                ' the others two. The format specifiers act on the Decimal totals in the last row,
                ' while string cells pass through String.Format unchanged.
                For i4 = 0 To DataGridView1.Rows.Count - 1
                    DataGridView1.Item("Rental fee", i4).Value = String.Format("{0:#,##0.0000}", DataGridView1.Item("Rental fee", i4).Value)
                    DataGridView1.Item("Amount excluding VAT", i4).Value = String.Format("{0:#,##0.00}", DataGridView1.Item("Amount excluding VAT", i4).Value)
                    DataGridView1.Item("VAT amount", i4).Value = String.Format("{0:#,##0.00}", DataGridView1.Item("VAT amount", i4).Value)
                    DataGridView1.Item("Amount with VAT", i4).Value = String.Format("{0:#,##0.00}", DataGridView1.Item("Amount with VAT", i4).Value)
                Next
            End If

            ' ExportToExcel separately colours the data cells of Excel columns 2 and 3 yellow.
            DataGridView1.Columns.Item("Customer").DefaultCellStyle.BackColor = Color.Yellow
            DataGridView1.Columns.Item("Rental fee").DefaultCellStyle.BackColor = Color.Yellow


            ' A row's default style takes precedence over the column styles, so this clears the
            ' yellow highlighting on the totals row.
            DataGridView1.Rows(DataGridView1.RowCount - 1).DefaultCellStyle.BackColor = Color.White ' Light spalva naudojama eilutei su suma

            ' Saved widths are applied by position, one per entry of the semicolon list. ToReg
            ' writes one entry per column, including the checkbox and sequence columns. Without a
            ' saved value the columns are auto-sized instead.
            s = FromReg()
            If s = Nothing Then
                Me.DataGridView1.AutoResizeColumns()
            Else
                columnsArray = (s.Split(";"c))
                For i5 = 0 To columnsArray.Count - 1
                    DataGridView1.Columns.Item(i5).Width = CType(Convert.ToInt16(columnsArray(i5)), Int32)
                Next
            End If

            For i5 = 0 To DataGridView1.Columns.Count - 1
                ' Each header is translated using its current text as the key. Only column 0 stays
                ' editable, so only the checkboxes can be changed.
                DataGridView1.Columns(i5).HeaderText = ResMan.GetResourceString(DataGridView1.Columns(i5).HeaderText, "TRANSLATION NOT FOUND")
                If i5 <> 0 Then DataGridView1.Columns(i5).ReadOnly = True 'default true
            Next

            ' trigger is restored before the totals checkbox is ticked, so CellValueChanged runs
            ' and ticks every unlocked data row; a fresh report therefore starts with all
            ' selectable rows chosen.
            trigger = True
            DataGridView1.Item(0, (DataGridView1.RowCount - 1)).Value = True

        Catch ex As Exception
            ' On failure the error is shown, trigger is reset so the handlers work again, and the
            ' controls disabled by the caller are re-enabled.
            Call ExceptionMessage(ex.Message, "FillDataGridView")
            trigger = True
            For Each con As Control In Me.Controls
                con.Enabled = True
            Next
        Finally
            ' Closes the connection on every path, including the connection FormInvoice left open
            ' when BBill_Click calls this.
            If conn.State <> ConnectionState.Closed Then conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Showing the client box triggers a refill through Combobox3_VisibleChanged; while it is
    ''' hidden, FillDataGridView ignores its text.
    ''' </summary>
    Private Sub CbClient_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CbClient.CheckedChanged
        ComboBox3.Visible = CbClient.Checked
    End Sub
    ''' <summary>
    ''' Stores the widths as one semicolon-separated string under the PARAMETRAI subkey, in a value
    ''' named after the form. Three columns of 20, 80 and 120 pixels give "20;80;120". Errors are
    ''' reported and swallowed, so refreshing or closing still goes on.
    ''' </summary>
    Private Sub ToReg()
        Try
            Dim widths As New List(Of String)
            For Each column As DataGridViewColumn In DataGridView1.Columns
                widths.Add(CStr(column.Width))
            Next
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\" & Reg_AppName & "\" & "PARAMETRAI", MyBase.Name & "LangIlgiai", Join(widths.ToArray, ";"))
        Catch ex As Exception
            Call ExceptionMessage(ex.Message, "ToReg")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the saved width string, or Nothing when the key or value is missing. The registry is
    ''' read twice, once for the test and once for the value, and any error also yields Nothing, so
    ''' the caller falls back to auto-sizing.
    ''' </summary>
    Private Function FromReg() As String
        Try
            FromReg = CStr(IIf(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\" & Reg_AppName & "\" & "PARAMETRAI", MyBase.Name & "LangIlgiai", Nothing) <> Nothing, My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\" & Reg_AppName & "\" & "PARAMETRAI", MyBase.Name & "LangIlgiai", Nothing), Nothing))
        Catch ex As Exception
            Call ExceptionMessage(ex.Message, "FromReg")
            FromReg = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Writes one invoice for grid row r through prc_put_Account_statement. The connection is
    ''' opened here but not closed; BBill_Click calls FillDataGridView afterwards, whose Finally
    ''' block closes it.
    ''' </summary>
    Private Sub FormInvoice(ByVal r As Integer)

        Dim s As String
        If DataGridView1.ColumnCount = 0 Then Exit Sub
        If conn.State <> ConnectionState.Open Then conn.Open()
        s = "call prc_put_Account_statement(@p_darid,@p_adrid,@p_paid,@p_year,@p_month,@p_RentAmount,@p_info_sar1)"


        Using cmd As New MySql.Data.MySqlClient.MySqlCommand(s, conn)
            cmd.Parameters.AddWithValue("@p_darid", arguments(6))   'MySQL vartotojas
            cmd.Parameters.AddWithValue("@p_year", Me.ComboBox1.Text)
            cmd.Parameters.AddWithValue("@p_month", Me.ComboBox2.Text)

            ' @p_paid comes from the SANDPAID value under the URL subkey, or Nothing when that
            ' value is absent.
            cmd.Parameters.AddWithValue("@p_paid", (IIf(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\" & Reg_AppName & "\" & "URL", "SANDPAID", Nothing) <> Nothing, My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\" & Reg_AppName & "\" & "URL", "SANDPAID", Nothing), Nothing)))
            ' Only rows with both Invoice No. and Invoice date empty are sent, so an already
            ' invoiced row is skipped even if its box is ticked; the remaining parameters are
            ' added only in this branch.
            If (DataGridView1.Rows(r).Cells("Invoice No.").Value = "" And DataGridView1.Rows(r).Cells("Invoice date").Value = "") Then
                cmd.CommandText = s
                ' The culture's group separator is removed and a comma becomes a dot. With "." as
                ' group separator, "1.234,50" becomes "1234.50".
                cmd.Parameters.AddWithValue("@p_RentAmount", DataGridView1.Rows(r).Cells("Rental fee").Value.ToString.Replace(Thread.CurrentThread.CurrentCulture.NumberFormat.NumberGroupSeparator, "").Replace(",", "."))
                cmd.Parameters.AddWithValue("@p_info_sar1", Charc_lisw(CStr(DataGridView1.Rows(r).Cells("Reason").Value)))
                ' adrid is read by column name, so the report procedure must return a field with
                ' that name.
                cmd.Parameters.AddWithValue("@p_adrid", DataGridView1.Rows(r).Cells("adrid").Value)
                cmd.ExecuteNonQuery()
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Sorting moves rows, so this puts the totals row back at the bottom. The first row whose
    ''' column-4 cell is red is cloned, removed and reinserted at the end, and its column-4 total
    ''' and checkbox state are saved first and written back to the moved row.
    ''' </summary>
    Private Sub DataGridView_Sorted(ByVal sender As DataGridView, ByVal e As EventArgs) Handles DataGridView1.Sorted

        If sender.ColumnCount > 1 Then
            For i1 As Integer = 0 To sender.Rows.Count - 1
                If sender.Item(4, i1).Style.ForeColor = Color.Red Then
                    Dim dgr As DataGridViewRow = Nothing
                    dgr = CType(sender.Rows(i1).Clone, DataGridViewRow)

                    Dim s1 As String
                    s1 = CStr(sender.Item(4, i1).Value)

                    Dim s2 As Boolean
                    s2 = CBool(sender.Item(0, i1).Value)

                    sender.Rows.RemoveAt(i1)
                    sender.Rows.Insert(sender.RowCount, dgr)
                    sender.Item(4, sender.RowCount - 1).Value = s1
                    sender.Item(0, sender.RowCount - 1).Value = s2

                    Exit For
                End If
            Next i1
        End If

    End Sub
    ''' <summary>
    ''' Commits checkbox edits in column 0 at once, so CellValueChanged fires on the click itself
    ''' rather than when the cell loses focus.
    ''' </summary>
    Private Sub DataGridView_CurrentCellDirtyStateChanged(ByVal sender As DataGridView, ByVal e As EventArgs) Handles DataGridView1.CurrentCellDirtyStateChanged
        If sender.CurrentCell.ColumnIndex = 0 Then sender.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub
    ''' <summary>
    ''' Acts only on column 0 of the totals row, whose checkbox ticks or unticks every data row not
    ''' locked by FillDataGridView. trigger is cleared meanwhile, so the per-row changes stop at the
    ''' guard instead of re-entering.
    ''' </summary>
    Private Sub DataGridView_CellValueChanged(ByVal sender As DataGridView, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        Dim i1 As Integer
        If trigger = False Then Exit Sub
        If e.ColumnIndex <> 0 Then Exit Sub
        trigger = False
        If e.RowIndex = DataGridView1.RowCount - 1 Then
            If sender.Item(e.ColumnIndex, e.RowIndex).Value() = True Then
                For i1 = 0 To DataGridView1.RowCount - 2
                    If DataGridView1.Item(0, i1).ReadOnly = False Then
                        DataGridView1.Item(0, i1).Value = True
                    End If
                Next
            Else
                For i1 = 0 To DataGridView1.RowCount - 2
                    If DataGridView1.Item(0, i1).ReadOnly = False Then
                        DataGridView1.Item(0, i1).Value = False
                    End If
                Next
            End If

        End If
        trigger = True
    End Sub
    ''' <summary>
    ''' Writes an invoice for each ticked data row, then rebuilds the report once if at least one
    ''' row was ticked. Rows skipped inside FormInvoice because they already hold invoice data still
    ''' cause the refresh.
    ''' </summary>
    Private Sub BBill_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BBill.Click
        Dim n1 As Integer
        Dim LabelText As Boolean = False
        For n1 = 0 To DataGridView1.RowCount - 2
            If DataGridView1.Item(0, n1).Value = True Then
                FormInvoice(n1)
                LabelText = True
            End If
        Next n1
        If LabelText = True Then
            FillDataGridView()
        End If
    End Sub

    ''' <summary>
    ''' Saves the column widths on close, unless no report has been built.
    ''' </summary>
    Private Sub Form_Closing(ByVal sender As BillReport, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If DataGridView1.ColumnCount <> 0 Then ToReg()

    End Sub
    ''' <summary>
    ''' Exports to Dokumentas.xlsx in an Export folder beside the executable; ExportToExcel picks a
    ''' numbered name when that file exists.
    ''' </summary>
    Private Sub BExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BExport.Click
        If DataGridView1.ColumnCount = 0 Then Exit Sub
        ExportToExcel(Application.StartupPath & Path.DirectorySeparatorChar & "Export" & Path.DirectorySeparatorChar & "Dokumentas.xlsx")
    End Sub
    ''' <summary>
    ''' Reshapes dtable once per fill: the last field and Customer pass through Charc_swli, adrid is
    ''' removed, and an unnamed column at position 0 gets serial numbers 1 to n. ExportToExcel takes
    ''' headers from visible grid columns by position, so this column order must line up with them.
    ''' </summary>
    Private Sub ReadyForExcel()
        Dim i As Integer
        Dim i1, i2 As Int16
        i2 = 0
        If ready Then
            Exit Sub
        Else
            For i1 = 0 To dtable.Rows.Count - 1
                ' Only non-NULL values of the last field are converted; NULLs stay DBNull.
                If Not IsDBNull(dtable(i1).Item(dtable.Columns.Count - 1)) Then
                    dtable(i1).Item(dtable.Columns.Count - 1) = Charc_swli(CStr((dtable(i1).Item(dtable.Columns.Count - 1))))
                End If
                dtable(i1).Item("Customer") = Charc_swli(CStr(dtable(i1).Item("Customer")))
            Next
            dtable.Columns.Remove("adrid")
            dtable.Columns.Add("").SetOrdinal(0)
            'Sering numbers
            For i = 0 To dtable.Rows.Count - 1
                i2 = CType((i2 + 1), Int16)
                dtable.Rows(i).Item(0) = i2
            Next
            ready = True
        End If
    End Sub
    ''' <summary>
    ''' Builds the workbook: four merged title rows, a blank row, column headers in row 6, data from
    ''' row 7 and a sum row under the data. Controls are disabled and the culture is set to en-US
    ''' for the interop calls; both are restored in Finally.
    ''' </summary>
    Private Sub ExportToExcel(ByVal to_file As String)
        Dim old_culture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture

        For Each con As Control In Me.Controls
            con.Enabled = False
        Next

        ReadyForExcel()

        With dtable

            Dim excel_app As Microsoft.Office.Interop.Excel.Application = Nothing
            Dim excel_workbook As Microsoft.Office.Interop.Excel.Workbook = Nothing
            Dim excel_worksheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing


            Try
                System.Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")

                ' Create the Excel objects.
                excel_app = New Microsoft.Office.Interop.Excel.Application
                excel_workbook = excel_app.Workbooks.Add
                excel_worksheet = CType(excel_workbook.Sheets(1), Microsoft.Office.Interop.Excel.Worksheet)

                Dim n As Integer = 0
                Dim iRow As Integer = 0 'Row starting position
                Dim s As String


                With excel_app
                    'Remove exponential values of string from excel sheet
                    .ErrorCheckingOptions.NumberAsText = False

                    'HEADER
                    iRow = iRow + 1
                    ' Merging across all export columns lets each title row span the table width.
                    .Range(.Cells(iRow, 1), .Cells(iRow, dtable.Columns.Count)).Merge()
                    .Cells(iRow, 1) = Me.Text 'ForExcel "Name", "account_statement_report" form'o lentelės vardu
                    .Cells(iRow, 1).Font.Bold = True
                    .Cells(iRow, 1).HorizontalAlignment = Excel.Constants.xlCenter

                    iRow = iRow + 1
                    .Range(.Cells(iRow, 1), .Cells(iRow, dtable.Columns.Count)).Merge()
                    ' The second title row joins the company name, code and address read from the
                    ' registry, separated by semicolons.
                    .Cells(iRow, 1) = GetMainCompNameFromWinReg() & "; " & GetMainCompCodeFromWinReg() & "; " & GetMainCompAddrFromWinReg()   'ForExcel "Name", "ilgiai" form'o lentelės vardu


                    iRow = iRow + 1
                    .Range(.Cells(iRow, 1), .Cells(iRow, dtable.Columns.Count)).Merge()
                    .Cells(iRow, 1).HorizontalAlignment = Excel.Constants.xlLeft
                    s = ""
                    ' The third title row holds the chosen client's text (item field 1), but only
                    ' when the client filter is shown and a client is selected; otherwise it stays
                    ' blank.
                    If ComboBox3.Visible = True AndAlso Me.ComboBox3.SelectedItem IsNot Nothing Then s = CType(Me.ComboBox3.SelectedItem(1), String)
                    .Cells(iRow, 1) = s


                    iRow = iRow + 1
                    .Range(.Cells(iRow, 1), .Cells(iRow, dtable.Columns.Count)).Merge()
                    .Cells(iRow, 1).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                    .Cells(iRow, 1).Font.Bold = True
                    ' The period runs from the first to the last day of the selected month;
                    ' SelectedIndex 1 gives the first and last day of February in the chosen year,
                    ' the last found by GetLastDayOfMonth.
                    .Cells(iRow, 1) = String.Format("{0} {1} {2} {3}", ResMan.GetResourceString("Period from", "TRANSLATION NOT FOUND"), (New Date(CType(Me.ComboBox1.Text, Int32), Me.ComboBox2.SelectedIndex + 1, 1)).ToShortDateString, ResMan.GetResourceString("to", "TRANSLATION NOT FOUND"), GetLastDayOfMonth(New Date(CType(Me.ComboBox1.Text, Int32), Me.ComboBox2.SelectedIndex + 1, 1)).ToShortDateString)


                    'HEADER of table
                    iRow = iRow + 2
                    ' Headers come from the grid, so they are translated. n starts at 1 to skip
                    ' the checkbox column and jumps over hidden columns, so with grid column 3
                    ' hidden, dtable columns 0, 1 and 2 get the headers of grid columns 1, 2 and
                    ' 4.
                    n = 1 'initialize DataGridView column index

                    For iColumn As Integer = 0 To dtable.Columns.Count - 1

                        ' Write the column header.
                        .Cells(iRow, iColumn + 1).Font.Bold = True
                        .Cells(iRow, iColumn + 1).Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                        .Cells(iRow, iColumn + 1).Borders.Weight = Excel.XlBorderWeight.xlThin


                        While n < Me.DataGridView1.ColumnCount
                            If Me.DataGridView1.Columns(n).Visible Then
                                Exit While
                            End If
                            n = CType((n + 1), Int16)
                        End While


                        .Cells(iRow, iColumn + 1) = CType(Me.DataGridView1.Columns(n).HeaderText, String)

                        n = CType((n + 1), Int16)
                    Next

                    ' Copying the rows into a two-dimensional array lets them be written to Excel
                    ' in a single Range assignment instead of cell by cell.
                    Dim dataArray(dtable.Rows.Count - 1, dtable.Columns.Count - 1) As Object
                    For y As Integer = 0 To dtable.Rows.Count - 1
                        Dim row As DataRow = dtable.Rows(y)
                        For x As Integer = 0 To dtable.Columns.Count - 1
                            dataArray(y, x) = row(x)
                        Next x
                    Next y
                    ' z counts only visible grid columns after the checkbox, so it follows the
                    ' Excel column number; each Excel column gets the alignment of its grid cell
                    ' in row 0, from the header row down to the sum row.
                    Dim z As Integer = 1 'sumcolumn
                    'Lygiuoja sumas suma
                    For Each column As DataGridViewColumn In DataGridView1.Columns
                        If DataGridView1.Item(column.Index, 0).Visible And column.Index <> 0 Then
                            Dim cs As DataGridViewCellStyle = DataGridView1.Item(column.Index, 0).InheritedStyle
                            If cs.Alignment = DataGridViewContentAlignment.MiddleRight Then
                                .Range(.Cells(iRow, z), .Cells(iRow + dtable.Rows.Count + 1, z)).HorizontalAlignment = Excel.Constants.xlRight
                            End If
                            If cs.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                                .Range(.Cells(iRow, z), .Cells(iRow + dtable.Rows.Count + 1, z)).HorizontalAlignment = Excel.Constants.xlCenter
                            End If
                            If cs.Alignment = DataGridViewContentAlignment.MiddleLeft Then
                                .Range(.Cells(iRow, z), .Cells(iRow + dtable.Rows.Count + 1, z)).HorizontalAlignment = Excel.Constants.xlLeft
                            End If
                            z = z + 1
                        End If
                    Next

                    ' Copy the values to the range.
                    iRow = iRow + 1
                    ' The range is one row taller than dataArray, so the borders set below also
                    ' cover the sum row; Excel fills the surplus row with #N/A, which is cleared
                    ' next.
                    Dim rng1 As Excel.Range = excel_worksheet.Cells(iRow, 1)
                    Dim rng2 As Excel.Range = excel_worksheet.Cells(iRow + dtable.Rows.Count, dtable.Columns.Count)
                    Dim rng As Excel.Range = excel_worksheet.Range(rng1, rng2)
                    rng.Value = dataArray
                    'Apipiesti langeliai
                    rng.Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                    rng.Borders.Weight = Excel.XlBorderWeight.xlThin

                    '~~Sum line~~
                    rng1 = excel_worksheet.Cells(iRow + dtable.Rows.Count, 1)
                    ' Clears the whole sum row before the formulas are written.
                    rng = excel_worksheet.Range(rng1, rng2)
                    rng.Value = ""


                    ' Data occupies rows 7 to n + 6 and the sum row is n + 7, which is why every
                    ' SUM starts at row 7. With 10 data rows, column C gets =SUM(C7:C16) in row
                    ' 17. Columns 3, 7, 8 and 9 are fixed positions, so the procedure's money
                    ' fields must stay where they land there.
                    rng1 = excel_worksheet.Cells(iRow, 3)
                    rng2 = excel_worksheet.Cells(iRow + dtable.Rows.Count, 3)
                    rng = excel_worksheet.Range(rng1, rng2)
                    rng.Cells.NumberFormat = "#,##0.0000"
                    ' rng2 is the sum cell here, so only the total turns red.
                    rng2.Font.Color = Color.Red
                    rng2.Formula = "=SUM(C7:C" & CStr(dtable.Rows.Count + 6) & ")"

                    rng1 = excel_worksheet.Cells(iRow, 2)
                    ' Yellow covers columns 2 and 3 on the data rows only, stopping above the sum
                    ' row.
                    rng2 = excel_worksheet.Cells(iRow + dtable.Rows.Count - 1, 3)
                    rng = excel_worksheet.Range(rng1, rng2)
                    rng.Cells.Interior.Color = Color.Yellow

                    'column sum
                    rng1 = excel_worksheet.Cells(iRow, 7)
                    rng2 = excel_worksheet.Cells(iRow + dtable.Rows.Count, 7)
                    rng2.Formula = "=SUM(G7:G" & CStr(dtable.Rows.Count + 6) & ")"
                    rng2.Font.Color = Color.Red
                    rng = excel_worksheet.Range(rng1, rng2)
                    rng.Cells.NumberFormat = "#,##0.00"


                    rng1 = excel_worksheet.Cells(iRow, 8)
                    rng2 = excel_worksheet.Cells(iRow + dtable.Rows.Count, 8)
                    rng2.Formula = "=SUM(H7:H" & CStr(dtable.Rows.Count + 6) & ")"
                    rng2.Font.Color = Color.Red
                    rng = excel_worksheet.Range(rng1, rng2)
                    rng.Cells.NumberFormat = "#,##0.00"


                    rng1 = excel_worksheet.Cells(iRow, 9)
                    rng2 = excel_worksheet.Cells(iRow + dtable.Rows.Count, 9)
                    rng2.Formula = "=SUM(I7:I" & CStr(dtable.Rows.Count + 6) & ")"
                    rng2.Font.Color = Color.Red
                    rng = excel_worksheet.Range(rng1, rng2)
                    rng.Cells.NumberFormat = "#,##0.00"


                End With


                ' Autofit columns.
                excel_worksheet.Columns.AutoFit()

                ' When the file exists, (1), (2) and so on are inserted before the extension until
                ' an unused name is found, such as Dokumentas(1).xlsx.
                Dim to_file2 As String = to_file


                ' Save the workbook.
                If FileInUse(to_file2) Or File.Exists(to_file2) Then
                    Dim u As Integer = 0

                    While File.Exists(to_file2)
                        u = u + 1
                        to_file2 = FormPrintFromTemplate.RemoveExt(to_file) & "(" & CType(u, String) & ")" & FormPrintFromTemplate.GetExtn(to_file)
                    End While
                End If

                excel_workbook.SaveAs(to_file2)

                ' Make Excel visible to the user.

                With excel_app
                    ' Excel is shown only after saving, and AppActivate then brings it to the
                    ' front by its caption.
                    .Visible = True
                End With
                ' Make the application in front of other apps.
                AppActivate(excel_app.Caption)

            Catch ex As Exception
                ExceptionMessage(ex.Message, "JalbeRaExcel.Export.ExcelDGV.ExportToExcel2")
                ' Excel is closed without saving only if it has not been made visible yet; once
                ' shown, it is left open for the user.
                If excel_app IsNot Nothing AndAlso Not excel_app.Visible Then
                    If excel_workbook IsNot Nothing Then excel_workbook.Close(False)
                    excel_app.Quit()
                End If
            Finally
                For Each con As Control In Me.Controls
                    con.Enabled = True
                Next
                ' Runs whether or not the export worked, restoring the controls and the culture
                ' set at Load.
                System.Threading.Thread.CurrentThread.CurrentCulture = old_culture
            End Try

        End With

    End Sub
    ''' <summary>
    ''' Refills the client list when the year or month changes, but only while the list is shown.
    ''' </summary>
    Private Sub DataForCustomerComboBox_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox1.SelectedIndexChanged, ComboBox2.SelectedIndexChanged
        If ComboBox3.Visible Then ComboboxClient_Fill()
    End Sub
    ''' <summary>
    ''' The two written-bill boxes are mutually exclusive: ticking one unticks its partner. trigger
    ''' makes the partner's handler stop at its guard, so the client list is refilled once, not
    ''' twice.
    ''' </summary>
    Private Sub CbWithoutWrittenBill_CheckedChanged(ByVal sender As CheckBox, ByVal e As EventArgs) Handles CbWithoutWrittenBill.CheckedChanged
        If trigger = False Then Exit Sub
        trigger = False

        If sender.Checked And CbWithWrittenBill.Checked Then CbWithWrittenBill.Checked = False
        trigger = True
        DataForCustomerComboBox_Changed(sender, e)
    End Sub
    ''' <summary>
    ''' Mirror of CbWithoutWrittenBill_CheckedChanged for the other box of the pair.
    ''' </summary>
    Private Sub CbWithWrittenBill_CheckedChanged(ByVal sender As CheckBox, ByVal e As EventArgs) Handles CbWithWrittenBill.CheckedChanged
        If trigger = False Then Exit Sub
        trigger = False
        If sender.Checked And CbWithoutWrittenBill.Checked Then CbWithoutWrittenBill.Checked = False
        trigger = True
        DataForCustomerComboBox_Changed(sender, e)
    End Sub
    ''' <summary>
    ''' Same exclusive rule for the rent-contract pair, whose packed value is sent to both
    ''' procedures.
    ''' </summary>
    Private Sub CbWithoutRentContract_CheckedChanged(ByVal sender As CheckBox, ByVal e As EventArgs) Handles CbWithoutRentContract.CheckedChanged
        If trigger = False Then Exit Sub
        trigger = False
        If sender.Checked And CbWithRentContract.Checked Then CbWithRentContract.Checked = False
        trigger = True
        DataForCustomerComboBox_Changed(sender, e)
    End Sub
    Private Sub CbWithRentContract_CheckedChanged(ByVal sender As CheckBox, ByVal e As EventArgs) Handles CbWithRentContract.CheckedChanged
        If trigger = False Then Exit Sub
        trigger = False
        If sender.Checked And CbWithoutRentContract.Checked Then CbWithoutRentContract.Checked = False
        trigger = True
        DataForCustomerComboBox_Changed(sender, e)
    End Sub
    ''' <summary>
    ''' Reloads the client list through prc_get_customers_invoice with the same year, month and
    ''' packed filter numbers as the report, and -1 as the address id. Year and month are escaped
    ''' before being placed in the call text. Year, month and the client toggle are disabled during
    ''' the reload.
    ''' </summary>
    Private Sub ComboboxClient_Fill()
        'MultiLanguage
        Me.ComboBox1.Enabled = False
        Me.ComboBox2.Enabled = False
        Me.CbClient.Enabled = False
        Dim comboBox As String = ComboBox3.Text
        Fill_ComboBox(conn, CType(Me.ComboBox3, ComboBox), "call prc_get_customers_invoice(-1,'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Me.ComboBox1.Text) & "','" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Me.ComboBox2.Text) & "'," & CStr(Convert.ToInt32(Me.CbWithWrittenBill.Checked) + Convert.ToInt32(Me.CbWithoutWrittenBill.Checked) * 2) & "," & CStr(Convert.ToInt32(Me.CbWithRentContract.Checked) + Convert.ToInt32(Me.CbWithoutRentContract.Checked) * 2) & ")", 0, 1)
        ' Puts back the text that was in the box before the refill.
        ComboBox3.Text = comboBox
        'MultiLanguage
        Me.ComboBox1.Enabled = True
        Me.ComboBox2.Enabled = True
        Me.CbClient.Enabled = True
    End Sub
    ''' <summary>
    ''' Fills the client list whenever the box becomes visible, which happens when CbClient is
    ''' ticked.
    ''' </summary>
    Private Sub Combobox3_VisibleChanged(ByVal sender As ComboBox, ByVal e As EventArgs) Handles ComboBox3.VisibleChanged
        If sender.Visible Then ComboboxClient_Fill()
    End Sub
End Class
