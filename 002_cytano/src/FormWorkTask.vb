' Lists projects from a MySQL database, loads one project's lines for the month picked on the
' calendar, and records a monthly quantity against each grouped line, comparing the all-month sum
' with the line's total. Button1_Click reads the stored quantities, calls prc_WorkTask, folds its
' rows into Samata, Medziagos and Vidines_Medziagos objects under cP, and writes one grid row per
' object, with hidden columns holding the row kind and list positions. Editing a group's Atlikta
' cell runs DataGridView1_CellEndEdit, which spreads the value over the group's child rows and
' queues the row in updateFields. Button2_Click then writes each queued row to WorkTask_atl_k. The
' trigger flag is cleared while the grid is rebuilt so that programmatic changes are not queued as
' edits.
Imports System.ComponentModel
Imports System.Reflection
Imports MySql.Data.MySqlClient
Public Class FormWorkTask

    ''' <summary>
    ''' All projects loaded at form load; the list box filter rebuilds its items from this list, and
    ''' cP points into it.
    ''' </summary>
    Private projektai As New List(Of Projektas)
    ''' <summary>
    ''' Project picked in Button1_Click; its Samatos tree is rebuilt on every load, and the grid's
    ''' smid, mid and vmid cells index into it, so the grid and this tree must always be rebuilt
    ''' together.
    ''' </summary>
    Private cP As Projektas
    Private NumbDecimalSimbolis As String = IIf(InStr(FormatNumber(1, -1, , , TriState.UseDefault), ",") = 0, ".", ",") 'default system numbers decimal simbolis
    Private arguments() As String = Environment.GetCommandLineArgs
    ''' <summary>
    ''' False while the form or grid is being filled; cell click and begin-edit handlers do nothing,
    ''' and CellEndEdit queues nothing, until it is True again.
    ''' </summary>
    Private trigger As Boolean = False
    Dim fileLoc As String = ""
    Private lastValue As Decimal = 0
    ''' <summary>
    ''' Grid row indexes of group rows whose Atlikta value changed since the last load or save;
    ''' Button2_Click writes exactly these rows, and a new load discards them.
    ''' </summary>
    Private updateFields As New List(Of Integer)
    ''' <summary>
    ''' Shared connection from cnMain; each method opens it if it is closed and closes it when
    ''' finished.
    ''' </summary>
    Private conn As MySqlConnection
    ''' <summary>
    ''' First day of the month loaded by Button1_Click; saves use this month even if the calendar
    ''' selection changes afterward.
    ''' </summary>
    Private lastDate As Date

    ''' <summary>
    ''' One project with its estimates, filled from prc_get_projects and later from prc_WorkTask.
    ''' </summary>
    Private Class Projektas
        Public Samatos As New List(Of Samata)
        Public pavadinimas As String = ""
        Public id As Integer = 0
        Sub Clear()
            Samatos = New List(Of Samata)
            pavadinimas = ""
            id = 0
        End Sub
    End Class
    ''' <summary>
    ''' One estimate group: id is its position in Projektas.Samatos, e_nr is the samatos_nr used to
    ''' detect a new group, and index is its grid row.
    ''' </summary>
    Private Class Samata
        Public medziagos As New List(Of Medziagos)
        Public pavadinimas As String = ""
        Public e_nr As Integer = -1
        Public id As Integer = -1
        Public index As Integer = -1

        Sub Clear()
            medziagos = New List(Of Medziagos)
            pavadinimas = ""
            id = -1
            index = -1
            e_nr = -1
        End Sub
    End Class
    Private Class Skyrius
        Public medziagos As New List(Of Medziagos)
        Public pavadinimas As String = ""
        Public e_nr As Integer = -1
        Public id As Integer = -1
        Public index As Integer = -1

        Sub Clear()
            medziagos = New List(Of Medziagos)
            pavadinimas = ""
            id = -1
            index = -1
            e_nr = -1
        End Sub
    End Class
    ''' <summary>
    ''' Grouped line under an estimate: kiekis sums its children's quantities, atlikta is this
    ''' month's stored value, visas is the sum over all months, id is its position in medziagos, and
    ''' index is its grid row, which is also its eil_nr key in WorkTask_atl_k.
    ''' </summary>
    Private Class Medziagos
        Public v_medziagos As New List(Of Vidines_Medziagos)
        Public pavadinimas As String = ""
        Public vnt As String = ""
        Public kiekis As Decimal = 0
        Public atlikta As Decimal = 0
        Public visas As Decimal = 0
        Public id As Integer = -1
        Public index As Integer = -1
        Sub Clear()
            v_medziagos = New List(Of Vidines_Medziagos)
            pavadinimas = ""
            vnt = ""
            kiekis = 0
            atlikta = 0
            visas = 0
            id = -1
            index = -1
        End Sub
    End Class
    ''' <summary>
    ''' One prc_WorkTask row kept under its group; id is its position in v_medziagos and index is
    ''' its grid row.
    ''' </summary>
    Private Class Vidines_Medziagos
        Public pavadinimas As String = ""
        Public darbas As String = ""
        Public vnt As String = ""
        Public kiekis As Decimal = 0
        Public atlikta As Decimal = 0
        Public visas As Decimal = 0
        Public daugiklis As Decimal = 1
        Public tid As Integer = -1
        Public prid As Integer = -1
        Public id As Integer = -1
        Public index As Integer = -1
        Sub Clear()
            pavadinimas = ""
            darbas = ""
            vnt = ""
            kiekis = 0
            atlikta = 0
            visas = 0
            tid = -1
            index = -1
            prid = -1
            id = -1
            daugiklis = 1
        End Sub
    End Class
    ''' <summary>
    ''' Win32 import that brings the window with the given handle to the foreground.
    ''' </summary>
    Public Declare Function SetForegroundWindow Lib "User32.dll" (ByVal hWnd As IntPtr) As Boolean
    Public Reg_AppName As String = "VELRORO9001_" & JalbeRa.MySQL.ConnInfo.CustomerCompany   ' This Registry KeyName uniquely identifies 
    ' storing this program's per-user 
    ' information.  Please DON'T change 
    ' the name of this key after data 
    ' has been stored in user's Registry.

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            '  Check for Form Designer
            If LicenseManager.UsageMode = LicenseUsageMode.Designtime Then

                InitializeComponent()

            End If
            Me.ShowIcon = True

            ' DoubleBuffered is a protected property, so it is set through reflection; this
            ' reduces flicker when many rows are shown or hidden.
            DataGridView1.GetType().InvokeMember("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.SetProperty, Nothing, DataGridView1, New Object() {True})

            ListBox1.Items.Clear()
            ' Items are DictionaryEntry values, so Key holds the project id and Value the name;
            ' Button1_Click reads SelectedItem.key late-bound.
            ListBox1.ValueMember = "Key"
            ListBox1.DisplayMember = "Value"

            conn = cnMain.Connection
            If conn.State <> ConnectionState.Open Then conn.Open()

            Dim query As String = "call prc_get_projects('-1','1','')"
            Using cmd As MySqlCommand = New MySqlCommand(query, conn)

                Using dr As MySqlDataReader = cmd.ExecuteReader()
                    Dim px As Projektas
                    projektai.Clear()
                    ' Each row becomes one Projektas with only id and name; its estimates are
                    ' loaded later, per project, in Button1_Click.
                    Do While dr.Read()
                        px = New Projektas()
                        px.id = dr("proj_id")
                        px.pavadinimas = JalbeRa.Core.CharsConversions.Charc_swli(dr("proj_pavad"))
                        projektai.Add(px)
                    Loop
                    dr.Close()
                End Using
            End Using
            If conn.State = ConnectionState.Open Then conn.Close()

            For Each P As Projektas In projektai
                ListBox1.Items.Add(New DictionaryEntry(P.id, P.pavadinimas))
            Next
            ' Selecting the first entry keeps SelectedItem set, so Button1 has a project to load.
            If ListBox1.Items.Count <> 0 Then
                ListBox1.SelectedIndex = 0
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "FormProjectReport_Load")
        End Try
        ' Set even after an error, so the grid handlers work once data is loaded.
        trigger = True
    End Sub
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        ' Case-insensitive substring filter over the cached list with no database call; an empty
        ' text matches every project.
        ListBox1.Items.Clear()
        For Each P As Projektas In projektai
            If P.pavadinimas.ToUpper.Contains(TextBox1.Text.ToUpper) Then
                ListBox1.Items.Add(New DictionaryEntry(P.id, P.pavadinimas))
            End If
        Next
        If ListBox1.Items.Count <> 0 Then
            ListBox1.SelectedIndex = 0
        End If
    End Sub

    Private Sub BtnClearFilter_Click(sender As Object, e As EventArgs) Handles btnClearFilter.Click
        trigger = False
        TextBox1.Text = ""
        trigger = True
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If ListBox1.SelectedItem Is Nothing Then Exit Sub
        lbDateIki.Visible = False
        lbDateNuo.Visible = False
        Label2.Visible = False
        Label5.Visible = False
        ' Turns off edit tracking while the grid is rebuilt; it is restored at the end.
        trigger = False

        ' The day is forced to 1 so the value matches the dat key that Button2_Click writes.
        lastDate = New DateTime(MonthCalendar1.SelectionStart.Year, MonthCalendar1.SelectionStart.Month, 1)
        If conn.State <> ConnectionState.Open Then conn.Open()
        Try
        For Each P In projektai
            ' Finds the Projektas behind the selected list entry by its id.
            If P.id = ListBox1.SelectedItem.key Then cP = P
        Next


        ' huidi holds this month's stored quantity and eilutei the total over all months, both
        ' keyed by eil_nr, which is a group row's grid index.
        Dim huidi As New Dictionary(Of Integer, Decimal)
        Dim eilutei As New Dictionary(Of Integer, Decimal)

        ' While reading, g_index is the current estimate's position; later it is reused as the
        ' grid row being written. m_index is the group that the current reader row belongs to.
        Dim g_index As Integer = -1
        Dim i_index As Integer = -1
        Dim m_index As Integer = -1
        Dim rastas As Boolean = False
        Dim v_m_index As Integer = -1

        ' The month is written without zero padding, in the same form that Button2_Click uses when
        ' saving, so lookups match stored rows.
        Dim query As String = $"Select eil_nr, kiekis from WorkTask_atl_k where proj_id = {cP.id} and dat = '{lastDate.Year}-{lastDate.Month}-01'"
        Using cmd As MySqlCommand = New MySqlCommand(query, conn)
            Using dr As MySqlDataReader = cmd.ExecuteReader()
                Do While dr.Read()
                    ' Dictionary.Add throws on a repeated key, so each line may have only one
                    ' stored row per project and month.
                    huidi.Add(IsnullInt(dr("eil_nr")), IsnullDec(dr("kiekis")))
                Loop
            End Using
        End Using

        ' Summed over every stored month of the project, giving the cumulative figure shown in the
        ' Iš viso column.
        query = $"Select eil_nr, sum(kiekis) as kiekis from WorkTask_atl_k where proj_id = {cP.id} group by proj_id,eil_nr"
        Using cmd As MySqlCommand = New MySqlCommand(query, conn)
            Using dr As MySqlDataReader = cmd.ExecuteReader()
                Do While dr.Read()
                    eilutei.Add(IsnullInt(dr("eil_nr")), IsnullDec(dr("kiekis")))
                Loop
            End Using
        End Using

        ' Passes the last day of the selected month as year-month-day, e.g. day 30
        ' for a 30-day month.
        query = String.Format("call prc_WorkTask('{0}',{1})", New DateTime(MonthCalendar1.SelectionStart.Year, MonthCalendar1.SelectionStart.Month, Date.DaysInMonth(MonthCalendar1.SelectionStart.Year, MonthCalendar1.SelectionStart.Month)).ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture), cP.id)

        Using cmd As MySqlCommand = New MySqlCommand(query, conn)
            Using dr As MySqlDataReader = cmd.ExecuteReader()

                ' Rebuilt from scratch on every load, so indexes from a previous load are no
                ' longer valid.
                cP.Samatos.Clear()
                Do While dr.Read()

                    ' Project start and end fields are taken from the first row only; because the
                    ' labels were hidden above, they stay hidden when the procedure returns no
                    ' rows.
                    If lbDateIki.Visible = False Then
                        lbDateNuo.Text = dr("proj_ppra")
                        lbDateIki.Text = dr("proj_ppab")
                        Label2.Visible = True
                        Label5.Visible = True
                        lbDateNuo.Visible = True
                        lbDateIki.Visible = True
                    End If


                    ' A new estimate starts whenever samatos_nr differs from the previous row's,
                    ' so rows must arrive grouped by samatos_nr; a number that reappears later
                    ' creates a second group. OrElse keeps the index -1 from being used on the
                    ' first row.
                    If cP.Samatos.Count = 0 OrElse Not cP.Samatos(g_index).e_nr = IsnullInt(dr("samatos_nr")) Then
                        cP.Samatos.Add(New Samata)
                        g_index += 1
                        i_index = -1

                        cP.Samatos(g_index).pavadinimas = Isnull(dr("samata"))
                        cP.Samatos(g_index).id = g_index
                        cP.Samatos(g_index).e_nr = IsnullInt(dr("samatos_nr"))
                    End If

                    ' The three spellings of this unit merge into one Darbo jėga group per
                    ' estimate; that group's unit is stored as žm.val., which is what the search
                    ' below matches.
                    If Isnull(dr("medziagos_vnt")).ToLower = "žm.val." OrElse Isnull(dr("medziagos_vnt")).ToLower = "žm.val" OrElse Isnull(dr("medziagos_vnt")).ToLower = "žmval" Then
                        For Each m In cP.Samatos(g_index).medziagos
                            If m.vnt.ToLower = "žm.val." Then
                                m.kiekis += IsnullDec(dr("medziagos_kiekis"))
                                ' rastas marks that an existing group was found; it is reset after
                                ' each branch so the next row searches afresh.
                                rastas = True
                                m_index = m.id
                                Exit For
                            End If
                        Next
                        If rastas = False Then
                            Dim mX As New Medziagos
                            mX.pavadinimas = "Darbo jėga"
                            mX.kiekis = IsnullDec(dr("medziagos_kiekis"))
                            mX.vnt = "žm.val."
                            ' id equals the position the group takes in the list, so
                            ' medziagos(m_index) finds it again.
                            mX.id = cP.Samatos(g_index).medziagos.Count
                            cP.Samatos(g_index).medziagos.Add(mX)
                            m_index = mX.id
                        End If
                        rastas = False

                    ElseIf Isnull(dr("medziagos_vnt")).ToLower = "maš.val." OrElse Isnull(dr("medziagos_vnt")).ToLower = "maš.val" OrElse Isnull(dr("medziagos_vnt")).ToLower = "mašval" Then
                        For Each m In cP.Samatos(g_index).medziagos
                            If m.vnt.ToLower = "maš.val." Then
                                m.kiekis += IsnullDec(dr("medziagos_kiekis"))
                                rastas = True
                                m_index = m.id
                                Exit For
                            End If
                        Next
                        If rastas = False Then
                            Dim mX As New Medziagos
                            mX.pavadinimas = "Mechanizmai"
                            mX.kiekis = IsnullDec(dr("medziagos_kiekis"))
                            mX.vnt = "maš.val."
                            mX.id = cP.Samatos(g_index).medziagos.Count
                            cP.Samatos(g_index).medziagos.Add(mX)
                            m_index = mX.id
                        End If
                        rastas = False

                    Else
                        ' Other rows are grouped by exact, case-sensitive material name within the
                        ' estimate; the unit of the first row seen is kept.
                        For Each m In cP.Samatos(g_index).medziagos
                            If m.pavadinimas = Isnull(dr("medziaga")) Then
                                m.kiekis += IsnullDec(dr("medziagos_kiekis"))
                                rastas = True
                                m_index = m.id
                                Exit For
                            End If
                        Next

                        If rastas = False Then
                            Dim mx As New Medziagos
                            mx.pavadinimas = Isnull(dr("medziaga"))
                            mx.kiekis = IsnullDec(dr("medziagos_kiekis"))
                            mx.vnt = Isnull(dr("medziagos_vnt"))
                            mx.id = cP.Samatos(g_index).medziagos.Count
                            cP.Samatos(g_index).medziagos.Add(mx)
                            m_index = mx.id
                        End If
                        rastas = False

                    End If

                    ' Every reader row also becomes a child under its group, so each group has at
                    ' least one child. For example, two labour rows of 3 and 5 give one group with
                    ' kiekis 8 and two children.
                    Dim vm As New Vidines_Medziagos
                    vm.pavadinimas = Isnull(dr("medziaga"))
                    vm.darbas = Isnull(dr("darbas"))
                    vm.kiekis = IsnullDec(dr("medziagos_kiekis"))
                    vm.vnt = Isnull(dr("medziagos_vnt"))
                    vm.tid = IsnullInt(dr("tid"))
                    vm.prid = IsnullInt(dr("medziagos_prid"))
                    vm.id = cP.Samatos(g_index).medziagos(m_index).v_medziagos.Count
                    cP.Samatos(g_index).medziagos(m_index).v_medziagos.Add(vm)
                Loop
                dr.Close()
            End Using
        End Using
        If conn.State = ConnectionState.Open Then conn.Close()
        ' Columns are recreated on each load, which is why cells are addressed by column name
        ' everywhere.
        DataGridView1.Columns.Clear()
        DataGridView1.Rows.Clear()

        '["smid"] = S_id
        '["skid"] = Sk_id
        '["mid"] = m_id
        '["vmid"] = vm_id
        '["tipas"] = "samata", "skyrius", "medziaga", "vid_medziaga"

        DataGridView1.Columns.Add("tipas", "tipas")
        DataGridView1.Columns.Add("tid", "tid")
        DataGridView1.Columns.Add("smid", "smid")
        DataGridView1.Columns.Add("skid", "skid")
        DataGridView1.Columns.Add("mid", "mid")
        DataGridView1.Columns.Add("vmid", "vmid")
        DataGridView1.Columns.Add("prid", "prid")
        DataGridView1.Columns.Add("+", "")
        DataGridView1.Columns.Add("pav", "Pavadinimas")
        DataGridView1.Columns.Add("drb", "Darbas")
        DataGridView1.Columns.Add("vnt", "Mato vnt.")
        DataGridView1.Columns.Add("kiekis", "Visas kiekis")
        DataGridView1.Columns.Add("atlikta", "Atlikta")
        DataGridView1.Columns.Add("visas", "Iš viso:")
        DataGridView1.Columns.Add("proc", "%")

        For Each clmn As DataGridViewColumn In DataGridView1.Columns
            clmn.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' The hidden columns carry the row kind and the list positions that link a grid row back
        ' to cP.
        DataGridView1.Columns("smid").Visible = False
        DataGridView1.Columns("skid").Visible = False
        DataGridView1.Columns("mid").Visible = False
        DataGridView1.Columns("drb").Visible = False
        DataGridView1.Columns("vmid").Visible = False
        DataGridView1.Columns("prid").Visible = False
        DataGridView1.Columns("tid").Visible = False
        DataGridView1.Columns("tipas").Visible = False
        ' The name and expand columns are frozen so they stay visible when scrolling sideways.
        DataGridView1.Columns("pav").Frozen = True
        DataGridView1.Columns("+").Frozen = True
        DataGridView1.DefaultCellStyle.Font = New Font("Tahoma", 8, FontStyle.Bold)
        DataGridView1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridView1.ColumnHeadersDefaultCellStyle.Font = New Font("Tahoma", 8, FontStyle.Bold)
        DataGridView1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DataGridView1.Columns("pav").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns("drb").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        ' Rows are laid out depth-first: each estimate, then each group followed directly by its
        ' children. Expand, Contract and CellEndEdit rely on children coming right after their
        ' group.
        For Each sm As Samata In cP.Samatos
            DataGridView1.Rows.Add()
            ' From here on, g_index means a grid row index, not an estimate position.
            g_index = DataGridView1.Rows.Count - 1

            DataGridView1.Rows(g_index).ReadOnly = True
            DataGridView1("pav", g_index).Value = sm.pavadinimas
            DataGridView1("tipas", g_index).Value = "samata"
            DataGridView1("smid", g_index).Value = sm.id
            sm.index = g_index
            DataGridView1.Rows(g_index).DefaultCellStyle.ForeColor = Color.Blue
            For Each m As Medziagos In sm.medziagos
                DataGridView1.Rows.Add()
                g_index = DataGridView1.Rows.Count - 1


                ' Cell by cell: under Mono a cell of a read-only row stays read-only.
                For Each c As DataGridViewCell In DataGridView1.Rows(g_index).Cells : c.ReadOnly = True : Next
                DataGridView1("pav", g_index).Value = "    " & m.pavadinimas
                DataGridView1("vnt", g_index).Value = m.vnt
                DataGridView1("kiekis", g_index).Value = RemoveZeroes(m.kiekis.ToString)
                DataGridView1("atlikta", g_index).ReadOnly = False
                DataGridView1("smid", g_index).Value = sm.id
                DataGridView1("mid", g_index).Value = m.id
                DataGridView1("tipas", g_index).Value = "medziaga"
                ' The grid row index serves as eil_nr, so stored values attach to lines by
                ' position; any change in the number or order of rows from the procedure moves
                ' them onto other lines.
                If huidi.Keys.Contains(g_index) Then m.atlikta = huidi(g_index)
                If eilutei.Keys.Contains(g_index) Then m.visas = eilutei(g_index)
                m.index = g_index
                ' Only groups with two or more children get the expand marker.
                If m.v_medziagos.Count > 1 Then DataGridView1("+", g_index).Value = "+"
                For Each vm In m.v_medziagos
                    DataGridView1.Rows.Add()
                    g_index = DataGridView1.Rows.Count - 1

                    DataGridView1.Rows(g_index).DefaultCellStyle.Font = New Font("Tahoma", 8, FontStyle.Regular)
                    DataGridView1.Rows(g_index).ReadOnly = True
                    DataGridView1("pav", g_index).Value = "      " & vm.pavadinimas
                    DataGridView1("drb", g_index).Value = vm.darbas
                    DataGridView1("tid", g_index).Value = vm.tid
                    DataGridView1("prid", g_index).Value = vm.prid
                    DataGridView1("vnt", g_index).Value = vm.vnt
                    DataGridView1("kiekis", g_index).Value = RemoveZeroes(vm.kiekis.ToString)
                    DataGridView1("atlikta", g_index).Value = RemoveZeroes(vm.atlikta.ToString)
                    DataGridView1("tipas", g_index).Value = "vid_medziaga"
                    DataGridView1("smid", g_index).Value = sm.id
                    DataGridView1("mid", g_index).Value = m.id
                    DataGridView1("vmid", g_index).Value = vm.id
                    vm.index = g_index
                    ' Children start hidden; Expand shows them.
                    DataGridView1.Rows(g_index).Visible = False
                Next

                DataGridView1("atlikta", m.index).Value = RemoveZeroes(m.atlikta.ToString)
                DataGridView1("visas", m.index).Value = RemoveZeroes(m.visas.ToString)
                ' Calls the edit handler directly to fill the children's Atlikta values from the
                ' group's value; trigger is False here, so the row is not queued for saving.
                DataGridView1_CellEndEdit(DataGridView1, New DataGridViewCellEventArgs(DataGridView1.Columns("atlikta").Index, m.index))
                ' A zero total is shown as 100% instead of dividing by zero.
                If m.kiekis = 0 Then
                    DataGridView1("proc", m.index).Value = 100
                Else
                    ' The percentage is the all-month sum over the total. For example, visas 150
                    ' and kiekis 120 give 125, which is above 100 and is shown in red.
                    DataGridView1("proc", m.index).Value = Math.Round((m.visas / m.kiekis) * 100, 0, MidpointRounding.AwayFromZero)
                    If DataGridView1("proc", m.index).Value > 100 Then
                        DataGridView1("proc", m.index).Style.ForeColor = Color.Red
                    End If
                End If

            Next

        Next
        DataGridView1.AutoResizeColumns()
        trigger = True
        ' Queued edits from the previous project or month are dropped.
        updateFields = New List(Of Integer)
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Returns an empty string for DBNull, Nothing or empty text; otherwise the text goes through
    ''' swli.
    ''' </summary>
    Private Function Isnull(ByVal obj As Object) As String
        If IsDBNull(obj) = True OrElse obj Is Nothing OrElse obj.ToString = "" Then
            Return ""
        Else
            Return swli(obj.ToString) ' char CharsconversionClass
        End If
    End Function
    Private Function IsnullInt(ByVal obj As Object) As Integer
        If IsDBNull(obj) = True OrElse obj Is Nothing OrElse obj.ToString = "" Then
            Return 0
        Else
            Return Convert.ToInt32(obj)
        End If
    End Function
    Private Function IsnullDbl(ByVal obj As Object) As Double
        If IsDBNull(obj) = True OrElse obj Is Nothing OrElse obj.ToString = "" Then
            Return 0
        Else
            Return Convert.ToDouble(obj)
        End If
    End Function
    Private Function IsnullDec(ByVal obj As Object) As Decimal
        If IsDBNull(obj) = True OrElse obj Is Nothing OrElse obj.ToString = "" Then
            Return 0
        Else
            Dim dec1 As Decimal = 0
            ' TryParse uses the current culture and leaves 0 when the text does not parse; for
            ' example, "abc" gives 0.
            Decimal.TryParse(obj, dec1)
            Return Convert.ToDecimal(dec1)
        End If
    End Function
    ''' <summary>
    ''' Each Replace swaps one upper-case and one lower-case character for a Lithuanian letter;
    ''' characters not listed pass through unchanged.
    ''' </summary>
    Public Function swli(ByVal s As String) As String
        ' paverčia klaidingus lietuviškus simbolius s - string klaidingais simboliais Return s atstatytais simboliais string
        s = s.Replace("À", "Ą").Replace("à", "ą")
        s = s.Replace("Æ", "Ę").Replace("æ", "ę")
        s = s.Replace("Ë", "Ė").Replace("ë", "ė")
        s = s.Replace("È", "Č").Replace("è", "č")
        s = s.Replace("Á", "Į").Replace("á", "į")
        s = s.Replace("Ø", "Ų").Replace("ø", "ų")
        s = s.Replace("Û", "Ū").Replace("û", "ū")
        s = s.Replace("Ð", "Š").Replace("ð", "š")
        s = s.Replace("Þ", "Ž").Replace("þ", "ž")
        Return s
    End Function
    ''' <summary>
    ''' Trims trailing zeros after a comma or dot, and drops the separator when nothing remains
    ''' after it: 2.00 becomes 2, 1.50 becomes 1.5, and 10 has no separator and stays 10.
    ''' </summary>
    Public Function RemoveZeroes(s As String) As String
        If s = "" OrElse s = "0" Then
            Return "0"
        ElseIf Not s.Contains(",") AndAlso Not s.Contains(".") Then
            Return s
        Else
            Dim i As Integer = s.Length - 1
            Do Until s(i) <> "0"
                s = s.Remove(i, 1)
                i -= 1
                ' Reaching the separator after removing a zero means every fraction digit was
                ' zero, so the separator goes too.
                If s(i) = "," OrElse s(i) = "." Then
                    s = s.Remove(i, 1)
                    i -= 1
                    Return s
                End If
            Loop
            Return s
        End If
    End Function
    Private Sub dgv1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Only clicks on the + column of loaded rows act; empty marker cells are ignored.
        If trigger = True AndAlso e.ColumnIndex > -1 AndAlso e.RowIndex > -1 Then

            If e.ColumnIndex = DataGridView1.Columns("+").Index Then
                If DataGridView1(e.ColumnIndex, e.RowIndex).Value Is Nothing Then
                    'nieko
                    Exit Sub
                ElseIf DataGridView1(e.ColumnIndex, e.RowIndex).Value.ToString = "+" Then
                    Expand(e.RowIndex)
                ElseIf DataGridView1(e.ColumnIndex, e.RowIndex).Value.ToString = "-" Then
                    Contract(e.RowIndex)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows the consecutive child rows after the group row, stops at the first row of another
    ''' kind, then flips the marker to -.
    ''' </summary>
    Private Sub Expand(index As Integer)
        For i As Integer = index + 1 To DataGridView1.Rows.Count - 1
            If DataGridView1("tipas", i).Value.ToString = "vid_medziaga" Then
                DataGridView1.Rows(i).Visible = True
            Else
                Exit For
            End If
        Next
        DataGridView1("+", index).Value = "-"
    End Sub
    ''' <summary>
    ''' Hides the same run of child rows that Expand shows and restores the + marker.
    ''' </summary>
    Private Sub Contract(index As Integer)
        For i As Integer = index + 1 To DataGridView1.Rows.Count - 1
            If DataGridView1("tipas", i).Value.ToString = "vid_medziaga" Then
                DataGridView1.Rows(i).Visible = False
            Else
                Exit For
            End If
        Next
        DataGridView1("+", index).Value = "+"
    End Sub
    ''' <summary>
    ''' Only edits in the Atlikta column matter: child rows keep what was typed, while a group row
    ''' drives its children.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        If e.ColumnIndex > -1 AndAlso e.RowIndex > -1 Then
            If e.ColumnIndex = DataGridView1.Columns("atlikta").Index Then
                Dim s_index As Integer = DataGridView1("smid", e.RowIndex).Value
                Dim m_index As Integer = DataGridView1("mid", e.RowIndex).Value
                Dim eil_nr As Integer = cP.Samatos(s_index).medziagos(m_index).index
                If DataGridView1("tipas", e.RowIndex).Value = "vid_medziaga" Then
                    'skaiciuojam tik mediagom

                ElseIf DataGridView1("tipas", e.RowIndex).Value = "medziaga" Then
                    'saugom pagal medziaga aprašyt pažymėtus laukus

                    If trigger AndAlso updateFields.Contains(e.RowIndex) = False Then
                        ' A group row is queued once per load and shown in italics until
                        ' Button2_Click saves it and sets the font back to bold.
                        updateFields.Add(e.RowIndex)
                        DataGridView1(e.ColumnIndex, e.RowIndex).Style.Font = New Font("Tahoma", 8, FontStyle.Italic)
                    End If
                    Dim huidiDec As Decimal = IsnullDec(DataGridView1(e.ColumnIndex, e.RowIndex).Value)
                    Dim iseilosDec As Decimal = IsnullDec(DataGridView1("kiekis", e.RowIndex).Value)
                    ' Empty or unparsable input is written back as 0.
                    If huidiDec = 0 Then
                        DataGridView1(e.ColumnIndex, e.RowIndex).Value = 0
                    End If

                    ' Walks the group's child rows and stops at the next group row.
                    For i As Integer = e.RowIndex + 1 To DataGridView1.Rows.Count - 1
                        If DataGridView1("tipas", i).Value = "medziaga" Then
                            Exit For
                        ElseIf DataGridView1("tipas", i).Value = "vid_medziaga" Then
                            ' A zero Atlikta value or a zero group total sets every child to 0 and
                            ' avoids a division by zero.
                            If huidiDec = 0 OrElse iseilosDec = 0 Then
                                DataGridView1("atlikta", i).Value = 0
                            Else
                                ' Each child gets the same share of its own total as the group.
                                ' For example, a group of 200 with 50 done and a child of 80 gives
                                ' 80 / (200 / 50) = 20, which RoundDec then rounds.
                                DataGridView1("atlikta", i).Value = RoundDec(IsnullDec(DataGridView1("kiekis", i).Value) / (iseilosDec / huidiDec))
                            End If
                        End If
                    Next
                End If
            End If
        End If
    End Sub
    Private Sub DataGridView1_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridView1.CellBeginEdit

        If trigger = True AndAlso e.ColumnIndex > -1 AndAlso e.RowIndex > -1 Then
            If e.ColumnIndex = DataGridView1.Columns("atlikta").Index Then
                lastValue = IsnullDec(DataGridView1(e.ColumnIndex, e.RowIndex).Value)
            End If
            ' On a group row showing 0, the cell starts filled with the group's total quantity.
            If DataGridView1("tipas", e.RowIndex).Value = "medziaga" AndAlso e.ColumnIndex = DataGridView1.Columns("atlikta").Index Then
                If DataGridView1(e.ColumnIndex, e.RowIndex).Value.ToString = "0" Then
                    DataGridView1(e.ColumnIndex, e.RowIndex).Value = DataGridView1("kiekis", e.RowIndex).Value
                End If
            End If
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' With nothing queued, no database work is done.
        If updateFields.Count = 0 Then
            Exit Sub
        End If

        If conn.State <> ConnectionState.Open Then conn.Open()
        Dim cmd As New MySqlCommand
        cmd.Connection = conn

        Try
        ' Each queued row is a group row; its empty vmid cell converts to 0, so the group's first
        ' child is looked up.
        For Each r As Integer In updateFields
            Dim s_index As Integer = DataGridView1("smid", r).Value
            Dim m_index As Integer = DataGridView1("mid", r).Value
            Dim vm_index As Integer = DataGridView1("vmid", r).Value
            Dim S As Samata = cP.Samatos(s_index)
            Dim M As Medziagos = S.medziagos(m_index)
            Dim VM As Vidines_Medziagos = M.v_medziagos(vm_index)
            DataGridView1("atlikta", M.index).Style.Font = New Font("Tahoma", 8, FontStyle.Bold)

            ' Looks for the stored row for this project, line and loaded month; ExecuteScalar
            ' gives Nothing when none exists, which converts to 0 and leads to an insert.
            Dim sql As String = String.Format("select id from WorkTask_atl_k where proj_id = {0} and eil_nr = {1} and dat = '{2}-{3}-01' limit 1", cP.id, M.index, lastDate.Year, lastDate.Month)
            Dim current_index As Integer = 0
            cmd.CommandText = sql
            current_index = cmd.ExecuteScalar
            If current_index = 0 Then
                sql = String.Format("insert into WorkTask_atl_k (eil_nr, proj_id, dat, kiekis) values ({0},{1},'{2}-{3}-01',@kiekis)", M.index, cP.id, lastDate.Year, lastDate.Month)
            Else
                sql = String.Format("update WorkTask_atl_k set kiekis = @kiekis where id = {0}", current_index)
            End If
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' The value is sent as text with any comma replaced by a dot, so an entry of 12,5 is
            ' stored as 12.5.
            cmd.Parameters.AddWithValue("@kiekis", DataGridView1("atlikta", r).Value.ToString.Replace(",", "."))
            cmd.ExecuteNonQuery()

        Next

        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try

        ' Reached only when every write succeeded; if one throws, Finally closes the connection
        ' and the queue is kept.
        updateFields.Clear()

    End Sub
    ''' <summary>
    ''' Rounds to four decimals, half up for positive values. 1.234567 becomes 123456.7, whose
    ''' remainder of 6.7 is at least 5, so ceiling(12345.67) / 10000 gives 1.2346. For 1.23454 the
    ''' remainder is 4, so the floor gives 1.2345.
    ''' </summary>
    Private Function RoundDec(ByVal dec As Decimal)
        dec = dec * 100000
        If dec Mod 10 < 5 Then
            Return Math.Floor(dec / 10) / 10000
        Else
            Return Math.Ceiling(dec / 10) / 10000
        End If
    End Function

End Class
