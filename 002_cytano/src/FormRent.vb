' Runs one of several MySQL rent-report stored procedures and shows the result in DataGridView1
' under a painted two-level header, then can export the visible part to an Excel workbook.
' Connection details come from the command line, and the chosen report options are bound as
' procedure parameters. GetDgvData builds sep, the column indexes where each header group ends,
' together with Usable_top_row, the caption for each group. Panel2_Paint and ExportToExcel both
' read that pair, so the two lists must be rebuilt together. Column widths are saved to the
' registry per report type. ToReg has to run with the old prevType before the columns are cleared,
' and FromReg runs with the new one after loading. The trigger flag mutes reload and
' mutual-exclusion handlers while the code itself changes controls.
Imports JalbeRa
Imports JalbeRa.MySQL
Imports Microsoft.Office.Interop
Imports RenraRel
Imports VelroroCsharpClasses

Public Class FormRent
    ''' <summary>
    ''' Index 0 is the executable path, indexes 1 to 5 feed the connection string and index 6
    ''' prefixes registry parameter names. With fewer arguments the form fails while its fields are
    ''' being initialised.
    ''' </summary>
    Private ReadOnly arguments() As String = Environment.GetCommandLineArgs()
    ''' <summary>
    ''' Convert Zero Datetime=True makes MySQL zero dates come back as DateTime.MinValue, so loading
    ''' them into the DataTable does not throw.
    ''' </summary>
    Private ReadOnly sqlStr As String = "Server=" & arguments(1) & ";Database=" & arguments(2) & ";Uid=" & arguments(3) & ";Pwd=" & arguments(4) & ";Port=" & arguments(5) & ";Convert Zero Datetime=True"
    ''' <summary>
    ''' This one connection is shared by the combo fills, FillCustomers and GetDgvData, and each of
    ''' them closes it again when it finishes.
    ''' </summary>
    Public conn As New MySql.Data.MySqlClient.MySqlConnection(sqlStr)
    ''' <summary>
    ''' Filled in Load from resources. Index 0 is the blank caption over the leading columns, and
    ''' indexes 1 to 6 follow the Form_Rent_Top_* keys: unit, start remainder, dispatch, return, end
    ''' remainder and period total.
    ''' </summary>
    Dim top_row() As String = {""} 'array with name of top columns for DataGridview1
    ''' <summary>
    ''' Entry k is the caption drawn over the column span that ends at sep(k), so this list must
    ''' have at least as many entries as sep.
    ''' </summary>
    Dim Usable_top_row As List(Of String) = New List(Of String) 'Used top column by ComboBox options
    Dim Draw As Boolean = True 'enables drawing Panel with top columns names; true by default, set to false in GetDgvData before data load and set to true after data load, so draw routine will be ran only once, although eventhandler will try to run this routine on many events
    ''' <summary>
    ''' Each customer company gets its own registry subtree, which ToReg and FromReg use for the
    ''' saved column widths.
    ''' </summary>
    Private ReadOnly Reg_AppName As String = "VELRORO9001_" & ConnInfo.CustomerCompany 'registry entrypoint
    ''' <summary>
    ''' The table from the last successful load. ReadyForExcel copies this table instead of reading
    ''' the grid cells.
    ''' </summary>
    Dim dtable As DataTable = New DataTable
    ''' <summary>
    ''' Each entry is an inclusive end column of a header group. After a load the last entry is
    ''' always ColumnCount - 1, so the final group runs to the right edge of the grid.
    ''' </summary>
    Dim sep As New List(Of Integer) 'list of vertical separator indexes
    ''' <summary>
    ''' Stays empty until the first successful load, and ToReg saves nothing while it is empty.
    ''' </summary>
    Dim prevType As String = "" 'used to know where to write column width to registry; based on prior option that function was run with
    ''' <summary>
    ''' Stays False until Load has made the first year and month selections, so those selection
    ''' events neither reload the report nor run the contract-exclusion handlers.
    ''' </summary>
    Dim trigger As Boolean = False


    Private Sub FormRent_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Passing False as the second argument ignores the user's Windows overrides, so date
        ' patterns and decimal separators come only from ResMan.Culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(ResMan.Culture, False) 'it is used for ToShortDateString function; without this parameter it will give more date informaiton
        ' The pickers show only a short date because the same culture pattern is used later for
        ' the export title and the footer.
        DateTimePicker1.CustomFormat = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        DateTimePicker2.CustomFormat = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern

        top_row = {"", ResMan.GetResourceString("Form_Rent_Top_Unit", "Vieneto"), ResMan.GetResourceString("Form_Rent_Top_Remainder_start", "Likutis pradžiai"), ResMan.GetResourceString("Form_Rent_Top_Dispatched_packages", "Išdavimas"), ResMan.GetResourceString("Form_Rent_Top_Return", "Grąžinimas"), ResMan.GetResourceString("Form_Rent_Top_Remainder_end", "Likutis pabaigai"), ResMan.GetResourceString("Form_Rent_Top_Period_total", "VISO už laikotarpį")}

        LbYear.Text = ResMan.GetResourceString(LbYear.Name, "Year")  'Year
        lbProduct.Text = ResMan.GetResourceString(lbProduct.Name, lbProduct.Text)  'Product
        LbMonth.Text = ResMan.GetResourceString(LbMonth.Name, "Month")  'Month
        LbOrderNo.Text = ResMan.GetResourceString(LbOrderNo.Name, "Order Num")  'Order Num
        LbActNo.Text = ResMan.GetResourceString(LbActNo.Name, "Act Num")  'Act Num
        CbClient.Text = ResMan.GetResourceString(CbClient.Name, "Client")  'Client
        CbSumReport.Text = ResMan.GetResourceString(CbSumReport.Name, "Sum report")  'Sum report
        CbDelivery.Text = ResMan.GetResourceString(CbDelivery.Name, CbDelivery.Text)  'Deliveries
        CbReturn.Text = ResMan.GetResourceString(CbReturn.Name, CbReturn.Text)  'Returns
        LbName.Text = ResMan.GetResourceString(LbName.Name, "Name")  'Name
        LbCode.Text = ResMan.GetResourceString(LbCode.Name, "Code")  'Code
        CbDeliveryDate.Text = ResMan.GetResourceString(CbDeliveryDate.Name, "Delivery date")  'Delivery date
        CbReturnDate.Text = ResMan.GetResourceString(CbReturnDate.Name, "Return date")  'Return date
        LbObject.Text = ResMan.GetResourceString(LbObject.Name, "Object")  'Object
        BReport.Text = ResMan.GetResourceString(BReport.Name, "Report")  'Report
        BClose.Text = ResMan.GetResourceString(BClose.Name, "Close")  'Close
        BExport.Text = ResMan.GetResourceString(BExport.Name, BExport.Text)  'Export to excel
        CbRemainderEnd.Text = ResMan.GetResourceString(CbRemainderEnd.Name, CbRemainderEnd.Text)  'Remainder end
        CbRemainderStart.Text = ResMan.GetResourceString(CbRemainderStart.Name, CbRemainderStart.Text)  'Remainder start
        CbWithoutRentContract.Text = ResMan.GetResourceString(CbWithoutRentContract.Name, CbWithoutRentContract.Text)  'Without rent contract
        CbWithRentContract.Text = ResMan.GetResourceString(CbWithRentContract.Name, CbWithRentContract.Text)  'With rent contract

        Text = ResMan.GetResourceString(Name, "Form rent")

        ' DoubleBuffered is a protected property, so it can only be set through reflection; it
        ' reduces flicker while the header panels repaint over the grid.
        DataGridView1.GetType.InvokeMember("DoubleBuffered", System.Reflection.BindingFlags.SetProperty Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic, Nothing, DataGridView1, New Object() {True})


        'Fill comboboxes
        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, ComboBox1, "call prc_get_year()", 0, 1)
        ' Falls back to the last year in the list when the previous month's year is missing. An empty list
        ' gives -1, which means no selection.
        ComboBox1.SelectedIndex = IIf(ComboBox1.FindStringExact(Date.Now.AddMonths(-1).Year.ToString) = -1, ComboBox1.Items.Count - 1, ComboBox1.FindStringExact(Date.Now.AddMonths(-1).Year.ToString))
        ' Selects the previous month. In January, AddMonths(-1) gives December (index 11), and the
        ' year line above then looks for the previous year. The month combo must list the twelve
        ' months in calendar order.
        ComboBox2.SelectedIndex = Date.Now.AddMonths(-1).Month - 1
        ' Fill_ComboBox may leave the shared connection open, so it is closed here.
        If conn.State <> ConnectionState.Closed Then conn.Close()

        ' Enabled only now, after the initial selections, so the change handlers start reacting
        ' from this point on.
        trigger = True

        ' If the per-form registry parameter, keyed by arguments(6) and the form name, is "1", the
        ' report loads as soon as the form opens.
        If Core.VelroroRegistry.GetVelroroParameter(String.Format("{0}_{1}_FillFormAfterOpeningIt", arguments(6), Name), "0") = "1" Then
            GetDgvData()
        End If

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles BClose.Click
        If conn.State <> ConnectionState.Closed Then conn.Close()
        Me.Close()
    End Sub

    Private Sub BReport_Click(sender As Object, e As EventArgs) Handles BReport.Click
        ' All top-level controls are disabled so no second report or export can start while this
        ' one loads. GetDgvData catches its own exceptions, so the re-enable loop below always
        ' runs.
        For Each con As Control In Controls
            con.Enabled = False
        Next
        GetDgvData()
        For Each con As Control In Controls
            con.Enabled = True
        Next
    End Sub

    ''' <summary>
    ''' Loads the selected report. It validates the client, saves the widths of the previous report,
    ''' picks the procedure and header layout from the option checkboxes, binds the filters, loads
    ''' and formats the rows, applies hidden columns and highlighting, restores saved widths and
    ''' redraws the header. An Exit Sub inside the Try still runs the Finally block, so the
    ''' connection is closed on every path.
    ''' </summary>
    Private Sub GetDgvData()
        Try
            ' ComboBox3 is shown only while CbClient is checked, and the typed text must match a
            ' listed customer exactly before the query runs.
            If ComboBox3.Visible And ComboBox3.FindStringExact(ComboBox3.Text) = -1 Then
                MessageBox.Show(ResMan.GetResourceString("Client with that name does not exist.", "TRANSLATION NOT FOUND"), ResMan.GetResourceString("Info", "TRANSLATION NOT FOUND"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            ElseIf ComboBox3.Visible Then
                ' The client named is selected, so its id is sent below; trigger keeps this from
                ' starting a reload.
                trigger = False
                ComboBox3.SelectedIndex = ComboBox3.FindStringExact(ComboBox3.Text)
                trigger = True
            End If

            If conn.State <> ConnectionState.Open Then conn.Open()

            ' Widths are saved under the previous report's prevType here, because Columns.Clear
            ' below throws those widths away.
            If DataGridView1.ColumnCount <> 0 Then
                ToReg()
            End If

            ' The header state is reset and a repaint of Panel2 is queued. The paint runs later,
            ' so it draws from whatever sep and Usable_top_row hold at that time.
            sep.Clear()
            sep.Add(DataGridView1.ColumnCount - 1)
            Usable_top_row.Clear()
            Panel2.Invalidate()

            sep.Clear()
            ' AutoGenerateColumns makes the grid build its columns from the DataTable's column
            ' names. The name-based alignment and translation below depend on that.
            DataGridView1.AutoGenerateColumns = True
            DataGridView1.Columns.Clear()

            Dim sqlCommand As String = ""
            Dim tmp As Integer = 0


            ' Only one of these four options, or the sum report, can be checked because of
            ' Cb_CheckedChanged. When none of the four is checked, the general rent report runs.
            If CbReturn.Checked Then
                sqlCommand = "call prc_get_Return_report(@p_adrid,@p_year,@p_month,@p_uznum,@p_aktnum,@p_pav,@p_kodas,@p_grazindate,@p_objekt,@p_contract)"
                ' Group 0 covers columns 0 to 11 with a blank caption and group 1 covers 12 to 16
                ' with the unit caption. The return caption then covers 17 up to the last column,
                ' whose separator is appended after loading.
                sep.AddRange({11, 16})
                Usable_top_row.Add(top_row(0))
                Usable_top_row.Add(top_row(1))
                Usable_top_row.Add(top_row(4))
            ElseIf CbDelivery.Checked Then
                sqlCommand = "call prc_get_Delivery_report(@p_adrid,@p_year,@p_month,@p_uznum,@p_aktnum,@p_pav,@p_kodas,@p_isdavdate,@p_objekt,@p_contract)"
                sep.AddRange({11, 16})
                Usable_top_row.Add(top_row(0))
                Usable_top_row.Add(top_row(1))
                Usable_top_row.Add(top_row(3))
            ElseIf CbRemainderEnd.Checked Then 'remainder at end
                sqlCommand = "call prc_get_rent_end_balance_report(@p_adrid,@p_year,@p_month,@p_uznum,@p_aktnum,@p_pav,@p_kodas,@p_objekt,@p_contract)"
                sep.AddRange({11, 16})
                Usable_top_row.Add(top_row(0))
                Usable_top_row.Add(top_row(1))
                Usable_top_row.Add(top_row(5))
            ElseIf CbRemainderStart.Checked Then 'remainder at start
                sqlCommand = "call prc_get_rent_start_balance_report(@p_adrid,@p_year,@p_month,@p_uznum,@p_aktnum,@p_pav,@p_kodas,@p_objekt,@p_contract)"
                sep.AddRange({11, 16})
                Usable_top_row.Add(top_row(0))
                Usable_top_row.Add(top_row(1))
                Usable_top_row.Add(top_row(2))
            Else
                ' The general report has six fixed separators plus the closing one, giving seven
                ' groups, which matches the seven captions of top_row.
                sqlCommand = "Call prc_get_rent_report(@p_adrid,@p_year,@p_month,@p_uznum,@p_aktnum,@p_pav,@p_kodas,@p_objekt,@p_sumine,@p_sask,@p_contract)"
                'Generating vertical separators
                sep.AddRange({11, 16, 20, 28, 35, 38})
                'Generating top columns
                Usable_top_row.AddRange(top_row.ToArray)
            End If


            Using command As New MySql.Data.MySqlClient.MySqlCommand(sqlCommand, conn)
                ' Every command gets the same parameter set, whichever call text was chosen above.
                If CbSumReport.Checked Then
                    command.Parameters.AddWithValue("@p_sumine", 1)
                Else
                    command.Parameters.AddWithValue("@p_sumine", 0)
                End If

                ' -1 is sent when the client filter is hidden; otherwise the selected customer's
                ' value is sent.
                If ComboBox3.Visible Then
                    If ComboBox3.Items.Count > 0 Then
                        If ComboBox3.SelectedItem(1) <> "" Then
                            command.Parameters.AddWithValue("@p_adrid", ComboBox3.SelectedValue)
                        End If
                    End If
                Else
                    command.Parameters.AddWithValue("@p_adrid", -1)
                End If

                command.Parameters.AddWithValue("@p_year", ComboBox1.Text)
                command.Parameters.AddWithValue("@p_month", ComboBox2.Text)

                command.Parameters.AddWithValue("@p_uznum", TextBox1.Text)
                command.Parameters.AddWithValue("@p_aktnum", TextBox2.Text)
                command.Parameters.AddWithValue("@p_pav", TextBox4.Text)
                command.Parameters.AddWithValue("@p_kodas", TextBox3.Text)
                command.Parameters.AddWithValue("@p_objekt", TextBox5.Text)
                ' The contract filter is encoded as "with" alone = 1, "without" alone = 2, and
                ' neither = 0. The two checkboxes uncheck each other, so both being checked does
                ' not come from the user.
                command.Parameters.AddWithValue("@p_contract", Convert.ToInt32(CbWithRentContract.Checked) + Convert.ToInt32(CbWithoutRentContract.Checked) * 2)

                ' A date filter is sent only when its picker is visible, which requires both the
                ' report option and its date checkbox. Otherwise the parameter is null.
                If DateTimePicker2.Visible Then
                    command.Parameters.AddWithValue("@p_grazindate", DateTimePicker2.Value)
                Else
                    command.Parameters.AddWithValue("@p_grazindate", Nothing)
                End If
                If DateTimePicker1.Visible Then
                    command.Parameters.AddWithValue("@p_isdavdate", DateTimePicker1.Value)
                Else
                    command.Parameters.AddWithValue("@p_isdavdate", Nothing)
                End If

                command.Parameters.AddWithValue("@p_sask", 0)
                Dim sql As String = DB.GetQueryFromCommand(command)

                Using reader As MySql.Data.MySqlClient.MySqlDataReader = command.ExecuteReader
                    Dim dt As New DataTable
                    dt.Load(reader)
                    ' Every Decimal, Double, Integer or Long cell is rewritten with its text form,
                    ' in which both ',' and '.' are replaced by the current culture's decimal
                    ' separator.
                    For rowIndex = 0 To dt.Rows.Count - 1
                        For cellsIndex = 0 To dt.Columns.Count - 1
                            If dt.Rows(rowIndex)(cellsIndex).GetType = 0D.GetType Or dt.Rows(rowIndex)(cellsIndex).GetType = 0R.GetType Or dt.Rows(rowIndex)(cellsIndex).GetType = 0.GetType Or dt.Rows(rowIndex)(cellsIndex).GetType = CType(0L, Long).GetType Then
                                dt.Rows(rowIndex)(cellsIndex) = dt.Rows(rowIndex)(cellsIndex).ToString.Replace(",", Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator).Replace(".", Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator)
                            End If
                        Next
                    Next
                    ' Stored for the export, which copies this table and removes the hidden
                    ' columns and rows from the copy.
                    dtable = dt
                    DataGridView1.DataSource = dt


                    ' Columns are matched by their exact DataTable names. The names in the first
                    ' array are right-aligned and those in the second are centred; all other
                    ' columns keep the grid default.
                    Dim street_array() As String = {"Unit_Prime Cost", "Unit_% of prime cost", "Unit_Month rent", "Unit_Day rent", "Unit_Weight", "Starting balance_Quantity", "Starting balance_Prime Cost", "Starting balance_Weight", "Starting balance_Total rent", "Delivery_Quantity", "Delivery_Prime Cost", "Delivery_Weight", "Delivery_Total rent", "Delivery_Number of fee-free days", "Delivery_Total deductible", "Return_Quantity", "Return_Prime cost", "Return_Weight", "Return_Number of fee-free days", "Return_Total deductible", "End balance_Quantity", "End balance_Prime Cost", "End balance_Weight", "Total over the period_Amount rent", "Total over the period_Amount deductible", "Total over the period_Rental fee"}
                    Dim center_array() As String = {"Order Data", "Start date", "Form_Rent_Unit", "Delivery_Date", "Retur_Date"}

                    'aligning to right cells from street_array
                    For i As Integer = 0 To DataGridView1.Columns.Count - 1
                        ' With Programmatic sort mode, a header click does not sort by itself, so
                        ' right-clicks on headers can open the column-hiding dialog without
                        ' reordering rows.
                        DataGridView1.Columns(i).SortMode = DataGridViewColumnSortMode.Programmatic
                        If center_array.Contains(DataGridView1.Columns(i).Name) Then
                            DataGridView1.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        End If
                        If street_array.Contains(DataGridView1.Columns(i).Name) Then
                            DataGridView1.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        End If
                    Next
                    ' The grid must have at least six columns here. Freezing column 5 also keeps
                    ' every column to its left in place, and Panel5 sizes itself from these frozen
                    ' columns.
                    DataGridView1.Columns(0).Frozen = True
                    DataGridView1.Columns(4).Frozen = True
                    DataGridView1.Columns(5).Frozen = True

                    'Char conversions
                    For i = 0 To dt.Columns.Count - 1
                        ' These text columns are passed through Core.CharsConversions.Charc_swli.
                        ' Because the grid is bound to the same table, the converted text is what
                        ' the grid shows.
                        If dt.Columns(i).ColumnName = "Customer" Or dt.Columns(i).ColumnName = "Object" Or dt.Columns(i).ColumnName = "Name" Or dt.Columns(i).ColumnName = "Form_Rent_Unit" Then
                            For j = 0 To dt.Rows.Count - 1
                                dt.Rows(j)(i) = Core.CharsConversions.Charc_swli(dt.Rows(j)(i).ToString)
                            Next
                        End If
                    Next

                End Using
            End Using


            ' A single row or no columns counts as no data. The binding and header captions are
            ' cleared before the message so no stale header stays drawn.
            If DataGridView1.RowCount = 1 Or DataGridView1.Columns.Count = 0 Then
                DataGridView1.DataSource = Nothing
                Usable_top_row.Clear()
                Draw_Panel2()
                MessageBox.Show(ResMan.GetResourceString("Data not found in database.", "TRANSLATION NOT FOUND"), ResMan.GetResourceString("Info", "TRANSLATION NOT FOUND"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Column names stored in the registry for this form are hidden. Columns 1 to 3 are
            ' hidden afterwards whatever the stored list says.
            Dim hiddencolumns As String() = frmHideColumns.FromReg(Name)
            For Each column As DataGridViewColumn In DataGridView1.Columns
                If hiddencolumns.Contains(column.Name) Then
                    column.Visible = False
                Else
                    column.Visible = True
                End If
            Next

            For i As Integer = 1 To 3
                DataGridView1.Columns.Item(i).Visible = False
            Next

            ' Column 1 is hidden but acts as a row flag: rows where it equals 1 turn yellow.
            ' DataGridView1_Sorted and the Excel export apply the same rule.
            For Each row As DataGridViewRow In DataGridView1.Rows
                If row.Cells(1).Value = 1 Then
                    row.DefaultCellStyle.BackColor = Color.Yellow
                End If
            Next

            If conn.State <> ConnectionState.Closed Then conn.Close()

            'Retrieve last saved cols dimentions
            If CbReturn.Checked Then
                prevType = "Return"
            ElseIf CbDelivery.Checked Then
                prevType = "Delivery"
            ElseIf CbSumReport.Checked Then
                prevType = "SumReport"
            ElseIf CbRemainderEnd.Checked Then
                prevType = "RemainderEnd"
            ElseIf CbRemainderStart.Checked Then
                prevType = "RemainderStart"
            Else
                prevType = "Generic"
            End If

            ' Draw is off while widths are set one column at a time, so ColumnWidthChanged does
            ' not redraw the header for each column. Draw_Panel2 below redraws it once.
            Draw = False
                Dim keywordfromreg As String = FromReg(prevType)
                ' Without a stored value the columns auto-size. Otherwise the value is a ';' list
                ' of widths by column index, and extra entries or extra columns are ignored. For
                ' example, "50;120;80" on a 40-column grid sets only the first three. A
                ' non-numeric entry makes Convert.ToInt16 throw into the outer Catch.
                If keywordfromreg = Nothing Then
                    DataGridView1.AutoResizeColumns()
                Else
                    Dim keywordarr() As String = keywordfromreg.Split(";"c)
                    For i As Short = 0 To Math.Min(DataGridView1.ColumnCount, keywordarr.Length) - 1
                        DataGridView1.Columns(i).Width = Convert.ToInt16(keywordarr(i))
                    Next
                End If
            Draw = True

            ' This closing separator makes the last header group reach the final column.
            sep.Add(DataGridView1.ColumnCount - 1)

            Draw_Panel2()

            Panel5.Invalidate()

            'translate header text
            For column = 0 To DataGridView1.Columns.Count - 1
                ' Each header text is replaced by the resource found under its own text, which is
                ' the column name. In the grid's last row, cells whose text is exactly "Viso" are
                ' also looked up in the resources.
                DataGridView1.Columns(column).HeaderText = ResMan.GetResourceString(DataGridView1.Columns(column).HeaderText, "TRANSLATION NOT FOUND")
                If DataGridView1(column, DataGridView1.RowCount - 1).Value.ToString = "Viso" Then
                    DataGridView1(column, DataGridView1.RowCount - 1).Value = ResMan.GetResourceString(DataGridView1(column, DataGridView1.RowCount - 1).Value, "TRANSLATION NOT FOUND")
                End If
            Next

        Catch ex As Exception
            ' Errors are reported with this method's name and not re-thrown, so callers such as
            ' BReport_Click carry on normally.
            Core.Exception.ExceptionMessage(ex.Message, NameOf(GetDgvData))
        Finally
            If conn.State <> ConnectionState.Closed Then conn.Close()
            DataGridView1.Invalidate()
        End Try
    End Sub

    ''' <summary>
    ''' Walks the columns left to right and adds up the widths of visible ones. When the index
    ''' reaches the next sep entry, it draws one box with that group's caption and starts a new
    ''' group. Hidden columns add no width. With sep {11,16,...}, the first box spans visible
    ''' columns 0 to 11 and shows Usable_top_row(0).
    ''' </summary>
    Private Sub Panel2_Paint(sender As Panel, e As PaintEventArgs) Handles Panel2.Paint
        If DataGridView1.RowCount = 0 Then Exit Sub
        Dim fontHeading As New Font(DataGridView1.ColumnHeadersDefaultCellStyle.Font.FontFamily, DataGridView1.ColumnHeadersDefaultCellStyle.Font.Size, FontStyle.Bold)
        Dim Alignment As New StringFormat With {
            .Alignment = StringAlignment.Center,
            .LineAlignment = StringAlignment.Center
        }
        Dim PenBorder As New Pen(Color.Black, 1) With {.Alignment = Drawing2D.PenAlignment.Inset}

        Dim rects As New List(Of Rectangle)

        ' The first box starts with one extra pixel, and each box is widened by one more, so
        ' neighbouring borders overlap and do not leave gaps.
        Dim width As Integer = 1
        Dim location As Integer = 0
        Dim xdraw1 As Integer = 0
        For x As Integer = 0 To DataGridView1.ColumnCount - 1
            If DataGridView1.Columns(x).Visible Then
                width += DataGridView1.Columns(x).Width
            End If
            If xdraw1 < sep.Count Then
                If x = sep(xdraw1) Then
                    width += 1
                    rects.Add(New Rectangle(location, 0, width, sender.Height))
                    width -= 1
                    ' Groups whose columns are all hidden are not painted. Such a first group has
                    ' width 1 + 1 = 2, and a later one has 0 + 1 = 1, so both fail the test.
                    If rects(xdraw1).Width > 2 Then
                        e.Graphics.FillRectangle(SystemBrushes.Window, rects.Item(xdraw1))
                        Using textBrush As New SolidBrush(DataGridView1.ColumnHeadersDefaultCellStyle.ForeColor)
                            e.Graphics.DrawString(Usable_top_row(xdraw1), fontHeading, textBrush, rects.Item(xdraw1), Alignment)
                        End Using
                        e.Graphics.DrawRectangle(PenBorder, rects.Item(xdraw1))
                    End If
                    xdraw1 += 1
                    location += width
                    width = 0
                End If
            End If
        Next
        fontHeading.Dispose()
        Alignment.Dispose()
        PenBorder.Dispose()
    End Sub

    ''' <summary>
    ''' Sized to the visible frozen columns plus one pixel and pulled to the front on every paint.
    ''' Unlike Panel2, it is never shifted when the grid scrolls, so it stays over the frozen area.
    ''' </summary>
    Private Sub Panel5_Paint(sender As Panel, e As PaintEventArgs) Handles Panel5.Paint 'fill background of panel5, to cover DataGridView
        If DataGridView1.RowCount = 0 Then Exit Sub
        sender.BringToFront()
        Dim fontHeading As New Font(DataGridView1.ColumnHeadersDefaultCellStyle.Font.FontFamily, DataGridView1.ColumnHeadersDefaultCellStyle.Font.Size, FontStyle.Bold)
        Dim Alignment As New StringFormat With {
            .Alignment = StringAlignment.Center,
            .LineAlignment = StringAlignment.Center
        }
        Dim PenBorder As New Pen(Color.Black, 1) With {.Alignment = Drawing2D.PenAlignment.Inset}
        Dim rects As New Rectangle
        Dim width As Integer = 1
        Dim location As Integer = 0
        Dim xdraw1 As Integer = 0
        For x = 0 To DataGridView1.ColumnCount - 1
            If DataGridView1.Columns(x).Visible And DataGridView1.Columns(x).Frozen Then
                width += DataGridView1.Columns(x).Width
            End If
        Next
        sender.Width = width
        rects = New Rectangle(0, 0, width, sender.Height)
        e.Graphics.FillRectangle(SystemBrushes.Window, rects)
        e.Graphics.DrawRectangle(PenBorder, rects)
        fontHeading.Dispose()
        Alignment.Dispose()
        PenBorder.Dispose()
    End Sub

    ''' <summary>
    ''' Only a right-click on a column header opens the hide dialog. Afterwards the header is
    ''' redrawn because the visible widths may have changed.
    ''' </summary>
    Private Sub Dgv1_header_click(sender As DataGridView, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.ColumnHeaderMouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim fh As New frmHideColumns(DataGridView1.Columns, {1, 2, 3}, Nothing)
            fh.ShowDialog(Me)
            Draw_Panel2()
            Panel5.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Panel2 is wider than the grid and is moved left by the horizontal scroll offset, so its
    ''' group boxes stay aligned with the columns below them.
    ''' </summary>
    Private Sub Datagridview1_scroll(sender As DataGridView, e As EventArgs) Handles DataGridView1.Scroll, DataGridView1.Resize
        Panel2.Location = New Point(DataGridView1.Location.X - sender.HorizontalScrollingOffset, Panel2.Location.Y)
    End Sub

    Private Sub Me_Resize(sender As FormRent, e As EventArgs) Handles Me.Resize
        Draw_Panel2()
        Panel5.Invalidate()
    End Sub

    Private Sub DataGridView1_ColumnWidthChanged(sender As DataGridView, e As DataGridViewColumnEventArgs) Handles DataGridView1.ColumnWidthChanged
        If Draw Then
            Draw_Panel2()
            Panel5.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' The yellow flag rule is re-applied after each sort, except in sum-report mode, where the
    ''' rows keep their current colours.
    ''' </summary>
    Private Sub DataGridView1_Sorted(sender As DataGridView, e As EventArgs) Handles DataGridView1.Sorted
        If Not CbSumReport.Checked Then
            DataGridView1.RowsDefaultCellStyle.BackColor = Color.White
            For Each row As DataGridViewRow In DataGridView1.Rows
                If row.Cells(1).Value = 1 Then
                    row.DefaultCellStyle.BackColor = Color.Yellow
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' The panel width is 3 pixels plus the width of every column, hidden ones included. The panel
    ''' is then repositioned with the same scroll offset used in Datagridview1_scroll.
    ''' </summary>
    Private Sub Draw_Panel2()
        Dim tmp As Int16 = 3
        If DataGridView1.Columns.Count > 0 Then
            For i As Integer = 0 To DataGridView1.ColumnCount - 1
                tmp += DataGridView1.Columns(i).Width
            Next
            Panel2.Width = tmp
            Panel2.Invalidate()
            Panel2.Location = New Point(DataGridView1.Location.X - DataGridView1.HorizontalScrollingOffset, Panel2.Location.Y)
        End If
    End Sub

    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CbDeliveryDate.CheckedChanged
        ' GetDgvData sends a date filter only when its picker is visible, so this visibility acts
        ' as the filter switch.
        DateTimePicker1.Visible = CbDeliveryDate.Checked
    End Sub

    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CbReturnDate.CheckedChanged
        DateTimePicker2.Visible = CbReturnDate.Checked
    End Sub

    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CbClient.CheckedChanged
        ComboBox3.Visible = CbClient.Checked
    End Sub

    ''' <summary>
    ''' Widths are written as a ';' list, such as "50;120", under the value name made of the form
    ''' name, prevType and "LangIlgiai". FromReg reads the same name. Nothing is saved before the
    ''' first load because prevType is still empty.
    ''' </summary>
    Private Sub ToReg()
        Try
            If prevType = "" Then
                Exit Sub
            End If
            Dim result As New List(Of String)
            For Each col As DataGridViewColumn In DataGridView1.Columns
                result.Add(col.Width)
            Next
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\" & Reg_AppName & "\PARAMETRAI", Name & prevType & "LangIlgiai", Join(result.ToArray, ";"))
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, NameOf(ToReg))
        End Try
    End Sub

    Private Function FromReg(ByVal gridType As String) As String
        Try
            ' Returns the stored string, or Nothing when the value is missing. IIf evaluates both
            ' branches, so the registry is read twice.
            Return IIf(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\" & Reg_AppName & "\PARAMETRAI", Name & gridType & "LangIlgiai", Nothing) <> Nothing, My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\" & Reg_AppName & "\PARAMETRAI", Name & gridType & "LangIlgiai", Nothing), Nothing)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, NameOf(FromReg))
            ' On a registry error the caller gets Nothing and auto-sizes the columns.
            Return Nothing
        End Try
    End Function

    Private Sub Me_Closing(sender As FormRent, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the widths of the report that is open when the form closes, under the current
        ' prevType.
        If DataGridView1.ColumnCount <> 0 Then
            ToReg()
        End If
    End Sub

    Private Sub BExport_Click(sender As Object, e As EventArgs) Handles BExport.Click
        If DataGridView1.RowCount = 0 Then Exit Sub
        ExportToExcel()
    End Sub

    ''' <summary>
    ''' Copies dtable and removes from the copy the columns and rows that are hidden in the grid.
    ''' This relies on the grid order matching the table order. tmp tracks the position in the
    ''' shrinking copy. For example, with grid columns 0 to 5 and 1 to 3 hidden, tmp reaches 1, then
    ''' three removals happen at index 1, and columns 0, 4 and 5 remain.
    ''' </summary>
    Private Function ReadyForExcel()
        Dim tmp As Short = 0
        Dim dtablecopy As DataTable = dtable.Copy
        For i As Short = 0 To DataGridView1.ColumnCount - 1
            If Not DataGridView1.Columns(i).Visible Then
                dtablecopy.Columns.RemoveAt(tmp)
                tmp -= 1
            End If
            tmp += 1
        Next
        tmp = 0
        For i As Short = 0 To DataGridView1.RowCount - 1
            If Not DataGridView1.Rows(i).Visible Then
                dtablecopy.Rows.RemoveAt(tmp)
                tmp -= 1
            End If
            tmp += 1
        Next

        'translate "viso" row values
        For column = 0 To dtablecopy.Columns.Count - 1
            If dtablecopy.Rows(dtablecopy.Rows.Count - 1)(column).ToString = "Viso" Then
                dtablecopy.Rows(dtablecopy.Rows.Count - 1)(column) = ResMan.GetResourceString(dtablecopy.Rows(dtablecopy.Rows.Count - 1)(column), "TRANSLATION NOT FOUND")
            End If
        Next

        Return dtablecopy
    End Function

    ''' <summary>
    ''' Builds a workbook with this layout: rows 1 to 4 hold the title, lessor, tenant and object,
    ''' and period; row 5 holds the group captions; row 6 holds the column headers; data starts at
    ''' row 7, followed by a footer. The file is saved under an Export folder beside the executable,
    ''' and Excel is then shown to the user.
    ''' </summary>
    Private Sub ExportToExcel()
        For Each con As Control In Controls
            con.Enabled = False
        Next

        Dim dtable2export As DataTable = ReadyForExcel()

        ' The Finally block restores this culture.
        Dim LocalCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture 'saving ClientsCulture
        Dim oExcel As New Excel.Application
        Dim oBooks As Excel.Workbook = Nothing
        Dim oSheet As Excel.Worksheet = Nothing

        Try


            oBooks = oExcel.Workbooks.Add
            oSheet = oBooks.Sheets(1)

            Dim r As Integer = 0
            Dim c As Integer = 0
            Dim vText As String = Text
            Dim ReportPeriod As Boolean = True

            'FIRST ROW HEADER
            If CbDelivery.Checked Then
                vText = CbDelivery.Text
                If CbDeliveryDate.Checked Then
                    vText = $"{vText} {DateTimePicker1.Value}"
                    ReportPeriod = False
                End If
            End If
            If CbReturn.Checked Then
                vText = CbReturn.Text
                If CbReturnDate.Checked Then
                    vText = $"{vText} {DateTimePicker2.Value}"
                    ReportPeriod = False
                End If
            End If
            If CbRemainderStart.Checked Then
                vText = CbRemainderStart.Text & " " & New Date(Convert.ToInt32(ComboBox1.Text), ComboBox2.SelectedIndex + 1, 1).ToShortDateString
                ReportPeriod = False
            End If
            If CbRemainderEnd.Checked Then
                vText = $"{CbRemainderEnd.Text} {Core.Month.GetLastDayOfMonth(New Date(Convert.ToInt32(ComboBox1.Text), ComboBox2.SelectedIndex + 1, 1)).ToShortDateString}"
                ReportPeriod = False
            End If

            With oExcel
                ' Turns off Excel's number-stored-as-text check, because numeric cells were turned
                ' into text during loading.
                .ErrorCheckingOptions.NumberAsText = False
                r += 1
                .Range(.Cells(r, 1), .Cells(r, dtable2export.Columns.Count)).Merge()

                .Cells(r, 1) = vText
                .Cells(r, 1).Font.Bold = True
                .Cells(r, 1).HorizontalAlignment = Excel.Constants.xlCenter
                r += 1
                .Range(.Cells(r, 1), .Cells(r, dtable2export.Columns.Count)).Merge()
                .Cells(r, 1).Font.Bold = True

                ' Lessor name, code and address are read through the ConnInfo registry getters.
                .Cells(r, 1) = $"{ResMan.GetResourceString("Lessor", "Lessor")}: {ConnInfo.GetMainCompNameFromWinReg}; {ConnInfo.GetMainCompCodeFromWinReg}; {ConnInfo.GetMainCompAddrFromWinReg}"
                r += 1
                .Range(.Cells(r, 1), .Cells(r, dtable2export.Columns.Count)).Merge()
                .Cells(r, 1).HorizontalAlignment = Excel.Constants.xlLeft
                Dim tmpStr As String = ""
                ' The tenant name comes from column 1 of the selected customer item. The object
                ' filter is added after it, or stands alone when no client filter is shown.
                If ComboBox3.Visible AndAlso ComboBox3.SelectedItem IsNot Nothing Then tmpStr = String.Format("{0}: {1}", ResMan.GetResourceString("Tennant", "Tennant"), ComboBox3.SelectedItem(1))

                If TextBox5.TextLength > 0 Then
                    If ComboBox3.Visible Then tmpStr &= String.Format(" {0}: {1}", ResMan.GetResourceString("Object", "Object"), TextBox5.Text) Else tmpStr = String.Format("{0}: {1}", ResMan.GetResourceString("Object", "Object"), TextBox5.Text)
                End If


                .Cells(r, 1).Font.Bold = True
                .Cells(r, 1) = tmpStr
                r += 1
                .Range(.Cells(r, 1), .Cells(r, dtable2export.Columns.Count)).Merge()
                .Cells(r, 1).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                .Cells(r, 1).Font.Bold = True

                If ReportPeriod Then
                    .Cells(r, 1) = $"{ResMan.GetResourceString("Period from", "TRANSLATION NOT FOUND")} {New Date(Convert.ToInt32(ComboBox1.Text), ComboBox2.SelectedIndex + 1, 1).ToShortDateString} {ResMan.GetResourceString("to", "TRANSLATION NOT FOUND")} {Core.Month.GetLastDayOfMonth(New Date(Convert.ToInt32(ComboBox1.Text), ComboBox2.SelectedIndex + 1, 1)).ToShortDateString}"
                End If

                r += 1

                'SECOND ROW HEADER
                Dim temp_sep(sep.Count - 1) As Integer
                sep.CopyTo(temp_sep)
                For i As Short = 0 To temp_sep.Count - 1
                    temp_sep(i) += 1 + dtable2export.Columns.Count - DataGridView1.ColumnCount
                Next
                ' The first group gets no caption or border because its caption is blank. Each
                ' later group i spans the sheet columns after temp_sep(i - 1) through temp_sep(i).
                .Range(.Cells(r, 1), .Cells(r, temp_sep(0))).Merge()
                For i As Short = 1 To temp_sep.Count - 1
                    .Range(.Cells(r, temp_sep(i - 1) + 1), .Cells(r, temp_sep(i))).Merge()
                    .Range(.Cells(r, temp_sep(i - 1) + 1), .Cells(r, temp_sep(i))).Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                    .Range(.Cells(r, temp_sep(i - 1) + 1), .Cells(r, temp_sep(i))).Borders.Weight = Excel.XlBorderWeight.xlMedium

                    .Cells(r, temp_sep(i - 1) + 1) = Usable_top_row(i)
                    .Cells(r, temp_sep(i - 1) + 1).Font.bold = True
                    .Cells(r, temp_sep(i - 1) + 1).horizontalAlignment = Excel.Constants.xlCenter
                Next

                'Third and other rows header
                r += 1

                ' For each exported column, tmp moves past hidden grid columns to reach the
                ' matching visible grid column, and that column's translated header text is
                ' written.
                Dim tmp As Int16 = 0
                For i As Integer = 0 To dtable2export.Columns.Count - 1
                    .Cells(r, i + 1).Font.Bold = True
                    .Cells(r, i + 1).Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                    .Cells(r, i + 1).Borders.Weight = Excel.XlBorderWeight.xlThin
                    While Not DataGridView1.Columns(tmp).Visible And tmp < DataGridView1.ColumnCount
                        tmp += 1
                    End While
                    .Cells(r, i + 1) = DataGridView1.Columns(tmp).HeaderText.ToString
                    tmp += 1
                Next

                ' Need to make two passes bcoz we need a range of rows and cols for fast array assignment
                Dim excelData(dtable2export.Rows.Count - 1, dtable2export.Columns.Count - 1) As Object
                Dim dr As DataRow
                For rowIdx As Integer = 0 To dtable2export.Rows.Count - 1
                    dr = dtable2export.Rows(rowIdx)
                    For colIdx As Integer = 0 To dtable2export.Columns.Count - 1
                        excelData(rowIdx, colIdx) = dr.Item(colIdx)
                    Next
                Next

                ' Copy the data into the Excel file at once
                r += 1
                Dim oRange1 As Excel.Range = oSheet.Cells(r, 1)
                Dim oRange2 As Excel.Range = oSheet.Cells(r + dtable2export.Rows.Count - 1, dtable2export.Columns.Count)
                Dim oRange As Excel.Range = oSheet.Range(oRange1, oRange2)
                oRange.Value = excelData
                oRange.Borders.LineStyle = Excel.XlLineStyle.xlContinuous
                oRange.Borders.Weight = Excel.XlBorderWeight.xlThin

                'make total row bold
                Dim oRangeBold1 As Excel.Range = oSheet.Cells(r + dtable2export.Rows.Count - 1, 1)
                Dim oRangeBold2 As Excel.Range = oSheet.Cells(r + dtable2export.Rows.Count - 1, dtable2export.Columns.Count)
                Dim oRangeBold As Excel.Range = oSheet.Range(oRangeBold1, oRangeBold2)
                oRangeBold.Font.Bold = True


                'yellow about return rows
                Dim rowoffset As Integer = 7
                For i As Short = 0 To dtable2export.Rows.Count - 1
                    If DataGridView1(1, i).Value = 1 Then
                        .Range(.Cells(rowoffset + i, 1), .Cells(rowoffset + i, dtable2export.Columns.Count)).Interior.Color = ColorTranslator.ToOle(Color.Yellow)
                    End If
                Next

                ' A medium left border is drawn after each group, from the header row (6) down to
                ' the last data row (6 + row count). The line below draws the bottom edge of the
                ' groups on that last row.
                For i As Short = 0 To temp_sep.Count - 1
                    .Range(.Cells(rowoffset - 1, temp_sep(i) + 1), .Cells(rowoffset - 1 + dtable2export.Rows.Count, temp_sep(i) + 1)).Borders(Excel.XlBordersIndex.xlEdgeLeft).Weight = Excel.XlBorderWeight.xlMedium
                Next
                .Range(.Cells(rowoffset - 1 + dtable2export.Rows.Count, temp_sep(0) + 1), .Cells(rowoffset - 1 + dtable2export.Rows.Count, temp_sep(temp_sep.Count - 1))).Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = Excel.XlBorderWeight.xlMedium 'bottom line

                ' Alignment is copied from the first row of each visible grid column. grid_i
                ' counts only visible columns, so it stays in step with the exported sheet
                ' columns.
                Dim grid_i As Integer = 1
                For Each column As DataGridViewColumn In DataGridView1.Columns
                    If DataGridView1(column.Index, 0).Visible Then
                        With DataGridView1(column.Index, 0).InheritedStyle
                            If .Alignment = DataGridViewContentAlignment.MiddleRight Then oExcel.Range(oExcel.Cells(r, grid_i), oExcel.Cells(r + dtable2export.Rows.Count, grid_i)).HorizontalAlignment = Excel.Constants.xlRight
                            If .Alignment = DataGridViewContentAlignment.MiddleCenter Then oExcel.Range(oExcel.Cells(r, grid_i), oExcel.Cells(r + dtable2export.Rows.Count, grid_i)).HorizontalAlignment = Excel.Constants.xlCenter
                            If .Alignment = DataGridViewContentAlignment.MiddleLeft Then oExcel.Range(oExcel.Cells(r, grid_i), oExcel.Cells(r + dtable2export.Rows.Count, grid_i)).HorizontalAlignment = Excel.Constants.xlLeft
                        End With
                        grid_i += 1
                    End If
                Next

                oSheet.Columns.AutoFit()

                'clearing zero values
                For i As Short = 0 To dtable2export.Rows.Count - 2
                    If Not IsNothing(.Cells(r + i, 4).Value2) Then
                        If .Cells(r + i, 4).Value2.ToString = "0" Then
                            .Cells(r + i, 4).Value = ""
                        End If
                    End If
                    If Not IsNothing(.Cells(r + i, 5).Value2) Then
                        If .Cells(r + i, 5).Value2.ToString = "0" Then
                            .Cells(r + i, 5).Value = ""
                        End If
                    End If
                Next
            End With

            ' Characters that are invalid in file names split the title and are joined back with
            ' '-', so "A:B" becomes "A-B".
            Dim path As String = Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "Export" & System.IO.Path.DirectorySeparatorChar & String.Join("-", vText.Split(System.IO.Path.GetInvalidFileNameChars()))
            'file name by dates

            If ReportPeriod Then  'save only if report does not return atskiras dates
                ' The month suffix is year then month for en-US and month then year otherwise. '/'
                ' in a custom format is replaced by the culture's date separator, so when that
                ' separator is '/' or '\', '-' is used to keep the name a valid path segment.
                If ResMan.CompanyLanguage = "en-US" Then
                    Dim format As String = "yyyy/MM"
                    If Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.DateSeparator = "/" Or Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.DateSeparator = "\" Then
                        format = "yyyy-MM"
                    End If
                    path &= " " & New Date(Convert.ToInt32(ComboBox1.Text), CInt(ComboBox2.Text), 1).ToString(format)
                Else
                    Dim reverseformat As String = "MM/yyyy"
                    If Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.DateSeparator = "/" Or Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.DateSeparator = "\" Then
                        reverseformat = "MM-yyyy"
                    End If
                    path &= " " & New Date(Convert.ToInt32(ComboBox1.Text), CInt(ComboBox2.Text), 1).ToString(reverseformat)
                End If
            End If
            If CbClient.Checked Then
                ' The client name is appended with path-breaking characters removed.
                path &= String.Format(" {0}", ComboBox3.Text.Replace("\", "").Replace("/", "").Replace(":", "").Replace("?", "").Replace("""", "").Replace(" < ", "").Replace(" > ", "").Replace("|", "").Replace("<", "").Replace(">", "").Replace("*", ""))
            End If

            path &= ".xlsx"
            Dim aptywos_path As String = path
            ' If the name is taken, a counter is added: the name becomes RemoveExt(path), then
            ' "(1)", "(2)" and so on, then GetExtn(path), until no file with that name exists.
            If Core.FileRoutines.FileInUse(aptywos_path) Or System.IO.File.Exists(aptywos_path) Then
                Dim i As Integer = 0
                While System.IO.File.Exists(aptywos_path)
                    i += 1
                    aptywos_path = FormPrintFromTemplate.RemoveExt(path) & "(" & i & ")" & FormPrintFromTemplate.GetExtn(path)
                End While
            End If

            ' r was 7, the first data row, so the footer goes to 8 + row count, leaving one blank
            ' row after the last data row at 6 + row count.
            r += dtable2export.Rows.Count + 1

            With oExcel
                .Range(.Cells(r, 1), .Cells(r, dtable2export.Columns.Count)).Merge()
                ' The footer lists the text filters that were used: order number, act number,
                ' product code and name, and the contract option.
                Dim reportCritPhrase As String = ""
                If TextBox1.Text <> "" Then reportCritPhrase &= $"{LbOrderNo.Text}: {TextBox1.Text} "
                If TextBox2.Text <> "" Then reportCritPhrase &= $"{LbActNo.Text}: {TextBox2.Text} "
                If TextBox3.Text <> "" Or TextBox4.Text <> "" Then
                    If TextBox3.Text = "" Then
                        reportCritPhrase &= $"{lbProduct.Text}: {TextBox4.Text} "
                    ElseIf TextBox4.Text = "" Then
                        reportCritPhrase &= $"{lbProduct.Text}: {TextBox3.Text} "
                    Else
                        reportCritPhrase &= $"{lbProduct.Text}: {TextBox3.Text} {TextBox4.Text} "
                    End If
                End If
                If CbWithoutRentContract.Checked Then reportCritPhrase &= $"{CbWithoutRentContract.Text}"
                If CbWithRentContract.Checked Then reportCritPhrase &= $"{CbWithRentContract.Text}"

                .Cells(r, 1) = $"{ResMan.GetResourceString("Report generated", "Report generated")} {Format(Date.Now, Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern)} {Format(Date.Now, Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern)}, {reportCritPhrase}"
                .Cells(r, 1).Font.size = 8
            End With

            ' After saving, Excel is handed to the user. In the Catch block, Excel is closed
            ' without saving only if it was not yet visible, so a workbook the user can already
            ' see stays open.
            oBooks.SaveAs(aptywos_path)
            With oExcel
                .UserControl = True
                .Visible = True
                AppActivate(.Caption)
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, $"JalbeRaExcel.Export.ExcelDGV.{NameOf(ExportToExcel)}2")
            If Not oExcel.Visible Then
                If oBooks IsNot Nothing Then oBooks.Close(False)
                oExcel.Quit()
            End If
        Finally
            For Each con As Control In Controls
                con.Enabled = True
            Next
            Threading.Thread.CurrentThread.CurrentCulture = LocalCulture 'Restore System Culture
        End Try

    End Sub

    ''' <summary>
    ''' Makes the five report options act like radio buttons among the form's direct child controls.
    ''' Checkboxes inside nested containers are not scanned. trigger is lowered while the others are
    ''' unchecked so those events do not each reload the report. Unchecking the current option
    ''' leaves none checked, which selects the general report.
    ''' </summary>
    Private Sub Cb_CheckedChanged(sender As CheckBox, e As EventArgs) Handles CbSumReport.CheckedChanged, CbDelivery.CheckedChanged, CbReturn.CheckedChanged, CbRemainderStart.CheckedChanged, CbRemainderEnd.CheckedChanged
        If sender.Checked Then
            trigger = False
            For Each c As Control In Controls
                If c.GetType = sender.GetType And Not c.Name = sender.Name Then
                    If c.Name = CbSumReport.Name Or c.Name = CbDelivery.Name Or c.Name = CbReturn.Name Or c.Name = CbRemainderEnd.Name Or c.Name = CbRemainderStart.Name Then
                        DirectCast(c, CheckBox).Checked = False
                    End If
                End If
            Next
            trigger = True

        End If
    End Sub

    Private Sub CbDelivery_CheckedChanged(sender As CheckBox, e As EventArgs) Handles CbDelivery.CheckedChanged
        ' The delivery date checkbox shows only with the delivery option, and the picker shows
        ' only when both are checked. The return handler below does the same for returns.
        CbDeliveryDate.Visible = sender.Checked
        If sender.Checked Then
            DateTimePicker1.Visible = CbDeliveryDate.Checked
        Else
            DateTimePicker1.Visible = sender.Checked
        End If
    End Sub

    Private Sub CbReturn_CheckedChanged(sender As CheckBox, e As EventArgs) Handles CbReturn.CheckedChanged
        CbReturnDate.Visible = sender.Checked
        If sender.Checked Then
            DateTimePicker2.Visible = CbReturnDate.Checked
        Else
            DateTimePicker2.Visible = sender.Checked
        End If
    End Sub

    ''' <summary>
    ''' Limits both pickers to the chosen month. DateTimePicker rejects a MinDate later than its
    ''' MaxDate, so the order depends on direction. When moving to an earlier month, MinDate is
    ''' lowered first. When moving to a later month, MaxDate is raised first.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged, ComboBox1.SelectedIndexChanged
        If ComboBox1.SelectedIndex = -1 Or ComboBox2.SelectedIndex = -1 Then Exit Sub
        Dim StartDate As Date
        StartDate = New Date(ComboBox1.Text, ComboBox2.SelectedIndex + 1, 1)

        Dim EndDate As Date
        EndDate = New Date(ComboBox1.Text, ComboBox2.SelectedIndex + 1, 1)
        ' Only the day of the month's last date is kept; the date is then rebuilt from the combo
        ' year and month.
        EndDate = Core.Month.GetLastDayOfMonthByString(EndDate.ToString)
        EndDate = New Date(ComboBox1.Text, ComboBox2.SelectedIndex + 1, EndDate.Day)
        Try
            If StartDate < DateTimePicker1.MinDate Then 'del invalid date exception
                DateTimePicker1.MinDate = StartDate
                DateTimePicker2.MinDate = StartDate
                DateTimePicker1.MaxDate = EndDate
                DateTimePicker2.MaxDate = EndDate


            Else

                DateTimePicker1.MaxDate = EndDate
                DateTimePicker2.MaxDate = EndDate
                DateTimePicker1.MinDate = StartDate
                DateTimePicker2.MinDate = StartDate
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, NameOf(ComboBox2_SelectedIndexChanged))
        End Try
    End Sub

    ''' <summary>
    ''' The two contract checkboxes uncheck each other, so at most one is checked, though both may
    ''' be clear. The guard stops the programmatic uncheck from starting the other handler and
    ''' leaves both alone while trigger is False.
    ''' </summary>
    Private Sub CbWithoutRentContract_CheckedChanged(sender As CheckBox, e As EventArgs) Handles CbWithoutRentContract.CheckedChanged
        If trigger Then
            trigger = False
            If sender.Checked And CbWithRentContract.Checked Then CbWithRentContract.Checked = False
            trigger = True
        End If

    End Sub

    Private Sub CbWithRentContract_CheckedChanged(sender As CheckBox, e As EventArgs) Handles CbWithRentContract.CheckedChanged
        If trigger Then
            trigger = False
            If sender.Checked And CbWithoutRentContract.Checked Then CbWithoutRentContract.Checked = False
            trigger = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads the customer list for the chosen year and month while the client checkbox and period
    ''' combos are disabled. The typed client text is saved and put back afterwards so the refill
    ''' does not erase it.
    ''' </summary>
    Private Sub FillCustomers()
        CbClient.Enabled = False
        ComboBox1.Enabled = False
        ComboBox2.Enabled = False
        Dim saved As String = ComboBox3.Text
        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, ComboBox3, "call prc_get_customers_rent(" & -1 & ",'" & ComboBox1.Text & "','" & ComboBox2.Text & "'," & 0 & "," & 0 & ")", 0, 1)
        ComboBox3.Text = saved
        CbClient.Enabled = True
        ComboBox1.Enabled = True
        ComboBox2.Enabled = True
    End Sub

    Private Sub DataForCustomerComboBox_Changed(sender As Control, e As EventArgs) Handles ComboBox1.SelectedIndexChanged, ComboBox2.SelectedIndexChanged
        ' The customer list is refreshed on a period change only when it is shown.
        ' Combobox3_VisibleChanged fills it when it becomes visible.
        If ComboBox3.Visible Then
            FillCustomers()
        End If
    End Sub

    Private Sub Combobox3_VisibleChanged(sender As ComboBox, e As EventArgs) Handles ComboBox3.VisibleChanged
        If ComboBox3.Visible Then
            FillCustomers()
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Passes Nothing instead of the columns when the grid has no rows. The header is redrawn
        ' afterwards in case the dialog changed the columns.
        Dim frmparam As New frmFormParameters(If(DataGridView1.RowCount > 0, DataGridView1.Columns, Nothing), {1, 2, 3}, Nothing, {True, True, True, False, True})
        frmparam.ShowDialog(Me)
        Draw_Panel2()
        Panel5.Invalidate()
    End Sub

    Private Sub Settings_Changed(sender As Object, e As EventArgs) Handles _
        ComboBox1.SelectedIndexChanged, ComboBox2.SelectedIndexChanged, ComboBox3.SelectedIndexChanged, CbSumReport.CheckedChanged, CbDelivery.CheckedChanged, CbReturn.CheckedChanged, CbRemainderStart.CheckedChanged, CbRemainderEnd.CheckedChanged, CbWithRentContract.CheckedChanged, CbWithoutRentContract.CheckedChanged, DateTimePicker1.ValueChanged, DateTimePicker2.ValueChanged, TextBox1.LostFocus, TextBox2.LostFocus, TextBox3.LostFocus, TextBox4.LostFocus, TextBox5.LostFocus

        ' Reloads automatically on any filter change only when trigger is on and the per-form
        ' registry parameter is "1". A change from any ComboBox, ComboBox3 included, is ignored
        ' while its text is empty.
        If trigger Then
            If Core.VelroroRegistry.GetVelroroParameter(String.Format("{0}_{1}_FillFormAfterChangingSettings", arguments(6), Name), "0") = "1" Then
                If sender.GetType = ComboBox1.GetType Then
                    If sender.Text = "" Then Exit Sub
                End If
                GetDgvData()
            End If
        End If
    End Sub
End Class
