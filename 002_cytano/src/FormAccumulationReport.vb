' Builds a project cost report from a stored procedure that returns one row per project-month. The
' preview handler groups those rows into a dictionary keyed by project id. Each Project keeps its
' own totals and a list of Month entries. The grid then shows one row per project, with planned,
' completed and act amounts and the differences that Cost derives from them. The details button
' reads the id from the hidden first grid column and looks up that project's months in the same
' dictionary, so it relies on a preview having filled both the grid and the dictionary. Controls
' stay disabled while a query runs and are re-enabled in a Finally block.
Imports JalbeRa.Core
Imports MySql.Data.MySqlClient

Public Class FormAccumulationReport

    ''' <summary>
    ''' One report project: its cost comes from the first reader row seen for its id, while
    ''' monthsList gains one entry for every row with that id, in reader order.
    ''' </summary>
    Private Class Project
        Friend name As String
        Friend customerName As String
        Friend cost As Cost
        Friend monthsList As List(Of Month)

        Public Sub New(ByVal n As String, ByVal cn As String, ByVal c As Cost)
            name = n
            customerName = cn
            cost = c
            monthsList = New List(Of Month)
        End Sub
    End Class

    ''' <summary>
    ''' Month-level costs: name is the month label taken from resources, and year and month are kept
    ''' as the reader's raw values, which the detail label formats later.
    ''' </summary>
    Private Class Month
        Friend name As String
        Friend year As String
        Friend month As String
        Friend cost As Cost

        Public Sub New(ByVal n As String, ByVal y As String, ByVal m As String, ByVal c As Cost)
            name = n
            year = y
            month = m
            cost = c
        End Sub
    End Class

    ''' <summary>
    ''' Holds nine amounts in three groups (planned, completed, act), each group split into wage,
    ''' materials and mechanisms; the two difference methods compare the completed and act groups
    ''' against the planned total.
    ''' </summary>
    Private Class Cost
        Friend wage As Decimal
        Friend materials As Decimal
        Friend mechanisms As Decimal
        Friend completedWage As Decimal
        Friend completedMaterials As Decimal
        Friend completedMechanisms As Decimal
        Friend actWage As Decimal
        Friend actMaterials As Decimal
        Friend actMechanisms As Decimal

        Public Sub New(ByVal w As Decimal, ByVal mat As Decimal, ByVal mech As Decimal,
                       ByVal cw As Decimal, ByVal cmat As Decimal, ByVal cmech As Decimal,
                       ByVal aw As Decimal, ByVal amat As Decimal, ByVal amech As Decimal)
            wage = w
            materials = mat
            mechanisms = mech
            completedWage = cw
            completedMaterials = cmat
            completedMechanisms = cmech
            actWage = aw
            actMaterials = amat
            actMechanisms = amech
        End Sub

        Public Function getTotal() As Decimal
            Return wage + materials + mechanisms
        End Function

        ''' <summary>
        ''' Example: planned 100+50+30 gives 180, completed 80+40+20 gives 140, so the result is 40;
        ''' a negative result means the completed amounts exceed the plan.
        ''' </summary>
        Public Function getCompletedDifference() As Decimal
            Return getTotal() - completedWage - completedMaterials - completedMechanisms
        End Function

        ''' <summary>
        ''' Same calculation as the completed difference but against the act amounts, e.g. planned
        ''' 180 minus act 90+60+10 gives 20.
        ''' </summary>
        Public Function getActDifference() As Decimal
            Return getTotal() - actWage - actMaterials - actMechanisms
        End Function
    End Class

    Private arguments() As String = Environment.GetCommandLineArgs()
    Public conn As MySqlConnection
    ''' <summary>
    ''' Shared between the preview and details handlers; each preview replaces it, so the details
    ''' view always reflects the last query.
    ''' </summary>
    Private Projects As New Dictionary(Of Integer, Project)

    Private Sub Me_load() Handles MyBase.Load
        Text = "Projektų ataskaita"
        conn = cnMain.Connection

        ' DoubleBuffered is not public on DataGridView, so reflection sets it to reduce redraw
        ' flicker while many rows are filled.
        DataGridView1.GetType().InvokeMember("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.SetProperty,
                                              Nothing, DataGridView1, New Object() {True})

        '// Fill comboboxes
        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, cbCustomers, "call prc_get_customers()", 0, 1)
        JalbeRa.Controls.ComboBox.Fill_ComboBox(conn, cbProjects, "call prc_get_projects(0,1,'')", 2, 0)

        ' The end date defaults to one month ahead of now, and the start picker keeps its designer
        ' value.
        dtpEnd.Value = DateTime.Now.AddMonths(1)

        '// Add table headers
        DataGridView1.Columns.Add("proj_id", "id")
        ' The hidden id column is what BtnMoreInfo_Click reads to find the project, and the column
        ' order here must match the index-based cell writes in the preview fill loop.
        DataGridView1.Columns(0).Visible = False
        DataGridView1.Columns.Add("customer", "Užsakovas")
        DataGridView1.Columns.Add("project_name", "Projekto pavadinimas")
        DataGridView1.Columns.Add("proj_total", "Pl_viso")
        DataGridView1.Columns.Add("proj_wage", "Pl_DU")
        DataGridView1.Columns.Add("proj_materials", "Pl_medž")
        DataGridView1.Columns.Add("proj_mechanisms", "Pl_mech")
        DataGridView1.Columns.Add("proj_compl_wage", "Atl_DU")
        DataGridView1.Columns.Add("proj_compl_materials", "Atl_medž")
        DataGridView1.Columns.Add("proj_compl_mechanisms", "Atl_mech")
        DataGridView1.Columns.Add("proj_compl_diff", "Atl_skirt")
        DataGridView1.Columns.Add("proj_act_wage", "Akt_DU")
        DataGridView1.Columns.Add("proj_act_materials", "Akt_medž")
        DataGridView1.Columns.Add("proj_act_mechanisms", "Akt_mech")
        DataGridView1.Columns.Add("proj_act_diff", "Akt_skirt")
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles btnSettings.Click
        ' The grid's column set is passed only when the grid has rows; otherwise Nothing is
        ' passed.
        Dim form = New frmFormParameters(If(DataGridView1.RowCount > 0, DataGridView1.Columns, Nothing), New Integer(0) {},
                                         Nothing, New Boolean() {True, False, False, False})
        form.ShowDialog(Me)
    End Sub

    Private Sub BtnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        EnableOrDisableForm(enable:=False)
        Try

        Dim query As String = "call prc_get_project_costs_reports(@p_du, @p_med, @p_mech, @p_proj_id, @p_adrid, @p_data_begin, @p_data_end, @p_poz)"
        ' A fresh dictionary keeps earlier query results from mixing with this one.
        Projects = New Dictionary(Of Integer, Project)
        Using cmd As New MySqlCommand(query, conn)

            With cmd
                ' The first three parameters and @p_poz are always sent as 0; only the project,
                ' customer and dates vary.
                .Parameters.AddWithValue("@p_du", 0)
                .Parameters.AddWithValue("@p_med", 0)
                .Parameters.AddWithValue("@p_mech", 0)
                ' An empty combobox text sends -1 instead of the selected value, so clearing it
                ' with the Clear buttons removes that filter from the query.
                .Parameters.AddWithValue("@p_proj_id", If(cbProjects.Text = "", -1, cbProjects.SelectedValue))
                .Parameters.AddWithValue("@p_adrid", If(cbCustomers.Text = "", -1, cbCustomers.SelectedValue))
                ' Dates are sent as yyyy-MM-dd text, independent of the machine's regional settings.
                .Parameters.AddWithValue("@p_data_begin", dtpStart.Value.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture))
                .Parameters.AddWithValue("@p_data_end", dtpEnd.Value.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture))
                .Parameters.AddWithValue("@p_poz", 0)

                ' Opened only when needed; both the normal path and the Finally block close it
                ' again.
                If conn.State <> ConnectionState.Open Then conn.Open()
                Using sdr As MySqlDataReader = .ExecuteReader
                    ' With no rows, the grid is cleared so it matches the empty Projects, and the
                    ' controls are re-enabled before the return.
                    If Not sdr.HasRows Then
                        DataGridView1.Rows.Clear()
                        EnableOrDisableForm(enable:=True)
                        Exit Sub
                    End If
                    While sdr.Read
                        '// Add projects to dictionary
                        If Not Projects.ContainsKey(CInt(sdr("proj_id"))) Then
                            Dim projCost = New Cost(sdr("proj_wage"), sdr("proj_material"), sdr("proj_mechanisms"),
                                              sdr("proj_done_wage"), sdr("proj_done_material"), sdr("proj_done_mechanisms"),
                                              sdr("proj_act_wage"), sdr("proj_act_material"), sdr("proj_act_mechanisms"))
                            Projects.Add(CInt(sdr("proj_id")),
                                         New Project(CharsConversions.Charc_swli(sdr("project_name")),
                                                     CharsConversions.Charc_swli(sdr("customer")), projCost))
                        End If

                        '// Add months costs to project months list
                        Dim monthCost = New Cost(sdr("month_wage"), sdr("month_material"), sdr("month_mechanisms"),
                                          sdr("month_done_wage"), sdr("month_done_material"), sdr("month_done_mechanisms"),
                                          sdr("month_act_wage"), sdr("month_act_material"), sdr("month_act_mechanisms"))
                        ' The key here is read from column 0 rather than "proj_id", so the
                        ' procedure's first column must hold the same id or the lookup fails; the
                        ' month label comes from the resource key "month" plus the month number,
                        ' with an empty default.
                        Projects(CInt(sdr(0))).monthsList.Add(New Month(ResMan.GetResourceString($"month{sdr("month")}", ""),
                                                                         sdr("YEAR"), sdr("month"), monthCost))
                    End While
                End Using
            End With
        End Using

        '// Fill grid
        DataGridView1.Rows.Clear()
        ' Rows.Add() appends a blank row, and this counter tracks its index so each cell can be
        ' written by column position.
        Dim row As Integer = 0
        For Each proj As KeyValuePair(Of Integer, Project) In Projects
            DataGridView1.Rows.Add()
            DataGridView1.Item(0, row).Value = proj.Key
            DataGridView1.Item(1, row).Value = proj.Value.customerName
            DataGridView1.Item(2, row).Value = proj.Value.name
            ' Column 3 is derived, not read: wage 100, materials 50 and mechanisms 30 show as 180.
            DataGridView1.Item(3, row).Value = proj.Value.cost.getTotal
            DataGridView1.Item(4, row).Value = proj.Value.cost.wage
            DataGridView1.Item(5, row).Value = proj.Value.cost.materials
            DataGridView1.Item(6, row).Value = proj.Value.cost.mechanisms
            DataGridView1.Item(7, row).Value = proj.Value.cost.completedWage
            DataGridView1.Item(8, row).Value = proj.Value.cost.completedMaterials
            DataGridView1.Item(9, row).Value = proj.Value.cost.completedMechanisms
            DataGridView1.Item(10, row).Value = proj.Value.cost.getCompletedDifference
            DataGridView1.Item(11, row).Value = proj.Value.cost.actWage
            DataGridView1.Item(12, row).Value = proj.Value.cost.actMaterials
            DataGridView1.Item(13, row).Value = proj.Value.cost.actMechanisms
            DataGridView1.Item(14, row).Value = proj.Value.cost.getActDifference
            row += 1
        Next

        ' Closing here frees the connection before the column resize; the Finally check then finds
        ' it already closed.
        If conn.State <> ConnectionState.Closed Then conn.Close()

        '// Resize columns
        DataGridView1.AutoResizeColumns()

        Finally
        ' The Finally block also runs after the empty-result Exit Sub and on any exception, so the
        ' form is re-enabled in every case.
        If conn.State <> ConnectionState.Closed Then conn.Close()
        EnableOrDisableForm(enable:=True)
        End Try
    End Sub

    Private Sub BtnClearCustomers_Click(sender As Object, e As EventArgs) Handles btnClearCustomers.Click
        cbCustomers.Text = ""
    End Sub

    Private Sub BtnClearProjects_Click(sender As Object, e As EventArgs) Handles btnClearProjects.Click
        cbProjects.Text = ""
    End Sub

    Private Sub BtnMoreInfo_Click(sender As Object, e As EventArgs) Handles btnMoreInfo.Click
        ' With no rows there is no project id to look up.
        If DataGridView1.RowCount <= 0 Then Exit Sub
        Dim dt As New DataTable
        Dim pid As Integer = 0
        ' The row of the first selected cell decides the project; without a selection the first
        ' grid row is used.
        If DataGridView1.SelectedCells.Count > 0 Then
            pid = DataGridView1.Item(0, DataGridView1.SelectedCells.Item(0).RowIndex).Value
        Else
            pid = DataGridView1.Item(0, 0).Value
        End If

        ' The column order must match the dr(index) writes below, and captions carry the display
        ' headers separately from the column names.
        dt.Columns.Add("month", "".GetType)
        dt.Columns(0).Caption = "Mėnesis"
        dt.Columns.Add("month_wage", GetType(Decimal))
        dt.Columns(1).Caption = "Pl_DU"
        dt.Columns.Add("month_materials", GetType(Decimal))
        dt.Columns(2).Caption = "Pl_medž"
        dt.Columns.Add("month_mechanisms", GetType(Decimal))
        dt.Columns(3).Caption = "Pl_mech"

        dt.Columns.Add("month_compl_wage", GetType(Decimal))
        dt.Columns(4).Caption = "Atl_DU"
        dt.Columns.Add("month_compl_materials", GetType(Decimal))
        dt.Columns(5).Caption = "Atl_medž"
        dt.Columns.Add("month_compl_mechanisms", GetType(Decimal))
        dt.Columns(6).Caption = "Atl_mech"
        dt.Columns.Add("month_compl_diff", GetType(Decimal))
        dt.Columns(7).Caption = "Atl_skirt"

        dt.Columns.Add("month_act_wage", GetType(Decimal))
        dt.Columns(8).Caption = "Akt_DU"
        dt.Columns.Add("month_act_materials", GetType(Decimal))
        dt.Columns(9).Caption = "Akt_medž"
        dt.Columns.Add("month_act_mechanisms", GetType(Decimal))
        dt.Columns(10).Caption = "Akt_mech"
        dt.Columns.Add("month_act_diff", GetType(Decimal))
        dt.Columns(11).Caption = "Akt_skirt"

        Dim row As Integer = 0
        For Each m As Month In Projects(pid).monthsList
            Dim dr As DataRow = dt.NewRow
            ' A one-digit month is zero-padded, so month "3" shows as the name followed by the
            ' year, a dash and "03", while "11" stays as is.
            dr(0) = $"{m.name}({m.year}-{If(m.month < 10, $"0{m.month}", m.month)})"
            dr(1) = m.cost.wage
            dr(2) = m.cost.materials
            dr(3) = m.cost.mechanisms
            dr(4) = m.cost.completedWage
            dr(5) = m.cost.completedMaterials
            dr(6) = m.cost.completedMechanisms
            dr(7) = m.cost.getCompletedDifference
            dr(8) = m.cost.actWage
            dr(9) = m.cost.actMaterials
            dr(10) = m.cost.actMechanisms
            dr(11) = m.cost.getActDifference
            dt.Rows.Add(dr)
            row += 1
        Next

        ' The filled table is handed to a separate grid form that is shown without blocking and
        ' owned by this form; columns are resized after it is shown.
        Dim form1 As ValsaTix.frmDgv = New ValsaTix.frmDgv(dt) With {.Text = "Projekto mėnesių informacija"}
        'set style for data grid view
        form1.SetHeaderStyle(DataGridViewContentAlignment.MiddleCenter)

        With form1
            .Show(Me)
            .ResizeColumns()
        End With
    End Sub

    ''' <summary>
    ''' btnSettings is not part of this set, so it stays usable while a query runs.
    ''' </summary>
    Private Sub EnableOrDisableForm(enable As Boolean)
        btnPreview.Enabled = enable
        btnMoreInfo.Enabled = enable
        cbCustomers.Enabled = enable
        cbProjects.Enabled = enable
        dtpEnd.Enabled = enable
        dtpStart.Enabled = enable
        btnClearCustomers.Enabled = enable
        btnClearProjects.Enabled = enable
    End Sub

End Class
