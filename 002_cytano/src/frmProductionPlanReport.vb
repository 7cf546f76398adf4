' Shows weekly production capacity for a selected group and its subgroups in two ways: a report
' grid filled by MySQL stored procedures, and a stacked-column chart built from that grid's rows.
' On Shown the group and week combo boxes are filled, saved chart settings are read from the
' registry, texts are localized and the grid is loaded. After that, changing the group or a week
' reloads the grid, and the chart is rebuilt only while its tab is selected. PrepareChart reads
' the subgroup series names into ChartSubgroupsSeries and FillChart uses them, so FillChart must
' follow PrepareChart and the grid must already be filled. A control Tag of "n" is the shared flag
' that mutes that control's change handler while code sets its value.
Imports System.Windows.Forms.DataVisualization.Charting
Imports MySql.Data.MySqlClient
Imports RenraRel
Imports JalbeRa.MySQL
Imports JalbeRa

Public Class frmProductionPlanReport

#Region "Declarations"
    'Diagramos programinės serijų anotacijos dalys
    Private Structure ChartSubgroupSerie
        ''' <summary>
        ''' Each of these four strings is used twice: as the name of a chart series and as the
        ''' column name that FillChart looks up in the report grid rows. The names returned by the
        ''' stored procedure must therefore exist as grid columns.
        ''' </summary>
        Dim subgroup_serie_name As String           'Subgrupės serijos pavadinimas, lentelėje - "Pogrupis"
        Dim subgroup_load_serie_name As String      'Subgrupės apkrovos serijos pavadinimas, lentelėje - "Apkrova"
        Dim subgroup_free_serie_name As String      'Subgrupės laisvo pajėgumo serijos pavadinimas, lentelėje - "Laisvas_Pajegumas"
        Dim subgroup_full_serie_name As String      'Subgrupės pilno pajėgumo serijos pavadinimas, lentelėje - "Visas_Pajegumas"
    End Structure

    'Diagramos programinės serijų anotacijos sąrašas
    Private ChartSubgroupsSeries As New List(Of ChartSubgroupSerie)

    'Dabartinio pasirinktos grupės identifikatorius.
    Private ReadOnly Property curr_pg_id As Integer
        Get
            ' Casts the selected group item and returns its value. While nothing is selected,
            ' SelectedIndex is -1 and the Items lookup throws, so this is only usable after
            ' FillcmbGroup has selected an item.
            Return CType(cmbGroup.Items(cmbGroup.SelectedIndex), Core.ValueText).Value
        End Get
    End Property

#End Region

#Region "Form events"
    Private Sub frmProductionPlanReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Load runs before Shown, so the color combos are initialized here before FromRegistry
        ' later writes saved color names into their Text.
        Try
            'Spalvos
            cmbLoadGroupColor.InitWithMembers(False, False, True)
            cmbFreeGroupColor.InitWithMembers(False, False, True)

            cmbLoadFirstSubgroupColor.InitWithMembers(False, False, True)
            cmbFreeFirstSubgroupColor.InitWithMembers(False, False, True)

            cmbLoadSecondSubgroupColor.InitWithMembers(False, False, True)
            cmbFreeSecondSubgroupColor.InitWithMembers(False, False, True)

            ' The chart-only settings start hidden; tcReportChart_Selected shows them only on the
            ' chart tab, and 45 below is the same splitter distance it uses for the other tab.
            gbDiagramColumnsColors.Visible = False
            cbDiagramShowLabels.Visible = False
            cbDiagramShowFullLabelsBold.Visible = False
            paChartButtons.Visible = False

            'Splitcontainerį -> prie lentelės.
            SplitContainerHorizontal.SplitterDistance = 45
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport.Load")
        End Try
    End Sub

    Private Sub frmProductionPlanReport_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            'Kol vyksta pildymas, nevykdome jokių veiksmų, vykdomų keičiantis įrašų kombinacijoms. 
            'Laikinai savo reikšmę išsisaugome atmintyje, kurią naudosime baigę kombobox-ų pildymą.
            Dim cmbGroupTagTemp = cmbGroup.Tag
            Dim cmbFromWeekTagTemp = cmbFromWeek.Tag
            Dim cmbToWeekTagTemp = cmbToWeek.Tag

            cmbGroup.Tag = "n"
            cmbFromWeek.Tag = "n"
            cmbToWeek.Tag = "n"


            'Suformuojame išplečiamuosius sąrašus
            FillcmbGroup()
            FillcmbFromWeek()
            FillcmbToWeek()

            cmbGroup.Tag = cmbGroupTagTemp
            cmbFromWeek.Tag = cmbFromWeekTagTemp
            cmbToWeek.Tag = cmbToWeekTagTemp

            'Atstatome savybes is Windows registro
            FromRegistry()

            ' Lets pending window messages, such as painting of the freshly filled combos, be
            ' handled before the slow report load.
            Application.DoEvents()

            ' SetUI must run before FillDataGridView, because the report load uses the localized
            ' form Text and compares the selected tab with the localized chart caption.
            SetUI()


            FillDataGridView()

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport.Shown")
        End Try

    End Sub

    ''' <summary>
    ''' Reads the chart settings saved by ToRegistry, under keys made of the form Name, a dot and
    ''' the control name. The second argument of each call, for example "1" for labels, is the
    ''' default handed to GetVelroroParameter. The Tags are muted so that setting Checked or Text
    ''' does not fire the handlers, which would call ToRegistry and LoadChart once for every single
    ''' value.
    ''' </summary>
    Private Sub FromRegistry()
        Try
            Dim cbDiagramShowLabelsT As String = cbDiagramShowLabels.Tag
            Dim cbDiagramShowFullLabelsBoldT As String = cbDiagramShowFullLabelsBold.Tag

            Dim cmbLoadGroupColorT As String = cmbLoadGroupColor.Tag
            Dim cmbFreeGroupColorT As String = cmbFreeGroupColor.Tag

            Dim cmbLoadFirstSubgroupColorT As String = cmbLoadFirstSubgroupColor.Tag
            Dim cmbFreeFirstSubgroupColorT As String = cmbFreeFirstSubgroupColor.Tag

            Dim cmbLoadSecondSubgroupColorT As String = cmbLoadSecondSubgroupColor.Tag
            Dim cmbFreeSecondSubgroupColorT As String = cmbFreeSecondSubgroupColor.Tag

            'Kad nebūtų executinamas įvykio kodas
            cbDiagramShowLabels.Tag = "n"
            cbDiagramShowFullLabelsBold.Tag = "n"

            cmbLoadGroupColor.Tag = "n"
            cmbFreeGroupColor.Tag = "n"
            cmbLoadFirstSubgroupColor.Tag = "n"
            cmbFreeFirstSubgroupColor.Tag = "n"
            cmbLoadSecondSubgroupColor.Tag = "n"
            cmbFreeSecondSubgroupColor.Tag = "n"

            'Reikšmes iš registro renkam į frm.
            cbDiagramShowLabels.Checked = Core.VelroroRegistry.GetVelroroParameter(Name & "." & Me.cbDiagramShowLabels.Name, "1") = "1"
            cbDiagramShowFullLabelsBold.Checked = Core.VelroroRegistry.GetVelroroParameter(Name & "." & Me.cbDiagramShowFullLabelsBold.Name, "0") = "1"

            cmbLoadGroupColor.Text = Core.VelroroRegistry.GetVelroroParameter(Name & "." & cmbLoadGroupColor.Name, "GreenYellow")
            cmbFreeGroupColor.Text = Core.VelroroRegistry.GetVelroroParameter(Name & "." & cmbFreeGroupColor.Name, "Yellow")
            cmbLoadFirstSubgroupColor.Text = Core.VelroroRegistry.GetVelroroParameter(Name & "." & cmbLoadFirstSubgroupColor.Name, "MistyRose")
            cmbFreeFirstSubgroupColor.Text = Core.VelroroRegistry.GetVelroroParameter(Name & "." & cmbFreeFirstSubgroupColor.Name, "Violet")
            cmbLoadSecondSubgroupColor.Text = Core.VelroroRegistry.GetVelroroParameter(Name & "." & cmbLoadSecondSubgroupColor.Name, "Turquoise")
            cmbFreeSecondSubgroupColor.Text = Core.VelroroRegistry.GetVelroroParameter(Name & "." & cmbFreeSecondSubgroupColor.Name, "RoyalBlue")

            ' The original Tags are put back so that later user changes reach the handlers again.
            cbDiagramShowLabels.Tag = cbDiagramShowLabelsT
            cbDiagramShowFullLabelsBold.Tag = cbDiagramShowFullLabelsBoldT

            cmbLoadGroupColor.Tag = cmbLoadGroupColorT
            cmbFreeGroupColor.Tag = cmbFreeGroupColorT

            cmbLoadFirstSubgroupColor.Tag = cmbLoadFirstSubgroupColorT
            cmbFreeFirstSubgroupColor.Tag = cmbFreeFirstSubgroupColorT

            cmbLoadSecondSubgroupColor.Tag = cmbLoadSecondSubgroupColorT
            cmbFreeSecondSubgroupColor.Tag = cmbFreeSecondSubgroupColorT
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport.FromRegistry")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the same keys that FromRegistry reads, so renaming a control changes its key and
    ''' loses its saved value. Check states are stored as "1" or "0"; colors are stored as the
    ''' trimmed combo text, which FillChart turns into colors with Color.FromName.
    ''' </summary>
    Public Sub ToRegistry()
        Try
            Core.VelroroRegistry.SetVelroroParameter(Name & "." & Me.cbDiagramShowLabels.Name, IIf(Me.cbDiagramShowLabels.Checked, "1", "0"))
            Core.VelroroRegistry.SetVelroroParameter(Name & "." & Me.cbDiagramShowFullLabelsBold.Name, IIf(Me.cbDiagramShowFullLabelsBold.Checked, "1", "0"))

            Core.VelroroRegistry.SetVelroroParameter(Name & "." & cmbLoadGroupColor.Name, Trim(cmbLoadGroupColor.Text))
            Core.VelroroRegistry.SetVelroroParameter(Name & "." & cmbFreeGroupColor.Name, Trim(cmbFreeGroupColor.Text))

            Core.VelroroRegistry.SetVelroroParameter(Name & "." & cmbLoadFirstSubgroupColor.Name, Trim(cmbLoadFirstSubgroupColor.Text))
            Core.VelroroRegistry.SetVelroroParameter(Name & "." & cmbFreeFirstSubgroupColor.Name, Trim(cmbFreeFirstSubgroupColor.Text))

            Core.VelroroRegistry.SetVelroroParameter(Name & "." & cmbLoadSecondSubgroupColor.Name, Trim(cmbLoadSecondSubgroupColor.Text))
            Core.VelroroRegistry.SetVelroroParameter(Name & "." & cmbFreeSecondSubgroupColor.Name, Trim(cmbFreeSecondSubgroupColor.Text))
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport.ToRegistry")
        End Try
    End Sub

#End Region

#Region "Operations on form"
    'Pasirūpinti lokalizacijos eilutėmis.
    Protected Overrides Sub SetUI()
        Try
            ' The base implementation runs first, then this form's texts are set, each by resource
            ' key with a Lithuanian fallback.
            MyBase.SetUI()

            Text = ResMan.GetResourceString("tsmiProductionPlanReport", "Gamybos plano ataskaita")
            laGroup.Text = ResMan.GetResourceString("laGroup", "Grupė")
            laFromWeek.Text = resman.getresourcestring("laFromWeek", "Savaitės nuo")
            laToWeek.Text = resman.getresourcestring("laToWeek", "iki")

            tpReport.Text = ResMan.GetResourceString("tpReport", "Ataskaita")
            ' The chart tab caption matters beyond display. FillDataGridView and
            ' tcReportChart_Selected recognise the chart tab by comparing a tab's trimmed,
            ' lower-cased text with this same "tpChart" resource, so all of them must keep using
            ' one key.
            tpChart.Text = ResMan.GetResourceString("tpChart", "Diagrama")

            gbDiagramColumnsColors.Text = ResMan.GetResourceString("gbDiagramColumnsColors", "Diagramos stulpelių spalvos")
            cbDiagramShowLabels.Text = ResMan.GetResourceString("cbDiagramShowLabels", "Diagramos stulpeliuose rodyti pajėgumų reikšmes")
            cbDiagramShowFullLabelsBold.Text = ResMan.GetResourceString("cbDiagramShowFullLabelsBold", "Diagramoje pilnas pajėgumų reikšmes rodyti ryškiau")

            laLoadGroupColor.Text = ResMan.GetResourceString("laLoadGroupColor", "Apkrova grupės")
            laFreeGroupColor.Text = ResMan.GetResourceString("laFreeGroupColor", "Laisvas pajėgumas grupės")

            laLoadFirstSubgroupColor.Text = ResMan.GetResourceString("laLoadFirstSubgroupColor", "Apkrova 1-o pogrupio")
            laFreeFirstSubgroupColor.Text = ResMan.GetResourceString("laFreeFirstSubgroupColor", "Laisvas pajėgumas 1-o pogrupio")

            laLoadSecondSubgroupColor.Text = ResMan.GetResourceString("laLoadSecondSubgroupColor", "Apkrova 2-o pogrupio")
            laFreeSecondSubgroupColor.Text = ResMan.GetResourceString("laFreeSecondSubgroupColor", "Laisvas pajėgumas 2-o pogrupio")

            btnRecalcCapacitiesLoads.Text = resman.getresourcestring("btnRecalcCapacitiesLoads", "Perskaičiuoti apkrovas")

            ttChartButtons.SetToolTip(btnSave, ResMan.GetResourceString("SaveGraphAsImage", "Išsaugoti diagramą grafiniame faile"))
            ttChartButtons.SetToolTip(btnPreview, ResMan.GetResourceString("GraphPrintPreview", "Diagramos spausdinio peržiūra"))
            ttChartButtons.SetToolTip(btnPrint, ResMan.GetResourceString("GraphPrint", "Diagramos spausdinimas"))

            With ucdgvList
                .DataGridViewHint = String.Empty    'Paslėpti f-ją
                .btnPrintText = ResMan.GetResourceString("Print", "Spausdinimas")
                .btnMenuExportText = ResMan.GetResourceString("Export", "Eksportas")
            End With
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport.SetUI")
        End Try
    End Sub

    'Grupių išplečiamojo sąrašo pildymas.
    Private Sub FillcmbGroup()
        ' Opens its own connection. If the stored procedure is missing it returns with the combo
        ' untouched, and the Finally block still closes the connection.
        Dim conn As New JalbeRa.MySQL.Connection(True)

        Try
            If Not DB.ExistStoredProcedure("prc_job_groups", conn.Connection) Then Exit Sub

            Dim sql As String = "call prc_job_groups()"

            cmbGroup.Items.Clear()

            Using cmd As New MySqlCommand(sql, conn.Connection)
                cmd.CommandTimeout = ConnInfo.GetMySQLDataTimeout
                Using reader As MySqlDataReader = cmd.ExecuteReader
                    Do While reader.Read
                        ' Each row becomes a Core.ValueText of pg_id and pavad, with pavad passed
                        ' through Core.CharsConversions.Charc_swli; a NULL in either column
                        ' becomes an empty string.
                        cmbGroup.Items.Add(New Core.ValueText(IIf(IsDBNull(reader("pg_id")), "", reader("pg_id")), Core.CharsConversions.Charc_swli(IIf(IsDBNull(reader("pavad")), "", reader("pavad")))))
                    Loop
                    ' Selecting the first item gives curr_pg_id and the later Items(SelectedIndex)
                    ' lookups a selection. It also raises TextChanged, which is why Shown sets the
                    ' Tag to "n" around this call.
                    If cmbGroup.Items.Count > 0 Then cmbGroup.SelectedIndex = 0
                    reader.Close()
                End Using
            End Using

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport.FillcmbGroup")
        Finally
            conn.Connection.Close()
        End Try
    End Sub

    'Savaičių nuo išplečiamojo sąrašo pildymas.
    Private Sub FillcmbFromWeek()
        ' Follows the same pattern as FillcmbGroup, but passes 1 to prc_get_year_weeks_combo and
        ' preselects the week reported in the w_i column.
        Dim conn As New JalbeRa.MySQL.Connection(True)

        Try
            If Not DB.ExistStoredProcedure("prc_get_year_weeks_combo", conn.Connection) Then Exit Sub

            Dim work_id As String = ""      'Kintamasis, laikantis esamos savaitės identifikatorių iš įrašų grupės.
            Dim sql As String = "call prc_get_year_weeks_combo(1)"

            '0 - paskutinė savaitė, 1 - pirma savaitė.
            cmbFromWeek.Items.Clear()

            Using cmd As New MySqlCommand(sql, conn.Connection)
                cmd.CommandTimeout = ConnInfo.GetMySQLDataTimeout
                Using reader As MySqlDataReader = cmd.ExecuteReader
                    Do While reader.Read
                        cmbFromWeek.Items.Add(New Core.ValueText(IIf(IsDBNull(reader("week_id")), "", reader("week_id")), Core.CharsConversions.Charc_swli(IIf(IsDBNull(reader("yweek")), "", reader("yweek")))))

                        'Randame einamąją savaitę
                        If Trim(work_id) = "" Then
                            work_id = IIf(IsDBNull(reader("w_i")), "", reader("w_i"))
                        End If
                    Loop
                    If cmbFromWeek.Items.Count > 0 Then
                        ' Picks the item whose value equals work_id. When every w_i was empty, an
                        ' empty string is passed.
                        JalbeRa.Controls.ComboBox.SelectItemByValue(cmbFromWeek, work_id)
                    End If
                    reader.Close()
                End Using
            End Using

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport.FillcmbFromWeek")
        Finally
            conn.Connection.Close()
        End Try
    End Sub

    'Savaičių iki išplečiamojo sąrašo pildymas.
    Private Sub FillcmbToWeek()
        ' Mirrors FillcmbFromWeek except for the argument 0. Both combos must keep the same text
        ' layout, because FillPlanReport cuts both texts at the same character positions.
        Dim conn As New JalbeRa.MySQL.Connection(True)

        Try
            If Not DB.ExistStoredProcedure("prc_get_year_weeks_combo", conn.Connection) Then Exit Sub

            Dim work_id As String = ""      'Kintamasis, laikantis esamos savaitės identifikatorių iš įrašų grupės.
            Dim sql As String = "call prc_get_year_weeks_combo(0)"

            '0 - paskutinė savaitė, 1 - pirma savaitė.
            cmbToWeek.Items.Clear()

            Using cmd As New MySqlCommand(sql, conn.Connection)
                cmd.CommandTimeout = ConnInfo.GetMySQLDataTimeout
                Using reader As MySqlDataReader = cmd.ExecuteReader
                    Do While reader.Read
                        cmbToWeek.Items.Add(New Core.ValueText(IIf(IsDBNull(reader("week_id")), "", reader("week_id")), Core.CharsConversions.Charc_swli(IIf(IsDBNull(reader("yweek")), "", reader("yweek")))))

                        'Randame einamąją savaitę
                        If Trim(work_id) = "" Then
                            work_id = IIf(IsDBNull(reader("w_i")), "", reader("w_i"))
                        End If
                    Loop
                    If cmbToWeek.Items.Count > 0 Then
                        JalbeRa.Controls.ComboBox.SelectItemByValue(cmbToWeek, work_id)
                    End If
                    reader.Close()
                End Using
            End Using

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport.FillcmbToWeek")
        Finally
            conn.Connection.Close()
        End Try
    End Sub

    'Keičiami stulpeliai, priklausomi nuo grupės pogrupių konfigūracijos. Pildomas userio registro dynamicvisiblecolumns įrašas.
    Private Function GetDynamicColumnsList() As String
        ' For the selected group, reads each subgroup's full, load and free column names and
        ' stores them in the registry as one pipe-delimited list. It then points ucdgvList at that
        ' key and returns the pr_id values joined by dots. For example, rows (F1, L1, R1, 5) and
        ' (F2, L2, R2, 7) store "|F1|L1|R1|F2|L2|R2|" and return "5.7". With no rows an empty
        ' string is stored and returned.
        Dim DynamicVisibleColumns As String = ""
        Dim DynamicVisibleColumnsIDs As String = ""
        Dim conn As New JalbeRa.MySQL.Connection(True)

        Try
            If Not DB.ExistStoredProcedure("prc_get_catalog_group_subgroups_with_capacities", conn.Connection) Then Return DynamicVisibleColumnsIDs
            ' If the procedure is missing or there are no groups, nothing is written to the
            ' registry and the grid keeps its previous key.
            If cmbGroup.Items.Count <= 0 Then Return DynamicVisibleColumnsIDs

            Dim sql As String = "call prc_get_catalog_group_subgroups_with_capacities(" & Trim(CType(cmbGroup.Items.Item(cmbGroup.SelectedIndex), Core.ValueText).Value.ToString) & ")"

            Using cmd As New MySqlCommand(sql, conn.Connection)
                cmd.CommandTimeout = ConnInfo.GetMySQLDataTimeout
                Using reader As MySqlDataReader = cmd.ExecuteReader
                    Do While reader.Read
                        DynamicVisibleColumns = DynamicVisibleColumns + "|" +
                                                IIf(IsDBNull(reader("Visas_Pajegumas")), "", reader("Visas_Pajegumas")) + "|" +
                                                IIf(IsDBNull(reader("Apkrova")), "", reader("Apkrova")) + "|" +
                                                IIf(IsDBNull(reader("Laisvas_Pajegumas")), "", reader("Laisvas_Pajegumas"))

                        ' The dot is added only when an id is already present, so there is no
                        ' leading or trailing separator.
                        DynamicVisibleColumnsIDs = DynamicVisibleColumnsIDs & If(Trim(DynamicVisibleColumnsIDs) <> "", ".", "") & If(IsDBNull(reader("pr_id")), "", reader("pr_id").ToString)
                    Loop
                    reader.Close()
                End Using
            End Using

            ' The trailing pipe closes the list only when at least one subgroup was read. This key
            ' is set before FillPlanReport initializes the grid, which is why FillDataGridView
            ' calls this method first.
            Core.VelroroRegistry.SetVelroroParameter(Name & ".DynamicVisibleColumns", DynamicVisibleColumns & If(Trim(DynamicVisibleColumns) <> "", "|", ""))
            ucdgvList.DynamicVisibleColumnsRegKey = Name & ".DynamicVisibleColumns"

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport.GetDynamicColumnsList")
        Finally
            conn.Connection.Close()
        End Try

        Return DynamicVisibleColumnsIDs
    End Function

    ''' <summary>
    ''' Passes the selected group id and two week strings to prc_production_planning_report, then
    ''' hands the connection and command to ucdgvList.Initialize with the form's localized Text and
    ''' the top splitter panel. If the procedure is missing or any of the three combos is empty, it
    ''' exits without touching the grid.
    ''' </summary>
    Private Sub FillPlanReport()
        Dim conn As New JalbeRa.MySQL.Connection(True)

        Try
            If Not DB.ExistStoredProcedure("prc_production_planning_report", conn.Connection) Then Exit Sub
            If cmbGroup.Items.Count <= 0 Or cmbFromWeek.Items.Count <= 0 Or cmbToWeek.Items.Count <= 0 Then Exit Sub

            Dim sql As String = "call prc_production_planning_report(@p_pg_id, @p_from_week, @p_to_week)"

            Using conn.Connection
                Using command As New MySqlCommand
                    With command
                        .Connection = conn.Connection
                        .CommandText = sql
                        .CommandTimeout = ConnInfo.GetMySQLDataTimeout
                        .Parameters.AddWithValue("@p_pg_id", Trim(CType(cmbGroup.Items.Item(cmbGroup.SelectedIndex), Core.ValueText).Value.ToString))
                        ' The week argument is cut from fixed positions of the combo text:
                        ' characters 1 to 4, two spaces, then characters 7 and 8. For example,
                        ' "ABCD, 12" becomes "ABCD  12", so the yweek text format must keep those
                        ' positions.
                        .Parameters.AddWithValue("@p_from_week", Mid(cmbFromWeek.Text, 1, 4) & "  " & Mid(cmbFromWeek.Text, 7, 2))
                        .Parameters.AddWithValue("@p_to_week", Mid(cmbToWeek.Text, 1, 4) & "  " & Mid(cmbToWeek.Text, 7, 2))
                    End With

                    Dim cmdout As String = DB.CommandAsStringApho(command)

                    With ucdgvList
                        .Initialize(conn, command, "prc_production_planning_report", "0", 9, ResMan.Culture, strResourcesPath, Text, SplitContainerHorizontal.Panel1, "resource", DataGridViewSelectionMode.FullRowSelect)

                        ' The subtitle joins the company name, code and address read through
                        ' ConnInfo, then a blank line, then the group caption; ReportSubtitle1
                        ' carries the caption alone.
                        .ReportSubtitle = ConnInfo.GetMainCompNameFromWinReg & "; " & ConnInfo.GetMainCompCodeFromWinReg & "; " & ConnInfo.GetMainCompAddrFromWinReg & vbNewLine & vbNewLine & cmbGroup.Text
                        .ReportSubtitle1 = cmbGroup.Text
                    End With
                End Using
            End Using

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport.FillSubgroupsCapabilityList")
        Finally
            conn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. GetDynamicColumnsList stores the column list key, FillPlanReport fills
    ''' the grid, and the chart is rebuilt from the grid rows only when the chart tab is active;
    ''' otherwise it is rebuilt on the next switch to that tab.
    ''' </summary>
    Private Sub FillDataGridView()
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Lets the wait cursor appear before the queries block the UI thread.
            Application.DoEvents()

            GetDynamicColumnsList()

            FillPlanReport()

            If LCase(Trim(tcReportChart.SelectedTab.Text)) = LCase(Trim(ResMan.GetResourceString("tpChart", "Diagrama"))) Then LoadChart()

        Catch ex As Exception
            ' The cursor is reset here and again in Finally, so it returns to default on both
            ' paths.
            Me.Cursor = Cursors.Default
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport.FillDataGridView")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all three selector combos. A Tag of "n" (case and surrounding spaces
    ''' ignored) means code is filling the combo, so the reload is skipped. Otherwise each text
    ''' change reloads the grid and, on the chart tab, the chart.
    ''' </summary>
    Private Sub cmbGroup_TextChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmbGroup.TextChanged,
        cmbFromWeek.TextChanged, cmbToWeek.TextChanged

        Try
            'Kol vyksta pildymas, nevykdome jokių veiksmų pasikeitus įvedimo laukeliui.
            If TypeOf sender Is ComboBox Then
                If LCase(Trim(CType(sender, ComboBox).Tag)) = "n" Then Exit Sub

                FillDataGridView()
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport." & sender.name & "_TextChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Releasing an arrow key over any of the three combos also reloads the report; this path does
    ''' not check the Tag flag.
    ''' </summary>
    Private Sub cmbGroup_KeyUp(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles cmbGroup.KeyUp, cmbFromWeek.KeyUp, cmbToWeek.KeyUp
        Try
            If TypeOf sender Is ComboBox Then
                If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down _
                                       Or e.KeyCode = Keys.Left _
                                       Or e.KeyCode = Keys.Right Then

                    FillDataGridView()
                End If
            End If
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport." & sender.name & "_KeyUp")
        End Try
    End Sub

    ''' <summary>
    ''' PrepareChart must run first. It reloads the subgroup list and clears every series, so
    ''' FillChart can add each series anew without a name clash and with point indexes starting at
    ''' zero. The title joins the localized caption, the group text and the current date and time,
    ''' separated by Spaces padding.
    ''' </summary>
    Private Sub LoadChart()
        Try
            PrepareChart(Trim(CType(cmbGroup.Items.Item(cmbGroup.SelectedIndex), Core.ValueText).Value.ToString))
            chProductionPlan.Titles(0).Text = ResMan.GetResourceString("ChartTitleProductionCapacities", "Gamybiniai pajėgumai") & _
                                              Core.StringFunctions.Spaces(1) &
                                              cmbGroup.Text &
                                              Core.StringFunctions.Spaces(10) & ResMan.GetResourceString("DiagramFormed", "Diagrama suformuota") & _
                                              Core.StringFunctions.Spaces(1) & Now
            FillChart()

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport.LoadChart")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces ChartSubgroupsSeries with one entry per subgroup row and resets the chart's series
    ''' and axis layout. If the procedure is missing or there are no groups, it exits before
    ''' clearing anything, so the old list and series stay.
    ''' </summary>
    Private Sub PrepareChart(ByVal pg_id As String)
        Dim conn As New JalbeRa.MySQL.Connection(True)

        Try
            If Not DB.ExistStoredProcedure("prc_get_catalog_group_subgroups_with_capacities", conn.Connection) Then Exit Sub
            If cmbGroup.Items.Count <= 0 Then Exit Sub

            Dim sql As String = ""

            Dim ls As List(Of ChartSubgroupSerie) = ChartSubgroupsSeries
            ls.Clear()
            Dim a As ChartSubgroupSerie

            sql = "call prc_get_catalog_group_subgroups_with_capacities(" & pg_id.ToString & ")"

            Using cmd As New MySqlCommand(sql, conn.Connection)
                cmd.CommandTimeout = ConnInfo.GetMySQLDataTimeout
                Using reader As MySqlDataReader = cmd.ExecuteReader
                    Do While reader.Read
                        a.subgroup_serie_name = IIf(IsDBNull(reader("Pogrupis")), "", reader("Pogrupis"))
                        a.subgroup_load_serie_name = IIf(IsDBNull(reader("Apkrova")), "", reader("Apkrova"))
                        a.subgroup_free_serie_name = IIf(IsDBNull(reader("Laisvas_Pajegumas")), "", reader("Laisvas_Pajegumas"))
                        a.subgroup_full_serie_name = IIf(IsDBNull(reader("Visas_Pajegumas")), "", reader("Visas_Pajegumas"))

                        ' ChartSubgroupSerie is a structure, so Add stores a copy; reusing a for
                        ' every row still gives each list entry its own values. NULL columns
                        ' become empty names, and FillChart skips entries whose subgroup name is
                        ' empty.
                        ls.Add(a)
                    Loop
                    reader.Close()
                End Using
            End Using

            With chProductionPlan
                'Išvalo visas diagramos serijas
                .Series.Clear()

                .Legends(0).Docking = DataVisualization.Charting.Docking.Top
                ' Reversed series order makes the legend list the series in the opposite order to
                ' how FillChart adds them.
                .Legends(0).LegendItemOrder = DataVisualization.Charting.LegendItemOrder.ReversedSeriesOrder

                ' An interval of 1 labels every week on the X axis; zooming and the inner
                ' scrollbar let long week ranges be scrolled.
                .ChartAreas(0).AxisX.LabelStyle.Interval = 1
                .ChartAreas(0).AxisX.IsMarginVisible = False
                .ChartAreas(0).AxisX.IsLabelAutoFit = True
                .ChartAreas(0).AxisX.LabelAutoFitStyle = LabelAutoFitStyles.LabelsAngleStep30
                .ChartAreas(0).AxisX.LabelStyle.Enabled = True
                .ChartAreas(0).AxisX.ScaleView.Zoomable = True
                .ChartAreas(0).AxisX.ScrollBar.IsPositionedInside = True
                .ChartAreas(0).AxisX.MajorGrid.Enabled = False								'Padaryti nematomas tinklelio linijas
                .ChartAreas(0).AxisX.MinorTickMark.LineWidth = 0						'Paslėpti mažąsias žymes
                .ChartAreas(0).AxisX.MajorTickMark.LineWidth = 0						'Paslėpti didžiąsias žymes
                .ChartAreas(0).AxisX.Title = ResMan.GetResourceString("YearWeeks", "Metų savaitės")																	'Ašies pavadinimas
                .ChartAreas(0).AxisX.TitleFont = New Font(.ChartAreas(0).AxisX.TitleFont.FontFamily, .ChartAreas(0).AxisX.TitleFont.Size, FontStyle.Bold)		'Ašies pavadinimo šrifto stilius

                .ChartAreas(0).AxisY.MajorGrid.Enabled = False								'Padaryti nematomas tinklelio linijas
                .ChartAreas(0).AxisY.Title = ResMan.GetResourceString("ProductionCapacities", "Gamybiniai pajėgumai")																	'Ašies pavadinimas
                .ChartAreas(0).AxisY.TitleFont = New Font(.ChartAreas(0).AxisY.TitleFont.FontFamily, .ChartAreas(0).AxisY.TitleFont.Size, FontStyle.Bold)		'Ašies pavadinimo šrifto stilius
            End With

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport.PrepareChart")
        Finally
            conn.Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Adds three stacked-column series for the whole group and three for each named subgroup.
    ''' Series sharing a StackedGroupName value stack into one column, so each week gets one column
    ''' for the group and one per subgroup. Within a column the series stack in the order they are
    ''' added: load, then free, then a full-capacity block.
    ''' </summary>
    Private Sub FillChart()
        Try
            With chProductionPlan
                .Series.Add(ResMan.GetResourceString("Apkrova grupes", "Apkrova grupės")).IsValueShownAsLabel = Me.cbDiagramShowLabels.Checked
                .Series(ResMan.GetResourceString("Apkrova grupes", "Apkrova grupės")).ChartType = DataVisualization.Charting.SeriesChartType.StackedColumn
                .Series(ResMan.GetResourceString("Apkrova grupes", "Apkrova grupės")).SmartLabelStyle.Enabled = False
                .Series(ResMan.GetResourceString("Apkrova grupes", "Apkrova grupės")).LabelAngle = -90
                .Series(ResMan.GetResourceString("Apkrova grupes", "Apkrova grupės"))("PointWidth") = "0.90"
                .Series(ResMan.GetResourceString("Apkrova grupes", "Apkrova grupės")).Color = Color.FromName(Me.cmbLoadGroupColor.Text)

                .Series.Add(ResMan.GetResourceString("Laisvas pajegumas grupes", "Laisvas pajėgumas grupės")).IsValueShownAsLabel = Me.cbDiagramShowLabels.Checked
                .Series(ResMan.GetResourceString("Laisvas pajegumas grupes", "Laisvas pajėgumas grupės")).ChartType = DataVisualization.Charting.SeriesChartType.StackedColumn
                .Series(ResMan.GetResourceString("Laisvas pajegumas grupes", "Laisvas pajėgumas grupės")).SmartLabelStyle.Enabled = False
                .Series(ResMan.GetResourceString("Laisvas pajegumas grupes", "Laisvas pajėgumas grupės")).LabelAngle = -90
                .Series(ResMan.GetResourceString("Laisvas pajegumas grupes", "Laisvas pajėgumas grupės"))("PointWidth") = "0.90"
                .Series(ResMan.GetResourceString("Laisvas pajegumas grupes", "Laisvas pajėgumas grupės")).Color = Color.FromName(Me.cmbFreeGroupColor.Text)

                ' The full-capacity series shows its labels regardless of cbDiagramShowLabels,
                ' since those labels are its only visible part.
                .Series.Add(ResMan.GetResourceString("Visas pajegumas grupes", "Visas pajėgumas grupės")).IsValueShownAsLabel = True
                .Series(ResMan.GetResourceString("Visas pajegumas grupes", "Visas pajėgumas grupės")).ChartType = DataVisualization.Charting.SeriesChartType.StackedColumn
                .Series(ResMan.GetResourceString("Visas pajegumas grupes", "Visas pajėgumas grupės")).SmartLabelStyle.Enabled = False
                .Series(ResMan.GetResourceString("Visas pajegumas grupes", "Visas pajėgumas grupės")).LabelAngle = -90
                .Series(ResMan.GetResourceString("Visas pajegumas grupes", "Visas pajėgumas grupės")).IsVisibleInLegend = False 'Paslėpt legendoje šio elemento aprašą
                .Series(ResMan.GetResourceString("Visas pajegumas grupes", "Visas pajėgumas grupės"))("PointWidth") = "0.90"
                .Series(ResMan.GetResourceString("Visas pajegumas grupes", "Visas pajėgumas grupės")).Color = .BackColor 'Nudažom fono spalva, kad būtų nerodoma, ir tik stulpelio viršuj bus matoma užrašoma reikšmė
                If Me.cbDiagramShowFullLabelsBold.Checked Then .Series(ResMan.GetResourceString("Visas pajegumas grupes", "Visas pajėgumas grupės")).Font = New Font(.Series(ResMan.GetResourceString("Visas pajegumas grupes", "Visas pajėgumas grupės")).Font, FontStyle.Bold) 'Tik jei toks laukelis pažymėtas, parodom reikšmes ryškiau, t.y., bold šriftu.

                ' All three group series share the value "Group", so they form a single column per
                ' week.
                .Series(ResMan.GetResourceString("Apkrova grupes", "Apkrova grupės"))("StackedGroupName") = "Group"
                .Series(ResMan.GetResourceString("Laisvas pajegumas grupes", "Laisvas pajėgumas grupės"))("StackedGroupName") = "Group"
                .Series(ResMan.GetResourceString("Visas pajegumas grupes", "Visas pajėgumas grupės"))("StackedGroupName") = "Group"

                For Each a As ChartSubgroupSerie In ChartSubgroupsSeries
                    If Trim(a.subgroup_serie_name) <> "" Then
                        .Series.Add(a.subgroup_load_serie_name).IsValueShownAsLabel = Me.cbDiagramShowLabels.Checked
                        .Series(a.subgroup_load_serie_name).ChartType = DataVisualization.Charting.SeriesChartType.StackedColumn
                        .Series(a.subgroup_load_serie_name).SmartLabelStyle.Enabled = False
                        .Series(a.subgroup_load_serie_name).LabelAngle = -90
                        .Series(a.subgroup_load_serie_name)("PointWidth") = "0.90"
                        ' Subgroup colors are chosen from text inside the subgroup name. A name
                        ' containing "1.1", "2.1" or "3.1" gets the first-subgroup colors; one
                        ' containing "1.2", "2.2" or "3.2" gets the second; any other name keeps
                        ' the chart's automatic color. For example, a name containing "2.2" uses
                        ' cmbLoadSecondSubgroupColor.
                        If InStr(a.subgroup_serie_name, "1.1") > 0 Or InStr(a.subgroup_serie_name, "2.1") > 0 Or InStr(a.subgroup_serie_name, "3.1") > 0 Then
                            .Series(a.subgroup_load_serie_name).Color = Color.FromName(Me.cmbLoadFirstSubgroupColor.Text)
                        ElseIf InStr(a.subgroup_serie_name, "1.2") > 0 Or InStr(a.subgroup_serie_name, "2.2") > 0 Or InStr(a.subgroup_serie_name, "3.2") > 0 Then
                            .Series(a.subgroup_load_serie_name).Color = Color.FromName(Me.cmbLoadSecondSubgroupColor.Text)
                        End If


                        .Series.Add(a.subgroup_free_serie_name).IsValueShownAsLabel = Me.cbDiagramShowLabels.Checked
                        .Series(a.subgroup_free_serie_name).ChartType = DataVisualization.Charting.SeriesChartType.StackedColumn
                        .Series(a.subgroup_free_serie_name).SmartLabelStyle.Enabled = False
                        .Series(a.subgroup_free_serie_name).LabelAngle = -90
                        .Series(a.subgroup_free_serie_name)("PointWidth") = "0.90"
                        ' The free series is colored by the same name test as the load series, so
                        ' a subgroup's two visible parts always come from the same color pair.
                        If InStr(a.subgroup_serie_name, "1.1") > 0 Or InStr(a.subgroup_serie_name, "2.1") > 0 Or InStr(a.subgroup_serie_name, "3.1") > 0 Then
                            .Series(a.subgroup_free_serie_name).Color = Color.FromName(Me.cmbFreeFirstSubgroupColor.Text)
                        ElseIf InStr(a.subgroup_serie_name, "1.2") > 0 Or InStr(a.subgroup_serie_name, "2.2") > 0 Or InStr(a.subgroup_serie_name, "3.2") > 0 Then
                            .Series(a.subgroup_free_serie_name).Color = Color.FromName(Me.cmbFreeSecondSubgroupColor.Text)
                        End If


                        .Series.Add(a.subgroup_full_serie_name).IsValueShownAsLabel = True
                        .Series(a.subgroup_full_serie_name).ChartType = DataVisualization.Charting.SeriesChartType.StackedColumn
                        .Series(a.subgroup_full_serie_name).SmartLabelStyle.Enabled = False
                        .Series(a.subgroup_full_serie_name).LabelAngle = -90
                        .Series(a.subgroup_full_serie_name).IsVisibleInLegend = False                        'Paslėpt legendoje šio elemento aprašą
                        .Series(a.subgroup_full_serie_name)("PointWidth") = "0.90"
                        .Series(a.subgroup_full_serie_name).Color = .BackColor 'Nudažom serija kaip foną, kad būtų nerodoma, ir tik stulpelio viršuj bus matoma užrašoma reikšmė
                        If Me.cbDiagramShowFullLabelsBold.Checked Then .Series(a.subgroup_full_serie_name).Font = New Font(.Series(a.subgroup_full_serie_name).Font, FontStyle.Bold) 'Tik jei toks laukelis pažymėtas, parodom reikšmes ryškiau, t.y., bold šriftu.

                        ' Each subgroup's three series share its name as StackedGroupName, which
                        ' gives that subgroup a column separate from "Group" and from the other
                        ' subgroups.
                        .Series(a.subgroup_load_serie_name)("StackedGroupName") = a.subgroup_serie_name
                        .Series(a.subgroup_free_serie_name)("StackedGroupName") = a.subgroup_serie_name
                        .Series(a.subgroup_full_serie_name)("StackedGroupName") = a.subgroup_serie_name
                    End If
                Next
            End With

            'Suranda maksimalią grupės pilno pajėgumo reikšmę.
            Dim max_value As Integer = 0
            ' The last grid row is left out here and in the filling loop below. The largest "Visas
            ' pajegumas grupes" value sets one common height for every invisible full-capacity
            ' block.
            For Each row As DataGridViewRow In Me.ucdgvList.DataGridView.Rows
                If row.Index <> Me.ucdgvList.DataGridView.Rows.Count - 1 Then
                    If Convert.ToInt32(row.Cells("Visas pajegumas grupes").Value) > max_value Then
                        max_value = Convert.ToInt32(row.Cells("Visas pajegumas grupes").Value)
                    End If
                End If
            Next

            'Pildome serijas reikšmėmis iš lentelės.
            Dim j As Integer = 0

            For Each row As DataGridViewRow In Me.ucdgvList.DataGridView.Rows
                'Paskutinės eilutės neimame
                If row.Index = Me.ucdgvList.DataGridView.Rows.Count - 1 Then Exit For

                ' The X value of each point is the week text from the "Plano savaite" column, so
                ' the group and subgroup columns of the same row line up on the same week.
                chProductionPlan.Series(ResMan.GetResourceString("Apkrova grupes", "Apkrova grupės")).Points.AddXY(row.Cells("Plano savaite").Value.ToString, row.Cells("Apkrova grupes").Value.ToString)
                chProductionPlan.Series(ResMan.GetResourceString("Laisvas pajegumas grupes", "Laisvas pajėgumas grupės")).Points.AddXY(row.Cells("Plano savaite").Value.ToString, row.Cells("Laisvas pajegumas grupes").Value.ToString)
                ' Every full-capacity point gets the height max_value / 3.5, converted to an
                ' integer. For example, max_value 700 gives 200 for every week and every subgroup,
                ' while the label below shows the real full capacity from the grid.
                chProductionPlan.Series(ResMan.GetResourceString("Visas pajegumas grupes", "Visas pajėgumas grupės")).Points.AddXY(row.Cells("Plano savaite").Value.ToString, Convert.ToInt32(max_value / 3.5).ToString)

                'Visas pajėgumas matysis stulpelio užrašuose, bet nematysis diagramoje, kadangi nudažome fono spalva.
                chProductionPlan.Series(ResMan.GetResourceString("Visas pajegumas grupes", "Visas pajėgumas grupės")).Points(j).Label = row.Cells("Visas pajegumas grupes").Value.ToString

                For Each a As ChartSubgroupSerie In ChartSubgroupsSeries
                    If Trim(a.subgroup_serie_name) = "" Then Continue For
                    ' Subgroup cells are read by the same names as their series, and entries with
                    ' empty names are skipped here just as they were when the series were created.
                    chProductionPlan.Series(a.subgroup_load_serie_name).Points.AddXY(row.Cells("Plano savaite").Value.ToString, row.Cells(a.subgroup_load_serie_name).Value.ToString)
                    chProductionPlan.Series(a.subgroup_free_serie_name).Points.AddXY(row.Cells("Plano savaite").Value.ToString, row.Cells(a.subgroup_free_serie_name).Value.ToString)

                    'Visas pajėgumas matysis stulpelio užrašuose, bet nematysis diagramoje, kadangi nudažome fono spalva.
                    chProductionPlan.Series(a.subgroup_full_serie_name).Points.AddXY(row.Cells("Plano savaite").Value.ToString, Convert.ToInt32(max_value / 3.5).ToString)
                    ' j equals the index of the point just added, for group and subgroup series
                    ' alike, because each series was created empty in this call and gets exactly
                    ' one point per processed row.
                    chProductionPlan.Series(a.subgroup_full_serie_name).Points(j).Label = row.Cells(a.subgroup_full_serie_name).Value.ToString

                Next

                j += 1
            Next

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport.FillChart")
        End Try
    End Sub

    ''' <summary>
    ''' On the chart tab, the chart settings appear and the splitter moves to 136; on any other tab
    ''' they hide and the splitter returns to 45, the value Load uses. Switching to the chart calls
    ''' frmTopBottomParts_Resize, reloads the colors from the registry and rebuilds the chart from
    ''' the current grid rows.
    ''' </summary>
    Private Sub tcReportChart_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tcReportChart.Selected
        Try
            gbDiagramColumnsColors.Visible = LCase(Trim(e.TabPage.Text)) = LCase(Trim(ResMan.GetResourceString("tpChart", "Diagrama")))
            cbDiagramShowLabels.Visible = LCase(Trim(e.TabPage.Text)) = LCase(Trim(ResMan.GetResourceString("tpChart", "Diagrama")))
            cbDiagramShowFullLabelsBold.Visible = LCase(Trim(e.TabPage.Text)) = LCase(Trim(ResMan.GetResourceString("tpChart", "Diagrama")))
            paChartButtons.Visible = LCase(Trim(e.TabPage.Text)) = LCase(Trim(ResMan.GetResourceString("tpChart", "Diagrama")))

            'Splitcontainerį -> prie diagramos
            SplitContainerHorizontal.SplitterDistance = IIf(LCase(Trim(e.TabPage.Text)) = LCase(Trim(ResMan.GetResourceString("tpChart", "Diagrama"))), 136, 45)
            If LCase(Trim(e.TabPage.Text)) = LCase(Trim(ResMan.GetResourceString("tpChart", "Diagrama"))) Then
                Me.frmTopBottomParts_Resize(sender, Nothing)

                'Perkrauname grafiko spalvas.
                FromRegistry()

                LoadChart()
            End If

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport.tcReportChart_Selected")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the whole drawing surface to the system control color, then draws only the caption in
    ''' black at the top-left corner.
    ''' </summary>
    Private Sub gbDiagramColumnsColors_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles gbDiagramColumnsColors.Paint
        Try
            Dim aGroupBox As GroupBox = CType(sender, GroupBox)

            e.Graphics.Clear(SystemColors.Control)
            e.Graphics.DrawString(aGroupBox.Text, aGroupBox.Font, Brushes.Black, 0, 0)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport." & sender.name & "_Paint")
        End Try
    End Sub

    ''' <summary>
    ''' The Tag guard sits outside the Try. During FromRegistry, which marks these combos "n", color
    ''' changes are therefore neither saved nor charted. Otherwise ToRegistry saves every chart
    ''' setting at once and the chart is rebuilt with the new colors, even while the report tab is
    ''' showing.
    ''' </summary>
    Private Sub cmbLoadGroupColor_TextChanged(sender As Object, e As EventArgs) Handles cmbLoadGroupColor.TextChanged, cmbFreeGroupColor.TextChanged,
        cmbLoadFirstSubgroupColor.TextChanged, cmbFreeFirstSubgroupColor.TextChanged, cmbLoadSecondSubgroupColor.TextChanged, cmbFreeSecondSubgroupColor.TextChanged

        'Kol kraunasi forma neatliekam veiksmų.
        If LCase(Trim(CType(sender, Control).Tag)) = "n" Then Exit Sub

        Try
            Me.ToRegistry()

            LoadChart()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport." & sender.name & "_TextChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same Tag guard as the color combos. Toggling either option saves all settings and
    ''' rebuilds the chart, so label visibility and the bold full-capacity font take effect at once.
    ''' </summary>
    Private Sub cbDiagramShowLabels_CheckedChanged(sender As Object, e As EventArgs) Handles cbDiagramShowLabels.CheckedChanged,
        cbDiagramShowFullLabelsBold.CheckedChanged

        'Kol kraunasi forma, neatliekam veiksmų.
        If LCase(Trim(CType(sender, Control).Tag)) = "n" Then Exit Sub

        Try
            Me.ToRegistry()

            LoadChart()
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport." & sender.name & "_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Saving, previewing and printing are passed to modGraphFunctions with the chart control. Save
    ''' and print failures show a fixed English message instead of the exception text.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            modGraphFunctions.SaveGraph(chProductionPlan)
        Catch ex As Exception
            MsgBox("There was an error saving the Graph. Please try again. If the problem persists, please call your System Administrator.")

        End Try
    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Try
            modGraphFunctions.PreviewGraph(chProductionPlan)
        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport." & sender.name & "_Click")
        End Try
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            modGraphFunctions.PrintGraph(chProductionPlan)
        Catch
            MsgBox("There was an error printing the Graph. Please try again. If the problem persists, please call your System Administrator.")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Runs prc_plan_weeks_capacities_from_orders on its own connection, then reloads the report.
    ''' FillDataGridView sits after ExecuteNonQuery inside the Using block, so it runs only when the
    ''' recalculation returned without an exception.
    ''' </summary>
    Private Sub btnRecalcCapacitiesLoads_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecalcCapacitiesLoads.Click
        Dim conn As New JalbeRa.MySQL.Connection(True)
        Dim sql As String = "call prc_plan_weeks_capacities_from_orders()"

        Try
            Me.Cursor = Cursors.WaitCursor

            'Pildom duomenis.
            Using cmd As New MySqlCommand(sql, conn.Connection)
                cmd.CommandTimeout = ConnInfo.GetMySQLDataTimeout
                cmd.ExecuteNonQuery()

                FillDataGridView()
            End Using

        Catch ex As Exception
            Core.Exception.ExceptionMessage(ex.Message, "frmProductionPlanReport." & sender.name & "_Click")
        Finally
            ' The wait cursor covers both the recalculation and the reload, and is reset here
            ' whether or not they succeeded.
            Me.Cursor = Cursors.Default
            conn.Connection.Close()
        End Try
    End Sub
End Class
