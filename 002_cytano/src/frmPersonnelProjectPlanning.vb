' A Windows Forms screen for a project report. GetDgvData passes the filter controls to a MySQL
' stored procedure and shows the result in DataGridView1, with the first column (the record id)
' hidden. Four selector combos (1, 2, 3, 7) choose a column, and their paired value combos (4, 5,
' 6, 8) choose a value. FilterCB_SelectedIndexChanged and Filter then hide the grid rows that do
' not match. GetEmployeeData loads employee rows for the selected record into the shared table dt,
' which ShowEmployeeData displays and Button1/Button2 turn into template fields; Button3 does the
' same from grid rows. Column widths and two auto-reload switches are kept under registry keys
' prefixed by command-line argument 6.
Imports System.Globalization
Imports System.Threading
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports ValsaTix
Imports JalbeRa


Public Class FrmPersonnelProjectPlanning
    ''' <summary>
    ''' GetCommandLineArgs puts the executable path at index 0, so the connection values start at
    ''' index 1. Argument 6 is read later as a registry key prefix, so at least seven entries are
    ''' needed. With fewer, the field initializers throw while the form is being constructed.
    ''' </summary>
    Private ReadOnly arguments As String() = Environment.GetCommandLineArgs
    ''' <summary>
    ''' Each value is inserted as raw text. A password or server name that contains ';' splits into
    ''' extra connection-string keys.
    ''' </summary>
    Private ReadOnly sqlStr As String = "Server=" & arguments(1) & ";Database=" & arguments(2) & ";Uid=" & arguments(3) & ";Pwd=" & arguments(4) & ";Port=" & arguments(5) & ";"
    ''' <summary>
    ''' One connection is shared by every query on this form. Each method opens it only if it is not
    ''' already open and closes it when done, so the methods never hold it open between calls.
    ''' </summary>
    Public conn As New MySqlConnection(sqlStr)
    ''' <summary>
    ''' Employee rows for the currently selected grid record. GetEmployeeData refills it, and
    ''' ShowEmployeeData, Button1_Click and Button2_Click read it right after that call. Because it
    ''' is a field, its columns persist from one load to the next.
    ''' </summary>
    Public dt As New DataTable

    ''' <summary>
    ''' Order matters here: the selector combos get their "Nefiltruoti" sentinel at index 0 before
    ''' any data exists, and the culture is set before the pickers copy its short date pattern. The
    ''' lookup combos are filled next, and the grid loads last, only when the registry switch for
    ''' this form equals "1".
    ''' </summary>
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' This call and the one after the SelectedIndex assignments bracket the sentinel setup, in
        ' the same pairing GetDgvData uses around its data-source rebinding.
        ToggleFilterEvents()

        ComboBox1.Items.Add("Nefiltruoti")
        ComboBox2.Items.Add("Nefiltruoti")
        ComboBox3.Items.Add("Nefiltruoti")
        ComboBox7.Items.Add("Nefiltruoti")

        ' Selecting index 0 raises SelectedIndexChanged. Each handler takes its Else branch, which
        ' disables and clears the paired value combo, so all four value boxes start disabled.
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
        ComboBox3.SelectedIndex = 0
        ComboBox7.SelectedIndex = 0

        ToggleFilterEvents()

        ' DoubleBuffered is a protected property of Control, so it can only be set from outside
        ' through reflection with the NonPublic flag. Double buffering reduces flicker when many
        ' rows are shown or hidden during filtering.
        DataGridView1.[GetType]().InvokeMember("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.SetProperty, Nothing, DataGridView1, New Object() {True})

        ' Passing False ignores user overrides in the regional settings. Every later String.Format
        ' of a date, including the query parameters, follows this culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(ResMan.CompanyLanguage, False)

        ' CustomFormat only takes effect when a picker's Format property is Custom. The pattern
        ' comes from the culture set just above.
        DateTimePicker1.CustomFormat = Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        DateTimePicker2.CustomFormat = Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        DateTimePicker3.CustomFormat = Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        DateTimePicker4.CustomFormat = Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        DateTimePicker5.CustomFormat = Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        DateTimePicker6.CustomFormat = Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        DateTimePicker7.CustomFormat = Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        DateTimePicker8.CustomFormat = Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        DateTimePicker9.CustomFormat = Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern
        DateTimePicker10.CustomFormat = Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern

        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, cbMiest, "call prc_get_proj_Cities()", 0, 1)
        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, cbTrans, "call prc_get_proj_transport_modes()", 0, 1)

        ' The key is formed as argument 6, an underscore, the form Name and a suffix. Only the
        ' exact text "1" triggers loading; the default "0" and any other value leave the grid
        ' empty until the preview button is used.
        If Core.VelroroRegistry.GetVelroroParameter(arguments(6) & "_" & Name & "_FillFormAfterOpeningIt", "0") = "1" Then
            GetDgvData()
        End If
    End Sub


    ''' <summary>
    ''' col and lf are parallel arrays: lf(I) is the text wanted in column col(I). Each pass skips
    ''' rows an earlier pass already hid, so a row stays visible only if it matches every pair,
    ''' giving AND semantics. Rows whose cell in a filtered column is DBNull are skipped rather than
    ''' hidden. For example, with col = {"A","B"} and lf = {"x","y"}, a row with A="x" and B=DBNull
    ''' stays shown.
    ''' </summary>
    Private Sub Filter(ByVal col As String(), ByVal lf As String())
        Try
            For I = 0 To col.Count - 1
                For J = 0 To DataGridView1.RowCount - 1
                    If Not DataGridView1.Rows(J).Visible Then Continue For
                    If IsDBNull(DataGridView1(col(I), J).Value) And (Not IsDBNull(lf(I))) Then
                        Continue For
                    End If
                    ' The comparison is late-bound between the cell object and a string, so a
                    ' numeric cell 5 and the text "5" compare equal.
                    If DataGridView1(col(I), J).Value <> lf(I) Then
                        ' A bound DataGridView refuses to hide the row at the CurrencyManager's
                        ' current position. Suspending binding around the Visible change avoids
                        ' that InvalidOperationException, and ResumeBinding restores it
                        ' afterwards.
                        Dim cm As CurrencyManager = Me.BindingContext(DataGridView1.DataSource)
                        cm.SuspendBinding()
                        ' Mono will not hide the row at the position even so: the position first
                        ' moves to another row, one still shown where there is one.
                        If cm.Position = J AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then cm.Position = DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Index <> J).OrderBy(Function(r) If(r.Visible, 0, 1)).Select(Function(r) r.Index).DefaultIfEmpty(J).First()
                        DataGridView1.Rows(J).Visible = False
                        cm.ResumeBinding()
                    End If
                Next
            Next

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "MarineProject.Filter")
        End Try
    End Sub

    ''' <summary>
    ''' Called in matched pairs in Me_Load and GetDgvData, around the points where the four selector
    ''' combos get their items or data source reset. The selector handlers return at once whenever a
    ''' combo's Tag equals "n".
    ''' </summary>
    Private Sub ToggleFilterEvents()
        Try
            IIf(ComboBox1.Tag = "n", ComboBox1.Tag = "", ComboBox1.Tag = "n")
            IIf(ComboBox2.Tag = "n", ComboBox2.Tag = "", ComboBox2.Tag = "n")
            IIf(ComboBox3.Tag = "n", ComboBox3.Tag = "", ComboBox3.Tag = "n")
            IIf(ComboBox7.Tag = "n", ComboBox7.Tag = "", ComboBox7.Tag = "n")
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "MarineProject.ToggleFilterEvents")
        End Try
    End Sub

    ''' <summary>
    ''' Column widths are saved in column order, joined with ';'. Example: widths 80, 120 and 45 are
    ''' stored as "80;120;45". GetDgvData reads them back by position, so they line up only while
    ''' the stored procedure returns columns in the same order.
    ''' </summary>
    Private Sub ToReg()
        Try
            Dim strList As New List(Of String)
            For Each dc As DataGridViewColumn In DataGridView1.Columns
                strList.Add(dc.Width)
            Next

            Core.VelroroRegistry.SetVelroroParameter(Environment.GetCommandLineArgs()(6) & "_" & Name & "_LangIlgiai", Join(strList.ToArray, ";"))
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "ToReg")
        End Try
    End Sub

    ''' <summary>
    ''' Returns "" when nothing is stored, and Nothing if the registry read throws. In VB, Nothing
    ''' compares equal to "", so GetDgvData's Huh &lt;&gt; "" test treats both cases as "no saved
    ''' widths".
    ''' </summary>
    Private Function FromReg() As String
        Try
            Return Core.VelroroRegistry.GetVelroroParameter(Environment.GetCommandLineArgs()(6) & "_" & Name & "_LangIlgiai", "")
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "FromReg")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This handler fires whenever focus leaves any of the ten date pickers or the two text boxes.
    ''' It reloads only when the registry switch equals "1", otherwise the new settings wait for the
    ''' preview button.
    ''' </summary>
    Private Sub Settings_Changed(sender As Object, e As EventArgs) Handles DateTimePicker9.LostFocus, DateTimePicker8.LostFocus, DateTimePicker7.LostFocus, DateTimePicker6.LostFocus, DateTimePicker5.LostFocus, DateTimePicker4.LostFocus, DateTimePicker3.LostFocus, DateTimePicker2.LostFocus, DateTimePicker10.LostFocus, DateTimePicker1.LostFocus, tbUz.LostFocus, tbProj.LostFocus
        If Core.VelroroRegistry.GetVelroroParameter(arguments(6) & "_" & Name & "_FillFormAfterChangingSettings", "0") = "1" Then
            GetDgvData()
        End If
    End Sub

    ''' <summary>
    ''' The grid is rebuilt from the report procedure. The filter selectors are then rebound to the
    ''' visible column headers, saved widths are restored, and the print and detail buttons are
    ''' enabled. Any exception leaves those buttons in their previous state, and the exception
    ''' message is passed to Core.Exception.ExceptionMessage.
    ''' </summary>
    Private Sub GetDgvData()
        Try
            ' Clearing the columns first lets the grid regenerate them from the new DataTable, so
            ' a change in the procedure's result shape does not leave old columns behind.
            DataGridView1.Columns.Clear()
            ' The fifteen values map to @p0 through @p14 in this order. An empty text box or
            ' lookup sends -1, and a date picker hidden by its checkbox sends "", so the procedure
            ' receives those values whenever that criterion is not set.
            Dim SqlArgs As Object() = {
If(tbUz.Text = "", -1, tbUz.Text),
If(DateTimePicker1.Visible, DateTimePicker1.Value, ""),
If(DateTimePicker2.Visible, DateTimePicker2.Value, ""),
If(DateTimePicker3.Visible, DateTimePicker3.Value, ""),
If(DateTimePicker4.Visible, DateTimePicker4.Value, ""),
If(DateTimePicker5.Visible, DateTimePicker5.Value, ""),
If(DateTimePicker6.Visible, DateTimePicker6.Value, ""),
If(DateTimePicker7.Visible, DateTimePicker7.Value, ""),
If(DateTimePicker8.Visible, DateTimePicker8.Value, ""),
If(DateTimePicker9.Visible, DateTimePicker9.Value, ""),
If(DateTimePicker10.Visible, DateTimePicker10.Value, ""),
If(cbMiest.Text = "", -1, cbMiest.Text),
If(cbTrans.Text = "", -1, cbTrans.Text),
tbReis.Text,
tbProj.Text
}
            Dim Sql As String = "call prc_Rental_reservations_project_report(@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11,@p12,@p13,@p14)"

            If conn.State <> ConnectionState.Open Then conn.Open()
            Dim command As MySqlCommand = New MySqlCommand(Sql, conn)
            For P = 0 To SqlArgs.Length - 1
                ' String.Format("{0}") turns every argument into text. The -1 markers become "-1",
                ' and dates become text in the thread culture set in Me_Load rather than MySQL
                ' date values.
                command.Parameters.AddWithValue("@p" & P, String.Format("{0}", SqlArgs(P)))
            Next

            Dim FilterVals As New Dictionary(Of String, String)

            ToggleFilterEvents()
            ComboBox1.Enabled = True
            ComboBox2.Enabled = True
            ComboBox3.Enabled = True
            ComboBox7.Enabled = True

            ComboBox1.DataSource = Nothing
            ComboBox2.DataSource = Nothing
            ComboBox3.DataSource = Nothing
            ComboBox7.DataSource = Nothing
            ' The sentinel goes in first so it sits at index 0 of every selector. Its value "NULL"
            ' is what FilterCB_SelectedIndexChanged checks for to skip a selector.
            FilterVals.Add("Nefiltruoti", "NULL")
            Using reader = command.ExecuteReader
                Dim MyDatatable As New DataTable
                MyDatatable.Load(reader)
                DataGridView1.DataSource = MyDatatable
                For I = 0 To MyDatatable.Columns.Count - 1
                    For J = 0 To MyDatatable.Rows.Count - 1
                        ' The type test reads the grid cell while the write goes to the DataTable
                        ' behind it. DBNull cells are not strings, so they are left as they are,
                        ' and only string values pass through Core.CharsConversions.Charc_swli.
                        If DataGridView1.Item(I, J).Value.GetType() Is "".GetType() Then MyDatatable.Rows(J)(I) = Core.CharsConversions.Charc_swli(MyDatatable.Rows(J)(I).ToString)
                    Next
                Next

                For I = 0 To DataGridView1.Columns.Count - 1
                    ' The current header text is passed as both arguments of
                    ' ResMan.GetResourceString, and the result replaces that header.
                    DataGridView1.Columns(I).HeaderText = ResMan.GetResourceString(DataGridView1.Columns(I).HeaderText, DataGridView1.Columns(I).HeaderText)
                Next
            End Using
            If conn.State <> ConnectionState.Closed Then conn.Close()
            ' Column 0 holds the record id that GetEmployeeData and the print buttons read from
            ' Cells(0). Hiding it also keeps it out of the filter selectors, which list only
            ' visible columns.
            DataGridView1.Columns(0).Visible = False
            DataGridView1.AutoResizeColumns()
            DataGridView1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Button1.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = True

            For Each DGCol As DataGridViewColumn In DataGridView1.Columns
                ' Keys are the translated header texts. Dictionary.Add throws on a duplicate key,
                ' so two visible columns that share a header text end the method in the catch
                ' block before the selectors are rebound.
                If DGCol.Visible Then FilterVals.Add(DGCol.HeaderText, DGCol.Name)
            Next
            ' Each selector gets its own BindingSource over the same dictionary. Sharing one
            ' BindingSource would make all four combos move their selection together.
            ComboBox1.DataSource = New BindingSource(FilterVals, Nothing)
            ComboBox2.DataSource = New BindingSource(FilterVals, Nothing)
            ComboBox3.DataSource = New BindingSource(FilterVals, Nothing)
            ComboBox7.DataSource = New BindingSource(FilterVals, Nothing)

            ' Key is what the user sees (the header), and Value is the grid column Name. The
            ' selector handlers and FilterCB_SelectedIndexChanged read SelectedItem as a
            ' KeyValuePair and use its Value to address the grid column.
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
            Dim Huh As String = FromReg()
            If Huh <> "" Then
                Dim hui As String() = Huh.Split(";")

                ' Widths are applied by index. A stored list with fewer entries than the grid has
                ' columns raises an index error at the first missing entry, which lands in the
                ' catch block.
                For I As Short = 0 To DataGridView1.ColumnCount - 1
                    DataGridView1.Columns(I).Width = Convert.ToInt16(hui(I))
                Next
            End If
            btnMoreInfo.Enabled = True
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "MarineProject.Button4_Click")
        End Try
    End Sub

    Private Sub GetEmployeeData()
        Try
            ' Without columns the grid has never been loaded, so there is no record id to read
            ' from column 0.
            If DataGridView1.ColumnCount = 0 Then Exit Sub
            ' Clear removes the rows but keeps the columns from the previous load, so Load fills
            ' the same schema again.
            dt.Clear()
            Dim SqlArgs As Object() = {
    If(DataGridView1.SelectedCells.Count > 0, DataGridView1(0, DataGridView1.SelectedCells(0).RowIndex).Value, DataGridView1(0, 0).Value),
    If(DateTimePicker1.Visible, DateTimePicker1.Value, ""),
    If(DateTimePicker2.Visible, DateTimePicker2.Value, ""),
    If(DateTimePicker7.Visible, DateTimePicker7.Value, ""),
    If(DateTimePicker8.Visible, DateTimePicker8.Value, ""),
    If(DateTimePicker9.Visible, DateTimePicker9.Value, ""),
    If(DateTimePicker10.Visible, DateTimePicker10.Value, ""),
    If(cbMiest.Text = "", -1, cbMiest.Text),
    If(cbTrans.Text = "", -1, cbTrans.Text),
    tbReis.Text
}
            Dim Sql As String = "call prc_get_project_Employes_4(@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9)"
            If conn.State <> ConnectionState.Open Then conn.Open()
            Dim command As MySqlCommand = New MySqlCommand(Sql, conn)
            For P = 0 To SqlArgs.Length - 1
                command.Parameters.AddWithValue("@p" & P, String.Format("{0}", SqlArgs(P)))
            Next
            Using reader = command.ExecuteReader
                dt.Load(reader)
            End Using
            If conn.State <> ConnectionState.Closed Then conn.Close()
            If dt.Rows.Count = 0 Then
                MessageBox.Show("Nerasta info")
                Exit Sub
            End If
            For I = 0 To dt.Columns.Count - 1
                For J = 0 To dt.Rows.Count - 1
                    ' Here the type test and the write both work on dt directly. Only string cells
                    ' pass through Core.CharsConversions.Charc_swli.
                    If dt.Rows(J)(I).GetType() Is "".GetType() Then dt.Rows(J)(I) = Core.CharsConversions.Charc_swli(dt.Rows(J)(I).ToString)
                Next
            Next
            For I = 0 To dt.Columns.Count - 1
                ' Only the column Caption is translated; ColumnName stays as returned, so code
                ' that reads dt by index or name is unaffected.
                dt.Columns(I).Caption = ResMan.GetResourceString(dt.Columns(I).Caption, dt.Columns(I).Caption)
            Next
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "GetEmployeeData")
        End Try
    End Sub

    ''' <summary>
    ''' The form is disabled while the query runs and the detail window opens. Finally re-enables it
    ''' on every path, including the early exit when dt has no rows.
    ''' </summary>
    Private Sub ShowEmployeeData()
        Enabled = False
        Try
            GetEmployeeData()
            ' The row check is repeated here because GetEmployeeData returns normally after
            ' showing its "Nerasta info" message, so an empty dt must not open a window.
            If dt.Rows.Count = 0 Then Exit Sub
            Dim frm As New ValsaTix.frmDgv(dt) With {
                    .Text = "Darbuotojų informacija"
                }
            With frm

                .SetHeaderStyle(DataGridViewContentAlignment.MiddleCenter)
                .ToggleColumnsVisiblity({0, 1})
                ' Show is given this form as its owner and does not block. ResizeColumns is called
                ' after Show.
                .Show(Me)
                .ResizeColumns()

            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "ShowEmployeeData")
        Finally
            Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Widths are saved only when the grid has rows. Without that check, closing before any load
    ''' would overwrite the stored widths with an empty list.
    ''' </summary>
    Private Sub Me_closing(sender As Object, ByVal e As EventArgs) Handles Me.Closing
        If conn.State <> ConnectionState.Closed Then conn.Close()
        If DataGridView1.RowCount > 0 Then ToReg()
    End Sub

    ''' <summary>
    ''' Fills ComboBox4 with the distinct non-empty values found in the column picked here. Unlike
    ''' the other three selectors, it reads all rows, including hidden ones. Choosing the sentinel
    ''' clears and disables ComboBox4 instead.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As ComboBox, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        If sender.Tag = "n" Then
            Exit Sub
        End If

        Try
            If sender.SelectedIndex > 0 Then
                ComboBox4.Items.Clear()
                For I As Integer = 0 To DataGridView1.RowCount - 1
                    ' The column is found through the KeyValuePair Value, which is the grid column
                    ' Name set in GetDgvData.
                    If IsNothing(DataGridView1(DataGridView1.Columns(CType(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, I).Value) Then Continue For
                    If DataGridView1(DataGridView1.Columns(CType(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, I).Value.ToString = "" Then Continue For
                    ' FindStringExact ignores case, so values differing only in letter case appear
                    ' once, under the spelling met first.
                    If ComboBox4.FindStringExact(CStr(DataGridView1(DataGridView1.Columns(CType(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, I).Value)) = -1 Then
                        ComboBox4.Items.Add(DataGridView1(DataGridView1.Columns(CType(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, I).Value)
                    End If
                Next
                ComboBox4.Enabled = True
            Else
                ComboBox4.Enabled = False
                ComboBox4.Items.Clear()
                ' Clearing the text raises TextChanged on ComboBox4, so
                ' FilterCB_SelectedIndexChanged runs again with only the remaining filters.
                ComboBox4.Text = ""
                ' All rows are shown again only when every selector is at the sentinel. Otherwise
                ' the filtering rerun by the TextChanged above sets visibility.
                If ComboBox1.SelectedIndex <= 0 And ComboBox2.SelectedIndex <= 0 And ComboBox3.SelectedIndex <= 0 And ComboBox7.SelectedIndex <= 0 Then
                    For Each dgrows As DataGridViewRow In DataGridView1.Rows
                        dgrows.Visible = True
                    Next
                End If
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "MarineProject.ComboBox1_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As ComboBox, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        If sender.Tag = "n" Then
            Exit Sub
        End If

        Try
            If sender.SelectedIndex > 0 Then
                ComboBox5.Items.Clear()
                For I As Integer = 0 To DataGridView1.RowCount - 1
                    ' Reading only visible rows means this list offers values left after the other
                    ' filters. Example: if ComboBox4 has already hidden every row whose value is
                    ' not "x", only values from the "x" rows appear here.
                    If Not DataGridView1.Rows(I).Visible Then Continue For
                    If IsNothing(DataGridView1(DataGridView1.Columns(CType(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, I).Value) Then Continue For
                    If DataGridView1(DataGridView1.Columns(CType(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, I).Value.ToString = "" Then Continue For
                    If ComboBox5.FindStringExact(CStr(DataGridView1(DataGridView1.Columns(CType(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, I).Value)) = -1 Then
                        ComboBox5.Items.Add(DataGridView1(DataGridView1.Columns(CType(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, I).Value)
                    End If
                Next
                ComboBox5.Enabled = True
            Else
                ComboBox5.Enabled = False
                ComboBox5.Items.Clear()
                ComboBox5.Text = ""
                If ComboBox1.SelectedIndex <= 0 And ComboBox2.SelectedIndex <= 0 And ComboBox3.SelectedIndex <= 0 And ComboBox7.SelectedIndex <= 0 Then
                    For Each dgrows As DataGridViewRow In DataGridView1.Rows
                        dgrows.Visible = True
                    Next
                End If
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "MarineProject.ComboBox2_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As ComboBox, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        If sender.Tag = "n" Then Exit Sub
        Try
            If sender.SelectedIndex > 0 Then
                ' Works like ComboBox2's handler, but for ComboBox6: values come only from rows
                ' still visible.
                ComboBox6.Items.Clear()
                For I As Integer = 0 To DataGridView1.RowCount - 1
                    If Not DataGridView1.Rows(I).Visible Then Continue For
                    If IsNothing(DataGridView1(DataGridView1.Columns(CType(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, I).Value) Then Continue For
                    If DataGridView1(DataGridView1.Columns(CType(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, I).Value.ToString = "" Then Continue For
                    If ComboBox6.FindStringExact(CStr(DataGridView1(DataGridView1.Columns(CType(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, I).Value)) = -1 Then
                        ComboBox6.Items.Add(DataGridView1(DataGridView1.Columns(CType(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, I).Value)
                    End If
                Next

                ComboBox6.Enabled = True
            Else
                ComboBox6.Enabled = False
                ComboBox6.Items.Clear()
                ComboBox6.Text = ""
                If ComboBox1.SelectedIndex <= 0 And ComboBox2.SelectedIndex <= 0 And ComboBox3.SelectedIndex <= 0 And ComboBox7.SelectedIndex <= 0 Then
                    For Each dgrows As DataGridViewRow In DataGridView1.Rows
                        dgrows.Visible = True
                    Next
                End If
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "MarineProject.ComboBox3_SelectedIndexChanged")
        End Try
    End Sub


    Private Sub ComboBox7_SelectedIndexChanged(sender As ComboBox, e As EventArgs) Handles ComboBox7.SelectedIndexChanged
        If sender.Tag = "n" Then Exit Sub
        Try
            If sender.SelectedIndex > 0 Then
                ' Works like ComboBox2's handler, but for ComboBox8: values come only from rows
                ' still visible.
                ComboBox8.Items.Clear()
                For I As Integer = 0 To DataGridView1.RowCount - 1
                    If Not DataGridView1.Rows(I).Visible Then Continue For
                    If IsNothing(DataGridView1(DataGridView1.Columns(CType(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, I).Value) Then Continue For
                    If DataGridView1(DataGridView1.Columns(CType(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, I).Value.ToString = "" Then Continue For
                    If ComboBox8.FindStringExact(CStr(DataGridView1(DataGridView1.Columns(CType(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, I).Value)) = -1 Then
                        ComboBox8.Items.Add(DataGridView1(DataGridView1.Columns(CType(sender.SelectedItem, KeyValuePair(Of String, String)).Value).Index, I).Value)
                    End If
                Next

                ComboBox8.Enabled = True
            Else
                ComboBox8.Enabled = False
                ComboBox8.Items.Clear()
                ComboBox8.Text = ""
                If ComboBox1.SelectedIndex <= 0 And ComboBox2.SelectedIndex <= 0 And ComboBox3.SelectedIndex <= 0 And ComboBox7.SelectedIndex <= 0 Then
                    For Each dgrows As DataGridViewRow In DataGridView1.Rows
                        dgrows.Visible = True
                    Next
                End If
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "MarineProject.ComboBox7_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Fires on every text change of the four value combos, including each typed character and each
    ''' clear made by a selector handler. It collects one column/value pair per selector that is not
    ''' at the sentinel and has non-empty text. It then shows every row and calls Filter, so the
    ''' result always reflects the current pairs alone rather than piling up earlier hides.
    ''' </summary>
    Private Sub FilterCB_SelectedIndexChanged(sender As ComboBox, e As EventArgs) Handles ComboBox8.TextChanged, ComboBox6.TextChanged, ComboBox5.TextChanged, ComboBox4.TextChanged
        Dim ColLst As New List(Of String)
        Dim TextLst As New List(Of String)
        Try
            If CType(ComboBox1.SelectedItem, KeyValuePair(Of String, String)).Value <> "NULL" AndAlso ComboBox4.Text <> "" Then
                ColLst.Add(CType(ComboBox1.SelectedItem, KeyValuePair(Of String, String)).Value)
                TextLst.Add(ComboBox4.Text)
            End If
            If CType(ComboBox2.SelectedItem, KeyValuePair(Of String, String)).Value <> "NULL" AndAlso ComboBox5.Text <> "" Then
                ColLst.Add(CType(ComboBox2.SelectedItem, KeyValuePair(Of String, String)).Value)
                TextLst.Add(ComboBox5.Text)
            End If
            If CType(ComboBox3.SelectedItem, KeyValuePair(Of String, String)).Value <> "NULL" AndAlso ComboBox6.Text <> "" Then
                ColLst.Add(CType(ComboBox3.SelectedItem, KeyValuePair(Of String, String)).Value)
                TextLst.Add(ComboBox6.Text)
            End If
            If CType(ComboBox7.SelectedItem, KeyValuePair(Of String, String)).Value <> "NULL" AndAlso ComboBox8.Text <> "" Then
                ColLst.Add(CType(ComboBox7.SelectedItem, KeyValuePair(Of String, String)).Value)
                TextLst.Add(ComboBox8.Text)
            End If

            ' Resetting visibility first lets a changed or removed value bring back rows an
            ' earlier filter hid, because Filter only ever hides rows.
            For Each dgrows As DataGridViewRow In DataGridView1.Rows
                dgrows.Visible = True
            Next
            Filter(ColLst.ToArray, TextLst.ToArray)

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "MarineProject.FilterCB_SelectedIndexChanged (" & sender.Name & ")")
        End Try
    End Sub

    ''' <summary>
    ''' The pickers form start/end pairs 1-2, 3-4, 5-6, 7-8 and 9-10. Raising the end picker's
    ''' MinDate to the start value also raises its Value when it was earlier, so an end date can
    ''' never precede its start date.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
        DateTimePicker2.MinDate = CType(sender, DateTimePicker).Value
    End Sub

    Private Sub DateTimePicker3_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker3.ValueChanged
        DateTimePicker4.MinDate = CType(sender, DateTimePicker).Value
    End Sub

    Private Sub DateTimePicker5_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker5.ValueChanged
        DateTimePicker6.MinDate = CType(sender, DateTimePicker).Value
    End Sub

    Private Sub DateTimePicker7_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker7.ValueChanged
        DateTimePicker8.MinDate = CType(sender, DateTimePicker).Value
    End Sub

    Private Sub DateTimePicker9_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker9.ValueChanged
        DateTimePicker10.MinDate = CType(sender, DateTimePicker).Value
    End Sub

    ''' <summary>
    ''' A hidden picker sends "" to the stored procedures in place of its date, so unchecking a box
    ''' removes that date pair from the query.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As CheckBox, e As EventArgs) Handles CheckBox2.CheckedChanged
        DateTimePicker1.Visible = CType(sender, CheckBox).Checked
        DateTimePicker2.Visible = CType(sender, CheckBox).Checked
    End Sub

    Private Sub CheckBox3_CheckedChanged(sender As CheckBox, e As EventArgs) Handles CheckBox3.CheckedChanged
        DateTimePicker3.Visible = CType(sender, CheckBox).Checked
        DateTimePicker4.Visible = CType(sender, CheckBox).Checked
    End Sub

    Private Sub CheckBox4_CheckedChanged(sender As CheckBox, e As EventArgs) Handles CheckBox4.CheckedChanged
        DateTimePicker5.Visible = CType(sender, CheckBox).Checked
        DateTimePicker6.Visible = CType(sender, CheckBox).Checked
    End Sub

    Private Sub CheckBox5_CheckedChanged(sender As CheckBox, e As EventArgs) Handles CheckBox5.CheckedChanged
        DateTimePicker7.Visible = CType(sender, CheckBox).Checked
        DateTimePicker8.Visible = CType(sender, CheckBox).Checked
    End Sub

    Private Sub CheckBox6_CheckedChanged(sender As CheckBox, e As EventArgs) Handles CheckBox6.CheckedChanged
        DateTimePicker9.Visible = CType(sender, CheckBox).Checked
        DateTimePicker10.Visible = CType(sender, CheckBox).Checked
    End Sub

    ''' <summary>
    ''' Builds template data for the selected project: three placeholders from cells 1, 3 and 6 of
    ''' the selected row, and one template line per employee row in dt. A selected cell is required;
    ''' without one, SelectedCells(0) throws and the catch block reports it.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try

            Dim SelectedRows As New List(Of Integer)
            For Each dgvRow As DataGridViewRow In DataGridView1.Rows
                If dgvRow.Visible And DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(0).Value = dgvRow.Cells(0).Value Then
                    SelectedRows.Add(dgvRow.Index)
                End If
            Next

            Dim TitlesandSQL As New Dictionary(Of String, String)
            Dim DataForReplacementAndWhereToReplace As New Dictionary(Of String, String)

            Dim sql As String = ""
            Dim cmd = New MySqlCommand(sql, conn)
            Dim sqlWhere As String = ""
            ' The parameter is attached to cmd, which is not executed anywhere in this method.
            cmd.Parameters.AddWithValue("@p_uzid", DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(0).Value.ToString)

            If conn.State <> ConnectionState.Open Then conn.Open()


            DataForReplacementAndWhereToReplace.Add("//sritis_proj_nr//", DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(1).Value.ToString)

            DataForReplacementAndWhereToReplace.Add("//proj_pav//", DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(3).Value.ToString)
            DataForReplacementAndWhereToReplace.Add("//atsakingas//", DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(6).Value.ToString)


            GetEmployeeData()
            Dim i As Integer = 2
            For Each dtrows As DataRow In dt.Rows
                Dim rowIndex As Integer = dt.Rows.IndexOf(dtrows)
                ' Keys have three ';'-separated parts: the group number 1, a position from 1 to
                ' 11, and a running index that starts at 2. Position 1 holds the line number i -
                ' 1, and positions 2 to 11 take dt columns 2 to 11. Example: two employees give
                ' keys 1;1;2 to 1;11;2 and add;1;2, then 1;1;3 to 1;11;3 and add;1;3, then
                ' delete;1;4.
                TitlesandSQL.Add(String.Format("1;1;{0}", i), i - 1)
                TitlesandSQL.Add(String.Format("1;2;{0}", i), Core.Variables.Isnull(dt.Rows(rowIndex)(2)))
                TitlesandSQL.Add(String.Format("1;3;{0}", i), Core.Variables.Isnull(dt.Rows(rowIndex)(3)))
                TitlesandSQL.Add(String.Format("1;4;{0}", i), Core.Variables.Isnull(dt.Rows(rowIndex)(4)))
                TitlesandSQL.Add(String.Format("1;5;{0}", i), Core.Variables.Isnull(dt.Rows(rowIndex)(5)))
                TitlesandSQL.Add(String.Format("1;6;{0}", i), Core.Variables.Isnull(dt.Rows(rowIndex)(6)))
                TitlesandSQL.Add(String.Format("1;7;{0}", i), Core.Variables.Isnull(dt.Rows(rowIndex)(7)))
                TitlesandSQL.Add(String.Format("1;8;{0}", i), Core.Variables.Isnull(dt.Rows(rowIndex)(8)))
                TitlesandSQL.Add(String.Format("1;9;{0}", i), Core.Variables.Isnull(dt.Rows(rowIndex)(9)))
                TitlesandSQL.Add(String.Format("1;10;{0}", i), Core.Variables.Isnull(dt.Rows(rowIndex)(10)))
                TitlesandSQL.Add(String.Format("1;11;{0}", i), Core.Variables.Isnull(dt.Rows(rowIndex)(11)))

                TitlesandSQL.Add(String.Format("add;1;{0}", i), "")
                i += 1
            Next
            ' After the loop, i is one past the last index used. With no employee rows it stays 2,
            ' giving delete;1;2.
            TitlesandSQL.Add(String.Format("delete;1;{0}", i), "")

            If conn.State <> ConnectionState.Closed Then conn.Close()

            Dim frm As New FormPrintFromTemplate(DataForReplacementAndWhereToReplace, TitlesandSQL, Nothing, Convert.ToInt32(DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(0).Value), True, False, False, "", "S1", Nothing, 1, False, False, "", 0, Nothing, False)
            frm.ShowDialog(Me)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "MarineProject.Button1_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Builds template data for the selected project in four groups, 2 to 5, each with its own
    ''' running index starting at 2. Group 2 takes every employee row. Groups 3, 4 and 5 take a row
    ''' only when their source columns hold data, so their indexes can fall behind entr.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try

            Dim SelectedRows As New List(Of Integer)
            For Each dgvRow As DataGridViewRow In DataGridView1.Rows
                If dgvRow.Visible And DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(0).Value = dgvRow.Cells(0).Value Then
                    SelectedRows.Add(dgvRow.Index)
                End If
            Next

            Dim DataForReplacementAndWhereToReplace As New Dictionary(Of String, String)
            Dim TitlesandSQL As New Dictionary(Of String, String)

            DataForReplacementAndWhereToReplace.Add("//sritis_nr//", DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(1).Value.ToString)
            DataForReplacementAndWhereToReplace.Add("//sritis_proj_pav//", DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(3).Value.ToString)
            DataForReplacementAndWhereToReplace.Add("//proj_kaina//", DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(9).Value.ToString)
            DataForReplacementAndWhereToReplace.Add("//sritis_kl_pav// ", DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(2).Value.ToString)
            DataForReplacementAndWhereToReplace.Add("//sritis_kl_adr//", DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(7).Value.ToString)


            Dim entr As Integer = 2

            Dim isKomandiruotas As Integer = 2
            Dim tarybineVietaEntr As Integer = 2
            Dim reisoInfoEntr As Integer = 2
            GetEmployeeData()
            For Each dtrows As DataRow In dt.Rows
                Dim rowIndex As Integer = dt.Rows.IndexOf(dtrows)
                TitlesandSQL.Add(String.Format("2;1;{0}", entr), entr - 1)
                TitlesandSQL.Add(String.Format("2;2;{0}", entr), Core.Variables.Isnull(dt.Rows(rowIndex)(2)))
                TitlesandSQL.Add(String.Format("2;3;{0}", entr), Core.Variables.Isnull(dt.Rows(rowIndex)(3)))
                TitlesandSQL.Add(String.Format("2;4;{0}", entr), Core.Variables.Isnull(dt.Rows(rowIndex)(4)))
                TitlesandSQL.Add(String.Format("2;5;{0}", entr), Core.Variables.Isnull(dt.Rows(rowIndex)(5)))
                TitlesandSQL.Add(String.Format("2;6;{0}", entr), Core.Variables.Isnull(dt.Rows(rowIndex)(6)))
                TitlesandSQL.Add(String.Format("2;7;{0}", entr), Core.Variables.Isnull(dt.Rows(rowIndex)(7)))
                TitlesandSQL.Add(String.Format("2;8;{0}", entr), Core.Variables.Isnull(dt.Rows(rowIndex)(8)))
                TitlesandSQL.Add(String.Format("2;9;{0}", entr), Core.Variables.Isnull(dt.Rows(rowIndex)(9)))
                TitlesandSQL.Add(String.Format("2;10;{0}", entr), Core.Variables.Isnull(dt.Rows(rowIndex)(10)))
                TitlesandSQL.Add(String.Format("2;11;{0}", entr), Core.Variables.Isnull(dt.Rows(rowIndex)(11)))

                TitlesandSQL.Add(String.Format("add;2;{0}", entr), "")
                entr += 1

                ' Group 3 takes a row when column 12 or 13 is non-empty. It writes the group's
                ' line number, the name column 2, and columns 12 and 13.
                If Core.Variables.Isnull(dt.Rows(rowIndex)(12)) <> "" OrElse Core.Variables.Isnull(dt.Rows(rowIndex)(13)) <> "" Then
                    TitlesandSQL.Add(String.Format("3;1;{0}", isKomandiruotas), isKomandiruotas - 1)
                    TitlesandSQL.Add(String.Format("3;2;{0}", isKomandiruotas), Core.Variables.Isnull(dt.Rows(rowIndex)(2)))
                    TitlesandSQL.Add(String.Format("3;3;{0}", isKomandiruotas), Core.Variables.Isnull(dt.Rows(rowIndex)(12)))
                    TitlesandSQL.Add(String.Format("3;4;{0}", isKomandiruotas), Core.Variables.Isnull(dt.Rows(rowIndex)(13)))

                    TitlesandSQL.Add(String.Format("add;3;{0}", isKomandiruotas), "")
                    isKomandiruotas += 1
                End If
                ' Group 4 takes a row when column 14, 15 or 16 is non-empty, but it writes only
                ' columns 15, 16 and 2, with no line number. A row with data only in column 14
                ' therefore adds a line whose first two positions come from empty columns.
                If Not (Core.Variables.Isnull(dt.Rows(rowIndex)(14)) = "" AndAlso Core.Variables.Isnull(dt.Rows(rowIndex)(15)) = "") OrElse Core.Variables.Isnull(dt.Rows(rowIndex)(16)) <> "" Then
                    TitlesandSQL.Add(String.Format("4;1;{0}", tarybineVietaEntr), Core.Variables.Isnull(dt.Rows(rowIndex)(15)))
                    TitlesandSQL.Add(String.Format("4;2;{0}", tarybineVietaEntr), Core.Variables.Isnull(dt.Rows(rowIndex)(16)))
                    TitlesandSQL.Add(String.Format("4;3;{0}", tarybineVietaEntr), Core.Variables.Isnull(dt.Rows(rowIndex)(2)))

                    TitlesandSQL.Add(String.Format("add;4;{0}", tarybineVietaEntr), "")
                    tarybineVietaEntr += 1
                End If

                ' Group 5 takes a row when column 17, 18 or 19 is non-empty. It writes the line
                ' number, columns 2, 18 and 19, and a constant "1" at position 5.
                If Not (Core.Variables.Isnull(dt.Rows(rowIndex)(17)) = "" AndAlso Core.Variables.Isnull(dt.Rows(rowIndex)(18)) = "") OrElse Core.Variables.Isnull(dt.Rows(rowIndex)(19)) <> "" Then
                    TitlesandSQL.Add(String.Format("5;1;{0}", reisoInfoEntr), reisoInfoEntr - 1)
                    TitlesandSQL.Add(String.Format("5;2;{0}", reisoInfoEntr), Core.Variables.Isnull(dt.Rows(rowIndex)(2)))
                    TitlesandSQL.Add(String.Format("5;3;{0}", reisoInfoEntr), Core.Variables.Isnull(dt.Rows(rowIndex)(18)))
                    TitlesandSQL.Add(String.Format("5;4;{0}", reisoInfoEntr), Core.Variables.Isnull(dt.Rows(rowIndex)(19)))
                    TitlesandSQL.Add(String.Format("5;5;{0}", reisoInfoEntr), "1")

                    TitlesandSQL.Add(String.Format("add;5;{0}", reisoInfoEntr), "")
                    reisoInfoEntr += 1
                End If

            Next

            ' Example: three employees where only the second has column 12 filled give group 2
            ' lines at indexes 2, 3 and 4 and delete;2;5. Group 3 has one line at index 2 numbered
            ' 1, then delete;3;3.
            TitlesandSQL.Add(String.Format("delete;2;{0}", entr), "")
            TitlesandSQL.Add(String.Format("delete;3;{0}", isKomandiruotas), "")
            TitlesandSQL.Add(String.Format("delete;4;{0}", tarybineVietaEntr), "")
            TitlesandSQL.Add(String.Format("delete;5;{0}", reisoInfoEntr), "")
            If conn.State <> ConnectionState.Closed Then conn.Close()
            Dim frm As New FormPrintFromTemplate(DataForReplacementAndWhereToReplace, TitlesandSQL, Nothing, Convert.ToInt32(DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(0).Value), True, False, False, "", "S2", Nothing, 1, False, False, "", 0, Nothing, False)
            frm.ShowDialog(Me)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "MarineProject.Button2_Click")
        End Try
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' When the grid is empty, Nothing is passed in place of the column collection.
        Dim frmF As New frmFormParameters(If(DataGridView1.RowCount > 0, DataGridView1.Columns, Nothing), {0}, Nothing, {True, True, True, False, True})
        frmF.ShowDialog(Me)
    End Sub


    ''' <summary>
    ''' Widths are saved before printing, so the current layout survives even if the form is never
    ''' closed normally. The template lines come from grid rows, not dt: every visible row whose id
    ''' in cell 0 equals the selected row's id contributes its cell 13.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Try
            If DataGridView1.RowCount > 0 Then ToReg()
            Dim SelectedRows As New List(Of Integer)
            For Each dgvRow As DataGridViewRow In DataGridView1.Rows
                ' The late-bound '=' compares the ids as objects. Rows hidden by the column
                ' filters are left out, so the printout follows the current filtering.
                If dgvRow.Visible And DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(0).Value = dgvRow.Cells(0).Value Then
                    SelectedRows.Add(dgvRow.Index)
                End If
            Next

            Dim DataForReplacementAndWhereToReplace As New Dictionary(Of String, String)
            Dim TitlesandSQL As New Dictionary(Of String, String)

            Dim sql As String = ""
            Dim cmd = New MySqlCommand(sql, conn)
            Dim sqlWhere As String = ""

            If conn.State <> ConnectionState.Open Then conn.Open()
            DataForReplacementAndWhereToReplace.Add("//sritis_proj_nr//", DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(1).Value.ToString)
            ' The running index starts at 3 and the line number is i - 2, so the first line is
            ' numbered 1. Example: two matching rows give 1;1;3, 1;2;3, add;1;3, 1;1;4, 1;2;4,
            ' add;1;4 and delete;1;5.
            Dim i As Integer = 3
            For Each dtrows As Integer In SelectedRows
                TitlesandSQL.Add(String.Format("1;1;{0}", i), i - 2)
                TitlesandSQL.Add(String.Format("1;2;{0}", i), DataGridView1.Rows(dtrows).Cells(13).Value.ToString)
                TitlesandSQL.Add(String.Format("add;1;{0}", i), "")
                i += 1
            Next
            TitlesandSQL.Add(String.Format("delete;1;{0}", i), "")
            If conn.State <> ConnectionState.Closed Then conn.Close()
            Dim frm As New FormPrintFromTemplate(DataForReplacementAndWhereToReplace, TitlesandSQL, Nothing, Convert.ToInt32(DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells(0).Value), True, False, False, "", "S3", Nothing, 1, False, False, "", 0, Nothing, False)
            frm.ShowDialog(Me)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "Button3_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Despite its name, this handler is wired to btnPreview. It is the manual way to load the grid
    ''' when the registry switches leave automatic loading off.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        GetDgvData()
    End Sub

    ''' <summary>
    ''' btnMoreInfo is enabled only at the end of a successful GetDgvData, so this handler runs only
    ''' once the grid has a record id column to read.
    ''' </summary>
    Private Sub BtnMoreInfo_Click(sender As Object, e As EventArgs) Handles btnMoreInfo.Click
        ShowEmployeeData()
    End Sub
End Class
