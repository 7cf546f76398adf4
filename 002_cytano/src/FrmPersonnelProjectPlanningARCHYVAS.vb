' Loads a MySQL stored-procedure report into a grid and lets the user narrow the rows client-side
' with up to four column/value filter pairs. It also sends the rows of the selected record to
' template printing forms. Connection settings come from command-line arguments 1 to 5, and
' argument 6 prefixes every registry key the form reads or writes. GetDgvData is the central
' loader: it rebuilds the grid, rebinds the four column-choice combos to the visible columns and
' restores the column widths that ToReg saves. The column-choice handlers fill the paired value
' combos, and FilterCB_SelectedIndexChanged re-applies Filter whenever any value text changes.
Imports System.Reflection
Imports RenraRel
Imports MySql.Data.MySqlClient

Public Class FrmPersonnelProjectPlanningARCHYVAS
    Inherits ValsaTix.frmAny
    ''' <summary>
    ''' Index 0 is the executable path, and the code reads indexes 1 to 6, so at least seven entries
    ''' are needed. Field initializers run while the form is constructed, so with fewer arguments
    ''' the form cannot be created.
    ''' </summary>
    Private ReadOnly arguments As String() = Environment.GetCommandLineArgs()
    ''' <summary>
    ''' The connection string takes server, database, user, password and port from arguments 1 to 5,
    ''' in that order.
    ''' </summary>
    Private ReadOnly sqlStr As String = "Server=" & arguments(1) & ";Database=" & arguments(2) & ";Uid=" & arguments(3) & ";Pwd=" & arguments(4) & ";Port=" & arguments(5) & ";"
    ''' <summary>
    ''' One connection is shared by all query methods. Each opens it only when it is not already
    ''' open and closes it when done, and closing the form closes it too.
    ''' </summary>
    Public conn As MySqlConnection = New MySqlConnection(sqlStr)
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ToggleFilterEvents()
        ' Each column-choice combo gets a placeholder item 0. The handlers treat index 0 as "no
        ' column chosen". GetDgvData later replaces these items with a bound list whose first
        ' entry has the same text.
        ComboBox1.Items.Add("Nefiltruoti")
        ComboBox2.Items.Add("Nefiltruoti")
        ComboBox3.Items.Add("Nefiltruoti")
        ComboBox7.Items.Add("Nefiltruoti")
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
        ComboBox3.SelectedIndex = 0
        ComboBox7.SelectedIndex = 0
        ToggleFilterEvents()
        ' DoubleBuffered is a protected property, so it is set through reflection. This reduces
        ' redraw flicker when many rows are hidden or shown at once.
        DataGridView1.[GetType]().InvokeMember("DoubleBuffered", BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.SetProperty, Nothing, DataGridView1, {True})
        ' The culture is set before the date patterns are read, so every picker shows the short
        ' date format of the company language.
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(ResMan.CompanyLanguage, False)
        DateTimePicker1.CustomFormat = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        DateTimePicker2.CustomFormat = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        DateTimePicker3.CustomFormat = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        DateTimePicker4.CustomFormat = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        DateTimePicker5.CustomFormat = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        DateTimePicker6.CustomFormat = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        DateTimePicker7.CustomFormat = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        DateTimePicker8.CustomFormat = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        DateTimePicker9.CustomFormat = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        DateTimePicker10.CustomFormat = System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        ' A registry value of "1" loads data as soon as the form opens. Any other value, or a
        ' missing key (default "0"), waits for the preview button.
        If JalbeRa.Core.VelroroRegistry.GetVelroroParameter($"{arguments(6)}_{Name}_FillFormAfterOpeningIt", "0") = "1" Then GetDgvData()
    End Sub
    ''' <summary>
    ''' col holds column names, and lf holds the wanted text at the same index. Each pass hides
    ''' visible rows whose cell differs from the wanted text. Rows already hidden are skipped, so a
    ''' row stays visible only when it matches every pair. Cells holding DBNull are skipped and stay
    ''' visible. The method only hides rows, so the caller must make all rows visible first.
    ''' </summary>
    Private Sub Filter(ByVal col As String(), ByVal lf As String())
        Try
            For i As Integer = 0 To col.Count - 1
                For c As Integer = 0 To DataGridView1.RowCount - 1
                    If Not DataGridView1.Rows(c).Visible Then
                        Continue For
                    End If
                    If IsDBNull(DataGridView1.Item(col(i), c).Value) And Not IsDBNull(lf(i)) Then
                        Continue For
                    ElseIf DataGridView1.Item(col(i), c).Value <> lf(i) Then
                        ' A bound DataGridView throws InvalidOperationException when the row that
                        ' is current in its CurrencyManager is hidden. Suspending binding around
                        ' the change allows that row to be hidden.
                        Dim Vt As CurrencyManager = BindingContext(DataGridView1.DataSource)
                        Vt.SuspendBinding()
                        DataGridView1.Rows(c).Visible = False
                        Vt.ResumeBinding()
                    End If
                Next
            Next
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "MarineProject.Filter")
        End Try
    End Sub
    ''' <summary>
    ''' Called in pairs, before and after code that changes combo items or data sources in Me_Load
    ''' and GetDgvData. The selection handlers check each combo's Tag against "n" and return early
    ''' on a match.
    ''' </summary>
    Private Sub ToggleFilterEvents()
        Try

            IIf(ComboBox1.Tag = "n", ComboBox1.Tag = "", ComboBox1.Tag = "n")
            IIf(ComboBox2.Tag = "n", ComboBox2.Tag = "", ComboBox2.Tag = "n")
            IIf(ComboBox3.Tag = "n", ComboBox3.Tag = "", ComboBox3.Tag = "n")
            IIf(ComboBox7.Tag = "n", ComboBox7.Tag = "", ComboBox7.Tag = "n")
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "MarineProject.ToggleFilterEvents")
        End Try
    End Sub
    ''' <summary>
    ''' Saves the width of every column, hidden ones included, in column order, joined by ";". For
    ''' example, widths 80, 120 and 45 are stored as "80;120;45" under the key "{argument 6}_{form
    ''' name}_LangIlgiai".
    ''' </summary>
    Private Sub ToReg()
        Try
            Dim list As List(Of String) = New List(Of String)()
            For Each column As DataGridViewColumn In DataGridView1.Columns
                list.Add(column.Width)
            Next
            JalbeRa.Core.VelroroRegistry.SetVelroroParameter($"{Environment.GetCommandLineArgs()(6)}_{Name}_LangIlgiai", Join(list.ToArray(), ";"))
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "ToReg")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the saved width string, "" when the key is missing, or Nothing after an exception.
    ''' In Visual Basic, Nothing &lt;&gt; "" is False, so GetDgvData skips restoring widths in both
    ''' of the last two cases.
    ''' </summary>
    Private Function FromReg() As String
        Try
            Return JalbeRa.Core.VelroroRegistry.GetVelroroParameter($"{Environment.GetCommandLineArgs()(6)}_{Name}_LangIlgiai", "")
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "FromReg")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' When any date picker or either text box loses focus, the grid reloads, but only when the
    ''' registry flag for this form is "1".
    ''' </summary>
    Private Sub Settings_Changed(sender As Object, e As EventArgs) Handles DateTimePicker9.LostFocus, DateTimePicker8.LostFocus, DateTimePicker7.LostFocus, DateTimePicker6.LostFocus, DateTimePicker5.LostFocus, DateTimePicker4.LostFocus, DateTimePicker3.LostFocus, DateTimePicker2.LostFocus, DateTimePicker10.LostFocus, DateTimePicker1.LostFocus, tbUz.LostFocus, tbProj.LostFocus
        If JalbeRa.Core.VelroroRegistry.GetVelroroParameter($"{arguments(6)}_{Name}_FillFormAfterChangingSettings", "0") = "1" Then GetDgvData()
    End Sub
    Private Sub GetDgvData()
        Dim sqlStr As String = ""
        Try
            ' Dropping the old columns keeps a new result set from being merged with the previous
            ' one's columns.
            DataGridView1.Columns.Clear()
            ' A hidden picker sends an empty string as its bound. A visible picker's value is
            ' turned into text using the culture set in Me_Load. The two text-box values are bound
            ' as the parameters @p_uz and @p_proj.
            sqlStr = $"call prc_Rental_reservations_report(
@p_uz,
'{IIf(DateTimePicker1.Visible, DateTimePicker1.Value, "")}',
'{IIf(DateTimePicker2.Visible, DateTimePicker2.Value, "")}',
'{IIf(DateTimePicker3.Visible, DateTimePicker3.Value, "")}',
'{IIf(DateTimePicker4.Visible, DateTimePicker4.Value, "")}',
'{IIf(DateTimePicker5.Visible, DateTimePicker5.Value, "")}',
'{IIf(DateTimePicker6.Visible, DateTimePicker6.Value, "")}',
'{IIf(DateTimePicker7.Visible, DateTimePicker7.Value, "")}',
'{IIf(DateTimePicker8.Visible, DateTimePicker8.Value, "")}',
'{IIf(DateTimePicker9.Visible, DateTimePicker9.Value, "")}',
'{IIf(DateTimePicker10.Visible, DateTimePicker10.Value, "")}',
@p_proj
)"
            If conn.State <> ConnectionState.Open Then conn.Open()
            Dim cmd As MySqlCommand
            cmd = New MySqlCommand(sqlStr, conn)
            ' An empty tbUz is sent as "-1".
            cmd.Parameters.AddWithValue("@p_uz", If(tbUz.Text = "", "-1", tbUz.Text))
            cmd.Parameters.AddWithValue("@p_proj", tbProj.Text)
            Dim cbList As Dictionary(Of String, String) = New Dictionary(Of String, String)
            ToggleFilterEvents()
            ComboBox1.Enabled = True
            ComboBox2.Enabled = True
            ComboBox3.Enabled = True
            ComboBox7.Enabled = True
            ComboBox1.DataSource = Nothing
            ComboBox2.DataSource = Nothing
            ComboBox3.DataSource = Nothing
            ComboBox7.DataSource = Nothing
            ' The first dictionary entry maps the placeholder text to "NULL".
            ' FilterCB_SelectedIndexChanged ignores any pair whose value is "NULL", and the
            ' selection handlers treat index 0 as no column.
            cbList.Add("Nefiltruoti", "NULL")
            Using reader = cmd.ExecuteReader
                Dim dt As New DataTable
                dt.Load(reader)
                DataGridView1.DataSource = dt
                For i As Integer = 0 To dt.Columns.Count - 1
                    For y As Integer = 0 To dt.Rows.Count - 1
                        ' Only cells whose value is a String are rewritten through Charc_swli.
                        ' Dates, numbers and DBNull values are left alone. The rewrite goes into
                        ' dt, which is the grid's data source.
                        If DataGridView1(i, y).Value.GetType Is New String("").GetType Then dt.Rows(y)(i) = JalbeRa.Core.CharsConversions.Charc_swli(dt.Rows(y)(i).ToString())
                    Next y
                Next i
                For u As Integer = 0 To DataGridView1.Columns.Count - 1
                    ' The current header text is passed both as the resource key and as the
                    ' fallback. The resulting headers become the display names in the filter
                    ' combos.
                    DataGridView1.Columns(u).HeaderText = ResMan.GetResourceString(DataGridView1.Columns(u).HeaderText, DataGridView1.Columns(u).HeaderText)
                Next u
            End Using
            If conn.State <> ConnectionState.Closed Then conn.Close()
            ' The code expects at least six columns. With fewer, this line throws, the Catch below
            ' shows the message, and every later step is skipped: the print buttons are not
            ' enabled and the combos stay unbound.
            DataGridView1.Columns(3).Frozen = True
            DataGridView1.Columns(4).Frozen = True
            DataGridView1.Columns(5).Frozen = True

            ' Columns 0 to 2 are hidden. The print buttons use column 0 to group rows of one
            ' record, and Button2 uses column 2 for the address lookup.
            DataGridView1.Columns(0).Visible = False
            DataGridView1.Columns(1).Visible = False
            DataGridView1.Columns(2).Visible = False
            DataGridView1.AutoResizeColumns()
            DataGridView1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' The print buttons become usable only after a load gets this far without an
            ' exception.
            Button1.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = True
            ' Hidden columns 0 to 2 are left out of the filter choices. The dictionary key is the
            ' header text, so two visible columns with the same translated header throw
            ' ArgumentException, which the Catch below reports.
            For Each DgvColi As DataGridViewColumn In DataGridView1.Columns
                If DgvColi.Visible Then cbList.Add(DgvColi.HeaderText, DgvColi.Name)
            Next
            ' Each combo gets its own BindingSource. Separate sources keep their own current
            ' position, so a choice in one combo does not move the others.
            ComboBox1.DataSource = New BindingSource(cbList, Nothing)
            ComboBox2.DataSource = New BindingSource(cbList, Nothing)
            ComboBox3.DataSource = New BindingSource(cbList, Nothing)
            ComboBox7.DataSource = New BindingSource(cbList, Nothing)
            ' The header text is displayed, and the column name is the value the handlers use to
            ' find the column.
            ComboBox1.DisplayMember = "Key"
            ComboBox1.ValueMember = "Value"
            ComboBox1.SelectedIndex = 0
            ComboBox2.DisplayMember = "Key"
            ComboBox2.ValueMember = "Value"
            ComboBox2.SelectedIndex = 0
            ComboBox3.DisplayMember = "Key"
            ComboBox3.ValueMember = "Value"
            ComboBox3.SelectedIndex = 0
            ComboBox7.DisplayMember = "Key"
            ComboBox7.ValueMember = "Value"
            ComboBox7.SelectedIndex = 0
            ToggleFilterEvents()
            ' The column at index 10 is parsed as a date. The cell's Value is passed by reference,
            ' so Visual Basic copies the parsed result back into the cell. An exception while
            ' doing so blanks the cell.
            For Each Br As DataGridViewRow In DataGridView1.Rows
                If Br.Visible Then
                    Try
                        Dim Sd As String = Br.Cells(10).Value
                        Date.TryParse(Sd, Br.Cells(10).Value)
                    Catch
                        Br.Cells(10).Value = ""
                    End Try
                End If
            Next
            Dim point As String = FromReg()
            If point <> "" Then
                Dim dimari_points() As String
                dimari_points = point.Split(New Char() {";"c})
                Dim ups As Short
                ' Width i comes from saved part i. If fewer parts were saved than there are
                ' columns, indexing throws and the Catch below reports it. Extra parts are
                ' ignored. Convert.ToInt16 limits each width to the Short range.
                For ups = 0 To DataGridView1.ColumnCount - 1
                    DataGridView1.Columns(ups).Width = Convert.ToInt16(dimari_points(ups))
                Next
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "MarineProject.Button4_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Widths are saved only when the grid has rows. When nothing was loaded, the widths saved
    ''' earlier stay in the registry.
    ''' </summary>
    Private Sub Me_closing(sender As Object, e As EventArgs) Handles MyBase.Closing
        If conn.State <> ConnectionState.Closed Then conn.Close()
        If DataGridView1.RowCount > 0 Then ToReg()
    End Sub
    ''' <summary>
    ''' ComboBox1 picks the column for the first filter pair. Its values go into ComboBox4.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As ComboBox, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Returns early when this combo's Tag is "n", so selection changes made by code are not
        ' handled.
        If sender.Tag = "n" Then Exit Sub
        Try
            If sender.SelectedIndex > 0 Then
                ComboBox4.Items.Clear()
                ' Scans every row, hidden ones included, so ComboBox4 lists all distinct non-empty
                ' values of the chosen column. The handlers for ComboBox2, 3 and 7 scan only
                ' visible rows.
                For i As Integer = 0 To DataGridView1.RowCount - 1
                    ' SelectedItem is a KeyValuePair whose Value is a column name. That column's
                    ' Index locates the cell in row i.
                    If IsNothing(DataGridView1.Item(DataGridView1.Columns(DirectCast(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, i).Value) Then Continue For
                    If DataGridView1.Item(DataGridView1.Columns(DirectCast(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, i).Value.ToString() = "" Then Continue For
                    ' FindStringExact ignores case, so values that differ only in letter case are
                    ' listed once.
                    If ComboBox4.FindStringExact(DataGridView1.Item(DataGridView1.Columns(DirectCast(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, i).Value) = ListBox.NoMatches Then
                        ComboBox4.Items.Add(DataGridView1.Item(DataGridView1.Columns(DirectCast(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, i).Value)
                    End If
                Next
                ComboBox4.Enabled = True
            Else
                ' Setting Text to "" raises TextChanged on ComboBox4.
                ' FilterCB_SelectedIndexChanged then re-applies the filters without this pair.
                ComboBox4.Enabled = False
                ComboBox4.Items.Clear()
                ComboBox4.Text = ""
                ' When all four column combos are back at index 0, every row is shown again.
                If ComboBox1.SelectedIndex <= 0 And ComboBox2.SelectedIndex <= 0 And ComboBox3.SelectedIndex <= 0 And ComboBox7.SelectedIndex <= 0 Then
                    For Each Vt As DataGridViewRow In DataGridView1.Rows
                        Vt.Visible = True
                    Next
                End If
            End If

        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "MarineProject.ComboBox1_SelectedIndexChanged")
        End Try
    End Sub
    ''' <summary>
    ''' ComboBox2 picks the column for the second filter pair. Its values go into ComboBox5.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As ComboBox, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        If sender.Tag = "n" Then Exit Sub
        Try
            If sender.SelectedIndex > 0 Then
                ComboBox5.Items.Clear()
                For i As Integer = 0 To DataGridView1.RowCount - 1
                    ' Hidden rows are skipped, so ComboBox5 offers only values still visible under
                    ' the current filters.
                    If Not DataGridView1.Rows(i).Visible Then Continue For
                    If IsNothing(DataGridView1.Item(DataGridView1.Columns(DirectCast(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, i).Value) Then Continue For
                    If DataGridView1.Item(DataGridView1.Columns(DirectCast(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, i).Value.ToString() = "" Then Continue For
                    If ComboBox5.FindStringExact(DataGridView1.Item(DataGridView1.Columns(DirectCast(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, i).Value) = ListBox.NoMatches Then
                        ComboBox5.Items.Add(DataGridView1.Item(DataGridView1.Columns(DirectCast(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, i).Value)
                    End If
                Next
                ComboBox5.Enabled = True
            Else
                ComboBox5.Enabled = False
                ComboBox5.Items.Clear()
                ComboBox5.Text = ""
                If ComboBox1.SelectedIndex <= 0 And ComboBox2.SelectedIndex <= 0 And ComboBox3.SelectedIndex <= 0 And ComboBox7.SelectedIndex <= 0 Then
                    For Each Vt As DataGridViewRow In DataGridView1.Rows
                        Vt.Visible = True
                    Next
                End If
            End If

        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "MarineProject.ComboBox2_SelectedIndexChanged")
        End Try
    End Sub
    ''' <summary>
    ''' ComboBox3 picks the column for the third filter pair. Its values go into ComboBox6, taken
    ''' from visible rows only.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As ComboBox, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        If sender.Tag = "n" Then Exit Sub
        Try
            If sender.SelectedIndex > 0 Then
                ComboBox6.Items.Clear()
                For i As Integer = 0 To DataGridView1.RowCount - 1
                    If Not DataGridView1.Rows(i).Visible Then Continue For
                    If IsNothing(DataGridView1.Item(DataGridView1.Columns(DirectCast(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, i).Value) Then Continue For
                    If DataGridView1.Item(DataGridView1.Columns(DirectCast(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, i).Value.ToString() = "" Then Continue For
                    If ComboBox6.FindStringExact(DataGridView1.Item(DataGridView1.Columns(DirectCast(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, i).Value) = ListBox.NoMatches Then
                        ComboBox6.Items.Add(DataGridView1.Item(DataGridView1.Columns(DirectCast(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, i).Value)
                    End If
                Next
                ComboBox6.Enabled = True
            Else
                ComboBox6.Enabled = False
                ComboBox6.Items.Clear()
                ComboBox6.Text = ""
                If ComboBox1.SelectedIndex <= 0 And ComboBox2.SelectedIndex <= 0 And ComboBox3.SelectedIndex <= 0 And ComboBox7.SelectedIndex <= 0 Then
                    For Each Vt As DataGridViewRow In DataGridView1.Rows
                        Vt.Visible = True
                    Next
                End If
            End If

        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "MarineProject.ComboBox3_SelectedIndexChanged")
        End Try
    End Sub
    ''' <summary>
    ''' ComboBox7 picks the column for the fourth filter pair. Its values go into ComboBox8, taken
    ''' from visible rows only.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(sender As ComboBox, e As EventArgs) Handles ComboBox7.SelectedIndexChanged
        If sender.Tag = "n" Then Exit Sub
        Try
            If sender.SelectedIndex > 0 Then
                ComboBox8.Items.Clear()
                For i As Integer = 0 To DataGridView1.RowCount - 1
                    If Not DataGridView1.Rows(i).Visible Then Continue For
                    If IsNothing(DataGridView1.Item(DataGridView1.Columns(DirectCast(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, i).Value) Then Continue For
                    If DataGridView1.Item(DataGridView1.Columns(DirectCast(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, i).Value.ToString() = "" Then Continue For
                    If ComboBox8.FindStringExact(DataGridView1.Item(DataGridView1.Columns(DirectCast(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, i).Value) = ListBox.NoMatches Then
                        ComboBox8.Items.Add(DataGridView1.Item(DataGridView1.Columns(DirectCast(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, i).Value)
                    End If
                Next
                ComboBox8.Enabled = True
            Else
                ComboBox8.Enabled = False
                ComboBox8.Items.Clear()
                ComboBox8.Text = ""
                If ComboBox1.SelectedIndex <= 0 And ComboBox2.SelectedIndex <= 0 And ComboBox3.SelectedIndex <= 0 And ComboBox7.SelectedIndex <= 0 Then
                    For Each Vt As DataGridViewRow In DataGridView1.Rows
                        Vt.Visible = True
                    Next
                End If
            End If

        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "MarineProject.ComboBox7_SelectedIndexChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Runs whenever the text of ComboBox4, 5, 6 or 8 changes, whether typed or selected from the
    ''' list. It rebuilds the whole set of filter pairs each time.
    ''' </summary>
    Private Sub FilterCB_SelectedIndexChanged(sender As ComboBox, e As EventArgs) Handles ComboBox4.TextChanged, ComboBox8.TextChanged, ComboBox6.TextChanged, ComboBox5.TextChanged
        Dim Str As List(Of String) = New List(Of String)
        Dim StrV As List(Of String) = New List(Of String)
        Try
            ' A pair is used only when its column combo has a real column and its value combo has
            ' text. For example, ComboBox1 on column "x" with ComboBox4 "A", plus ComboBox2 on a
            ' column with ComboBox5 empty, gives Str = {"x"} and StrV = {"A"}.
            If DirectCast(ComboBox1.SelectedItem, KeyValuePair(Of String, String)).Value <> "NULL" AndAlso ComboBox4.Text <> "" Then
                Str.Add(DirectCast(ComboBox1.SelectedItem, KeyValuePair(Of String, String)).Value)
                StrV.Add(ComboBox4.Text)
            End If
            If DirectCast(ComboBox2.SelectedItem, KeyValuePair(Of String, String)).Value <> "NULL" AndAlso ComboBox5.Text <> "" Then
                Str.Add(DirectCast(ComboBox2.SelectedItem, KeyValuePair(Of String, String)).Value)
                StrV.Add(ComboBox5.Text)
            End If
            If DirectCast(ComboBox3.SelectedItem, KeyValuePair(Of String, String)).Value <> "NULL" AndAlso ComboBox6.Text <> "" Then
                Str.Add(DirectCast(ComboBox3.SelectedItem, KeyValuePair(Of String, String)).Value)
                StrV.Add(ComboBox6.Text)
            End If
            If DirectCast(ComboBox7.SelectedItem, KeyValuePair(Of String, String)).Value <> "NULL" AndAlso ComboBox8.Text <> "" Then
                Str.Add(DirectCast(ComboBox7.SelectedItem, KeyValuePair(Of String, String)).Value)
                StrV.Add(ComboBox8.Text)
            End If
            ' Every row is shown first because Filter can only hide rows.
            For Each Vt As DataGridViewRow In DataGridView1.Rows
                Vt.Visible = True
            Next
            Filter(Str.ToArray(), StrV.ToArray())
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, $"MarineProject.FilterCB_SelectedIndexChanged ({sender.Name})")
        End Try
    End Sub
    ''' <summary>
    ''' Each start picker sets the MinDate of its paired end picker. DateTimePicker raises an
    ''' earlier end value up to the new MinDate, so the end never precedes the start.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
        DateTimePicker2.MinDate = DateTimePicker1.Value
    End Sub
    Private Sub DateTimePicker3_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker3.ValueChanged
        DateTimePicker4.MinDate = DateTimePicker3.Value
    End Sub
    Private Sub DateTimePicker5_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker5.ValueChanged
        DateTimePicker6.MinDate = DateTimePicker5.Value
    End Sub
    Private Sub DateTimePicker7_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker7.ValueChanged
        DateTimePicker8.MinDate = DateTimePicker7.Value
    End Sub
    Private Sub DateTimePicker9_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker9.ValueChanged
        DateTimePicker10.MinDate = DateTimePicker9.Value
    End Sub
    ''' <summary>
    ''' Each check box shows or hides one start/end picker pair. Hidden pickers send an empty string
    ''' in GetDgvData.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As CheckBox, e As EventArgs) Handles CheckBox2.CheckedChanged
        DateTimePicker1.Visible = sender.Checked
        DateTimePicker2.Visible = sender.Checked
    End Sub
    Private Sub CheckBox3_CheckedChanged(sender As CheckBox, e As EventArgs) Handles CheckBox3.CheckedChanged
        DateTimePicker3.Visible = sender.Checked
        DateTimePicker4.Visible = sender.Checked
    End Sub
    Private Sub CheckBox4_CheckedChanged(sender As CheckBox, e As EventArgs) Handles CheckBox4.CheckedChanged
        DateTimePicker5.Visible = sender.Checked
        DateTimePicker6.Visible = sender.Checked
    End Sub
    Private Sub CheckBox5_CheckedChanged(sender As CheckBox, e As EventArgs) Handles CheckBox5.CheckedChanged
        DateTimePicker7.Visible = sender.Checked
        DateTimePicker8.Visible = sender.Checked
    End Sub
    Private Sub CheckBox6_CheckedChanged(sender As CheckBox, e As EventArgs) Handles CheckBox6.CheckedChanged
        DateTimePicker9.Visible = sender.Checked
        DateTimePicker10.Visible = sender.Checked
    End Sub
    ''' <summary>
    ''' Collects the visible rows whose column 0 equals column 0 of the row holding the first
    ''' selected cell. With no cell selected, SelectedCells(0) throws and the Catch reports it.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Dim indicesList As List(Of Integer) = New List(Of Integer)
            For Each ee As DataGridViewRow In DataGridView1.Rows
                If ee.Visible And DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(0).Value = ee.Cells(0).Value Then indicesList.Add(ee.Index)
            Next
            Dim lauk1D As New Dictionary(Of String, String)
            Dim lauk2D As New Dictionary(Of String, String)
            Dim strSql As String = ""
            Dim cmd As MySqlCommand = New MySqlCommand(strSql, conn)
            Dim adresn As String = ""
            cmd.Parameters.AddWithValue("@p_uzid", DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(0).Value.ToString())
            If conn.State <> ConnectionState.Open Then conn.Open()

            ' The only entry in the first dictionary is column 3 of the selected row.
            lauk2D.Add("//sritis_proj_nr//", DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(3).Value.ToString)
            ' Keys follow the pattern "1;{column};{row}", with rows starting at 2. For example,
            ' three matching rows fill rows 2, 3 and 4: column 1 gets 1, 2 and 3, and columns 2
            ' and 3 come from grid columns 13 and 14. Each row also gets an "add" key, and
            ' "delete;1;5" follows the last row.
            Dim skaitliuke = 2
            For Each i In indicesList
                lauk1D.Add($"1;1;{skaitliuke}", skaitliuke - 1)
                lauk1D.Add($"1;2;{skaitliuke}", DataGridView1.Rows(i).Cells(13).Value.ToString)
                lauk1D.Add($"1;3;{skaitliuke}", DataGridView1.Rows(i).Cells(14).Value.ToString)
                lauk1D.Add($"add;1;{skaitliuke}", "")
                skaitliuke += 1
            Next
            lauk1D.Add($"delete;1;{skaitliuke}", "")
            If conn.State <> ConnectionState.Closed Then conn.Close()
            ' Opens the "S1" template. Column 0 of the selected row, converted with
            ' Convert.ToInt32, is passed as the record number.
            Dim frm = New FormPrintFromTemplate(lauk2D, lauk1D, Nothing, Convert.ToInt32(DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(0).Value), True, False, False, "", "S1", Nothing, 1, False, False, "", 0, Nothing, False)
            frm.ShowDialog(Me)
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "MarineProject.Button1_Click")
        End Try
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            Dim indicesList As List(Of Integer) = New List(Of Integer)
            For Each ee As DataGridViewRow In DataGridView1.Rows
                If ee.Visible And DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(0).Value = ee.Cells(0).Value Then indicesList.Add(ee.Index)
            Next
            Dim lauk1D As New Dictionary(Of String, String)
            Dim lauk2D As New Dictionary(Of String, String)
            Dim strSql As String = ""
            Dim cmd As MySqlCommand = New MySqlCommand(strSql, conn)
            Dim adresn As String = ""
            If conn.State <> ConnectionState.Open Then conn.Open()
            ' The address text comes from fnc_get_customer_address, called with column 2 of the
            ' selected row.
            cmd.CommandText = "select fnc_get_customer_address(@p_adrid)"
            cmd.Parameters.AddWithValue("@p_adrid", DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(2).Value.ToString())
            adresn = cmd.ExecuteScalar
            lauk1D.Add("//sritis_nr//", DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(3).Value.ToString)
            lauk1D.Add("//sritis_kl_pav// ", DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(4).Value.ToString)
            lauk1D.Add("//sritis_kl_adr//", adresn)

            ' For each matching row, entries for tables 2 to 5 are added under the same row
            ' number, starting at 2, and each table gets its own "add" key.
            Dim skaitliuke = 2
            Dim failuDepartId As String = ""
            For Each Eil_nr As Integer In indicesList
                If failuDepartId = "" Then failuDepartId = DataGridView1.Rows(Eil_nr).Cells(17).Value.ToString()
                lauk2D.Add($"2;1;{skaitliuke}", skaitliuke - 1)
                lauk2D.Add($"2;2;{skaitliuke}", DataGridView1.Rows(Eil_nr).Cells(13).Value.ToString)
                lauk2D.Add($"2;3;{skaitliuke}", DataGridView1.Rows(Eil_nr).Cells(14).Value.ToString)
                lauk2D.Add($"2;4;{skaitliuke}", DataGridView1.Rows(Eil_nr).Cells(15).Value.ToString)
                lauk2D.Add($"2;5;{skaitliuke}", DataGridView1.Rows(Eil_nr).Cells(16).Value.ToString)
                lauk2D.Add($"2;6;{skaitliuke}", DataGridView1.Rows(Eil_nr).Cells(17).Value.ToString)

                lauk2D.Add($"3;1;{skaitliuke}", skaitliuke - 1)
                lauk2D.Add($"3;2;{skaitliuke}", DataGridView1.Rows(Eil_nr).Cells(13).Value.ToString)
                lauk2D.Add($"3;3;{skaitliuke}", DataGridView1.Rows(Eil_nr).Cells(18).Value.ToString)
                lauk2D.Add($"3;4;{skaitliuke}", DataGridView1.Rows(Eil_nr).Cells(19).Value.ToString)

                ' Table 4 has no column 1 entry. Its columns 2 and 3 come from grid columns 17 and
                ' 13.
                lauk2D.Add($"4;2;{skaitliuke}", DataGridView1.Rows(Eil_nr).Cells(17).Value.ToString)
                lauk2D.Add($"4;3;{skaitliuke}", DataGridView1.Rows(Eil_nr).Cells(13).Value.ToString)

                lauk2D.Add($"5;1;{skaitliuke}", skaitliuke - 1)
                lauk2D.Add($"5;2;{skaitliuke}", DataGridView1.Rows(Eil_nr).Cells(13).Value.ToString)
                ' Columns 21 and 22 are read only when the result set has them. Otherwise table 5
                ' gets just two columns per row.
                If DataGridView1.ColumnCount > 21 Then lauk2D.Add($"5;3;{skaitliuke}", DataGridView1.Rows(Eil_nr).Cells(21).Value.ToString)
                If DataGridView1.ColumnCount > 22 Then lauk2D.Add($"5;4;{skaitliuke}", DataGridView1.Rows(Eil_nr).Cells(22).Value.ToString)

                lauk2D.Add($"add;2;{skaitliuke}", "")
                lauk2D.Add($"add;3;{skaitliuke}", "")
                lauk2D.Add($"add;4;{skaitliuke}", "")
                lauk2D.Add($"add;5;{skaitliuke}", "")
                skaitliuke += 1
            Next
            ' One "delete" key per table follows the last row number. For example, two matching
            ' rows give rows 2 and 3, and "delete" keys at 4.
            lauk2D.Add($"delete;2;{skaitliuke}", "")
            lauk2D.Add($"delete;3;{skaitliuke}", "")
            lauk2D.Add($"delete;4;{skaitliuke}", "")
            lauk2D.Add($"delete;5;{skaitliuke}", "")
            If conn.State <> ConnectionState.Closed Then conn.Close()
            ' Opens the "S2" template, with the header values first and the table rows second.
            Dim frm = New FormPrintFromTemplate(lauk1D, lauk2D, Nothing, Convert.ToInt32(DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(0).Value), True, False, False, "", "S2", Nothing, 1, False, False, "", 0, Nothing, False)
            frm.ShowDialog(Me)
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "MarineProject.Button2_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The parameters form receives the grid columns only when rows are loaded. Otherwise it
    ''' receives Nothing.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim frm As New frmFormParameters(If(DataGridView1.RowCount > 0, DataGridView1.Columns, Nothing), Nothing, Nothing, {True, True, True, False, True})
        frm.ShowDialog(Me)
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Try
            ' The current column widths are saved before the print form opens.
            If DataGridView1.RowCount > 0 Then ToReg()
            Dim indicesList As List(Of Integer) = New List(Of Integer)
            For Each ee As DataGridViewRow In DataGridView1.Rows
                If ee.Visible And DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(0).Value = ee.Cells(0).Value Then indicesList.Add(ee.Index)
            Next
            Dim lauk1D As New Dictionary(Of String, String)
            Dim lauk2D As New Dictionary(Of String, String)
            Dim strSql As String = ""
            Dim cmd As MySqlCommand = New MySqlCommand(strSql, conn)
            Dim adresn As String = ""
            If conn.State <> ConnectionState.Open Then conn.Open()
            lauk1D.Add("//sritis_proj_nr//", DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(3).Value.ToString)

            ' Row numbering starts at 3, and column 1 gets the row number minus 2. For example,
            ' two matching rows fill rows 3 and 4 with 1 and 2, and "delete;1;5" follows.
            Dim skaitliuke = 3
            For Each i In indicesList
                lauk2D.Add($"1;1;{skaitliuke}", skaitliuke - 2)
                lauk2D.Add($"1;2;{skaitliuke}", DataGridView1.Rows(i).Cells(13).Value.ToString)
                lauk2D.Add($"add;1;{skaitliuke}", "")
                skaitliuke += 1
            Next
            lauk2D.Add($"delete;1;{skaitliuke}", "")
            If conn.State <> ConnectionState.Closed Then conn.Close()
            ' Opens the "S3" template, again keyed by column 0 of the selected row.
            Dim frm = New FormPrintFromTemplate(lauk1D, lauk2D, Nothing, Convert.ToInt32(DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(0).Value), True, False, False, "", "S3", Nothing, 1, False, False, "", 0, Nothing, False)
            frm.ShowDialog(Me)
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "Button3_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Runs on btnPreview clicks and reloads the grid with the current parameters.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        GetDgvData()
    End Sub
    ''' <summary>
    ''' A right click on a header opens frmHideColumns with indexes 0, 1 and 2, the same columns
    ''' GetDgvData hides.
    ''' </summary>
    Private Sub Dgv1_header_click(ByVal sender As DataGridView, ByVal e As DataGridViewCellMouseEventArgs) Handles DataGridView1.ColumnHeaderMouseClick
        Try
            If e.Button = MouseButtons.Right Then
                Dim frm = New frmHideColumns(DataGridView1.Columns, {0, 1, 2}, Nothing)
                frm.ShowDialog(Me)
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "MarineProject.Dgv1_header_click")
        End Try
    End Sub
End Class
