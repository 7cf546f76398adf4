' Shows a day-by-day grid of mechanism bookings read from MySQL. The user selects a day range on
' one mechanism row and can add, shorten, delete or flag bookings, filter the rows, and export the
' visible bookings. RefreshFull rebuilds one column per day, with weekend columns coloured, and
' one row per mechanism; refresh_da then reloads all bookings into the parallel lists of da and
' paints each booked day cell, recording its entries in ci under a "column,row" key. Row position
' equals mechanism position in mech_dict, md maps prid to row, and a column index minus two is the
' day offset from the view start. Cell clicks set selectorFrom and selectorTo and the add-panel
' pickers, and the trigger flag quiets picker and list handlers while code changes those values
' itself.
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports JalbeRa
Imports System.Text


Public Class FormMechGraph
    ''' <summary>
    ''' Positions 1 to 5 build the connection string. Position 6 is the current user's darid.
    ''' Position 8, when present, names a start project as proj_id(N) or uzid(N). Fewer than seven
    ''' arguments makes the indexing fail when the form is created.
    ''' </summary>
    Private ReadOnly arguments() As String = Environment.GetCommandLineArgs()
    Private ReadOnly sqlStr As String = "Server=" & arguments(1) & ";Database=" & arguments(2) & ";Uid=" & arguments(3) & ";Pwd=" & arguments(4) & ";Port=" & arguments(5) & ";Convert Zero Datetime=True"

    ''' <summary>
    ''' Shared by every method; each one opens it when it is not open and closes it when done.
    ''' </summary>
    Public conn As New MySql.Data.MySqlClient.MySqlConnection(sqlStr)

    Dim top_row() As String = {""}
    Dim Usable_top_row As New List(Of String)

    Dim Draw As Boolean = True

    Public Declare Function SetForegroundWindow Lib "User32.dll" (ByVal hWnd As IntPtr) As Boolean


    Private ReadOnly Reg_AppName As String = "VELRORO9001_" & JalbeRa.MySQL.ConnInfo.CustomerCompany


    Dim dtable As New DataTable
    Dim sep As New List(Of Integer)
    Dim prevType As String = ""
    ''' <summary>
    ''' Checked by Settings_Changed, the dtpNuoP and dtpIkiP handlers and Refresh_cbProj. It is
    ''' False until Load finishes and while code changes those pickers or lists itself, which stops
    ''' the handlers from re-entering each other.
    ''' </summary>
    Dim trigger As Boolean = False 'if true, automatic events will be triggered
    ''' <summary>
    ''' Bookings from prc_get_nuoma as parallel lists: entry k of every list describes the same
    ''' booking, and cell_info.da_index stores such k values.
    ''' </summary>
    Dim da As New drawing_actions
    ''' <summary>
    ''' Maps a project id (uzid) to its name. It is loaded for all dates, so the project of any
    ''' booking can be looked up.
    ''' </summary>
    Dim proj_dict As New Dictionary(Of Integer, String)

    ''' <summary>
    ''' Mechanisms in query order; entry i is also grid row i.
    ''' </summary>
    Dim mech_dict As New mech_dictionary
    ''' <summary>
    ''' Maps a mechanism prid to its grid row and is rebuilt by RefreshFull; refresh_da marks a
    ''' booking ineligible when its prid is missing here.
    ''' </summary>
    Dim md As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Booked cells keyed "column,row", rebuilt on every refresh_da.
    ''' </summary>
    Dim ci As New cell_index


    ''' <summary>
    ''' Parallel per-mechanism lists filled by refresh_mech_group; position i in each list is the
    ''' same mechanism.
    ''' </summary>
    Public Class mech_dictionary
        Public getIndexFromPrid As New Dictionary(Of String, Integer) 'datagridview stores only index of a mechanism, use datagridview row's value to get index
        Public prid As New List(Of Integer)
        Public name As New List(Of String)
        Public group As New List(Of Integer)
        Public p_code As New List(Of String)
        ''' <summary>
        ''' Grid row of the mechanism; -1 until RefreshFull adds the rows.
        ''' </summary>
        Public rIndex As New List(Of Integer)
    End Class

    ''' <summary>
    ''' Entries drawn into each day cell, looked up by the string key "column,row".
    ''' </summary>
    Public Class cell_index
        Public index As New Dictionary(Of String, cell_info)
    End Class

    ''' <summary>
    ''' Parallel lists with one entry per booking drawn in the cell, added in the order the bookings
    ''' appear in da.
    ''' </summary>
    Public Class cell_info
        Public vykdytojai As New List(Of String)
        Public uzsakovai As New List(Of String)
        Public projektai As New List(Of Integer)
        Public color As New List(Of Color)
        ''' <summary>
        ''' Position of the entry's booking in the da lists, through which the panel and the delete
        ''' and save buttons read dates, tnid and flags.
        ''' </summary>
        Public da_index As New List(Of Integer)
    End Class

    ''' <summary>
    ''' Holds one booking per index across all lists; refresh_da appends to each list once per row
    ''' read, which keeps the lists the same length.
    ''' </summary>
    Public Class drawing_actions
        'Tnid
        Public tnid As New List(Of Integer)
        'Projektas
        Public uzid As New List(Of Integer)
        'Mechanizmas
        Public prid As New List(Of Integer)
        'color
        Public color As New List(Of Integer)
        'laikotarpis nuo
        Public date_from As New List(Of Date)
        'laikotarpis iki
        Public date_to As New List(Of Date)
        'vykdytojas
        Public oper As New List(Of String)
        'vykdytojas darid
        Public oper_darid As New List(Of Integer)
        'uzsakovas
        Public uzsakovas As New List(Of String)
        'uzsakovas darid
        Public uz_darid As New List(Of Integer)
        'can draw in table
        Public eligible As New List(Of Boolean)

        ''' <summary>
        ''' Per-booking flag read from the nuoma column; BSave_Click updates it in place.
        ''' </summary>
        Public nuoma As New List(Of Boolean)

        ''' <summary>
        ''' Gives each field a new list instead of emptying the old one, so a reference taken to an
        ''' earlier list keeps its old contents.
        ''' </summary>
        Public Sub Clear()
            tnid = New List(Of Integer)
            uzid = New List(Of Integer)
            prid = New List(Of Integer)
            color = New List(Of Integer)
            date_from = New List(Of Date)
            date_to = New List(Of Date)
            oper = New List(Of String)
            oper_darid = New List(Of Integer)
            uzsakovas = New List(Of String)
            uz_darid = New List(Of Integer)
            eligible = New List(Of Boolean)
            nuoma = New List(Of Boolean)
        End Sub

    End Class

    ''' <summary>
    ''' Grid column indices of the selected range start and end on selectedRow; -1 means none, and
    ''' column 2 is the first day.
    ''' </summary>
    Dim selectorFrom As Integer = -1
    Dim selectorTo As Integer = -1
    Dim selectedRow As Integer = -1
    Dim selectedColumn As Integer = -1
    ''' <summary>
    ''' Cells that DataGridView1_CellPainting draws with a green outline.
    ''' </summary>
    Dim painted As New List(Of DataGridViewCell)

    ''' <summary>
    ''' Starts as the same list object as painted; the click handlers swap the lists so that the old
    ''' outlined cells can be invalidated and redrawn plainly.
    ''' </summary>
    Dim toClean As List(Of DataGridViewCell) = painted

    ''' <summary>
    ''' Current user's id as text; it is compared with booking owner ids and written into new
    ''' bookings.
    ''' </summary>
    Dim darid As String = arguments(6)

    ''' <summary>
    ''' Which entry of the selected cell's cell_info the panel shows.
    ''' </summary>
    Dim currentShown As Integer = 0
    ''' <summary>
    ''' Set from command-line argument 8 in Load; an uzid value opens the add panel with that
    ''' project preselected.
    ''' </summary>
    Dim starting_project_proj_id = 0
    Dim starting_project_uzid = 0
    ''' <summary>
    ''' Export data built by BExport_Click and read by the background worker.
    ''' </summary>
    Dim pi As New printing_info
    ''' <summary>
    ''' User ids from prc_get_admins; these users may delete or save other users' bookings.
    ''' </summary>
    Dim adminDarids As New List(Of Integer)
    ''' <summary>
    ''' Wires the export worker, sets the end picker, reads the optional start project and fills the
    ''' lists. It may then build the report and open the add panel. trigger becomes True only at the
    ''' end, so the picker change made here does not trigger a reload.
    ''' </summary>
    Private Sub FormMechGraph_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The export runs Generate_word off the UI thread, and its completion re-enables BExport
        ' through Enable_button.
        AddHandler BackgroundWorker1.DoWork, AddressOf Generate_word
        AddHandler BackgroundWorker1.RunWorkerCompleted, AddressOf Enable_button

        ' The default end is the same day next month, rolling into the next year after month 12.
        Dim cd = DateTime.Now
        Dim day As Integer = cd.Day
        Dim year As Integer = cd.Year
        Dim month As Integer = cd.Month
        If month = 12 Then
            month = 1
            year += 1
        Else
            month += 1
        End If
        ' Clamps the day when the next month is shorter; for example, day 31 with a 30-day next
        ' month becomes day 30.
        If day > Date.DaysInMonth(year, month) Then
            day = Date.DaysInMonth(year, month)
        End If
        cd = New Date(year, month, day)
        DateTimePickerIki.Value = cd

        lbUzsName.Text = ""
        lbVykdName.Text = ""
        ' Argument 8 has the form name(value). For "uzid(42)" the text before "(" is "uzid" and
        ' the text between "(" and ")" is "42", which gives 42; IsnullInt turns an empty value
        ' into 0.
        If arguments.Count > 8 Then
            If arguments(8).Split("(")(0) = "proj_id" Then
                starting_project_proj_id = IsnullInt(arguments(8).Split("(")(1).Split(")")(0))
            End If
            If arguments(8).Split("(")(0) = "uzid" Then
                starting_project_uzid = IsnullInt(arguments(8).Split("(")(1).Split(")")(0))
            End If


        End If

        ' Fills the comboboxes before the start project is looked up among the items of
        ' ComboBoxProjPrideti.
        refresh_cboxes()

        If starting_project_proj_id > 0 Then

        End If

        ' Items are DataRowView rows whose first column holds the project id.
        If starting_project_uzid > 0 Then
            For Each item As DataRowView In ComboBoxProjPrideti.Items
                If item.Row.Item(0) = starting_project_uzid Then
                    ComboBoxProjPrideti.SelectedItem = item
                End If
            Next
        End If
        ' DoubleBuffered is a protected property, so it is set through reflection to cut flicker
        ' when many cells are repainted.
        Me.DataGridView1.GetType() _
            .InvokeMember("DoubleBuffered", _
                          Reflection.BindingFlags.SetProperty Or _
                          Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, _
                          Nothing, Me.DataGridView1, New Object() {True})

        ' Per-user, per-form setting; the value "1" builds the report right after the form opens.
        If JalbeRa.Core.VelroroRegistry.GetVelroroParameter(String.Format("{0}_{1}_FillFormAfterOpeningIt", arguments(6), Me.Name), "0") = "1" Then
            BReport.PerformClick()
        End If

        ' The add panel needs the grid, so the report is built first while BAddF is still hidden;
        ' BReport_Click makes it visible.
        If starting_project_proj_id > 0 OrElse starting_project_uzid > 0 Then
            If Not BAddF.Visible Then
                BReport.PerformClick()
            End If
            BAddF.PerformClick()
        End If
        trigger = True
    End Sub

    ''' <summary>
    ''' Loads all pick lists, the project dictionary and the admin ids. The project combos use the
    ''' current view range, while proj_dict uses all dates.
    ''' </summary>
    Private Sub refresh_cboxes()


        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        ' Keeps the trigger-guarded handlers quiet while the lists are refilled.
        trigger = False

        'refresh project combobox
        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, ComboBoxProj, String.Format("call prc_get_project_names('{0}','{1}')", DateTimePickerNuo.Value.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture), DateTimePickerIki.Value.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture)), 0, 1)

        'refresh user combobox
        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, comboboxUzsakovas, "call prc_get_darbuotojai()", 0, 1)

        'refresh mechnism group combobox
        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, ComboBoxMechGroup, "call prc_get_mechanism_groups()", 0, 1)

        'refhres project combobox in other tab
        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, ComboBoxProjPrideti, String.Format("call prc_get_project_names('{0}','{1}')", DateTimePickerNuo.Value.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture), DateTimePickerIki.Value.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture)), 0, 1)

        'refresh mechanism combobox
        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, ComboBoxmechanizmasP, "call prc_get_mechanisms('')", 0, 2)

        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, ComboBoxVykd, "call prc_get_project_operators()", 0, 1)

        'refresh project dictionary
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        ' Null bounds return every project; the first reader column is the id and the second the
        ' name, and a repeated id keeps its first name.
        Dim selProj As String = "call prc_get_project_names(null,null)"
        Using cmd = New MySqlCommand(selProj, conn)

            Using reader = cmd.ExecuteReader()
                proj_dict = New Dictionary(Of Integer, String)
                While reader.Read()
                    If Not proj_dict.ContainsKey(IsnullInt(reader(0))) Then
                        proj_dict.Add(IsnullInt(reader(0)), Isnull(reader(1)))
                    End If
                End While
            End Using

            ' Reuses the same command object after the previous reader is disposed, because a
            ' MySQL connection allows only one open reader at a time.
            selProj = "call prc_get_admins()"
            cmd.CommandText = selProj
            Using reader = cmd.ExecuteReader()
                While reader.Read()
                    ' The list is not cleared between calls, so the Contains check keeps the ids
                    ' unique.
                    If Not adminDarids.Contains(IsnullInt(reader(0))) Then
                        adminDarids.Add(IsnullInt(reader(0)))
                    End If
                End While
            End Using

        End Using

        ' Bound through a BindingSource, so each item is a KeyValuePair, which Refresh_TopRight
        ' relies on when it searches Items.
        If proj_dict.Count > 0 Then
            comboboxProjectRight.DataSource = New Windows.Forms.BindingSource(proj_dict, Nothing)
            comboboxProjectRight.ValueMember = "Key"
            comboboxProjectRight.DisplayMember = "Value"
        End If
        trigger = True

        If conn.State <> ConnectionState.Closed Then
            conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reloads every booking, then paints each one on its mechanism's row, one cell per day within
    ''' the visible columns. Bookings are marked ineligible when they end before the view start, end
    ''' before they begin, or belong to a mechanism without a row; the filters and the export skip
    ''' ineligible bookings.
    ''' </summary>
    Private Sub refresh_da()
        ' Clears the old paint first, so the booking counts in the cells start again from empty.
        clear_datagrid()
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        Dim selNuoma As String = "call prc_get_nuoma()"
        Dim cmdNuoma As New MySqlCommand(selNuoma, conn)

        Using readerNuoma = cmdNuoma.ExecuteReader()
            ' Both da and ci are rebuilt, so earlier da_index values no longer apply.
            da.Clear()
            ci = New cell_index
            While readerNuoma.Read()
                da.uzid.Add(IsnullInt(readerNuoma("uzid")))
                da.prid.Add(IsnullInt(readerNuoma("prid")))
                da.date_from.Add(readerNuoma("nuo_dat"))
                da.date_to.Add(readerNuoma("iki_dat"))
                ' A zero colour falls back to a fixed default.
                da.color.Add(If(IsnullInt(readerNuoma("spalva")) = 0, 986895, readerNuoma("spalva")))
                da.oper.Add(Isnull(readerNuoma("Vykdytojas")))
                da.oper_darid.Add(IsnullInt(readerNuoma("darid")))
                da.uzsakovas.Add(Isnull(readerNuoma("Uzsakovas")))
                da.uz_darid.Add(IsnullInt(readerNuoma("u_darid")))
                da.eligible.Add(True)
                da.nuoma.Add(IsnullBoolean(readerNuoma("nuoma")))

                ' Swaps the lowest and third bytes and zeroes the top byte: a stored 0x123456 has
                ' bytes 56 34 12 00 and becomes 0x563412. Alpha is set to 255 where the colour is
                ' used.
                Dim bytes() As Byte = BitConverter.GetBytes(da.color(da.color.Count - 1))
                Dim byt_bgr() As Byte = {bytes(2), bytes(1), bytes(0), 0}
                da.color(da.color.Count - 1) = BitConverter.ToInt32(byt_bgr, 0)

                da.tnid.Add(IsnullInt(readerNuoma("tnid")))
            End While
        End Using
        If conn.State <> ConnectionState.Closed Then
            conn.Close()
        End If


        For counter As Integer = 0 To da.prid.Count - 1 Step 1




            If md.ContainsKey(da.prid(counter)) Then

                Dim date_offset As Integer = 0

                Dim from_date As Date = DateTimePickerNuo.Value.Date


                ' The booking lies wholly before the view.
                If da.date_to(counter).Date < from_date Then
                    da.eligible(counter) = False
                    Continue For
                End If

                If da.date_to(counter).Date < da.date_from(counter).Date Then
                    da.eligible(counter) = False
                    Continue For
                End If

                If da.date_from(counter).Date > DateTimePickerNuo.Value.Date AndAlso da.date_to(counter).Date < DateTimePickerIki.Value.Date Then
                    from_date = DateTimePickerNuo.Value.Date
                End If

                ' Counts the days from the view start to the booking start. A booking that starts
                ' before the view keeps offset 0 and from_date at the view start, so its earlier
                ' days are cut off. For example, with the view from day 0 and a booking from day 2
                ' to day 4, the offset is 2 and from_date is day 2.
                While from_date < da.date_from(counter).Date
                    from_date = from_date.AddDays(1)
                    date_offset += 1
                End While

                Dim end_dat As Integer

                ' Days left to draw after from_date. In that example the value is 2, so date_index
                ' runs from 0 to 2 over columns cb3, cb4 and cb5.
                end_dat = (da.date_to(counter).Date - from_date.Date).Days


                For date_index As Integer = 0 To end_dat Step 1

                    Dim column_index As Integer = 0


                    Try

                        ' Column cbN is the view start plus N-1 days and sits at index N+1, after
                        ' cprid and mechName. Past the last day column the lookup throws and the
                        ' loop ends.
                        column_index = DataGridView1.Columns(String.Format("cb{0}", date_offset + date_index + 1)).Index

                    Catch ex As Exception

                        Exit For

                    End Try

                    ' Rows follow mech_dict order, so md gives the row directly.
                    Dim row_index As Integer = md(da.prid(counter))

                    ' Weekend columns carry this back colour from RefreshFull; bookings are
                    ' neither painted nor indexed there.
                    If DataGridView1.Columns(column_index).DefaultCellStyle.BackColor = Color.FromArgb(-8961) Then
                        Continue For
                    End If

                    ' The key has the form "column,row", the same form every other method builds.
                    If Not ci.index.ContainsKey(String.Format("{0},{1}", column_index, row_index)) Then
                        ci.index.Add(String.Format("{0},{1}", column_index, row_index), New cell_info)
                    End If


                    Dim darbuotojų_spalva As Color
                    darbuotojų_spalva = Color.FromArgb(da.color(counter))
                    darbuotojų_spalva = Color.FromArgb(&HFF, darbuotojų_spalva) 'iš darbuotojų_spalva kintamojo išgaunamas ir nustatomas alpha komponentas į 255 (neskaidrus)

                    ci.index(String.Format("{0},{1}", column_index, row_index)).projektai.Add(da.uzid(counter))
                    ci.index(String.Format("{0},{1}", column_index, row_index)).vykdytojai.Add(da.oper(counter))
                    ci.index(String.Format("{0},{1}", column_index, row_index)).color.Add(darbuotojų_spalva)
                    ci.index(String.Format("{0},{1}", column_index, row_index)).uzsakovai.Add(da.uzsakovas(counter))
                    ci.index(String.Format("{0},{1}", column_index, row_index)).da_index.Add(counter)

                    ' The cell value counts the bookings on that day; an empty cell plus 1 gives
                    ' 1.
                    DataGridView1.Item(column_index, row_index).Value = DataGridView1.Item(String.Format("cb{0}", date_offset + date_index + 1), md(da.prid(counter))).Value + 1
                    ' Two or more bookings on one day turn the cell red; otherwise the cell shows
                    ' the booking's colour.
                    If DataGridView1.Item(column_index, row_index).Value > 1 Then
                        DataGridView1.Item(column_index, row_index).Style.BackColor = Color.Red
                    Else
                        DataGridView1.Item(column_index, row_index).Style.BackColor = darbuotojų_spalva
                    End If


                Next



            Else
                da.eligible(counter) = False
            End If

        Next

    End Sub

    ''' <summary>
    ''' Empties every day cell from column 2 on and resets it to white, leaving weekend columns as
    ''' they are.
    ''' </summary>
    Private Sub clear_datagrid()
        For c1 As Integer = 2 To DataGridView1.Columns.Count - 1 Step 1
            For c2 As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
                If DataGridView1.Columns(c1).DefaultCellStyle.BackColor <> Color.FromArgb(-8961) Then
                    Dim cell As DataGridViewCell = DataGridView1.Item(c1, c2)
                    cell.Value = Nothing
                    cell.Style.BackColor = Color.White
                End If
            Next
        Next
    End Sub


    ''' <summary>
    ''' Reloads mech_dict from prc_get_mechanisms(''), the same call that fills
    ''' ComboBoxmechanizmasP. dgvc_Click selects that combo by row index, which relies on both
    ''' keeping the order of the call.
    ''' </summary>
    Private Sub refresh_mech_group()

        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        Dim selSql As String = "call prc_get_mechanisms('')"
        Dim cmdGroup As New MySqlCommand(selSql, conn)
        Dim index As Integer

        Using readerGroup = cmdGroup.ExecuteReader()
            mech_dict = New mech_dictionary
            While readerGroup.Read()
                mech_dict.group.Add(IsnullInt(readerGroup("grupe")))
                mech_dict.p_code.Add(Isnull(readerGroup("g_kodas")))
                mech_dict.rIndex.Add(-1)
                mech_dict.prid.Add(IsnullInt(readerGroup("prid")))
                index = mech_dict.p_code.Count - 1
                ' Add throws if the query returns the same prid twice.
                mech_dict.getIndexFromPrid.Add(mech_dict.prid(index), index)
                mech_dict.name.Add(Isnull(readerGroup("pr_pavad")))
            End While
        End Using

        If conn.State <> ConnectionState.Closed Then
            conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch: clears the selection, reloads the mechanisms, adds one
    ''' column per day and one row per mechanism, then paints the bookings.
    ''' </summary>
    Private Sub RefreshFull()
        selectorFrom = -1
        selectorTo = -1
        selectedRow = -1
        BDelete.Visible = False
        bSave.Visible = False
        BNext.Visible = False
        ' No cell stays outlined after the rebuild.
        painted = New List(Of DataGridViewCell)
        toClean = painted

        refresh_mech_group()
        Dim cd As Date = DateTimePickerNuo.Value

        DataGridView1.Rows.Clear()

        DataGridView1.Columns.Clear()

        DataGridView1.Columns.Add("cprid", "Prid")
        DataGridView1.Columns("cprid").Visible = False

        DataGridView1.Columns.Add("mechName", "Mechanizmo pavadinimas")
        DataGridView1.Columns("mechName").Width = "300"
        DataGridView1.Columns("mechName").Frozen = True
        ' The header is the month and day, each padded to two digits; for example, month 3 and day
        ' 5 give "03 -05".
        DataGridView1.Columns.Add("cb1", String.Format("{0} -{1}", dateString(cd.Month), dateString(cd.Day)))
        DataGridView1.Columns("cb1").Width = "25"

        ' Each pass adds the day after the previous column. For example, start and end pickers two
        ' whole days apart give end_dat 3 and columns cb2 to cb4.
        Dim end_dat As Integer = (DateTimePickerIki.Value - DateTimePickerNuo.Value).Days + 1
        Dim counter As Integer
        For counter = 1 To end_dat Step 1
            ' An end that is not after the start leaves only cb1.
            If (DateTimePickerIki.Value - DateTimePickerNuo.Value).TotalDays <= 0 Then
                Exit For
            End If

            cd = cd.AddDays(1)

            ' A new column like cb1: Mono's Clone of cb1 is shallow (one header cell, cell style and
            ' display place for every day), so the days came out jumbled, under one heading, as weekends.
            Dim newColumn As DataGridViewColumn = New DataGridViewTextBoxColumn With {.Width = DataGridView1.Columns("cb1").Width}
            newColumn.Name = String.Format("cb{0}", counter + 1)
            newColumn.HeaderText = String.Format("{0} -{1}", dateString(cd.Month), dateString(cd.Day))

            ' Weekend columns get a back colour that refresh_da and clear_datagrid use to
            ' recognise them.
            If cd.DayOfWeek = DayOfWeek.Saturday OrElse cd.DayOfWeek = DayOfWeek.Sunday Then
                newColumn.DefaultCellStyle.BackColor = Color.FromArgb(-8961)
            End If

            DataGridView1.Columns.Add(newColumn)

        Next

        ' Row ctr is mechanism ctr; md.Add throws on a repeated prid.
        md.Clear()
        For ctr As Integer = 0 To mech_dict.name.Count - 1 Step 1
            DataGridView1.Rows.Add()
            DataGridView1.Item("mechName", DataGridView1.Rows.Count - 1).Value = mech_dict.name(ctr)
            DataGridView1.Item("cprid", DataGridView1.Rows.Count - 1).Value = mech_dict.prid(ctr)
            mech_dict.rIndex(ctr) = ctr
            md.Add(mech_dict.prid(ctr), ctr)
        Next

        ' Runs last because it needs md and the day columns built above.
        refresh_da()

    End Sub
    'Grąžina s tekstą, kuriame neteisingai užkoduoti simboliai pakeisti lietuviškomis raidėmis
    Public Shared Function swli(ByVal s As String) As String
        'a
        s = s.Replace("À", "Ą")
        ' Nine pairs of Replace calls, upper case then lower case; text without these characters
        ' is returned unchanged.
        s = s.Replace("à", "ą")

        'ē
        s = s.Replace("Æ", "Ę")
        s = s.Replace("æ", "ę")

        'd
        s = s.Replace("Ë", "Ė")
        s = s.Replace("ë", "ė")

        'č
        s = s.Replace("È", "Č")
        s = s.Replace("è", "č")

        'y
        s = s.Replace("Á", "Į")
        s = s.Replace("á", "į")
        'o
        s = s.Replace("Ø", "Ų")
        s = s.Replace("ø", "ų")

        'u
        s = s.Replace("Û", "Ū")
        s = s.Replace("û", "ū")

        's
        s = s.Replace("Ð", "Š")
        s = s.Replace("ð", "š")

        'z
        s = s.Replace("Þ", "Ž")
        s = s.Replace("þ", "ž")
        Return s
    End Function
    'Patikrina ar duotas parametras null. Jei taip grąžina tuščią reikaslą
    Public Shared Function Isnull(ByVal obj As Object) As String
        ' DBNull, Nothing and empty text all give an empty string. Any other value goes through
        ' swli, so every text read through this function is re-mapped.
        If IsDBNull(obj) OrElse obj Is Nothing OrElse obj.ToString = "" Then
            Return ""
        Else
            Return swli(obj.ToString())
        End If
    End Function
    'Patikrina ar duotas parametras null. Jei taip grąžina FALSE, jei ne, tai ar reikšmė lygi "1"
    Public Shared Function IsnullBoolean(ByVal obj As Object) As Boolean
        If (IsDBNull(obj) OrElse obj Is Nothing OrElse obj.ToString = "") Then
            Return False
        Else
            ' True only when the value equals "1"; any other non-empty value gives False.
            Return obj = "1"
        End If
    End Function
    'Patikrina ar duotas parametras null. Jei taip grąžina 0
    Public Shared Function IsnullInt(ByVal obj As Object) As Integer
        If (IsDBNull(obj) OrElse obj Is Nothing OrElse obj.ToString = "") Then
            Return 0
        Else
            ' Convert.ToInt32 throws on text that is not a number or is out of range.
            Return Convert.ToInt32(obj)
        End If
    End Function
    ''' <summary>
    ''' Same null handling as IsnullInt, with a 64-bit result here and double and decimal results in
    ''' the next two functions.
    ''' </summary>
    Public Shared Function IsnullInt64(ByVal obj As Object) As Int64
        If (IsDBNull(obj) OrElse obj Is Nothing OrElse obj.ToString = "") Then
            Return CType(0, Int64)
        Else
            Return Convert.ToInt64(obj)
        End If
    End Function
    Public Shared Function IsnullDbl(ByVal obj As Object) As Double
        If (IsDBNull(obj) OrElse obj Is Nothing OrElse obj.ToString = "") Then
            Return 0
        Else
            Return Convert.ToDouble(obj)
        End If
    End Function
    Public Shared Function IsnullDec(ByVal obj As Object) As Decimal
        If (IsDBNull(obj) OrElse obj Is Nothing OrElse obj.ToString = "") Then
            Return 0
        Else
            Return Convert.ToDecimal(obj)
        End If
    End Function
    'Patikrina ar nėra null ir jei nėra konveruoja į sql formatą. Jei null grąžina tuščią reikšmę
    Public Shared Function IsNullDate(ByVal obj As Object) As String
        If (IsDBNull(obj) OrElse obj Is Nothing OrElse obj.ToString = "") Then
            Return ""
        Else
            Dim dt As Date = Convert.ToDateTime(obj)
            ' The year is written as it is, and the month and day are padded by dateString; month
            ' 7 and day 9 become "-07-09" after the year.
            Return String.Format("{0}-{1}-{2}", dt.Year, dateString(dt.Month), dateString(dt.Day))
        End If
    End Function

    'Sumažina į 2 simbolius. a.y. užtikrina kad vienetai turėtų nulį priekyje
    Public Shared Function dateString(Optional ByVal s As String = "", Optional ByVal i As Integer = 0) As String
        ' Callers pass an Integer as s, and it becomes its text, so dateString(7) gives "07" and
        ' dateString(12) gives "12". Text with a non-digit gives an empty string, as does passing
        ' both a text and a non-zero i.
        If s = "" Then
            ' With no text, i itself is padded, so i = 0 gives "00".
            Return If(i < 10, String.Format("0{0}", i), i)
        ElseIf i = 0 Then
            s = s.Trim
            For Each Ch As Char In s
                If Char.IsNumber(Ch) = False Then Return ""
            Next
            i = Convert.ToInt32(s)
            Return If(i < 10, String.Format("0{0}", i), i)
        Else : Return ""
        End If
    End Function

    ''' <summary>
    ''' Disabled during the rebuild to block repeated clicks; Load and Settings_Changed also reach
    ''' this handler through PerformClick.
    ''' </summary>
    Private Sub BReport_Click(sender As Object, e As EventArgs) Handles BReport.Click
        BReport.Enabled = False
        PanelFiltrai.Enabled = True
        PanelMechFiltrai.Enabled = True

        BAddF.Visible = True
        BExport.Visible = True


        RefreshFull()

        BReport.Enabled = True
    End Sub

    ''' <summary>
    ''' Fills the panel from entry currentShown of the selected cell and does nothing when the cell
    ''' has no entries.
    ''' </summary>
    Private Sub Refresh_TopRight()
        If selectedColumn > -1 AndAlso selectedRow > -1 AndAlso currentShown > -1 AndAlso ci.index.Count > 0 AndAlso ci.index.ContainsKey(String.Format("{0},{1}", selectedColumn, selectedRow)) Then

            ' selectedRow indexes mech_dict because the rows follow its order.
            lbName.Text = String.Format("{0} {1}", mech_dict.p_code(selectedRow), mech_dict.name(selectedRow))

            With ci.index(String.Format("{0},{1}", selectedColumn, selectedRow))

                ' Finds the KeyValuePair for the entry's project and selects its position; Single
                ' needs that id to be in proj_dict.
                comboboxProjectRight.SelectedIndex = comboboxProjectRight.Items.IndexOf(proj_dict.Single(
                                                                                           Function(item)
                                                                                               Return item.Key = .projektai(currentShown)
                                                                                           End Function))


                DateTimePicker1.Value = da.date_from(.da_index(currentShown))
                DateTimePicker2.Value = da.date_to(.da_index(currentShown))
                lbUzsName.Text = String.Format("{0}", .uzsakovai(currentShown))
                lbVykdName.Text = String.Format("{0}", .vykdytojai(currentShown))
                ' The dates and the nuoma flag come from da through the entry's da_index.
                cbNuoma.Checked = da.nuoma(.da_index(currentShown))
            End With
        End If
    End Sub

    ''' <summary>
    ''' Keeps the mechanism name when a row is selected and blanks the booking details.
    ''' </summary>
    Private Sub Clear_TopRight()
        If selectedRow > -1 Then
            lbName.Text = String.Format("{0} {1}", mech_dict.p_code(selectedRow), mech_dict.name(selectedRow))
        Else : lbName.Text = ""
        End If
        lbUzsName.Text = ""
        lbVykdName.Text = ""
        comboboxProjectRight.SelectedIndex = -1
        cbNuoma.Checked = False
    End Sub

    ''' <summary>
    ''' A single click sets the range start and shows the cell's bookings; the header row and
    ''' columns 0 and 1 are ignored.
    ''' </summary>
    Private Sub dgvc_Click(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If e.RowIndex = -1 OrElse e.ColumnIndex < 2 Then
            Exit Sub
        End If

        Dim cd As Date

        ' The previous outline moves to toClean and is invalidated, and because painted no longer
        ' holds those cells, CellPainting draws them plainly.
        toClean = painted
        painted = New List(Of DataGridViewCell) From {}
        selectedRow = e.RowIndex
        selectedColumn = e.ColumnIndex
        selectorFrom = e.ColumnIndex


        For Each item In toClean
            DataGridView1.InvalidateCell(item)
        Next
        toClean = New List(Of DataGridViewCell) From {}

        ' An end before the new start outlines just the clicked cell; otherwise every column from
        ' the start to the end is outlined.
        If selectorTo < selectorFrom Then
            Dim t As DataGridViewCell = DataGridView1.Item(selectorFrom, selectedRow)
            painted.Add(t)
            DataGridView1.InvalidateCell(t)
        End If


        For counter As Integer = selectorFrom To selectorTo Step 1
            Dim t As DataGridViewCell = DataGridView1.Item(counter, selectedRow)
            painted.Add(t)
            DataGridView1.InvalidateCell(t)
        Next

        cd = DateTimePickerNuo.Value
        ' Column 2 is the view start, so column c is c-2 days later. Setting dtpNuoP fires
        ' DtpNuoP_ValueChanged, which may move dtpIkiP and call Clean_cells.
        dtpNuoP.Value = cd.AddDays(selectorFrom - 2)
        Clear_TopRight()
        RichTextBox1.Text = ""
        currentShown = 0
        ' Selects the mechanism by row index, relying on ComboBoxmechanizmasP having the same
        ' order as the rows.
        If e.RowIndex > -1 AndAlso e.RowIndex < ComboBoxmechanizmasP.Items.Count Then
            ComboBoxmechanizmasP.SelectedIndex = e.RowIndex
        End If
        If Not ci.index.ContainsKey(String.Format("{0},{1}", e.ColumnIndex, e.RowIndex)) Then
            BDelete.Visible = False
            bSave.Visible = False
            BNext.Visible = False
        Else
            With ci.index(String.Format("{0},{1}", e.ColumnIndex, e.RowIndex))
                ' The last entry is shown first; BNext appears only when the cell holds more than
                ' one booking.
                currentShown = .projektai.Count - 1
                If .da_index.Count > 1 Then
                    BNext.Visible = True
                Else
                    BNext.Visible = False
                End If
                BDelete.Visible = True
                bSave.Visible = True

                Refresh_TopRight()
                Try
                    ' This copies the project id, not the position. A value that cannot be set
                    ' is ignored by the empty Catch.
                    ComboBoxProjPrideti.SelectedValue = comboboxProjectRight.SelectedValue

                Catch
                End Try

                ' Lists every entry as the orderer in the entry's colour, followed by the project
                ' name in black.
                For counter As Integer = 0 To .uzsakovai.Count - 1 Step 1
                    RichTextBox1.SelectionColor = .color(counter)
                    RichTextBox1.SelectedText = String.Format("{0}", .uzsakovai(counter))
                    RichTextBox1.SelectionColor = Color.Black
                    RichTextBox1.SelectedText = String.Format(" >> {0} | ", proj_dict(.projektai(counter)))
                Next
                RichTextBox1.SelectionColor = Color.Black
            End With
        End If

    End Sub

    ''' <summary>
    ''' A double click sets the range end on the clicked row.
    ''' </summary>
    Private Sub dgvc_DoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

        If e.RowIndex = -1 OrElse e.ColumnIndex < 2 Then
            Exit Sub
        End If

        Dim cd As Date
        toClean = painted
        painted = New List(Of DataGridViewCell) From {}
        selectedRow = e.RowIndex
        selectorTo = e.ColumnIndex

        For Each item In toClean
            DataGridView1.InvalidateCell(item)
        Next
        toClean = New List(Of DataGridViewCell) From {}

        ' An end after the start moves the start onto it, so only that cell is outlined; an end
        ' before the start leaves the loop below empty.
        If selectorTo > selectorFrom Then
            selectorFrom = selectorTo
        End If

        For counter As Integer = selectorFrom To selectorTo Step 1
            Dim t As DataGridViewCell = DataGridView1.Item(counter, selectedRow)
            painted.Add(t)
            DataGridView1.InvalidateCell(t)
        Next

        cd = DateTimePickerNuo.Value
        ' Uses the same column-to-date rule as dgvc_Click, and fires DtpIkiP_ValueChanged.
        dtpIkiP.Value = cd.AddDays(selectorTo - 2)
        Label4.Visible = False
    End Sub

    ''' <summary>
    ''' Realigns the outline with the add-panel pickers after they change.
    ''' </summary>
    Private Sub Clean_cells()
        If selectedRow >= 0 AndAlso selectorFrom >= 0 AndAlso selectorTo >= 0 Then
            trigger = False
            ' Each picker is clamped between the view start and the view end.
            If dtpNuoP.Value < DateTimePickerNuo.Value Then
                dtpNuoP.Value = DateTimePickerNuo.Value
            End If
            If dtpIkiP.Value < DateTimePickerNuo.Value Then
                dtpIkiP.Value = DateTimePickerNuo.Value
            End If
            If dtpNuoP.Value > DateTimePickerIki.Value Then
                dtpNuoP.Value = DateTimePickerIki.Value
            End If
            If dtpIkiP.Value > DateTimePickerIki.Value Then
                dtpIkiP.Value = DateTimePickerIki.Value
            End If
            ' Converts a date back to a column: the days from the view start plus 2, rounded up,
            ' so 3 days gives column 5, which is cb4.
            selectorFrom = Math.Ceiling((dtpNuoP.Value - DateTimePickerNuo.Value).TotalDays + 2)
            selectorTo = Math.Ceiling((dtpIkiP.Value - DateTimePickerNuo.Value).TotalDays + 2)

            toClean = painted
            painted = New List(Of DataGridViewCell) From {}
            For Each item In toClean
                DataGridView1.InvalidateCell(item)
            Next
            toClean = New List(Of DataGridViewCell) From {}
            For counter As Integer = selectorFrom To selectorTo Step 1
                Dim t As DataGridViewCell = DataGridView1.Item(counter, selectedRow)
                painted.Add(t)
                DataGridView1.InvalidateCell(t)
            Next

            trigger = True
        End If
    End Sub

    ''' <summary>
    ''' Draws the cell's default look, then a green rectangle inset by one pixel; Handled stops the
    ''' grid from painting the cell again.
    ''' </summary>
    Private Sub DataGridView1_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DataGridView1.CellPainting
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 Then
            If painted.Contains(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex)) Then
                e.Paint(e.CellBounds, DataGridViewPaintParts.All)
                Using pen As Pen = New Pen(Color.Green, 2)
                    e.Graphics.DrawRectangle(pen, e.CellBounds.X + 1, e.CellBounds.Y + 1, e.CellBounds.Width - 3, e.CellBounds.Height - 3)
                End Using
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any filter change resets the mode to rbVisi. Checking rbVisi runs ApplyFiltrai through
    ''' RbVisi_CheckedChanged, so ApplyFiltrai runs once in either branch.
    ''' </summary>
    Private Sub filter_controls_updated(sender As Object, e As EventArgs) Handles ComboBoxVykd.SelectedIndexChanged, ComboBoxMechGroup.SelectedIndexChanged, ComboBoxProj.SelectedIndexChanged, comboboxUzsakovas.SelectedIndexChanged, checkboxUzsakovas.CheckedChanged, checkboxProjektas.CheckedChanged, CheckBoxMechGroup.CheckedChanged, checkboxVykd.CheckedChanged
        If rbVisi.Checked = False Then
            rbVisi.Checked = True
        Else
            ApplyFiltrai()
        End If

    End Sub

    ''' <summary>
    ''' A row is shown when its match count reaches the number of ticked filters. Each eligible
    ''' booking that matches the operator, project or orderer adds one to its row, and the group
    ''' filter adds one for each mechanism in the group; with no filter ticked, every row is shown.
    ''' </summary>
    Private Sub ApplyFiltrai()
        Dim rowconditionCount As New List(Of Integer)
        Dim cnt As Integer = 0
        If checkboxUzsakovas.Checked = False AndAlso CheckBoxMechGroup.Checked = False AndAlso checkboxProjektas.Checked = False AndAlso checkboxVykd.Checked = False Then
            For Each mconditionrow In DataGridView1.Rows
                mconditionrow.Visible = True
            Next
        Else
            ' One counter per grid row, indexed by row position.
            For Each mconditionrow In DataGridView1.Rows
                rowconditionCount.Add(0)
            Next
            If checkboxVykd.Checked Then
                cnt = cnt + 1
                'check operator
                For cnter As Integer = 0 To da.oper_darid.Count - 1 Step 1
                    If da.eligible(cnter) = True Then
                        If da.oper_darid(cnter) = ComboBoxVykd.SelectedValue Then
                            rowconditionCount(md(da.prid(cnter))) += 1
                        End If
                    End If
                Next
            End If
            If CheckBoxMechGroup.Checked Then
                cnt = cnt + 1
                'check group match
                For cnter As Integer = 0 To mech_dict.prid.Count - 1 Step 1
                    If mech_dict.group(cnter) = ComboBoxMechGroup.SelectedValue Then
                        ' rIndex gives the mechanism's row.
                        rowconditionCount(mech_dict.rIndex(cnter)) += 1
                    End If
                Next
            End If
            If checkboxProjektas.Checked Then
                cnt = cnt + 1
                'check project match
                For cnter As Integer = 0 To da.uzid.Count - 1 Step 1
                    If da.eligible(cnter) = True Then
                        If da.uzid(cnter) = ComboBoxProj.SelectedValue Then
                            rowconditionCount(md(da.prid(cnter))) += 1
                        End If
                    End If
                Next
            End If
            If checkboxUzsakovas.Checked Then
                cnt = cnt + 1
                'check user match
                For cnter As Integer = 0 To da.uzid.Count - 1 Step 1
                    If da.eligible(cnter) = True Then
                        If da.uz_darid(cnter) = comboboxUzsakovas.SelectedValue Then
                            rowconditionCount(md(da.prid(cnter))) += 1
                        End If
                    End If
                Next
            End If
            'apply filter
            For Each roww In DataGridView1.Rows
                ' For example, with two filters ticked cnt is 2, and a row needs at least two
                ' matches to stay visible.
                If rowconditionCount(roww.index) >= cnt Then
                    roww.Visible = True
                Else : roww.Visible = False
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Shows only the filtered rows that have at least one eligible booking.
    ''' </summary>
    Private Sub RbVisiUz_CheckedChanged(sender As Object, e As EventArgs) Handles rbVisiUz.CheckedChanged


        If rbVisiUz.Checked Then
            ApplyFiltrai()

            For Each row As DataGridViewRow In DataGridView1.Rows

                If row.Visible Then

                    If da.prid.Contains(row.Cells("cprid").Value) = True Then
                        ' Scans this mechanism's bookings: the first eligible one shows the row
                        ' and stops the scan, and if none is eligible the last one seen leaves the
                        ' row hidden.
                        For i As Integer = 0 To da.prid.Count - 1 Step 1
                            If da.prid(i) = row.Cells("cprid").Value Then
                                If da.eligible(i) = True Then
                                    row.Visible = True
                                    Exit For
                                Else
                                    row.Visible = False
                                End If
                            End If
                        Next
                    Else
                        row.Visible = False
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub RbVisi_CheckedChanged(sender As Object, e As EventArgs) Handles rbVisi.CheckedChanged
        If rbVisi.Checked Then
            ApplyFiltrai()
        End If
    End Sub
    ''' <summary>
    ''' Shows only mechanisms with no eligible booking, whatever the filters are, and scrolls to the
    ''' first of them.
    ''' </summary>
    Private Sub RbNeparuosti_CheckedChanged(sender As Object, e As EventArgs) Handles rbNeparuosti.CheckedChanged
        If rbNeparuosti.Checked Then
            For Each row As DataGridViewRow In DataGridView1.Rows
                row.Visible = False
                ' A row without any booking is shown; a row with bookings stays visible only if
                ' none of them is eligible.
                If da.prid.Contains(row.Cells("cprid").Value) = True Then
                    For i As Integer = 0 To da.prid.Count - 1 Step 1
                        If da.prid(i) = row.Cells("cprid").Value Then
                            If da.eligible(i) = True Then
                                row.Visible = False
                                Exit For
                            Else
                                row.Visible = True
                            End If
                        End If
                    Next
                Else
                    row.Visible = True
                End If
            Next
            Dim firstVisibleRow As Integer = DataGridView1.Rows.GetFirstRow(DataGridViewElementStates.Visible)
            If firstVisibleRow > -1 Then
                DataGridView1.FirstDisplayedScrollingRowIndex = firstVisibleRow
            End If

        End If
    End Sub

    ''' <summary>
    ''' Within the filtered rows, keeps only those that have a day cell holding more than one
    ''' booking.
    ''' </summary>
    Private Sub RbKonk_CheckedChanged(sender As Object, e As EventArgs) Handles rbKonk.CheckedChanged
        If rbKonk.Checked Then
            ApplyFiltrai()
            Dim rowindex As Integer
            Dim visibleAfterThis As New List(Of DataGridViewRow)
            For Each queItem In ci.index
                Dim keys As String = queItem.Key
                Dim valuess As cell_info = queItem.Value
                If valuess.projektai.Count > 1 Then
                    rowindex = -1
                    ' The row index is the second part of the "column,row" key.
                    If Integer.TryParse(keys.Split(",")(1), rowindex) Then

                        If visibleAfterThis.Contains(DataGridView1.Rows(rowindex)) = False Then
                            visibleAfterThis.Add(DataGridView1.Rows(rowindex))
                        End If
                    End If
                End If
            Next
            For Each roww As DataGridViewRow In DataGridView1.Rows
                If Not roww.Visible = False Then
                    If Not visibleAfterThis.Contains(roww) Then roww.Visible = False
                End If
            Next
        End If
    End Sub

    Private Sub BAddF_Click(sender As Object, e As EventArgs) Handles BAddF.Click
        PanelPrideti.Visible = True
    End Sub

    Private Sub BClosePridetiPanel_Click(sender As Object, e As EventArgs) Handles BClosePridetiPanel.Click
        PanelPrideti.Visible = False
    End Sub
    ''' <summary>
    ''' Inserts a booking for the chosen project, mechanism and range under the current user, then
    ''' repaints.
    ''' </summary>
    Private Sub BPrideti_Click(sender As Object, e As EventArgs) Handles BPrideti.Click
        If ComboBoxProjPrideti.SelectedIndex > -1 AndAlso ComboBoxmechanizmasP.SelectedIndex > -1 Then
            ' Parameters keep the values out of the SQL text, and the dates are sent as
            ' yyyy-MM-dd.
            Dim selectT As String = "INSERT INTO turuz_nuom (uzid,prid,darid,nuo_dat,iki_dat) VALUES (@uzid,@prid,@darid,@nuo_dat,@iki_dat)"
            If conn.State <> ConnectionState.Open Then
                conn.Open()
            End If

            Dim cmdd As New MySqlCommand(selectT, conn)
            cmdd.Parameters.AddWithValue("@uzid", ComboBoxProjPrideti.SelectedValue)
            cmdd.Parameters.AddWithValue("@prid", ComboBoxmechanizmasP.SelectedValue)
            cmdd.Parameters.AddWithValue("@darid", darid)
            cmdd.Parameters.AddWithValue("@nuo_dat", dtpNuoP.Value.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture))
            cmdd.Parameters.AddWithValue("@iki_dat", dtpIkiP.Value.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture))
            cmdd.ExecuteNonQuery()
            cmdd.Dispose()

            If conn.State <> ConnectionState.Closed Then
                conn.Close()
            End If
            ' The reload rebuilds ci, so the panel reads the selected cell again.
            refresh_da()
            Refresh_TopRight()

            BDelete.Visible = True
            bSave.Visible = True

            MessageBox.Show("Pridėta.")
        Else
            MessageBox.Show("Pasirinkite visus laukus.")
        End If
    End Sub

    ''' <summary>
    ''' Deletes the shown entry or cuts it back around the selected range. Only the booking's
    ''' orderer (uz_darid) or an admin may do this.
    ''' </summary>
    Private Sub BDeleteF_Click(sender As Object, e As EventArgs) Handles BDelete.Click
        If CDbl(darid) <> da.uz_darid(ci.index(String.Format("{0},{1}", selectedColumn, selectedRow)).da_index(currentShown)) AndAlso Not adminDarids.Contains(darid) Then
            MessageBox.Show("Galima ištrinti tik sau priklausančius įrašus.")
            Exit Sub
        End If
        Dim partialyDelete As Boolean = False

        Dim selectT As String = String.Format("Update turuz_nuom Set del_date=now() where tnid = {0};", da.tnid(ci.index(String.Format("{0},{1}", selectedColumn, selectedRow)).da_index(currentShown)))

        ' Xor is true when exactly one edge of the booking lies outside the selection. For
        ' example, with a booking on days 1-10, a selection of days 5-10 keeps days 1-5 (iki_dat =
        ' 5), and a selection of days 1-4 keeps days 4-10 (nuo_dat = 4). When both edges lie
        ' outside or neither does, the whole booking gets del_date.
        If da.date_from(ci.index(String.Format("{0},{1}", selectedColumn, selectedRow)).da_index(currentShown)).Date < dtpNuoP.Value.Date Xor da.date_to(ci.index(String.Format("{0},{1}", selectedColumn, selectedRow)).da_index(currentShown)).Date > dtpIkiP.Value.Date Then
            partialyDelete = True
            If da.date_from(ci.index(String.Format("{0},{1}", selectedColumn, selectedRow)).da_index(currentShown)).Date < dtpNuoP.Value.Date Then
                selectT = String.Format("Update turuz_nuom Set iki_dat = '{0}-{1}-{2}' where tnid = {3};", dtpNuoP.Value.ToString("yyyy"), dtpNuoP.Value.ToString("MM"), dtpNuoP.Value.ToString("dd"), da.tnid(ci.index(String.Format("{0},{1}", selectedColumn, selectedRow)).da_index(currentShown)))
            Else
                selectT = String.Format("Update turuz_nuom Set nuo_dat = '{0}-{1}-{2}' where tnid = {3};", dtpIkiP.Value.ToString("yyyy"), dtpIkiP.Value.ToString("MM"), dtpIkiP.Value.ToString("dd"), da.tnid(ci.index(String.Format("{0},{1}", selectedColumn, selectedRow)).da_index(currentShown)))
            End If

        End If
        ' A booking that starts on the selection start and ends after the selection end is cut the
        ' same way as the Else branch above.
        If da.date_from(ci.index(String.Format("{0},{1}", selectedColumn, selectedRow)).da_index(currentShown)).Date = dtpNuoP.Value.Date AndAlso da.date_to(ci.index(String.Format("{0},{1}", selectedColumn, selectedRow)).da_index(currentShown)).Date > dtpIkiP.Value.Date Then
            partialyDelete = True
            selectT = String.Format("Update turuz_nuom Set nuo_dat = '{0}-{1}-{2}' where tnid = {3};", dtpIkiP.Value.ToString("yyyy"), dtpIkiP.Value.ToString("MM"), dtpIkiP.Value.ToString("dd"), da.tnid(ci.index(String.Format("{0},{1}", selectedColumn, selectedRow)).da_index(currentShown)))
        End If


        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If

        Dim cmdd As New MySqlCommand(selectT, conn)
        cmdd.ExecuteNonQuery()
        cmdd.Dispose()

        ' This is decided on the cell's entries as they were before the reload rebuilds ci.
        Dim hadSeveral As Boolean = ci.index(String.Format("{0},{1}", selectedColumn, selectedRow)).da_index.Count > 1

        ' Rebuilds da and ci; da_index values read before this point must not be used afterwards.
        refresh_da()

        ' Shows entry 0; Refresh_TopRight does nothing if the cell is now empty.
        If hadSeveral Then
            currentShown = 0
            Refresh_TopRight()
            BNext.Visible = False
        Else
            Clear_TopRight()
            BDelete.Visible = False
            bSave.Visible = False
            BNext.Visible = False
        End If

        If conn.State <> ConnectionState.Closed Then
            conn.Close()
        End If

        If partialyDelete Then
            MessageBox.Show("Ištrinta dalinai.")
        Else
            MessageBox.Show("Ištrinta.")
        End If
    End Sub

    ''' <summary>
    ''' Writes the cbNuoma flag for the shown entry. Only the booking's executor (oper_darid) or an
    ''' admin may save, unlike delete, which checks the orderer.
    ''' </summary>
    Private Sub BSave_Click(sender As Object, e As EventArgs) Handles bSave.Click


        If CDbl(darid) <> da.oper_darid(ci.index(String.Format("{0},{1}", selectedColumn, selectedRow)).da_index(currentShown)) AndAlso Not adminDarids.Contains(darid) Then
            MessageBox.Show("Galima išsaugoti tik sau priklausančius įrašus.")
            Exit Sub
        End If
        Dim selectT As String = String.Format("Update turuz_nuom Set nuoma={0} where tnid = {1};", If(cbNuoma.Checked = True, 1, 0), da.tnid(ci.index(String.Format("{0},{1}", selectedColumn, selectedRow)).da_index(currentShown)))
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        Dim cmdd As New MySqlCommand(selectT, conn)
        cmdd.ExecuteNonQuery()
        cmdd.Dispose()
        ' da is updated in place without a reload, and 1 and 0 convert to True and False.
        da.nuoma(ci.index(String.Format("{0},{1}", selectedColumn, selectedRow)).da_index(currentShown)) = If(cbNuoma.Checked = True, 1, 0)
        If conn.State <> ConnectionState.Closed Then
            conn.Close()
        End If
        MessageBox.Show("Išsaugota.")
    End Sub

    ''' <summary>
    ''' Steps through the cell's entries, wrapping from the last one back to 0.
    ''' </summary>
    Private Sub BNext_Click(sender As Object, e As EventArgs) Handles BNext.Click
        Dim ci_current As cell_info = ci.index(String.Format("{0},{1}", selectedColumn, selectedRow))
        If currentShown = ci_current.da_index.Count - 1 Then
            currentShown = 0
        Else
            currentShown += 1
        End If

        Refresh_TopRight()
        Try
            ComboBoxProjPrideti.SelectedValue = comboboxProjectRight.SelectedValue
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Collects the export data: the filter texts, then every eligible booking on a visible row,
    ''' grouped by mechanism code.
    ''' </summary>
    Private Sub BExport_Click(sender As Object, e As EventArgs) Handles BExport.Click
        BExport.Enabled = False
        ' A new object on each click; the button stays disabled until the worker completes, so pi
        ' is not rebuilt during an export.
        pi = New printing_info
        pi.laikotarpis_nuo = DateTimePickerNuo.Value
        pi.laikotarpis_iki = DateTimePickerIki.Value

        If checkboxProjektas.Checked AndAlso Not ComboBoxProj.SelectedIndex = -1 Then
            pi.projektu_filtras = ComboBoxProj.Text
        End If
        If CheckBoxMechGroup.Checked AndAlso Not ComboBoxMechGroup.SelectedIndex = -1 Then
            pi.mechanizmu_grupes_filtras = ComboBoxMechGroup.Text
        End If
        If checkboxUzsakovas.Checked AndAlso Not comboboxUzsakovas.SelectedIndex = -1 Then
            pi.uzsakovu_filtras = comboboxUzsakovas.Text
        End If
        If checkboxVykd.Checked AndAlso Not ComboBoxVykd.SelectedIndex = -1 Then
            pi.vykdytoju_filtras = ComboBoxVykd.Text
        End If

        ' The lists in pi are parallel: slot i of each holds one mechanism code and that
        ' mechanism's bookings in order.
        For ctr As Integer = 0 To da.eligible.Count - 1 Step 1
            If da.eligible(ctr) = True Then
                If DataGridView1.Rows(md(da.prid(ctr))).Visible = True Then
                    Dim index_prod As Integer = mech_dict.getIndexFromPrid(da.prid(ctr))
                    ' Mechanisms that share a p_code share one slot.
                    If Not pi.uzsakymo_kodas.Contains(mech_dict.p_code(index_prod)) Then
                        pi.uzsakymo_kodas.Add(mech_dict.p_code(index_prod))
                        pi.mechanizmo_pavadinimas.Add(mech_dict.name(index_prod))
                        pi.rezervuota.Add(New List(Of String) From {})
                        pi.vykdytojas.Add(New List(Of String) From {})
                        pi.uzsakovas.Add(New List(Of String) From {})
                        pi.projektas.Add(New List(Of String) From {})
                        pi.pastaba.Add(New List(Of String) From {})
                    End If
                    Dim i As Integer = pi.uzsakymo_kodas.IndexOf(mech_dict.p_code(index_prod))
                    pi.rezervuota(i).Add(String.Format("{0} - {1}", da.date_from(ctr).ToShortDateString, da.date_to(ctr).ToShortDateString))
                    pi.vykdytojas(i).Add(da.oper(ctr))
                    pi.uzsakovas(i).Add(da.uzsakovas(ctr))
                    ' The project name comes from proj_dict, which is loaded without a date range.
                    pi.projektas(i).Add(proj_dict(da.uzid(ctr)))
                    If da.nuoma(ctr) Then
                        pi.pastaba(i).Add("nuoma")
                    Else : pi.pastaba(i).Add("")
                    End If
                End If

            End If
        Next


        ' Runs Generate_word, which Load wired to the worker.
        BackgroundWorker1.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Export payload; the text defaults stay in place when the matching filter is off or has no
    ''' selection.
    ''' </summary>
    Private Class printing_info
        Public date_printed As DateTime = DateTime.Now
        Public Title As String = "Visi užsakyti mechanizmai"
        Public vykdytoju_filtras As String = "Visi vykdytojai"
        Public uzsakovu_filtras As String = "Visi užsakovai"
        Public projektu_filtras As String = "Visi projektai"
        Public mechanizmu_grupes_filtras As String = "Visos grupės"
        Public laikotarpis_nuo As Date = DateTime.Now
        Public laikotarpis_iki As Date = DateTime.Now
        Public uzsakymo_kodas As New List(Of String) From {}
        Public mechanizmo_pavadinimas As New List(Of String) From {}
        Public rezervuota As New List(Of List(Of String)) From {}
        Public vykdytojas As New List(Of List(Of String)) From {}
        Public uzsakovas As New List(Of List(Of String)) From {}
        Public projektas As New List(Of List(Of String)) From {}
        Public pastaba As New List(Of List(Of String)) From {}


    End Class

    ''' <summary>
    ''' RunWorkerCompleted handler; its event arguments are not declared.
    ''' </summary>
    Public Sub Enable_button()
        BExport.Enabled = True
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim na As New frmFormParameters(Nothing, Nothing, Nothing, New Boolean() {False, False, True, False, False, False})
        na.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Changing the view range rebuilds the report once Load has finished.
    ''' </summary>
    Private Sub Settings_Changed(sender As Object, e As EventArgs) Handles DateTimePickerIki.ValueChanged, DateTimePickerNuo.ValueChanged
        If trigger = False Then
            Exit Sub
        End If
        BReport.PerformClick()
    End Sub

    ''' <summary>
    ''' Keeps the end picker from lying before the start; otherwise it restores the end from the
    ''' selected column. trigger is cleared first, so the change to dtpIkiP does not re-enter
    ''' DtpIkiP_ValueChanged.
    ''' </summary>
    Private Sub DtpNuoP_ValueChanged(sender As Object, e As EventArgs) Handles dtpNuoP.ValueChanged
        If trigger = True Then
            trigger = False
            If dtpNuoP.Value > dtpIkiP.Value Then
                dtpIkiP.Value = dtpNuoP.Value
                Clean_cells()
            Else
                Dim cd As Date
                cd = DateTimePickerNuo.Value
                If selectorTo > -1 Then
                    dtpIkiP.Value = cd.AddDays(selectorTo - 2)
                    Clean_cells()
                End If
            End If
            trigger = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors DtpNuoP_ValueChanged for the end picker, restoring the start from selectorFrom.
    ''' </summary>
    Private Sub DtpIkiP_ValueChanged(sender As Object, e As EventArgs) Handles dtpIkiP.ValueChanged
        If trigger = True Then
            trigger = False
            If dtpIkiP.Value < dtpNuoP.Value Then
                dtpNuoP.Value = dtpIkiP.Value
                Clean_cells()
            Else
                Dim cd As Date
                cd = DateTimePickerNuo.Value
                If selectorFrom > -1 Then
                    dtpNuoP.Value = cd.AddDays(selectorFrom - 2)
                    Clean_cells()
                End If
            End If
            trigger = True
        End If
    End Sub

    ''' <summary>
    ''' Re-lists the projects when the executor or its checkbox changes.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles checkboxVykdProj.CheckedChanged, ComboBoxVykd.SelectedValueChanged
        Refresh_cbProj()
    End Sub

    ''' <summary>
    ''' With checkboxVykdProj ticked and an executor chosen, ComboBoxProj lists only the projects of
    ''' that executor's bookings; otherwise it lists all of proj_dict.
    ''' </summary>
    Private Sub Refresh_cbProj()
        If trigger = True Then
            trigger = False
            ComboBoxProj.DataSource = Nothing
            ComboBoxProj.Items.Clear()
            If Me.checkboxVykdProj.Checked AndAlso ComboBoxVykd.SelectedIndex > -1 Then

                For cnter As Integer = 0 To da.uzid.Count - 1 Step 1
                    If da.oper_darid(cnter) = ComboBoxVykd.SelectedValue Then
                        ' KeyValuePair compares by value, so Contains skips a project that is
                        ' already listed.
                        Dim ptmp = proj_dict.Single(
                        Function(item)
                            Return item.Key = da.uzid(cnter)
                        End Function)
                        If Not ComboBoxProj.Items.Contains(ptmp) Then
                            ComboBoxProj.Items.Add(ptmp)
                        End If
                    End If
                Next
            Else
                For Each itm As KeyValuePair(Of Integer, String) In proj_dict
                    ComboBoxProj.Items.Add(itm)
                Next
            End If
            ComboBoxProj.ValueMember = "Key"
            ComboBoxProj.DisplayMember = "Value"
            trigger = True
        End If
    End Sub
End Class
