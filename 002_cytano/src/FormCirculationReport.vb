' Builds a per-account circulation report from MySQL stored procedures for a chosen date range and
' set of account codes, and shows it in DataGridView1. Me_Load fills the month combo boxes (or
' falls back to date pickers) and the checked account list, whose checks are mirrored in
' selectedItems so they survive filtering. GetDgvData sends the joined codes and range to a
' procedure, appends a totals row and restores saved column widths through FromReg, while ToReg
' stores them before each reload and on closing. Panel2 paints a two-level header that follows the
' grid's column widths and horizontal scroll, and clicks on it sort the grid. The loaded grid can
' be written to a new Excel workbook or turned into an HTML table for FormPrint.
Imports JalbeRa.Core.CharsConversions
Imports JalbeRa.Core.Exception
Imports JalbeRa.MySQL.DB
Imports MySql.Data.MySqlClient
Imports Excel = Microsoft.Office.Interop.Excel

Public Class FormCirculationReport
    ''' <summary>
    ''' Index 0 is the executable path, so arguments 1 to 5 feed the connection string and argument
    ''' 6 prefixes every stored setting key; fewer arguments make these field initializers throw
    ''' when the form is created.
    ''' </summary>
    Private ReadOnly arguments() As String = Environment.GetCommandLineArgs()
    ''' <summary>
    ''' Convert Zero Datetime=True makes the MySQL connector return zero dates as DateTime.MinValue
    ''' instead of raising an error while reading.
    ''' </summary>
    Private ReadOnly sqlStr As String = "Server=" & arguments(1) & ";Database=" & arguments(2) & ";Uid=" & arguments(3) &
                                    ";Pwd=" & arguments(4) & ";Port=" & arguments(5) & ";Convert Zero Datetime=True"
    ''' <summary>
    ''' One connection is shared by every query on the form; GetDgvData and Spausdinti_Click open it
    ''' when needed, and Me_Load, GetDgvData and Me_closing close it after use.
    ''' </summary>
    Public conn As New MySqlConnection(sqlStr)
    Private view As DataView
    ''' <summary>
    ''' Codes (the ValueMember "Code" values, as strings) of every checked account, including ones
    ''' hidden by the current filter; GetDgvData sends exactly this list, not the list box check
    ''' state.
    ''' </summary>
    Private selectedItems As New List(Of String)
    ''' <summary>
    ''' Index last recorded by ListBox_SelectedIndexChanged, or -1 after filtering;
    ''' BillListBox_ItemSelected compares it with the clicked index to decide whether it toggles the
    ''' check itself.
    ''' </summary>
    Private prevselectedBill As Int32 = -1
    ''' <summary>
    ''' Column name and direction ("Asc" or "Desc") of the last sort started from Panel2, so a
    ''' second click on the same header reverses the order.
    ''' </summary>
    Private sortedType As String = ""
    Private sortedName As String = ""

    'Set the text of controls from the resource file
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Formatting follows resman.Culture, which affects how dates and decimals turn into text
        ' in the grid, the Excel array and the HTML table.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(resman.Culture, False)

        Dim c As Control
        For Each c In Me.Controls
            ' Only controls of the same runtime type as lblFrom or btnMarkAll are relabeled; the
            ' control name is the resource key and the designer text is the fallback.
            If c.GetType Is lblFrom.[GetType] Or c.GetType Is btnMarkAll.[GetType] Then
                c.Text = resman.GetResourceString(c.Name, c.Text)
            End If
        Next
        For Each c In Panel1.Controls
            ' Panel1 is handled separately because its children are not in Me.Controls, and the
            ' DetailsBox type is added to the matched types here.
            If c.GetType Is lblFrom.[GetType] Or c.GetType Is btnMarkAll.[GetType] Or c.GetType Is DetailsBox.[GetType] Then
                c.Text = resman.GetResourceString(c.Name, c.Text)
            End If
        Next

        ' Picker defaults cover the whole current month; they matter only when the month query
        ' below fails and the pickers are shown.
        FromPicker.Value = JalbeRa.Core.Month.GetFirstDayOfMonth(Date.Now)
        ToPicker.Value = JalbeRa.Core.Month.GetLastDayOfMonth(Date.Now)
        Me.Icon = New Icon(Me.Icon, Me.Icon.Size)
        Me.Text = resman.GetResourceString(Me.Name, Me.Name)

        ' DoubleBuffered is a protected property, so it is set through reflection; buffering cuts
        ' flicker while GetDgvData adds rows one by one.
        DataGridView1.GetType.InvokeMember("DoubleBuffered", Reflection.BindingFlags.Instance + Reflection.BindingFlags.NonPublic +
                                           Reflection.BindingFlags.SetProperty, Nothing, DataGridView1, New Object() {True})
        Dim dt As DataTable
        Try
            Try
                ' Month values are rewritten from "Y.M" to "Y-M" because GetDgvData and
                ' ComboBox_SelectedIndexChanged split the combo text on '-' to get year and month.
                dt = GetDataTable(conn, "select distinct dk_metmen from bu_did_kn order by dk_metmen", Nothing, "")
                For Each dr As DataRow In dt.Rows
                    dr.Item(0) = dr.Item(0).ToString.Replace(".", "-")
                Next
                ' Tag "n" makes ComboBox_SelectedIndexChanged exit while the lists are bound and
                ' preselected, so the range check does not run on a half-bound pair.
                FromBox.Tag = "n"
                ToBox.Tag = "n"
                FromBox.DataSource = dt
                ' ToBox gets a copy because two combo boxes bound to the same table on one form
                ' share a currency manager and would always show the same item.
                ToBox.DataSource = dt.Copy
                FromBox.DisplayMember = dt.Columns(0).ColumnName
                FromBox.ValueMember = dt.Columns(0).ColumnName
                ToBox.DisplayMember = dt.Columns(0).ColumnName
                ToBox.ValueMember = dt.Columns(0).ColumnName
                ' The query sorts ascending, so both boxes start on the last, greatest month
                ' value.
                ToBox.SelectedIndex = ToBox.Items.Count - 1
                FromBox.SelectedIndex = FromBox.Items.Count - 1
                FromBox.Tag = ""
                ToBox.Tag = ""
            Catch ex As Exception
                FromBox.Visible = False
                ToBox.Visible = False
                FromPicker.Visible = True
                ToPicker.Visible = True
            End Try

            ' The balance sheet rows supply Code and Name; the list shows "Code Name" with Name
            ' passed through Charc_swli, and rows are matched to n by position.
            dt = GetDataTable(conn, "call prc_get_balance_sheet()", Nothing, "")

            Dim n As New List(Of String)
            For Each dr As DataRow In dt.Rows
                n.Add(dr.Item("Code").ToString & " " & Charc_swli(dr.Item("Name").ToString))
            Next
            ' Name is removed and added again rather than overwritten, so the new column is a
            ' plain string column placed last, and the loop fills it row by row from n.
            dt.Columns.Remove("Name")
            dt.Columns.Add("Name")
            For i = 0 To dt.Rows.Count - 1
                dt(i).Item("Name") = n(i)
            Next

            ' TextBox1_TextChanged filters this same view, so BillListBox reflects the filter
            ' directly.
            view = dt.DefaultView
            BillListBox.DataSource = view
            BillListBox.DisplayMember = "Name"
            BillListBox.ValueMember = "Code"
            ' Clearing the tags enables the handlers that exit while a tag is "n".
            BillListBox.SelectedIndex = -1
            TextBox1.Tag = ""
            BillListBox.Tag = ""
            ' When the stored setting "<argument 6>_<form name>_FillFormAfterOpeningIt" is "1" the
            ' report loads at once; any other value, or none (default "0"), waits for the preview
            ' button.
            If JalbeRa.Core.VelroroRegistry.GetVelroroParameter($"{arguments(6)}_{Me.Name}_FillFormAfterOpeningIt", "0") = "1" Then GetDgvData()
        Catch ex As Exception
            ExceptionMessage(ex.Message, "Me_Load")
        End Try
        If conn.State <> ConnectionState.Closed Then conn.Close()
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        If TextBox1.Tag = "n" Then Exit Sub
        ' The text is escaped so a quote or a bracket cannot break the filter expression. Filtering
        ' rebinds the items and loses their checks, so the checks are restored from selectedItems,
        ' which keeps the chosen codes across filters.
        view.RowFilter = $"Name Like '{FormTransactionLogSheet.EscapeLikeValue(TextBox1.Text)}*'"
        For i As Int32 = 0 To BillListBox.Items.Count - 1
            Dim rv As DataRowView = BillListBox.Items(i)
            Dim dr As DataRow = rv.Row
            Dim s As String = dr.Item(BillListBox.ValueMember).ToString
            If selectedItems.Contains(s) Then BillListBox.SetItemChecked(i, True)
        Next
        ' Filtering changes item indices, so the selection and prevselectedBill are reset to keep
        ' the next click from being compared with a stale index.
        BillListBox.SelectedIndex = -1
        prevselectedBill = -1
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch on every call: columns come from the reader schema, so a
    ''' procedure returning different fields yields a different grid.
    ''' </summary>
    Private Sub GetDgvData()
        Try
            ' Widths of the current result are saved before the grid is cleared, so FromReg below
            ' returns the user's latest adjustments.
            If DataGridView1.RowCount > 0 Then ToReg()
            For Each c As Control In Me.Controls
                c.Enabled = False
            Next
            DataGridView1.Rows.Clear()
            DataGridView1.Columns.Clear()
            If conn.State <> ConnectionState.Open Then conn.Open()
            Dim S As String = ""

            ' DetailsBox chooses the per-period procedure; both procedures take the same four
            ' parameters.
            If Not DetailsBox.Checked Then
                S = "call prc_get_big_book(@p_sask_kodai,@p_data_begin,@p_data_end,@p_delim)"
            Else
                S = "call prc_get_big_period(@p_sask_kodai,@p_data_begin,@p_data_end,@p_delim)"
            End If
            Using cmdState As New MySqlCommand(S, conn)
                ' All chosen codes go as one comma-separated string, with the delimiter sent
                ' separately as p_delim; an empty selection sends an empty string.
                cmdState.Parameters.AddWithValue("@p_sask_kodai", String.Join(",", selectedItems))
                ' In picker mode the range is widened to whole months: the start becomes day 1 of
                ' the From month and the end the last day of the To month, written as unpadded
                ' year-month-day text.
                If FromPicker.Visible AndAlso ToPicker.Visible Then
                    cmdState.Parameters.AddWithValue("@p_data_begin",
                                                     FromPicker.Value.Year & "-" & FromPicker.Value.Month & "-" & JalbeRa.Core.Month.GetFirstDayOfMonth(FromPicker.Value).Day)
                    cmdState.Parameters.AddWithValue("@p_data_end",
                                     ToPicker.Value.Year & "-" & ToPicker.Value.Month & "-" & JalbeRa.Core.Month.GetLastDayOfMonth(ToPicker.Value).Day)
                Else
                    Dim d As DateTime
                    ' The "Y-M" combo text is split and its parts converted implicitly to
                    ' integers; the start is day 1 of that month.
                    d = New DateTime(FromBox.Text.Split("-"c)(0), FromBox.Text.Split("-"c)(1), 1)
                    cmdState.Parameters.AddWithValue("@p_data_begin",
                                     $"{d.Year}-{d.Month}-{d.Day}")
                    ' The end is moved to the last day of the To month, so a single chosen month
                    ' covers all of it.
                    d = New DateTime(ToBox.Text.Split("-"c)(0), ToBox.Text.Split("-"c)(1), 1)
                    d = JalbeRa.Core.Month.GetLastDayOfMonth(d)
                    cmdState.Parameters.AddWithValue("@p_data_end",
                                     $"{d.Year}-{d.Month}-{d.Day}")
                End If
                cmdState.Parameters.AddWithValue("@p_delim", ",")

                Using dr As MySqlDataReader = cmdState.ExecuteReader
                    ' Each column takes the field name as Name, a localized header with the field
                    ' name as fallback, and the field's type as ValueType so sorting compares
                    ' numbers and dates rather than text.
                    For i As Int32 = 0 To dr.FieldCount - 1
                        DataGridView1.Columns.Add(dr.GetName(i), resman.GetResourceString(dr.GetName(i), dr.GetName(i)))
                        DataGridView1.Columns(DataGridView1.ColumnCount - 1).ValueType = dr.GetFieldType(i)
                    Next
                    Do While dr.Read
                        DataGridView1.Rows.Add()
                        For i As Int32 = 0 To dr.FieldCount - 1
                            DataGridView1.Item(i, DataGridView1.RowCount - 1).Value = dr.Item(i)
                        Next
                    Loop
                End Using
            End Using
            ' With at least one data row a blank row is appended as the totals row; an empty
            ' result gets no totals and keeps the current widths.
            If DataGridView1.RowCount > 0 Then
                DataGridView1.Rows.Add()
                For Each dr As DataGridViewRow In DataGridView1.Rows
                    ' Empty Name cells, including the new totals row, become "" before Charc_swli
                    ' is applied.
                    dr.Cells("Name").Value = Charc_swli(IIf(IsNothing(dr.Cells("Name").Value), "", dr.Cells("Name").Value))
                Next
                DataGridView1.Item("Name", DataGridView1.RowCount - 1).Value = resman.GetResourceString("Viso", "Iš viso:")
                ' The first three columns (code, period, name in the header layout) are skipped;
                ' DBNull counts as 0 and the still-empty totals row adds nothing. Example: 1.125
                ' and 2 give 3.125, which Math.Round to two places turns into 3.12, since decimal
                ' rounding goes to even at a midpoint.
                For i = 3 To DataGridView1.ColumnCount - 1
                    Dim tm As Decimal = 0
                    For Each dr As DataGridViewRow In DataGridView1.Rows
                        tm += IIf(IsDBNull(DataGridView1.Item(i, dr.Index).Value), 0, DataGridView1.Item(i, dr.Index).Value)
                    Next
                    DataGridView1.Item(i, DataGridView1.RowCount - 1).Value = Math.Round(tm, 2)
                Next

                ' Auto sizing comes first; saved widths, one per column joined by ';', then
                ' override it by position.
                DataGridView1.AutoResizeColumns()
                Dim savedWidths As String = FromReg()
                If savedWidths <> "" Then
                    Dim n() As String = savedWidths.Split(";"c)
                    For i As Int16 = 0 To DataGridView1.ColumnCount - 1
                        DataGridView1.Columns(i).Width = Convert.ToInt16(n(i))
                    Next
                End If
            End If
            If conn.State <> ConnectionState.Closed Then conn.Close()
        Catch ex As Exception
            ExceptionMessage(ex.Message, "GetDgvData")
        Finally
            ' Controls are re-enabled in Finally, so an error in the query does not leave the form
            ' locked.
            For Each c As Control In Me.Controls
                c.Enabled = True
            Next
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Fm As New frmFormParameters(If(DataGridView1.RowCount > 0, DataGridView1.Columns, Nothing), Nothing, Nothing, {True, True, True, False, True})
        Fm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Stores the widths in column order under "&lt;argument 6&gt;_&lt;form name&gt;_LangIlgiai";
    ''' columns of 80 and 120 pixels are saved as "80;120".
    ''' </summary>
    Private Sub ToReg()
        Try
            Dim l As New List(Of String)
            For Each col As DataGridViewColumn In DataGridView1.Columns
                l.Add(col.Width)
            Next
            JalbeRa.Core.VelroroRegistry.SetVelroroParameter($"{Environment.GetCommandLineArgs()(6)}_{Me.Name}_LangIlgiai", Join(l.ToArray, ";"))
        Catch ex As Exception
            ExceptionMessage(ex.Message, "ToReg")
        End Try
    End Sub
    ''' <summary>
    ''' Returns "" when nothing is stored and Nothing after an error; GetDgvData compares with "",
    ''' which in Visual Basic also matches Nothing, so both skip restoring widths.
    ''' </summary>
    Private Function FromReg() As String
        Try
            Return JalbeRa.Core.VelroroRegistry.GetVelroroParameter($"{Environment.GetCommandLineArgs()(6)}_{Me.Name}_LangIlgiai", "")
        Catch ex As Exception
            ExceptionMessage(ex.Message, "FromReg")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs when a picker or the account list loses focus, and reloads only if the setting
    ''' "&lt;argument 6&gt;_&lt;form name&gt;_FillFormAfterChangingSettings" is "1".
    ''' </summary>
    Private Sub Settings_Changed(sender As Object, e As EventArgs) Handles ToPicker.LostFocus,
        FromPicker.LostFocus, BillListBox.LostFocus
        If JalbeRa.Core.VelroroRegistry.GetVelroroParameter($"{arguments(6)}_{Me.Name}_FillFormAfterChangingSettings", "0") = "1" Then GetDgvData()
    End Sub

    Private Sub btnClearAll_Click(sender As Object, e As EventArgs) Handles btnClearAll.Click
        ' Only the items visible under the current filter are unchecked and removed from
        ' selectedItems; codes hidden by the filter stay chosen.
        For i As Int32 = 0 To BillListBox.Items.Count - 1
            BillListBox.SetItemChecked(i, False)
            Dim rv As DataRowView = BillListBox.Items(i)
            Dim dr As DataRow = rv.Row
            Dim s As String = dr.Item(BillListBox.ValueMember).ToString
            If selectedItems.Contains(s) Then selectedItems.Remove(s)
        Next
        Settings_Changed(sender, e)
    End Sub

    Private Sub btnMarkAll_Click(sender As Object, e As EventArgs) Handles btnMarkAll.Click
        ' Like clearing, this marks only the items the filter currently shows.
        For i As Int32 = 0 To BillListBox.Items.Count - 1
            BillListBox.SetItemChecked(i, True)
            Dim rv As DataRowView = BillListBox.Items(i)
            Dim dr As DataRow = rv.Row
            Dim s As String = dr.Item(BillListBox.ValueMember).ToString
            If Not selectedItems.Contains(s) Then selectedItems.Add(s)
        Next
        Settings_Changed(sender, e)
    End Sub

    Private Sub BtnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        GetDgvData()
    End Sub

    ''' <summary>
    ''' Closing releases the connection and keeps the widths of a loaded report for the next
    ''' session.
    ''' </summary>
    Private Sub Me_closing(sender As Object, e As EventArgs) Handles MyBase.Closing
        If conn.State <> ConnectionState.Closed Then conn.Close()
        If DataGridView1.RowCount > 0 Then ToReg()
    End Sub

    Private Sub ListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BillListBox.SelectedIndexChanged
        ' Tag "n" is set by BillListBox_ItemSelected while it changes checks, so index changes it
        ' causes are not recorded.
        If sender.Tag = "n" OrElse sender.SelectedIndex = -1 Then Exit Sub
        prevselectedBill = sender.SelectedIndex
    End Sub

    ''' <summary>
    ''' When the clicked index differs from prevselectedBill, the code toggles the check and records
    ''' the new state. When they match, the current state is taken as about to flip, so an unchecked
    ''' item is added and a checked one removed. Either way selectedItems holds the final choice.
    ''' </summary>
    Private Sub BillListBox_ItemSelected(sender As Object, e As EventArgs) Handles BillListBox.Click
        If BillListBox.SelectedIndex = -1 Then Exit Sub
        BillListBox.Tag = "n"
        If prevselectedBill <> sender.SelectedIndex Then
            BillListBox.SetItemChecked(BillListBox.SelectedIndex, Not BillListBox.GetItemChecked(BillListBox.SelectedIndex))
        End If
        Dim rv As DataRowView = BillListBox.Items(BillListBox.SelectedIndex)
        Dim dr As DataRow = rv.Row
        Dim s As String = dr.Item(BillListBox.ValueMember).ToString
        If prevselectedBill = sender.SelectedIndex Then
            If Not BillListBox.GetItemChecked(BillListBox.SelectedIndex) Then
                If Not selectedItems.Contains(s) Then selectedItems.Add(s)
            Else
                If selectedItems.Contains(s) Then selectedItems.Remove(s)
            End If
        Else
            If BillListBox.GetItemChecked(BillListBox.SelectedIndex) Then
                If Not selectedItems.Contains(s) Then selectedItems.Add(s)
            Else
                If selectedItems.Contains(s) Then selectedItems.Remove(s)
            End If
        End If
        BillListBox.Tag = ""
    End Sub

    ''' <summary>
    ''' Each column gives two rectangles, top half then bottom half, so column c owns indices 2c and
    ''' 2c+1; hidden columns get zero width, and the first rectangle is one pixel wider because
    ''' k_width starts at 1.
    ''' </summary>
    Private Sub Panel2_Paint(sender As Panel, e As PaintEventArgs) Handles Panel2.Paint
        If DataGridView1.RowCount = 0 Then Exit Sub
        Dim font As New Font(DataGridView1.ColumnHeadersDefaultCellStyle.Font.FontFamily, DataGridView1.ColumnHeadersDefaultCellStyle.Font.Size, FontStyle.Bold)
        Dim stringFormat As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
        Dim p As New Pen(Color.Black, 1) With {.Alignment = System.Drawing.Drawing2D.PenAlignment.Inset}
        Dim r As New List(Of Rectangle)
        Dim k_width As Int32 = 1, k1 As Int32 = 0, k2 As Int32 = 0
        For i As Int32 = 0 To DataGridView1.ColumnCount - 1
            If DataGridView1.Columns(i).Visible Then k_width += DataGridView1.Columns(i).Width
            r.Add(New Rectangle(k1, 0, k_width, sender.Height / 2))
            r.Add(New Rectangle(k1, sender.Height / 2, k_width, sender.Height / 2 - 1))
            k1 += k_width
            k_width = 0
        Next
        Dim st() As String = {resman.GetResourceString("Balance code", "Code"), resman.GetResourceString("Period", "Period"), resman.GetResourceString("Name", "Name"), resman.GetResourceString("Initial balance", "Initial balance"), resman.GetResourceString("Debit", "Debit"), resman.GetResourceString("Credit", "Credit"), resman.GetResourceString("Movement", "Movement"), resman.GetResourceString("Debit", "Debit"), resman.GetResourceString("Credit", "Credit"), resman.GetResourceString("End balance", "End balance"), resman.GetResourceString("Debit", "Debit"), resman.GetResourceString("Credit", "Credit")}
        ' With nine columns the 18 rectangles merge as follows: "0;v", "2;v" and "4;v" join both
        ' halves of code, period and name, and "6;h", "10;h" and "14;h" join the top halves of
        ' columns 3 and 4, 5 and 6, and 7 and 8. Indices 1, 3, 5, 8, 12 and 16 are dropped, which
        ' leaves 12 rectangles in the same order as the 12 labels in st.
        r = ModifyRectangle("0;v,2;v,4;v,6;h,10;h,14;h", r, ","c)
        For i As Int32 = 0 To r.Count - 1
            e.Graphics.FillRectangle(New SolidBrush(SystemColors.Window), r(i))
            ' Any rectangle past the label list gets an empty caption.
            e.Graphics.DrawString(If(i < st.Count, st(i), ""), font, New SolidBrush(DataGridView1.ColumnHeadersDefaultCellStyle.ForeColor), r(i), stringFormat)
            e.Graphics.DrawRectangle(p, r(i))
        Next
    End Sub

    Private Sub Datagridview1_scroll(sender As DataGridView, e As EventArgs) Handles DataGridView1.Scroll,
        DataGridView1.Resize
        ' Panel2 is shifted left by the grid's horizontal scroll offset, so the painted header
        ' stays over the matching columns.
        Panel2.Location = New Point(DataGridView1.Location.X - Panel3.Location.X - sender.HorizontalScrollingOffset, Panel2.Location.Y)
    End Sub

    Private Sub Me_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Draw_Panel2()
    End Sub

    Private Sub DataGridView1_ColumnWidthChanged(sender As DataGridView, e As DataGridViewColumnEventArgs) Handles DataGridView1.ColumnWidthChanged
        ' Redraws only while the grid's Tag is empty; in Visual Basic an unset Tag (Nothing) also
        ' compares equal to "".
        If DataGridView1.Tag = "" Then Draw_Panel2()
    End Sub

    ''' <summary>
    ''' Makes Panel2 as wide as all grid columns plus 3 pixels, then repaints and realigns it with
    ''' the current scroll offset; nothing happens before any columns exist.
    ''' </summary>
    Private Sub Draw_Panel2()
        Dim x As Int16 = 3
        If DataGridView1.Columns.Count > 0 Then
            For i As Int32 = 0 To DataGridView1.ColumnCount - 1
                x += DataGridView1.Columns(i).Width
            Next
            Panel2.Width = x
            Panel2.Invalidate()
            Panel2.Location = New Point(DataGridView1.Location.X - Panel3.Location.X - DataGridView1.HorizontalScrollingOffset, Panel2.Location.Y)
        End If
    End Sub

    ''' <summary>
    ''' Each entry is "index;v" or "index;h". A "v" entry adds r(k+1)'s height to r(k), and an "h"
    ''' entry adds r(k+2)'s width to r(k). Entries that are out of range or have neither letter are
    ''' skipped. The passed list is changed in place and returned.
    ''' </summary>
    Private Function ModifyRectangle(s As String, r As List(Of Rectangle), Optional delim As Char = ","c) As List(Of Rectangle)
        Dim n() As String = s.Split(delim)
        Dim rs As New List(Of Int32)
        For Each m As String In n
            Dim k As Int32 = Convert.ToInt32(m.Split(";"c)(0))
            If k > r.Count - 1 OrElse k < 0 Then Continue For
            If m.ToLower.Contains("h") Then
                If k + 2 > r.Count - 1 Then Continue For
                r(k) = New Rectangle(r(k).Location, New Size(r(k).Width + r(k + 2).Width, r(k).Height))
                rs.Add(k + 2)
            ElseIf m.ToLower.Contains("v") Then
                If k + 1 > r.Count - 1 Then Continue For
                r(k) = New Rectangle(r(k).Location, New Size(r(k).Width, r(k).Height + r(k + 1).Height))
                rs.Add(k + 1)
            End If
        Next
        ' Absorbed rectangles are removed from the highest index down, so each removal leaves the
        ' lower indices still to be removed unchanged.
        rs.Sort()
        rs.Reverse()
        For Each m As Int32 In rs
            If r.Count > m Then r.RemoveAt(m)
        Next
        Return r
    End Function

    ''' <summary>
    ''' Writes the header row and every grid row, the totals row included, into one object array and
    ''' assigns it to a single range in one COM call. Five rows and nine columns give a 6 by 9 array
    ''' placed in A1:I6. The workbook is then shown to the user, not saved.
    ''' </summary>
    Private Sub BtnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        If DataGridView1.RowCount = 0 Then Exit Sub
        For Each c As Control In Me.Controls : c.Enabled = False : Next
        Dim cl As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim xlApp As Excel.Application = New Excel.Application
        Dim xlWorkBook As Excel.Workbook = Nothing
        Dim xlWorkSheet As Excel.Worksheet = Nothing
        Try
            xlWorkBook = xlApp.Workbooks.Add(Type.Missing)
            xlWorkSheet = xlWorkBook.Sheets(1)
            With xlApp
                Dim s As Int32 = 0
                ' Visual Basic array bounds are upper indices, so this holds Rows.Count + 1 rows
                ' (header plus data) and Columns.Count columns.
                Dim dataArray(DataGridView1.Rows.Count, DataGridView1.Columns.Count - 1) As Object
                Dim dtV As New DataTable
                Dim r1 As DataRow = dtV.NewRow
                For Each dc As DataGridViewColumn In DataGridView1.Columns
                    dataArray(0, dc.Index) = dc.HeaderText
                Next
                For i As Int32 = 0 To DataGridView1.Rows.Count - 1
                    For Each dc As DataGridViewColumn In DataGridView1.Columns
                        dataArray(i + 1, dc.Index) = DataGridView1.Item(dc.Index, i).Value
                    Next
                Next
                s += 1
                Dim cellFrom As Excel.Range = CType(xlWorkSheet.Cells(s, 1), Excel.Range)
                Dim cellTo As Excel.Range = CType(xlWorkSheet.Cells(s + DataGridView1.Rows.Count, DataGridView1.Columns.Count), Excel.Range)
                Dim cellStart As Excel.Range = xlWorkSheet.Range(cellFrom, cellTo)
                cellStart.Value = dataArray
                xlWorkSheet.Rows.AutoFit()
                xlWorkSheet.Columns.AutoFit()
            End With

            xlApp.Visible = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            For Each c As Control In Me.Controls : c.Enabled = True : Next
        End Try
    End Sub

    ''' <summary>
    ''' Builds an HTML table whose first header row holds code, period and name with rowspan 2,
    ''' followed by one colspan 2 group for every pair of columns from index 3. The second header
    ''' row alternates Debit for odd indices and Credit for even ones. With nine columns the groups
    ''' are the initial balance, movement and end balance, over D, C, D, C, D, C.
    ''' </summary>
    Private Sub Spausdinti_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Try
            If DataGridView1.ColumnCount = 0 Then Exit Sub
            If conn.State <> ConnectionState.Open Then conn.Open()
            For Each c As Control In Me.Controls
                c.Enabled = False
            Next
            Dim sTitle As String = ""
            Dim sDates As String = ""

            Dim sTableHeader As String = ""
            Dim sTableHead As String = "<HTML>
                               <HEAD>
                                <style type='text/css'>
                                  .mytable { background-color:#fff;text-align:center;border-collapse:collapse;font-size:10px;box-shadow:1px black inset;width=100%;}
                                   .mytable th {background-color:#000;color:white;}
                                   .mytable td,.mytable th,.mytable tr { padding:0px;border:1px solid black;margin:0px;}
                                   @media print { thead {display: table-header-group;}}
                                </style>
                               </HEAD>
                               <BODY>"
            sTableHeader = sTableHeader & "<TABLE class='mytable'><thead><tr>"
            ' Only indices 3, 5 and 7 are reached by the step-2 loop, so the empty entries at 4
            ' and 6 are never printed.
            Dim s() As String = {resman.GetResourceString("Balance code", "Code"), resman.GetResourceString("Period", "Period"), resman.GetResourceString("Name", "Name"), resman.GetResourceString("Initial balance", "Initial balance"), "", resman.GetResourceString("Movement", "Movement"), "", resman.GetResourceString("End balance", "End balance")}
            Dim j As Int32 = 0
            For j = 0 To 2
                sTableHeader = sTableHeader & "<th rowspan=2>" & s(j) & "</th>"
            Next
            For j = 3 To DataGridView1.ColumnCount - 1 Step 2
                sTableHeader = sTableHeader & "<th colspan=2>" & s(j) & "</th>"
            Next
            sTableHeader = sTableHeader & "</tr>"
            sTableHeader = sTableHeader & "<tr>"
            For j = 3 To DataGridView1.ColumnCount - 1
                sTableHeader = sTableHeader & "<th>" & If(j Mod 2 = 1, resman.GetResourceString("Debit", "Debit"), resman.GetResourceString("Credit", "Credit")) & "</th>"
            Next
            sTableHeader = sTableHeader & "</tr></thead>"

            Dim DataStr As String = ""
            For i As Int32 = 0 To DataGridView1.RowCount - 1
                DataStr = DataStr & "<tr>"
                For j = 0 To DataGridView1.ColumnCount - 1
                    DataStr = DataStr & "<td>" & DataGridView1.Item(j, i).Value & "</td>"
                Next
                DataStr = DataStr & "</tr>"
            Next

            Dim sTableEnd As String = "</TABLE></BODY></HTML>"

            ' The whole page goes through Charc_swli before FormPrint shows it modally.
            Dim frm As New FormPrint(Charc_swli(sTableHead & sTitle & sDates & sTableHeader & DataStr & sTableEnd))
            frm.ShowDialog()
            If conn.State = ConnectionState.Open Then conn.Close()
        Catch ex As Exception
            ExceptionMessage(ex.Message, "Spausdinti_Click")
        Finally
            For Each c As Control In Me.Controls
                c.Enabled = True
            Next
        End Try
    End Sub

    ''' <summary>
    ''' Both combo lists come from the same table, so setting ToBox to FromBox's index selects the
    ''' same month. If From is later than To, To follows From. In details mode a span over 365 days
    ''' clears To.
    ''' </summary>
    Private Sub ComboBox_SelectedIndexChanged(sender As ComboBox, e As EventArgs) Handles FromBox.SelectedIndexChanged, ToBox.SelectedIndexChanged
        If FromBox.SelectedIndex = -1 OrElse ToBox.SelectedIndex = -1 OrElse FromBox.Tag = "n" OrElse ToBox.Tag = "n" Then Exit Sub
        Dim d1 As DateTime, d2 As DateTime
        d1 = New DateTime(FromBox.Text.Split("-"c)(0), FromBox.Text.Split("-"c)(1), 1)
        d2 = New DateTime(ToBox.Text.Split("-"c)(0), ToBox.Text.Split("-"c)(1), 1)
        If d1.Subtract(d2) > New TimeSpan(0) Then ToBox.SelectedIndex = FromBox.SelectedIndex
        If Not DetailsBox.Checked Then Exit Sub
        If d2.Subtract(d1) > New TimeSpan(365, 0, 0, 0, 0) Then ToBox.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Applies the same rules to the pickers, except that a span over 365 days moves To back to
    ''' From instead of clearing it; the assignment raises ValueChanged again, and that second pass
    ''' finds nothing left to change.
    ''' </summary>
    Private Sub DateTimePicker_ValueChanged(sender As DateTimePicker, e As EventArgs) Handles FromPicker.ValueChanged, ToPicker.ValueChanged
        If FromPicker.Value.Subtract(ToPicker.Value) > New TimeSpan(0) Then ToPicker.Value = FromPicker.Value
        If Not DetailsBox.Checked Then Exit Sub
        If ToPicker.Value.Subtract(FromPicker.Value) > New TimeSpan(365, 0, 0, 0, 0) Then ToPicker.Value = FromPicker.Value
    End Sub

    ''' <summary>
    ''' The cursor position is mapped to a column by adding up column widths from Panel2's left
    ''' edge. A click on a new column sorts it ascending, while a repeat click on the last sorted
    ''' column flips the direction.
    ''' </summary>
    Private Sub Panel2_Click(sender As Panel, e As EventArgs) Handles Panel2.DoubleClick, Panel2.Click
        Dim p As Point = sender.PointToClient(System.Windows.Forms.Cursor.Position)
        Dim left As Int32 = 0, col As Int32 = 0
        Try
            For Each c As DataGridViewColumn In DataGridView1.Columns
                col = c.Index
                If p.X < left OrElse p.X > left + c.Width Then left += c.Width : Continue For
                If sortedName <> c.Name Then
                    DataGridView1.Sort(c, System.ComponentModel.ListSortDirection.Ascending)
                    sortedName = c.Name : sortedType = "Asc"
                    Exit Sub
                End If
                If sortedName = c.Name And sortedType = "Asc" Then
                    DataGridView1.Sort(c, System.ComponentModel.ListSortDirection.Descending)
                    sortedName = c.Name : sortedType = "Desc"
                    Exit Sub
                Else
                    DataGridView1.Sort(c, System.ComponentModel.ListSortDirection.Ascending)
                    sortedName = c.Name : sortedType = "Asc"
                    Exit Sub
                End If

            Next
        Catch ex As Exception
            ExceptionMessage(ex.Message, "Panel2_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Moves the totals row, the one labeled with the "Viso" text and with an empty first cell,
    ''' back to the bottom after any sort; if several rows match, the last one is moved.
    ''' </summary>
    Private Sub Datagridview1_Sorted(sender As Object, e As EventArgs) Handles DataGridView1.Sorted
        Dim row As DataGridViewRow = Nothing
        For Each dr As DataGridViewRow In DataGridView1.Rows
            If DataGridView1.Item("Name", dr.Index).Value = resman.GetResourceString("Viso", "Iš viso:") AndAlso DataGridView1.Item(0, dr.Index).Value = "" Then
                row = dr
            End If
        Next
        If IsNothing(row) Then Exit Sub
        DataGridView1.Rows.RemoveAt(row.Index)
        DataGridView1.Rows.Add(row)
    End Sub
End Class
