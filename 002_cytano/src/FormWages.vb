' Shows, for one project and date range, how much each worker earned on each task and how that
' compares with the task's price. On load, the workers are read into darbuotojai and
' dict_darid_index and the project list is filled. A change of project or dates then runs
' GetDgvData, which calls Refresh_projects to query prc_get_wage and group its rows into the
' parallel lists of project_info. GetDgvData then lays the grid out as project, section, task and
' worker rows, recording where each header row landed. filter_darbuotojas hides other workers'
' rows, and Suskaiciuoti_sumas writes totals of the visible rows into those headers. Workers must
' be loaded before projects, because names and hourly rates are looked up through
' dict_darid_index.
Imports MySql.Data.MySqlClient
Imports System.Reflection

Public Class FormWages

    ''' <summary>
    ''' Index 0 is the program path; 1 to 5 build the connection string, and 6 is the current user's
    ''' darid, which the admin check in FormWages_Load uses.
    ''' </summary>
    Private ReadOnly arguments() As String = Environment.GetCommandLineArgs()
    ''' <summary>
    ''' Convert Zero Datetime makes Connector/NET return DateTime.MinValue for MySQL zero dates
    ''' instead of throwing when they are read.
    ''' </summary>
    Private ReadOnly sqlStr As String = "Server=" & arguments(1) & ";Database=" & arguments(2) & ";Uid=" & arguments(3) & ";Pwd=" & arguments(4) & ";Port=" & arguments(5) & ";Convert Zero Datetime=True"

    ''' <summary>
    ''' One connection shared by every query method; each opens it only if it is not open and closes
    ''' it again before returning.
    ''' </summary>
    Public conn As New MySqlConnection(sqlStr)
    Public darbuotojai As New darbuotojai_info
    Public projektai As New project_info
    ''' <summary>
    ''' Stays False while Load sets the date and fills ComboBox2, so the change events raised then
    ''' do not rebuild the grid.
    ''' </summary>
    Dim trigger As Object = False
    ''' <summary>
    ''' One entry per task, in the order prc_get_wage returned them; the flat lists line up by that
    ''' index.
    ''' </summary>
    Public Class project_info

        Public projektas As New List(Of String)
        Public samata As New List(Of String)
        Public darbas As New List(Of String)
        Public darbo_atlikimas As New List(Of String)
        ''' <summary>
        ''' Per task, one inner item per worker entry; laikas, uzdarbis and diena are padded or
        ''' filled to the same length as darid here.
        ''' </summary>
        Public darid As New List(Of List(Of Integer))
        Public uzdarbis As New List(Of List(Of Decimal))
        Public laikas As New List(Of List(Of String))
        Public diena As New List(Of List(Of Date))

        Public tid As New List(Of Integer)
        Public uzid As New List(Of Integer)

        Public kaina As New List(Of Decimal)
        Public samatos_id As New List(Of Integer)

        ''' <summary>
        ''' Filled by GetDgvData, not Refresh_projects: the grid row of each task header, and the
        ''' row of the section header that task belongs to.
        ''' </summary>
        Public darbas_index As New List(Of Integer)
        Public samatos_index As New List(Of Integer)

    End Class

    ''' <summary>
    ''' Workers as parallel lists; uzmokestis is the hourly rate that GetDgvData multiplies by
    ''' hours.
    ''' </summary>
    Public Class darbuotojai_info
        Public pavadinimas As New List(Of String)
        Public darid As New List(Of Integer)
        Public kategorija As New List(Of String)
        Public uzmokestis As New List(Of Decimal)

    End Class

    ''' <summary>
    ''' Maps a darid to its position in the darbuotojai lists; rebuilt on every Refresh_darbuotojai.
    ''' </summary>
    Public dict_darid_index As New Dictionary(Of Integer, Integer)
    Public adminas As Boolean = False

    Private Sub FormWages_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.ShowIcon = True

        Dim datumas As DateTime = Date.Now

        Dim day As Integer = datumas.Day
        Dim year As Integer = datumas.Year
        Dim month As Integer = datumas.Month
        ' Moves the end date one month ahead. For example, 15 December becomes 15 January of the
        ' next year.
        If month = 12 Then
            month = 1
            year += 1
        Else
            month += 1
        End If
        ' Clamps the day to the target month, so 31 January becomes the last day of February.
        If day > Date.DaysInMonth(year, month) Then
            day = Date.DaysInMonth(year, month)
        End If
        datumas = New DateTime(year, month, day)
        Me.DateTimePicker2.Value = datumas

        ' DoubleBuffered is not public on DataGridView, so it is set through reflection to cut
        ' flicker when many rows are added.
        Me.DataGridView1.[GetType]().InvokeMember("DoubleBuffered", BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.SetProperty, Nothing, Me.DataGridView1, New Object() {True})

        Refresh_darbuotojai()

        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, ComboBox2, "Call prc_get_projects(0, 1,'');", 2, 0)
        ' From here on, project and date changes rebuild the grid.
        trigger = True
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If
        Dim sql_adminas As String = "select fnc_ar_adminas(@darid)"

        Dim cmd As New MySqlCommand(sql_adminas, conn)
        cmd.Parameters.AddWithValue("@darid", arguments(6))

        ' The scalar returned by fnc_ar_adminas is converted implicitly to Boolean.
        adminas = cmd.ExecuteScalar
        cmd.Dispose()
        If conn.State <> ConnectionState.Closed Then
            conn.Close()
        End If

        ' Only admins can open the worker category form through Button1.
        If (adminas) Then Button1.Enabled = True

    End Sub

    Private Sub Refresh_darbuotojai()

        ComboBox1.DataSource = Nothing

        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If

        '----------------------------------------------------------------------------------------------------------------------------------------------------
        'UŽDARBIŲ LENTELĖS NULL DALINIMAS
        '----------------------------------------------------------------------------------------------------------------------------------------------------

        Dim sql_get_users_options As String = "call prc_get_wage_darid()"

        Dim cmd As New MySqlCommand(sql_get_users_options, conn)

        Using reader As MySqlDataReader = cmd.ExecuteReader()
            ' Fresh instances replace the old lists, so a reload never keeps stale workers.
            darbuotojai = New darbuotojai_info
            dict_darid_index = New Dictionary(Of Integer, Integer)
            While reader.Read

                darbuotojai.darid.Add(IsnullInt(reader("darid")))
                darbuotojai.pavadinimas.Add(Isnull(reader("darbuotojas")))
                darbuotojai.kategorija.Add(Isnull(reader("kategorija")))
                darbuotojai.uzmokestis.Add(IsnullDec(reader("uzmokestis")))
                ' A repeated darid in the result makes Dictionary.Add throw; a null darid is
                ' stored as 0.
                dict_darid_index.Add(IsnullInt(reader("darid")), darbuotojai.darid.Count - 1)

            End While
        End Using

        If conn.State <> ConnectionState.Closed Then
            conn.Close()
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from a fresh query. Rows go in order: project, section and task headers,
    ''' then one row per worker entry. The header row positions are stored for Suskaiciuoti_sumas.
    ''' </summary>
    Private Sub GetDgvData()

        Refresh_projects()

        DataGridView1.Rows.Clear()

        ' With no tasks the grid stays empty and no totals are computed.
        If projektai.projektas.Count = 0 Then Exit Sub

        Dim y As Integer, x As Integer

        Dim i As Integer = 1, j As Integer = 0
        ' Rows 0, 1 and 2 are always the project, the first section and the first task. Row 0
        ' receives the grand totals, so only projektas(0) is ever shown.
        DataGridView1.Rows.Add()
        j = DataGridView1.Rows.Count - 1
        DataGridView1("darbas", j).Value = projektai.projektas(0)
        DataGridView1("darbas", j).Style.ForeColor = Color.Blue
        DataGridView1("darbas", j).Style.Font = New Font(DataGridView1.Font, FontStyle.Bold)

        DataGridView1.Rows.Add()
        j = DataGridView1.Rows.Count - 1
        DataGridView1("darbas", j).Value = projektai.samata(0)
        DataGridView1("darbas", j).Style.ForeColor = Color.Green
        DataGridView1("darbas", j).Style.Font = New Font(DataGridView1.Font, FontStyle.Bold)

        DataGridView1.Rows.Add()
        j = DataGridView1.Rows.Count - 1
        DataGridView1("darbas", j).Value = projektai.darbas(0)
        DataGridView1("darbas", j).Style.Font = New Font(DataGridView1.Font, FontStyle.Bold)
        DataGridView1("pagal_valandas", j).Value = projektai.kaina(0)
        DataGridView1("atlikimas", j).Value = projektai.darbo_atlikimas(0)

        ' The first task's header is always row 2.
        projektai.darbas_index.Add(2)

        For y = 0 To projektai.darid.Count - 1
            ' A new section header is added only when etap_id changes between consecutive tasks; i
            ' then points at it, and later tasks are assigned to it.
            If y > 0 AndAlso projektai.samatos_id(y) <> projektai.samatos_id(y - 1) Then
                'samata
                DataGridView1.Rows.Add()
                j = DataGridView1.Rows.Count - 1
                DataGridView1("darbas", j).Value = projektai.samata(y)
                DataGridView1("darbas", j).Style.ForeColor = Color.Green
                i = j
            End If
            ' Consecutive entries always differ in tid, because Refresh_projects starts a new
            ' entry only on a tid change, so every task after the first gets a header here.
            If y > 0 AndAlso projektai.tid(y) <> projektai.tid(y - 1) Then
                'darbas
                DataGridView1.Rows.Add()
                j = DataGridView1.Rows.Count - 1
                DataGridView1("darbas", j).Value = projektai.darbas(y)
                DataGridView1("darbas", j).Style.Font = New Font(DataGridView1.Font, FontStyle.Bold)
                DataGridView1("pagal_valandas", j).Value = projektai.kaina(y)
                DataGridView1("atlikimas", j).Value = projektai.darbo_atlikimas(y)

                projektai.darbas_index.Add(j)

            End If
            ' For task 0 this is row 1; it stays the same until a new section row appears.
            projektai.samatos_index.Add(i)
            'darbuotojai
            For x = 0 To projektai.darid(y).Count - 1

                DataGridView1.Rows.Add()
                j = DataGridView1.Rows.Count - 1
                Try
                    DataGridView1("data", j).Value = projektai.diena(y)(x).ToShortDateString
                    ' A darid missing from dict_darid_index throws here, leaving the name blank.
                    ' The date is already set, and filter_darbuotojas never hides such a row.
                    DataGridView1("darbuotojas", j).Value = darbuotojai.pavadinimas.Item(dict_darid_index(projektai.darid(y)(x)))
                Catch ex As Exception
                    DataGridView1("darbuotojas", j).Value = ""
                End Try

                DataGridView1("valandos", j).Value = projektai.laikas(y)(x)

                Dim laikas As Decimal = 0
                Decimal.TryParse((projektai.laikas(y)(x)), laikas)
                Try
                    ' Earnings come from the worker's rate, not the uzdarbis lists. For example, a
                    ' rate of 12.50 times 1.5 hours gives 18.75. An unknown worker gets 0.
                    DataGridView1("uzdarbis", j).Value = Math.Round(darbuotojai.uzmokestis.Item(dict_darid_index(projektai.darid(y)(x))) * laikas, 2)
                Catch ex As Exception
                    DataGridView1("uzdarbis", j).Value = 0
                End Try

            Next
        Next
        DataGridView1.AutoResizeColumns()
        ' Reapplies the worker filter to the new rows, and that also recomputes all totals.
        filter_darbuotojas()

    End Sub
    ''' <summary>
    ''' Queries the wage rows for the chosen dates and project, and rebuilds projektai and the
    ''' worker choices of ComboBox1.
    ''' </summary>
    Private Sub Refresh_projects()
        ComboBox1.DataSource = Nothing

        Dim darbuotojai_dict As New Dictionary(Of Integer, String)
        If conn.State <> ConnectionState.Open Then
            conn.Open()
        End If

        '----------------------------------------------------------------------------------------------------------------------------------------------------
        'PROJEKTOPROSŲ SĄRAŠŲ DALINIMAS
        '----------------------------------------------------------------------------------------------------------------------------------------------------
        Dim sql_get_users_options As String = "call prc_get_wage(@nuo,@iki,@projektas)"

        Dim cmd As New MySqlCommand(sql_get_users_options, conn)
        cmd.Parameters.AddWithValue("@nuo", DateTimePicker1.Value)
        cmd.Parameters.AddWithValue("@iki", DateTimePicker2.Value)
        ' SelectedValue is whatever value member Fill_ComboBox set up for ComboBox2.
        cmd.Parameters.AddWithValue("@projektas", ComboBox2.SelectedValue)

        Using reader As MySqlDataReader = cmd.ExecuteReader()
            projektai = New project_info
            While reader.Read
                ' A row starts a new task entry only when its tid differs from the last entry's.
                ' Rows of one task must arrive together; a tid seen again later becomes a second
                ' entry.
                If projektai.projektas.Count = 0 OrElse projektai.tid(projektai.projektas.Count - 1) <> IsnullInt(reader("tid")) Then

                    projektai.projektas.Add(Isnull(reader("projektas")))
                    projektai.samata.Add(Isnull(reader("samata")))
                    projektai.darbas.Add(Isnull(reader("darbas")))
                    projektai.uzid.Add(IsnullInt(reader("uzid")))
                    projektai.tid.Add(IsnullInt(reader("tid")))
                    projektai.diena.Add(New List(Of Date))
                    projektai.darid.Add(New List(Of Integer))
                    projektai.uzdarbis.Add(New List(Of Decimal))
                    projektai.laikas.Add(New List(Of String))
                    projektai.samatos_id.Add(IsnullInt(reader("etap_id")))
                    projektai.kaina.Add(IsnullDec(reader("darbo_kaina")))

                    Dim atlikimas As String
                    atlikimas = "100%"
                    If IsnullDec(reader("darbo_kiekis")) > 0 Then
                        ' For example, 1 done out of 3 gives 33.33, rounded to 33 and shown as
                        ' "33%". A planned amount of zero or less shows "100%".
                        atlikimas = Math.Round(IsnullDec(reader("atl_kiekis")) * 100 / IsnullDec(reader("darbo_kiekis")), 0)
                        atlikimas = String.Format("{0}%", atlikimas)
                    End If
                    projektai.darbo_atlikimas.Add(atlikimas)
                End If

                Dim idx As Integer = projektai.darid.Count - 1

                ' Holds comma-separated worker ids, then earnings, then hours. The separator after
                ' the ids is either "//" or "/", and the two branches below handle each layout.
                Dim str_potencialus As String = reader("darid//uzdarbis/laikas").ToString
                Dim toliau_formatas As Boolean = False
                ' Substring throws when the string has no "//", which sends parsing to the
                ' single-slash layout. An id missing from dict_darid_index is not listed among the
                ' workers to filter by.
                Try

                    ' The ids before the first "//" are split on commas; an id that does not parse
                    ' becomes 0. Split always yields at least one item, so at least one id is
                    ' added.
                    Dim str = (str_potencialus.Substring(0, str_potencialus.IndexOf("//"))).Split(",")
                    For Each itm In str
                        Dim darid_ As Integer = 0
                        Integer.TryParse(itm, darid_)
                        projektai.darid.Item(idx).Add(darid_)
                        'darbuotojai_dict
                        If Not darbuotojai_dict.ContainsKey(darid_) AndAlso dict_darid_index.ContainsKey(darid_) Then
                            darbuotojai_dict.Add(darid_, darbuotojai.pavadinimas.Item(dict_darid_index(darid_)))
                        End If
                        ' Every id from this row gets the row's diena; the index equals idx
                        ' because both lists grow together.
                        projektai.diena(projektai.projektas.Count - 1).Add(CType(reader("diena"), Date))

                    Next


                Catch ex As Exception
                    toliau_formatas = True
                End Try
                If toliau_formatas Then
                    ' Single-slash layout, ids/earnings/hours: the ids come before the first "/".
                    Dim str = (str_potencialus.Substring(0, str_potencialus.IndexOf("/"))).Split(",")
                    For Each itm In str
                        Dim darid_ As Integer = 0
                        Integer.TryParse(itm, darid_)
                        projektai.darid.Item(idx).Add(darid_)
                        'darbuotojai_dict
                        If Not darbuotojai_dict.ContainsKey(darid_) AndAlso dict_darid_index.ContainsKey(darid_) Then
                            darbuotojai_dict.Add(darid_, darbuotojai.pavadinimas.Item(dict_darid_index(darid_)))
                        End If
                        projektai.diena(projektai.projektas.Count - 1).Add(CType(reader("diena"), Date))

                    Next
                    str_potencialus = str_potencialus.Substring(str_potencialus.IndexOf("/") + 1)
                    str = (str_potencialus.Substring(0, str_potencialus.IndexOf("/"))).Split(",")
                    For Each itm In str
                        Dim uzdarbis As Decimal = 0
                        Decimal.TryParse(itm, uzdarbis)
                        ' Earnings and hours are stored times 100, so "1250" becomes 12.5.
                        uzdarbis = uzdarbis / 100

                        projektai.uzdarbis(idx).Add(uzdarbis)
                    Next
                    ' Pads with zeros so each worker id has an earnings and an hours entry.
                    While projektai.uzdarbis(idx).Count < projektai.darid.Item(idx).Count
                        projektai.uzdarbis(idx).Add(0)
                    End While

                    str_potencialus = str_potencialus.Substring(str_potencialus.IndexOf("/") + 1)
                    str = str_potencialus.Split(",")
                    For Each itm In str
                        Dim laikas As Decimal = 0
                        Decimal.TryParse(itm, laikas)
                        laikas = laikas / 100
                        projektai.laikas(idx).Add(laikas.ToString)
                    Next
                    While projektai.laikas(idx).Count < projektai.darid.Item(idx).Count
                        projektai.laikas(idx).Add(0)
                    End While
                Else
                    ' Guarantees at least one worker entry, so every task shows at least one
                    ' worker row.
                    If projektai.darid(idx).Count = 0 Then projektai.darid(idx).Add(0)
                    ' "///" has "//" at index 0, not at Length - 2 (which is 1), so it is checked
                    ' by name. Both cases mean earnings and hours are empty and are filled with
                    ' zeros.
                    If str_potencialus = "///" OrElse str_potencialus.IndexOf("//") = str_potencialus.Length - 2 Then
                        'tuščias
                        While projektai.uzdarbis(idx).Count < projektai.darid.Item(idx).Count
                            projektai.uzdarbis(idx).Add(0)
                        End While
                        While projektai.laikas(idx).Count < projektai.darid.Item(idx).Count
                            projektai.laikas(idx).Add(0)
                        End While
                    Else

                        ' For example, "5,7//1250,800/200,150" leaves "1250,800/200,150", giving
                        ' earnings 12.5 and 8 and hours 2 and 1.5.
                        str_potencialus = str_potencialus.Substring(str_potencialus.IndexOf("//") + 2)
                        Dim str = (str_potencialus.Substring(0, str_potencialus.IndexOf("/"))).Split(",")
                        For Each itm In str
                            Dim uzdarbis As Decimal = 0
                            Decimal.TryParse(itm, uzdarbis)
                            uzdarbis = uzdarbis / 100
                            projektai.uzdarbis(idx).Add(uzdarbis)
                        Next
                        While projektai.uzdarbis(idx).Count < projektai.darid.Item(idx).Count
                            projektai.uzdarbis(idx).Add(0)
                        End While
                        str_potencialus = str_potencialus.Substring(str_potencialus.IndexOf("/") + 1)
                        str = str_potencialus.Split(",")
                        For Each itm In str
                            Dim laikas As Decimal = 0
                            Decimal.TryParse(itm, laikas)
                            laikas = laikas / 100
                            projektai.laikas(idx).Add(laikas.ToString)
                        Next
                        While projektai.laikas(idx).Count < projektai.darid.Item(idx).Count
                            projektai.laikas(idx).Add(0)
                        End While
                    End If
                End If

            End While
        End Using
        ' Only workers found in this result are listed, keyed by darid. Binding can raise
        ' ComboBox1.SelectedIndexChanged, which filters the old grid rows; GetDgvData filters
        ' again once the rows are rebuilt. It binds a list: Mono's BindingSource fails on an empty
        ' Dictionary.
        ComboBox1.DataSource = New BindingSource(darbuotojai_dict.ToList(), Nothing)
        ComboBox1.DisplayMember = "Value"
        ComboBox1.ValueMember = "Key"
        If conn.State <> ConnectionState.Closed Then
            conn.Close()
        End If

    End Sub
    ''' <summary>
    ''' Opens the category form modally, owned by this form; any exception ends the click without a
    ''' message.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Dim kategorijos As New FormWorkerCategories
            kategorijos.Owner = Me
            kategorijos.ShowDialog()
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Replaces each listed character with the Lithuanian letter given beside it in the calls;
    ''' other text is left unchanged.
    ''' </summary>
    Function swli(ByVal s As String) As String
        ' ąčęėįųūšž ĄČĘĖĮŲŪŠŽ
        s = s.Replace("À", "Ą").Replace("à", "ą")
        s = s.Replace("Æ", "Ę").Replace("æ", "ę")
        s = s.Replace("Ë", "Ė").Replace("ë", "ė")
        s = s.Replace("È", "Č").Replace("è", "č")
        s = s.Replace("Á", "Į").Replace("á", "į")
        s = s.Replace("Ø", "Ų").Replace("ø", "ų")
        s = s.Replace("Û", "Ū").Replace("û", "ū")
        s = s.Replace("Ð", "Š").Replace("ð", "š")
        s = s.Replace("Þ", "Ž").Replace("þ", "ž")
        swli = s
    End Function

    ''' <summary>
    ''' Null, DBNull and empty values become ""; anything else goes through swli.
    ''' </summary>
    Private Function Isnull(ByVal obj As Object) As String
        If (IsDBNull(obj) OrElse obj Is Nothing) OrElse obj.ToString = "" Then Return ""
        Return swli(obj.ToString)
    End Function

    ''' <summary>
    ''' True only for a value equal to "1"; null, DBNull and empty give False.
    ''' </summary>
    Private Function IsnullBoolean(ByVal obj As Object) As Boolean
        If (IsDBNull(obj) OrElse obj Is Nothing) OrElse obj.ToString = "" Then Return False
        Return If(obj = "1", 1, 0)
    End Function

    Private Function IsnullInt(ByVal obj As Object) As Integer
        If (IsDBNull(obj) OrElse obj Is Nothing) OrElse obj.ToString = "" Then Return 0
        Return Convert.ToInt32(obj)
    End Function

    Private Function IsnullInt64(ByVal obj As Object) As Int64
        If (IsDBNull(obj) OrElse obj Is Nothing) OrElse obj.ToString = "" Then Return 0
        Return Convert.ToInt64(obj)
    End Function

    Private Function IsnullDbl(ByVal obj As Object) As Double
        If (IsDBNull(obj) OrElse obj Is Nothing) OrElse obj.ToString = "" Then Return 0
        Return Convert.ToDouble(obj)
    End Function

    Private Function IsnullDec(ByVal obj As Object) As Decimal
        If (IsDBNull(obj) OrElse obj Is Nothing) OrElse obj.ToString = "" Then Return 0
        Return Convert.ToDecimal(obj)
    End Function

    ''' <summary>
    ''' Shared by both date pickers and the project box; the grid is rebuilt only after Load has
    ''' finished and a project is selected.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged, ComboBox2.SelectedIndexChanged, DateTimePicker2.ValueChanged
        If ComboBox2.SelectedIndex > -1 AndAlso trigger Then GetDgvData()
    End Sub

    ''' <summary>
    ''' Toggling the filter or picking another worker only hides or shows rows; nothing is queried
    ''' again.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged, ComboBox1.SelectedIndexChanged
        filter_darbuotojas()
    End Sub

    ''' <summary>
    ''' Shows every row first, then, when CheckBox1 is checked, hides rows whose worker name differs
    ''' from ComboBox1.Text. Header rows and rows with a blank name have an empty darbuotojas cell,
    ''' so they stay visible. Errors are swallowed, which can leave totals stale.
    ''' </summary>
    Private Sub filter_darbuotojas()
        Try
            For Each dgvr As DataGridViewRow In DataGridView1.Rows
                dgvr.Visible = True
            Next
            If CheckBox1.Checked AndAlso ComboBox1.SelectedIndex > -1 Then
                For Each dgvr As DataGridViewRow In DataGridView1.Rows
                    Dim i As Integer = dgvr.Index
                    Dim darbuotojas As String = Isnull(DataGridView1("darbuotojas", i).Value)
                    If darbuotojas <> ComboBox1.Text AndAlso darbuotojas <> "" Then dgvr.Visible = False
                Next
            End If
            Suskaiciuoti_sumas()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Writes totals into the header rows, counting only visible rows, so filtered-out workers drop
    ''' out of every sum. Task earnings are summed into the task row, section sums into the section
    ''' row, and everything into row 0.
    ''' </summary>
    Private Sub Suskaiciuoti_sumas()
        Try
            ' Fewer than three rows means no task header exists to total.
            If DataGridView1.Rows.Count > 2 Then
                Dim suma(2) As Decimal
                Dim suma_proj(2) As Decimal
                Dim suma_darb As Decimal = 0
                Dim j As Integer = 1
                Dim treciasuma As Boolean = False
                Dim m As Integer = 2
                For darb_index = 0 To projektai.darbas.Count - 1
                    Dim min As Integer = 0
                    Dim max As Integer = 0
                    ' A task's worker rows run from its header to the row before the next task. If
                    ' the next task starts a new section, they stop before that section row. The
                    ' last task runs to the end of the grid. The last two cases also close the
                    ' section.
                    If darb_index = projektai.darbas.Count - 1 Then
                        min = projektai.darbas_index(darb_index) + 1
                        max = DataGridView1.Rows.Count - 1
                        treciasuma = True
                    ElseIf projektai.samatos_index(darb_index) = projektai.samatos_index(darb_index + 1) Then
                        min = projektai.darbas_index(darb_index) + 1
                        max = projektai.darbas_index(darb_index + 1) - 1
                    Else
                        min = projektai.darbas_index(darb_index) + 1
                        max = projektai.samatos_index(darb_index + 1) - 1
                        treciasuma = True
                    End If
                    m = projektai.darbas_index(darb_index)
                    For i = min To max
                        Dim dgvr As DataGridViewRow = DataGridView1.Rows.Item(i)
                        If dgvr.Visible = False Then Continue For
                        Dim uzdarbis As Decimal = 0
                        ' Blank or non-numeric cells count as 0.
                        Decimal.TryParse(DataGridView1("uzdarbis", i).Value.ToString, uzdarbis)
                        suma_darb += uzdarbis
                    Next
                    DataGridView1("uzdarbis", m).Value = suma_darb
                    ' For example, a price of 100 less earnings of 48.75 gives a balance of 51.25,
                    ' shown green. A balance of exactly 0 or less is red.
                    DataGridView1("balansas", m).Value = DataGridView1("pagal_valandas", m).Value - suma_darb
                    If DataGridView1("balansas", m).Value > 0 Then
                        DataGridView1("balansas", m).Style.BackColor = Color.Green
                    Else
                        DataGridView1("balansas", m).Style.BackColor = Color.Red
                    End If
                    ' Adds this task's earnings, price and balance to the running section totals.
                    suma_proj = {suma_proj(0) + suma_darb, suma_proj(1) + DataGridView1("pagal_valandas", m).Value, suma_proj(2) + DataGridView1("balansas", m).Value}
                    suma_darb = 0

                    If treciasuma Then
                        ' The section's own row, where its totals go.
                        j = projektai.samatos_index(darb_index)
                        DataGridView1("uzdarbis", j).Value = suma_proj(0)
                        DataGridView1("pagal_valandas", j).Value = suma_proj(1)
                        DataGridView1("balansas", j).Value = suma_proj(2)
                        If suma_proj(2) > 0 Then
                            DataGridView1("balansas", j).Style.BackColor = Color.Green
                        Else
                            DataGridView1("balansas", j).Style.BackColor = Color.Red
                        End If
                        treciasuma = False
                        suma = {suma(0) + suma_proj(0), suma(1) + suma_proj(1), suma(2) + suma_proj(2)}
                        suma_proj = {0, 0, 0}
                    End If
                Next
                ' Row 0 is the project row, which takes the grand totals of all sections.
                DataGridView1("uzdarbis", 0).Value = suma(0)
                DataGridView1("pagal_valandas", 0).Value = suma(1)
                DataGridView1("balansas", 0).Value = suma(2)
                If suma(2) > 0 Then
                    DataGridView1("balansas", 0).Style.BackColor = Color.Green
                Else
                    DataGridView1("balansas", 0).Style.BackColor = Color.Red
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim frmparam As New frmFormParameters(Nothing, Nothing, Nothing, New Boolean(5) {})
        ' The owner is a new, unshown FormWages at this form's location; creating it reruns the
        ' field initializers, so it reads the command line and builds its own connection.
        Dim blankform As New FormWages With {.Location = Location}
        frmparam.ShowDialog(blankform)

    End Sub
End Class
