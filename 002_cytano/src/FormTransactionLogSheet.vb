' Builds a general-journal grid from a MySQL stored procedure. The rows are filtered by the
' account codes checked in BillListBox, a date range, an optional client, division, operation and
' currency, and a grouping choice. The connection string comes from command-line arguments 1 to 5,
' and argument 6 prefixes every VelroroRegistry key the form reads or writes. Checked account
' codes are kept in selectedItems, which the list handlers update so that checks survive text
' filtering. GetDgvData is the one loader. The Excel export and the sort handler both work on the
' grid it finishes.
Imports JalbeRa.Controls.ComboBox
Imports JalbeRa
Imports JalbeRa.MySQL
Imports JalbeRa.Core
Imports System.Threading
Imports MySql.Data.MySqlClient

Public Class FormTransactionLogSheet

    Dim arguments() As String = Environment.GetCommandLineArgs()
    ''' <summary>
    ''' Arguments 1 to 5 are server, database, user, password and port, in that order. Convert Zero
    ''' Datetime lets the connector turn zero dates into valid DateTime values instead of failing to
    ''' read them.
    ''' </summary>
    Dim sqlStr As String = "Server=" & arguments(1) & ";Database=" & arguments(2) & ";Uid=" & arguments(3) & ";Pwd=" & arguments(4) & ";Port=" & arguments(5) & ";Convert Zero Datetime=True"
    Public conn As New MySqlConnection(sqlStr)
    Dim view As Data.DataView
    ''' <summary>
    ''' Account codes (the Code column) that are currently checked. GetDgvData sends them as one
    ''' comma-joined string, so an empty list sends an empty string.
    ''' </summary>
    Dim selectedItems As List(Of String) = New List(Of String)
    ''' <summary>
    ''' -1 means no list item has been recorded as previously selected. ListBox_SelectedIndexChanged
    ''' updates both fields, and the click handlers compare against them.
    ''' </summary>
    Dim prevselectedBill As Integer = -1
    Dim prevselectedGroup As Integer = -1


    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(ResMan.Culture, False)
        For Each ctl As Control In MyBase.Controls
            ' Only controls of the same runtime type as lblFrom or btnMarkAll get localized text.
            ' The lookup uses the control name as the key and the designer text as the fallback.
            If ctl.GetType = lblFrom.GetType Or ctl.GetType = btnMarkAll.GetType Then
                ctl.Text = ResMan.GetResourceString(ctl.Name, ctl.Text)
            End If
        Next

        FromPicker.Value = Month.GetFirstDayOfMonth(Date.Now)
        ToPicker.Value = Month.GetLastDayOfMonth(Date.Now)
        Me.Icon = New Icon(Me.Icon, Me.Icon.Size)
        Me.Text = ResMan.GetResourceString(Me.Name, Me.Name)

        ' DoubleBuffered is a protected property of DataGridView, so it is set through reflection
        ' to reduce flicker while many rows are added.
        DataGridView1.GetType().InvokeMember("DoubleBuffered", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.SetProperty, Nothing, Me.DataGridView1, New Object() {True})


        Try
            Fill_ComboBox(conn, TransactionBox, "call prc_get_operations()", 0, 1)
            Fill_ComboBox(conn, ClientBox, "call prc_get_customers()", 0, 1)
            Fill_ComboBox(conn, CurrencyBox, "call prc_get_currency()", 0, 1)
            Fill_ComboBox(conn, DivisionBox, "call prc_get_warehouses(-1)", 0, 1)


            ' Each account row is shown as its code, a space, then the name passed through
            ' Charc_swli. The Name column is dropped and re-added as a new string column so that
            ' the combined text can be written into it by row position.
            Dim dt As DataTable = JalbeRa.MySQL.DB.GetDataTable(conn, "call prc_get_balance_sheet()", Nothing, "")
            Dim selectedItemsName As New List(Of String)
            For Each row As DataRow In dt.Rows
                selectedItemsName.Add(row("Code").ToString() + " " + CharsConversions.Charc_swli(row("Name").ToString()))
            Next
            dt.Columns.Remove("Name")
            dt.Columns.Add("Name")
            For i As Integer = 0 To dt.Rows.Count - 1
                dt(i)("Name") = selectedItemsName(i)
            Next
            view = dt.DefaultView
            BillListBox.DataSource = view
            BillListBox.DisplayMember = "Name"
            BillListBox.ValueMember = "Code"
            ' The first grouping option is checked by default, so the grouping parameter starts as
            ' "1".
            GroupingListBox.SetItemChecked(0, True)
            BillListBox.SelectedIndex = -1
            ' The handlers treat a Tag of "n" as a guard flag, so each Tag starts as empty text.
            TextBox1.Tag = ""
            BillListBox.Tag = ""
            GroupingListBox.Tag = ""

            ' The grid loads on opening only when the registry option for this form is exactly
            ' "1".
            If VelroroRegistry.GetVelroroParameter(arguments(6) & "_" & Me.Name & "_FillFormAfterOpeningIt", "0") = "1" Then GetDgvData()

        Catch ex As Exception
            ExceptionMessage(ex.Message, "Me_Load")
        End Try

        ' conn.State is converted to Boolean, and any state other than Closed (zero) is true.
        If conn.State Then conn.Close()

    End Sub

    Private Sub GetDgvData()
        Try
            ' Column widths of the current grid are saved before it is cleared, so the reload can
            ' restore any widths the user changed.
            If DataGridView1.RowCount > 0 Then ToReg()
            For Each ctl As Control In MyBase.Controls
                ctl.Enabled = False
            Next

            DataGridView1.Rows.Clear()
            DataGridView1.Columns.Clear()
            If conn.State <> Data.ConnectionState.Open Then
                conn.Open()
            End If

            Dim sqlComm As String = "call prc_get_general_journal(@p_sask_kodai,@p_data_begin,@p_data_end,@p_adrid,@p_padzid,@p_doknum,@p_oper,@p_valid,@p_grupavimas,@p_rusiavimas,@p_delim)"
            Using command As New MySqlCommand(sqlComm, conn)
                command.Parameters.AddWithValue("@p_sask_kodai", String.Join(",", selectedItems))
                ' Month and day are not zero-padded, so a single-digit month or day is written as
                ' one digit.
                command.Parameters.AddWithValue("@p_data_begin", FromPicker.Value.Year & "-" & FromPicker.Value.Month & "-" & FromPicker.Value.Day)
                command.Parameters.AddWithValue("@p_data_end", ToPicker.Value.Year & "-" & ToPicker.Value.Month & "-" & ToPicker.Value.Day)
                ' An empty combo text sends -1, meaning no filter; the operation filter sends an
                ' empty string instead. cmbTextChanged blanks the text when nothing matches, so
                ' typed text with no matching item also becomes no filter.
                command.Parameters.AddWithValue("@p_adrid", If(ClientBox.Text = "", -1, ClientBox.SelectedValue))
                command.Parameters.AddWithValue("@p_padzid", If(DivisionBox.Text = "", -1, DivisionBox.SelectedValue))
                command.Parameters.AddWithValue("@p_doknum", "")
                command.Parameters.AddWithValue("@p_oper", If(TransactionBox.Text = "", "", TransactionBox.SelectedValue))
                command.Parameters.AddWithValue("@p_valid", If(CurrencyBox.Text = "", -1, CurrencyBox.SelectedValue))
                ' This sends the index of the first checked grouping item plus one, as text. With
                ' nothing checked it sends "0", and with the first item checked it sends "1".
                command.Parameters.AddWithValue("@p_grupavimas", (If(GroupingListBox.CheckedIndices.Count > 0, GroupingListBox.CheckedIndices(0), -1) + 1).ToString)
                command.Parameters.AddWithValue("@p_rusiavimas", "")
                command.Parameters.AddWithValue("@p_delim", ",")
                Using reader As MySqlDataReader = command.ExecuteReader()
                    ' Column 0 is a local serial-number column. Result field i is therefore
                    ' written to grid column i + 1.
                    If reader.FieldCount <> 0 Then DataGridView1.Columns.Add("Serial Number", ResMan.GetResourceString("Serial Number", "Serial Number"))
                    For i As Integer = 0 To reader.FieldCount - 1
                        DataGridView1.Columns.Add(reader.GetName(i), ResMan.GetResourceString(reader.GetName(i), reader.GetName(i)))
                    Next
                    Dim j As Integer = 1
                    Do While reader.Read()
                        DataGridView1.Rows.Add()
                        DataGridView1(0, DataGridView1.RowCount - 1).Value = j
                        For i As Integer = 0 To reader.FieldCount - 1
                            DataGridView1(i + 1, DataGridView1.RowCount - 1).Value = reader(i)
                        Next
                        ' A row whose Rate text contains Viso is coloured green and has its Data
                        ' and serial cells blanked. Because j is decremented here and then
                        ' incremented, the counter does not advance. Rows A, Viso, B are numbered
                        ' 1, blank, 2.
                        If reader("Rate") Like "*Viso*" Then
                            DataGridView1.Rows(DataGridView1.RowCount - 1).DefaultCellStyle.BackColor = Color.Green
                            DataGridView1(DataGridView1.Columns("Data").Index, DataGridView1.RowCount - 1).Value = ""
                            DataGridView1(DataGridView1.Columns("Serial Number").Index, DataGridView1.RowCount - 1).Value = ""
                            j -= 1
                        End If
                        j += 1
                    Loop
                End Using
            End Using

            If DataGridView1.RowCount > 0 Then
                Dim n(3) As Decimal
                For Each dgvRow As DataGridViewRow In DataGridView1.Rows
                    ' Rows marked with Viso are skipped so that they are not added into the grand
                    ' totals. Empty cells would fail the Decimal addition and end up in the Catch.
                    If DataGridView1("Rate", dgvRow.Index).Value Like "*Viso*" Then Continue For
                    n(0) += DataGridView1("Debit", dgvRow.Index).Value
                    n(1) += DataGridView1("Credit", dgvRow.Index).Value
                    n(2) += DataGridView1("Currency Debit", dgvRow.Index).Value
                    n(3) += DataGridView1("Currency Credit", dgvRow.Index).Value
                Next
                ' The appended total row has its Rate set to the localized total label and its
                ' serial cell left empty. Datagridview1_Sorted relies on both of these to find the
                ' row again.
                DataGridView1.Rows.Add()
                DataGridView1("Rate", DataGridView1.Rows.Count - 1).Value = ResMan.GetResourceString("Viso", "Iš viso:")
                DataGridView1("Debit", DataGridView1.Rows.Count - 1).Value = n(0)
                DataGridView1("Credit", DataGridView1.Rows.Count - 1).Value = n(1)
                DataGridView1("Currency Debit", DataGridView1.Rows.Count - 1).Value = n(2)
                DataGridView1("Currency Credit", DataGridView1.Rows.Count - 1).Value = n(3)
                DataGridView1.Rows(DataGridView1.RowCount - 1).DefaultCellStyle.BackColor = Color.Green
                DataGridView1.AutoResizeColumns()

                ' Saved widths are a semicolon-separated list and are applied by column position.
                ' FromReg returns Nothing on error, and Nothing compares equal to an empty string,
                ' so no widths are applied in that case.
                Dim langIlgiai As String = FromReg()
                If Not langIlgiai = "" Then
                    Dim langPlociai() As String = langIlgiai.Split(";")
                    For i As Int16 = 0 To DataGridView1.ColumnCount - 1 Step 1
                        DataGridView1.Columns(i).Width = Convert.ToInt16(langPlociai(i))
                    Next
                End If
            End If

            DataGridView1.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable

        Catch ex As Exception
            ExceptionMessage(ex.Message, "GetDgvData")
        Finally
            ' Whether the load succeeds or fails, the connection is closed and every control
            ' disabled at the start is enabled again.
            If conn.State Then conn.Close()
            For Each ctl As Control In MyBase.Controls
                ctl.Enabled = True
            Next
        End Try

    End Sub


    Private Sub Preview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        GetDgvData()
    End Sub

    Private Sub Me_closing(sender As Object, e As EventArgs) Handles MyBase.Closing
        ' Widths are saved on close only if the grid has rows, so closing with an empty grid keeps
        ' the stored widths.
        If conn.State Then conn.Close()
        If DataGridView1.RowCount > 0 Then ToReg()
    End Sub

    Private Sub cmbTextChanged(sender As ComboBox, e As EventArgs) Handles _
        ClientBox.LostFocus, DivisionBox.LostFocus, CurrencyBox.LostFocus, TransactionBox.LostFocus
        ' Typed text that does not match any item is cleared. GetDgvData then treats that box as
        ' unfiltered.
        If IsNothing(sender.SelectedItem) Then sender.Text = ""
    End Sub


    Private Sub BillListBox_ItemSelected(sender As Object, e As EventArgs) Handles BillListBox.Click
        If BillListBox.SelectedIndex = -1 Then Exit Sub

        ' While Tag is "n", ListBox_SelectedIndexChanged ignores this list, so prevselectedBill is
        ' not changed partway through this handler.
        BillListBox.Tag = "n"
        ' On a click on a different item from the recorded one, the check is flipped here in code.
        If Not prevselectedBill = sender.SelectedIndex Then BillListBox.SetItemChecked(BillListBox.SelectedIndex, Not BillListBox.GetItemChecked(BillListBox.SelectedIndex))

        Dim selectedData As DataRowView = BillListBox.Items(BillListBox.SelectedIndex)
        Dim selectedRow As DataRow = selectedData.Row
        Dim selectedValue As String = selectedRow(BillListBox.ValueMember).ToString()

        ' On a repeat click on the recorded item, the code does not flip the check. It updates
        ' selectedItems from the opposite of the current check state: it adds the code when the
        ' item reads unchecked and removes it when the item reads checked.
        If prevselectedBill = sender.SelectedIndex Then
            If Not BillListBox.GetItemChecked(BillListBox.SelectedIndex) Then
                If Not selectedItems.Contains(selectedValue) Then selectedItems.Add(selectedValue)
            Else
                If selectedItems.Contains(selectedValue) Then selectedItems.Remove(selectedValue)
            End If
        Else
            If BillListBox.GetItemChecked(BillListBox.SelectedIndex) Then
                If Not selectedItems.Contains(selectedValue) Then selectedItems.Add(selectedValue)
            Else
                If selectedItems.Contains(selectedValue) Then selectedItems.Remove(selectedValue)
            End If
        End If

        BillListBox.Tag = ""

    End Sub

    Private Sub ListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles _
        GroupingListBox.SelectedIndexChanged, BillListBox.SelectedIndexChanged
        ' A list flagged with Tag "n" or left with no selection does not overwrite its remembered
        ' index.
        If sender.Tag = "n" OrElse sender.SelectedIndex = -1 Then Exit Sub
        If sender.Name = GroupingListBox.Name Then
            prevselectedGroup = sender.SelectedIndex
        Else
            prevselectedBill = sender.SelectedIndex
        End If
    End Sub

    Private Sub GroupingListBox_ItemSelected(sender As Object, e As EventArgs) Handles GroupingListBox.Click
        If GroupingListBox.Tag = "n" OrElse GroupingListBox.SelectedIndex = -1 Then Exit Sub
        ' This keeps at most one grouping option checked. The clicked item may be toggled, and
        ' every other item is unchecked.
        If Not prevselectedGroup = sender.SelectedIndex Then GroupingListBox.SetItemChecked(GroupingListBox.SelectedIndex, Not GroupingListBox.GetItemChecked(GroupingListBox.SelectedIndex))
        For i As Integer = 0 To GroupingListBox.Items.Count - 1 Step 1
            If Not i = GroupingListBox.SelectedIndex Then GroupingListBox.SetItemChecked(i, False)
        Next
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

        If TextBox1.Tag = "n" Then Exit Sub
        ' This is a prefix match on "code name", escaped for RowFilter syntax, e.g.
        ' "24" shows codes starting with 24. Refiltering rebinds the list, so checks are restored
        ' from selectedItems.
        view.RowFilter = String.Format("Name Like '{0}*'", EscapeLikeValue(TextBox1.Text))
        ' Only checks are restored here. Codes hidden by the filter stay in selectedItems and are
        ' still sent to the query.
        For i As Integer = 0 To BillListBox.Items.Count - 1 Step 1
            Dim selectedData As DataRowView = BillListBox.Items(i)
            Dim selectedRow As DataRow = selectedData.Row
            Dim selectedValue As String = selectedRow(BillListBox.ValueMember).ToString()

            If selectedItems.Contains(selectedValue) Then BillListBox.SetItemChecked(i, True)

        Next
        ' Both the selection and the remembered index are reset. The next click on any item is
        ' then handled as a click on a new item.
        BillListBox.SelectedIndex = -1
        prevselectedBill = -1
    End Sub

    ''' <summary>
    ''' Worked example: "*24[a" becomes "*24[[]a", "2*" becomes "2[*]", and O'Hara becomes O''Hara.
    ''' The lead flag stays true only through an unbroken run of leading * or % characters.
    ''' </summary>
    Friend Shared Function EscapeLikeValue(value As String) As String
        ' Leading wildcards keep their meaning; later ones and brackets are matched as text.
        Dim sb As New System.Text.StringBuilder(value.Length)
        Dim lead As Boolean = True
        For Each c As Char In value
            lead = lead AndAlso (c = "*"c OrElse c = "%"c)
            Select Case c
                Case "["c, "]"c, "*"c, "%"c
                    If lead Then sb.Append(c) Else sb.Append("[").Append(c).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Only the items visible under the current filter are unchecked and removed from
    ''' selectedItems. Codes hidden by the filter stay selected.
    ''' </summary>
    Private Sub btnClearAll_Click(sender As Object, e As EventArgs) Handles btnClearAll.Click
        For i As Integer = 0 To BillListBox.Items.Count - 1 Step 1
            BillListBox.SetItemChecked(i, False)
            Dim selectedData As DataRowView = BillListBox.Items(i)
            Dim selectedRow As DataRow = selectedData.Row
            Dim selectedValue As String = selectedRow(BillListBox.ValueMember).ToString()
            If selectedItems.Contains(selectedValue) Then selectedItems.Remove(selectedValue)
        Next
    End Sub

    ''' <summary>
    ''' Only the items visible under the current filter are checked and added, and codes already
    ''' present are not duplicated.
    ''' </summary>
    Private Sub btnMarkAll_Click(sender As Object, e As EventArgs) Handles btnMarkAll.Click
        For i As Integer = 0 To BillListBox.Items.Count - 1 Step 1
            BillListBox.SetItemChecked(i, True)
            Dim selectedData As DataRowView = BillListBox.Items(i)
            Dim selectedRow As DataRow = selectedData.Row
            Dim selectedValue As String = selectedRow(BillListBox.ValueMember).ToString()
            If Not selectedItems.Contains(selectedValue) Then selectedItems.Add(selectedValue)
        Next
    End Sub

#Region "Excel"
    Private Sub Export_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        ' Export needs a loaded grid. Controls are disabled until the Finally block so the grid
        ' cannot change while it is being copied.
        If DataGridView1.RowCount = 0 Then Exit Sub

        For Each ctl As Control In MyBase.Controls
            ctl.Enabled = False
        Next

        Dim CI As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

        Dim excelapp As New Microsoft.Office.Interop.Excel.Application()
        Dim excelbook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim excelsheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing

        Try
            excelbook = excelapp.Workbooks.Add(Reflection.Missing.Value)
            excelsheet = excelbook.Sheets(1)
            With excelapp
                Dim rowNumber As Integer = 0
                ' Array row 0 holds the header texts, and array row i + 1 holds grid row i.
                Dim data As Object(,) = New Object(DataGridView1.Rows.Count, DataGridView1.Columns.Count - 1) {}

                Dim table As DataTable = New DataTable()
                Dim datarow As DataRow
                datarow = table.NewRow()

                For Each col As DataGridViewColumn In DataGridView1.Columns
                    data(0, col.Index) = col.HeaderText
                Next

                For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
                    For Each col As DataGridViewColumn In DataGridView1.Columns
                        data(i + 1, col.Index) = DataGridView1(col.Index, i).Value
                    Next
                Next

                rowNumber += 1

                Dim c1 As Microsoft.Office.Interop.Excel.Range = excelsheet.Cells(rowNumber, 1)
                ' The target range starts at A1 and spans the grid rows plus one header row. For
                ' 10 grid rows and 5 columns it is A1:E11. Assigning the array to Range.Value
                ' writes the whole range in one call.
                Dim c2 As Microsoft.Office.Interop.Excel.Range = excelsheet.Cells(rowNumber + DataGridView1.Rows.Count, DataGridView1.Columns.Count)
                Dim range As Microsoft.Office.Interop.Excel.Range = excelsheet.Range(c1, c2)

                range.Value = data
                excelsheet.Columns.AutoFit()
            End With
            ' The workbook is not saved or closed here; Excel is made visible and left open for
            ' the user.
            excelapp.Visible = True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            For Each ctl As Control In MyBase.Controls
                ctl.Enabled = True
            Next
        End Try
    End Sub
#End Region

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The grid's columns are passed only when rows exist; otherwise Nothing is passed.
        Dim helper As New frmFormParameters(If(DataGridView1.RowCount > 0, DataGridView1.Columns, Nothing), Nothing, Nothing, {True, True, True, False, True})
        helper.ShowDialog(Me)
    End Sub

    Private Sub ToReg()
        Try
            Dim columnWidth As List(Of String) = New List(Of String)
            For Each column As DataGridViewColumn In DataGridView1.Columns
                columnWidth.Add(column.Width)
            Next
            ' Widths are stored as text joined with ";", matching the Split in GetDgvData. The key
            ' is argument 6, the form name and _LangIlgiai.
            VelroroRegistry.SetVelroroParameter(Environment.GetCommandLineArgs()(6) & "_" & Me.Name & "_LangIlgiai", Join(columnWidth.ToArray, ";"))
        Catch ex As Exception
            ExceptionMessage(ex.Message, "ToReg")
        End Try
    End Sub

    Private Function FromReg() As String
        Try
            Return VelroroRegistry.GetVelroroParameter(Environment.GetCommandLineArgs()(6) & "_" & Me.Name & "_LangIlgiai", "")
        Catch ex As Exception
            ExceptionMessage(ex.Message, "FromReg")
            Return Nothing
        End Try
    End Function

    Private Sub Settings_Changed(sender As Object, e As EventArgs) Handles FromPicker.LostFocus, ToPicker.LostFocus, ClientBox.LostFocus, _
        DivisionBox.LostFocus, TransactionBox.LostFocus, CurrencyBox.LostFocus, BillListBox.LostFocus, GroupingListBox.LostFocus, btnClearAll.Click, _
        btnMarkAll.Click
        ' Each focus loss on these inputs, and each mark-all or clear-all click, reloads the grid
        ' when the registry option is "1".
        If VelroroRegistry.GetVelroroParameter(arguments(6) & "_" & Me.Name & "_FillFormAfterChangingSettings", "0") = "1" Then GetDgvData()
    End Sub

    Private Sub Datagridview1_Sorted(sender As Object, e As EventArgs) Handles DataGridView1.Sorted
        Dim selectedRow As DataGridViewRow = Nothing
        For Each dgvRow As DataGridViewRow In DataGridView1.Rows
            ' A row counts as the total row when its Rate equals the localized total label and its
            ' column 0 compares equal to an empty string. An empty cell holding Nothing also
            ' compares equal. If several rows match, the last one wins.
            If DataGridView1("Rate", dgvRow.Index).Value = ResMan.GetResourceString("Viso", "Iš viso:") AndAlso DataGridView1(0, dgvRow.Index).Value = "" Then
                selectedRow = dgvRow
            End If
        Next
        If IsNothing(selectedRow) Then Exit Sub
        ' The matched row is removed and appended again, so the total row is moved to the end
        ' after each sort.
        DataGridView1.Rows.RemoveAt(selectedRow.Index)
        DataGridView1.Rows.Add(selectedRow)
    End Sub

End Class
