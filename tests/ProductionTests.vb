Imports NUnit.Framework

''' <summary>Production: capacities, the production plan and its chart, the operations workflow and the production reports.</summary>
<TestFixture>
Public Class ProductionTests
    ''' <summary>
    ''' Runs before each test. It empties the recorded dialog texts, drops the prepared answer and
    ''' modal handler, then clicks the tsmiCloseAllWindows menu item and pumps, so a test does not
    ''' inherit forms or handlers from the one before.
    ''' </summary>
    <SetUp>
    Public Sub ClearDialogs()
        Dialogs.Clear()
        DialogAnswer = Nothing
        OnModal = Nothing
        MenuItem("tsmiCloseAllWindows").PerformClick()
        Pump()
    End Sub

    ''' <summary>
    ''' Finds the named RenraRel.ucDGV on the form and returns its inner DataGridView, so tests read
    ''' and write cells directly rather than through the wrapper.
    ''' </summary>
    Private Shared Function Grid(form As Form, name As String) As DataGridView
        Return Find(Of RenraRel.ucDGV)(form, name).DataGridView
    End Function

    ''' <summary>
    ''' Builds an OnModal handler that acts only on a frmCheckPassword form: it types the given
    ''' password, clicks OK and returns True. For any other form it returns False and touches
    ''' nothing.
    ''' </summary>
    Private Shared Function AnswerPassword(password As String) As Func(Of Form, Boolean)
        Return Function(f)
                   If TypeOf f IsNot frmCheckPassword Then Return False
                   Find(Of TextBox)(f, "tbPassword").Text = password
                   Find(Of Button)(f, "btnOK").PerformClick()
                   Return True
               End Function
    End Function

    ''' <summary>A double-click on a cell, as the grid raises it.</summary>
    Private Shared Sub DoubleClick(dgv As DataGridView, column As String, row As Integer)
        ' Both event argument types take numeric column and row indexes, so the column name is
        ' resolved once here.
        Dim col = dgv.Columns(column).Index
        ' The current cell is moved first, so a handler that reads CurrentCell rather than the
        ' event arguments sees the double-clicked cell.
        dgv.CurrentCell = dgv.Rows(row).Cells(col)
        ' DataGridView raises its double-click events only from protected On... methods, so they
        ' are invoked by reflection. Both the plain and the mouse variant are raised: a left
        ' button, two clicks, at 5,5 inside the cell.
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(DataGridView).GetMethod("OnCellDoubleClick", flags).Invoke(dgv, {New DataGridViewCellEventArgs(col, row)})
        GetType(DataGridView).GetMethod("OnCellMouseDoubleClick", flags).Invoke(dgv, {New DataGridViewCellMouseEventArgs(col, row, 5, 5, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))})
    End Sub

    ''' <summary>
    ''' Joins the given columns of one row with "|", formatted with the invariant culture so
    ''' decimals always print with a dot. A Nothing or DBNull cell becomes an empty string, as in
    ''' "GAM-7001|Kėdė ąžuolinė|||0.00".
    ''' </summary>
    Private Shared Function Cells(dgv As DataGridView, row As Integer, ParamArray columns As String()) As String
        Return String.Join("|", columns.Select(Function(c) Convert.ToString(dgv.Rows(row).Cells(c).Value, Globalization.CultureInfo.InvariantCulture)))
    End Function

    ''' <summary>
    ''' Returns the index of the first row whose cell text equals the value. First throws when no
    ''' row matches, which fails the calling test.
    ''' </summary>
    Private Shared Function RowOf(dgv As DataGridView, column As String, value As String) As Integer
        Return dgv.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(column).Value.ToString() = value).Index
    End Function

    <Test>
    Public Sub CapacitiesAreEditedAndSavedBehindPassword8()
        ' Clears any capacities that an earlier run saved for pr_id 7001 and 7002. The grid then
        ' starts from the same values, and the later row count covers only this save.
        Execute("DELETE FROM gam_pajegumai WHERE pr_id IN (7001, 7002)")
        Dim form = OpenFromMenu(Of frmSubgrProdCapacPerWeeks)("tsmiSubgroupsProductionCapacityDuringWeeks")
        Find(Of ComboBox)(form, "cmbGroup").Text = "Baldų cechas"
        Pump()
        Dim dgv = Grid(form, "ucdgvList")
        ' Column names are the subgroup names. Before any save the grid already shows 100 for one
        ' subgroup and 80 for the other.
        Assert.AreEqual(100, CInt(dgv.Rows(0).Cells("1.1 Pjovimas").Value))
        Assert.AreEqual(80, CInt(dgv.Rows(0).Cells("1.2 Dažymas").Value))
        ' The week of the edited row is kept so the saved rows can be queried by week_id after the
        ' confirm.
        Dim week = CInt(dgv.Rows(0).Cells("week_id").Value)
        dgv.Rows(0).Cells("1.1 Pjovimas").Value = 120

        ' The handler answers the password form that the confirm click opens.
        OnModal = AnswerPassword("Gamyba8")
        Find(Of Button)(form, "btnConfirm").PerformClick()
        Pump()
        ' An empty Dialogs list means the save raised no message.
        CollectionAssert.IsEmpty(Dialogs)
        Dim saved = Query("SELECT pr_id, pajegumas FROM gam_pajegumai WHERE week_id = @p0 ORDER BY pr_id", week)
        ' Both subgroups are written for the week, the unchanged 80 as well. Ordering by pr_id
        ' puts the edited 120 first.
        Assert.AreEqual(2, saved.Rows.Count)
        Assert.AreEqual(120, CInt(saved.Rows(0)("pajegumas")))
        Assert.AreEqual(80, CInt(saved.Rows(1)("pajegumas")))
        ' The grid is read again after the save, and the edited value stays.
        Assert.AreEqual(120, CInt(Grid(form, "ucdgvList").Rows(0).Cells("1.1 Pjovimas").Value))
    End Sub

    <Test>
    Public Sub WrongPasswordIsRefusedAndNothingSaved()
        Execute("DELETE FROM gam_pajegumai WHERE pr_id IN (7001, 7002)")
        Dim form = OpenFromMenu(Of frmSubgrProdCapacPerWeeks)("tsmiSubgroupsProductionCapacityDuringWeeks")
        Find(Of ComboBox)(form, "cmbGroup").Text = "Baldų cechas"
        Pump()
        Grid(form, "ucdgvList").Rows(0).Cells("1.1 Pjovimas").Value = 55
        ' A password other than the one accepted above must be refused.
        OnModal = AnswerPassword("netinka")
        Find(Of Button)(form, "btnConfirm").PerformClick()
        Pump()
        Assert.That(Dialogs, Has.Some.Contains("Neteisingas slaptažodis"))
        ' The table was emptied at the start, so zero rows proves the refused confirm wrote
        ' nothing for either subgroup.
        Assert.AreEqual(0, Query("SELECT * FROM gam_pajegumai WHERE pr_id IN (7001, 7002)").Rows.Count)
    End Sub

    <Test>
    Public Sub PlanShowsCapacitiesAndLoadsRecalculatedFromOrders()
        ' All loads are cleared so the group load is 0 before the recalculation.
        Execute("DELETE FROM gam_apkrovos")
        Execute("DELETE FROM gam_pajegumai WHERE pr_id IN (7001, 7002)")
        Dim form = OpenFromMenu(Of frmProductionPlanReport)("tsmiProductionPlanReport")
        Find(Of ComboBox)(form, "cmbGroup").Text = "Baldų cechas"
        Pump()
        ' MySQL YEARWEEK with mode 3 gives the ISO year times 100 plus the ISO week, the same form
        ' the plan's week_id holds, so the row of the order's deadline week can be found.
        Dim termWeek = CInt(Query("SELECT YEARWEEK(gam_terminas, 3) FROM uz WHERE uzid = 7001").Rows(0)(0))
        Dim row = Grid(form, "ucdgvList").Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("week_id").Value) = termWeek)
        ' 180 is the sum of the two subgroup capacities, 100 + 80.
        Assert.AreEqual(180, CInt(row.Cells("Visas pajegumas grupes").Value))
        Assert.AreEqual(0, CInt(row.Cells("Apkrova grupes").Value))

        ' The recalculation is what turns the order quantities into loads; before it, the load
        ' stays 0.
        Find(Of Button)(form, "btnRecalcCapacitiesLoads").PerformClick()
        Pump()
        CollectionAssert.IsEmpty(Dialogs)
        row = Grid(form, "ucdgvList").Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("week_id").Value) = termWeek)
        ' 10 tables × 2 + 4 chairs × 1 units of cutting, 10 tables × 1.5 of painting.
        Assert.AreEqual(24, CInt(row.Cells("1.1 Pjovimas apkrova").Value))
        Assert.AreEqual(15, CInt(row.Cells("1.2 Dažymas apkrova").Value))
        ' The group load is the sum of the subgroup loads: 24 + 15 = 39.
        Assert.AreEqual(39, CInt(row.Cells("Apkrova grupes").Value))
        ' Free capacity is the total minus the load: 180 − 39 = 141.
        Assert.AreEqual(141, CInt(row.Cells("Laisvas pajegumas grupes").Value))
    End Sub

    <Test>
    Public Sub ChartTakesTheChosenColoursAndIsSavedAsPicture()
        Dim form = OpenFromMenu(Of frmProductionPlanReport)("tsmiProductionPlanReport")
        Find(Of ComboBox)(form, "cmbGroup").Text = "Baldų cechas"
        Pump()
        Dim tabs = Find(Of TabControl)(form, "tcReportChart")
        ' The chart tab is selected and pumped before the colour boxes are set.
        tabs.SelectedTab = Find(Of TabPage)(form, "tpChart")
        Pump()
        ' Colours are chosen by typing the colour name into the combo boxes.
        Find(Of ComboBox)(form, "cmbLoadGroupColor").Text = "Red"
        Find(Of ComboBox)(form, "cmbLoadFirstSubgroupColor").Text = "Blue"
        Pump()
        Dim chart = Find(Of DataVisualization.Charting.Chart)(form, "chProductionPlan")
        Assert.AreEqual(Color.Red.ToArgb(), chart.Series("Apkrova grupės").Color.ToArgb())
        Assert.AreEqual(Color.Blue.ToArgb(), chart.Series("1.1 Pjovimas apkrova").Color.ToArgb())
        ' The group load series holds 13 points.
        Assert.AreEqual(13, chart.Series("Apkrova grupės").Points.Count)
        ' The colour choice is stored under the form-qualified key, with "" as the default when
        ' the key is absent.
        Assert.AreEqual("Red", JalbeRa.Core.VelroroRegistry.GetVelroroParameter("frmProductionPlanReport.cmbLoadGroupColor", ""))

        ' A fixed temp file, deleted beforehand so a file left by an earlier run cannot satisfy
        ' the checks. File.Delete does nothing when the file is missing.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "cytano_t7_chart.png")
        IO.File.Delete(file)
        ' Drives the Save As dialog: its editable combo box is the file-name field, and its Save
        ' button confirms.
        OnModal = Function(f)
                      If f.Text <> "Save As" Then Return False
                      Descendants(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                      Descendants(f).OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                      Return True
                  End Function
        ' The Save button is searched for inside paChartButtons only.
        Find(Of Button)(Find(Of Panel)(form, "paChartButtons"), "btnSave").PerformClick()
        Pump()
        CollectionAssert.IsEmpty(Dialogs)
        ' The picture is as wide as the chart control. Using releases the file after the check.
        Using picture = Image.FromFile(file)
            Assert.AreEqual(chart.Width, picture.Width)
        End Using
    End Sub

    <Test>
    Public Sub OperationsGateRefusesNoneOrSeveralOvesGroups()
        ' Finally restores the catalogue even when a click throws, so later tests again see the
        ' single OVES group 7010.
        Try
            ' First attempt: the only OVES group is marked deleted, leaving none.
            Execute("UPDATE pg_seima SET del_date = NOW() WHERE pgs_id = 7010")
            MenuItem("tsmiOperationsWorkflowAccounts").PerformClick()
            Pump()
            Execute("UPDATE pg_seima SET del_date = NULL WHERE pgs_id = 7010")
            ' Second attempt: 7010 is restored and a second group with code OVES is added, making
            ' two.
            Execute("INSERT INTO pg_seima (pgs_id, kodas, pavad) VALUES (7099, 'OVES', 'Antra eiga')")
            MenuItem("tsmiOperationsWorkflowAccounts").PerformClick()
            Pump()
        Finally
            Execute("UPDATE pg_seima SET del_date = NULL WHERE pgs_id = 7010")
            Execute("DELETE FROM pg_seima WHERE pgs_id = 7099")
        End Try
        ' One message for each attempt, in order: none found, then two found.
        Assert.AreEqual(2, Dialogs.Count)
        StringAssert.Contains("Kataloge nėra grupių su kodu OVES", Dialogs(0))
        StringAssert.Contains("Kataloge ne viena grupė su kodu OVES, bet 2", Dialogs(1))
        ' Neither refused attempt left a child window open.
        Assert.AreEqual(0, MainWindow.MdiChildren.Length)
    End Sub

    <Test>
    Public Sub OperationsShowDoneOfTotalPerOrderAndDrillDownToOneOperation()
        Dim form = OpenFromMenu(Of RalviZa.frmProdOperOrders)("tsmiOperationsWorkflowAccounts")
        Find(Of Button)(form, "btnPreview").PerformClick()
        Pump()
        Dim orders = Grid(form, "ucdgvOrdersMaster")
        Dim row = RowOf(orders, "uzid", "7001")
        ' Each op_<id> column shows done / total for that operation. The order has 14 products:
        ' cutting 14 of 14, painting 3 of 14, the third operation 0 of 14.
        Assert.AreEqual("GAM-7001|14|14 / 14|3 / 14|0 / 14", Cells(orders, row, "project", "total_products", "op_7011", "op_7012", "op_7013"))
        ' The grid is repainted and pumped before the cell back colours are read.
        orders.Refresh()
        Pump()
        ' Fully done shows green, partly done yellow, and not started red, matching the three
        ' counts above.
        Assert.AreEqual(ColorTranslator.FromHtml("#008000"), orders.Rows(row).Cells("op_7011").Style.BackColor)
        Assert.AreEqual(ColorTranslator.FromHtml("#FFFF00"), orders.Rows(row).Cells("op_7012").Style.BackColor)
        Assert.AreEqual(ColorTranslator.FromHtml("#FF0000"), orders.Rows(row).Cells("op_7013").Style.BackColor)

        ' The handler runs once for each modal form, so what it reads is kept in these outer
        ' variables.
        Dim positions As String = Nothing, operation As String = Nothing
        OnModal = Function(f)
                      ' The single-operation form opens from the positions form. Its row values
                      ' and title are captured, and then it is closed.
                      If TypeOf f Is RalviZa.frmProdOperOrdersPositionsOperation Then
                          Dim g = Grid(f, "ucdgvOrderPositionsOperation")
                          ' An empty grid gets True and nothing is recorded.
                          If g.Rows.Count = 0 Then Return True
                          operation = f.Text & "|" & Cells(g, RowOf(g, "WareName", "Stalas ąžuolinis"), "operation", "done", "remaining", "machines") & "|" & Cells(g, RowOf(g, "WareName", "Kėdė ąžuolinė"), "done")
                          f.Close()
                      ElseIf TypeOf f Is RalviZa.frmProdOperOrdersPositions Then
                          ' Once the operation is captured, the positions form is closed as well,
                          ' ending the chain.
                          If operation IsNot Nothing Then f.Close()
                          Dim g = Grid(f, "ucdgvOrderPositions")
                          ' The positions are recorded only once; on any later call with positions
                          ' set, the handler just returns True.
                          If positions IsNot Nothing OrElse g.Rows.Count = 0 Then Return True
                          Dim table = RowOf(g, "WareName", "Stalas ąžuolinis")
                          positions = f.Text & "|" & Cells(g, table, "ProductQuantity", "op_7011", "op_7012") & "|" & Cells(g, RowOf(g, "WareName", "Kėdė ąžuolinė"), "op_7012")
                          ' BeginInvoke defers the nested double-click until this handler has
                          ' returned and the positions form's message loop runs it.
                          f.BeginInvoke(Sub() DoubleClick(g, "op_7012", table))
                      Else
                          Return False
                      End If
                      Return True
                  End Function
        DoubleClick(orders, "project", row)
        Pump()
        CollectionAssert.IsEmpty(Dialogs)
        ' Of the 14 products, 10 are tables: 10 of 10 cut and 3 of 10 painted. The 4 chairs have 0
        ' of 4 painted.
        Assert.AreEqual("Operacijų eiga - Projektas 'GAM-7001'|10|10 / 10|3 / 10|0 / 4", positions)
        ' Painting has 3 done and 10 − 3 = 7 remaining on the painting booth; the chairs show 0
        ' done.
        Assert.AreEqual("Operacijų eiga (viena operacija) - Projektas 'GAM-7001'|Dažymas|3|7|Dažymo kamera|0", operation)
        ' The first customer of the list (item 0 is "all") has no order of UAB Baldų namai.
        Dim customer = Find(Of ComboBox)(form, "cmbCustomer")
        customer.SelectedIndex = customer.FindStringExact("Be sutarties")
        Find(Of Button)(form, "btnPreview").PerformClick()
        Pump()
        ' After filtering by the chosen customer, no row belongs to the other customer.
        Assert.IsFalse(Grid(form, "ucdgvOrdersMaster").Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells("customer").Value) = "UAB Baldų namai"))
    End Sub

    <Test>
    Public Sub ProfitabilityByGroupAndDoubleClickPicksTheWarehouse()
        Dim form = OpenFromMenu(Of frmProductionProfitabilityReport)("tsmiProductionProfitabilityReport")
        Dim groups = Find(Of CheckedListBox)(form, "cklbCatalogGroupNames")
        ' Only the group whose text is "Baldai" stays ticked; every other one is cleared.
        For i = 0 To groups.Items.Count - 1
            groups.SetItemChecked(i, groups.Items(i).ToString() = "Baldai")
        Next
        Pump()
        Find(Of Button)(form, "btnPreview").PerformClick()
        Pump()
        Dim dgv = Grid(form, "ucdgvList")
        Assert.AreEqual(3, dgv.Rows.Count, "two products and the totals row")
        Dim table = RowOf(dgv, "ware_name", "Stalas ąžuolinis")
        ' 10 tables received for 600, catalogue price 121 with 21 % VAT: 1000 without VAT.
        Assert.AreEqual("Gamybos sandėlis|UAB Medienos tiekimas|600.00|1000.00|400.00|400.00", Cells(dgv, table, "Sandelis", "Adresatas", "cost_sum", "catalog_sum_wo_vat", "profit", "grp_7020"))
        Assert.IsTrue(dgv.Columns("grp_7020").Visible)
        Assert.AreEqual("80.00", Cells(dgv, RowOf(dgv, "ware_name", "Kėdė ąžuolinė"), "profit"))

        ' A double-click on the warehouse cell sets the warehouse filter and reloads the list.
        DoubleClick(dgv, "Sandelis", table)
        Pump()
        CollectionAssert.IsEmpty(Dialogs)
        Assert.AreEqual("Gamybos sandėlis", Find(Of ComboBox)(form, "cbWarehouse").Text)
        dgv = Grid(form, "ucdgvList")
        ' Filtered by that warehouse, only the table row and the totals row remain.
        Assert.AreEqual(2, dgv.Rows.Count)
        Assert.AreEqual("Stalas ąžuolinis", Cells(dgv, 0, "ware_name"))
    End Sub

    <Test>
    Public Sub MaterialConsumptionReportShowsTheOrdersMaterialsAndItsParameters()
        Dim form = OpenFromMenu(Of frmMaterConsumptInOrdersProductsRep)("tsmiMaterConsumptInOrdersProducts")
        ' The customer is chosen by its exact item text.
        Find(Of ComboBox)(form, "cmbCustomer").SelectedIndex = Find(Of ComboBox)(form, "cmbCustomer").FindStringExact("UAB Baldų namai")
        Dim types = Find(Of CheckedListBox)(form, "cklbOrderTypes")
        ' Ticks exactly the order-type codes given, matched on each item's ValueText value, then
        ' previews again.
        Dim checkTypes = Sub(codes As String())
                             For i = 0 To types.Items.Count - 1
                                 types.SetItemChecked(i, codes.Contains(CType(types.Items(i), JalbeRa.Core.ValueText).Value.ToString()))
                             Next
                             Pump()
                             Find(Of Button)(form, "btnPreview").PerformClick()
                             Pump()
                         End Sub
        checkTypes({"2", "11"})
        CollectionAssert.IsEmpty(Dialogs)
        Dim viewer = Descendants(form).OfType(Of Microsoft.Reporting.WinForms.ReportViewer).Single()
        Dim data = Find(Of DataGridView)(viewer, "Data")
        ' 450 = 10 × 1.5 × 30, 300 = 10 × 4 × 0.25 × 30 and 40 = 10 × 0.5 × 8. The chair row has
        ' empty detail and material and a 0 sum.
        Dim rows = data.Rows.Cast(Of DataGridViewRow).Select(Function(r) Cells(data, r.Index, "ord_num", "ware_name", "detail_name", "material_name", "material_cost_sum_for_product")).ToList()
        ' 10 tables of 1.5 + 4 × 0.25 m² of board at 30 and 0.5 l of oil at 8; chairs have no bill of materials.
        CollectionAssert.AreEquivalent({"GAM-7001|Stalas ąžuolinis|Stalviršis|Ąžuolo plokštė|450.00", "GAM-7001|Stalas ąžuolinis|Koja|Ąžuolo plokštė|300.00",
                                        "GAM-7001|Stalas ąžuolinis|Apdaila|Aliejus|40.00", "GAM-7001|Kėdė ąžuolinė|||0.00"}, rows)
        Dim parameters = Find(Of ListBox)(viewer, "Parameters").Items.Cast(Of String).ToList()
        CollectionAssert.Contains(parameters, "CustomerValueFilterPar = UAB Baldų namai")
        ' The ticked codes 2 and 11 reach the report as the kinds U and T.
        CollectionAssert.Contains(parameters, "OrderTypesValueFilterPar = U,T")

        ' The report the viewer names ships in the program and declares the data set and every parameter set.
        Dim rdl As XDocument
        ' The viewer names the report by its manifest resource name. A Nothing stream fails the
        ' test and shows that name.
        Using stream = GetType(frmMaterConsumptInOrdersProductsRep).Assembly.GetManifestResourceStream(viewer.LocalReport.ReportEmbeddedResource)
            Assert.IsNotNull(stream, viewer.LocalReport.ReportEmbeddedResource)
            rdl = XDocument.Load(stream)
        End Using
        ' LocalName is compared so the RDL namespace does not matter.
        Dim declared = rdl.Descendants().Where(Function(e) e.Name.LocalName = "ReportParameter").Select(Function(e) e.Attribute("Name").Value).ToList()
        ' Each parameter name is the text before " = ", and every parameter passed must be
        ' declared by the report.
        CollectionAssert.IsSubsetOf(parameters.Select(Function(p) p.Substring(0, p.IndexOf(" = "))).ToList(), declared)
        Dim fields = rdl.Descendants().Where(Function(e) e.Name.LocalName = "DataField").Select(Function(e) e.Value).ToList()
        ' The report's DataField values must match the grid's DataPropertyName values as a
        ' multiset, with no extra or missing field.
        CollectionAssert.AreEquivalent(data.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.DataPropertyName).ToList(), fields)
        Assert.AreEqual("dsProductMaterials_table", rdl.Descendants().First(Function(e) e.Name.LocalName = "DataSet").Attribute("Name").Value)

        ' Offers only (code 0, kind P): the customer order is left out.
        checkTypes({"0"})
        Assert.AreEqual(0, data.Rows.Count)
        CollectionAssert.Contains(Find(Of ListBox)(viewer, "Parameters").Items, "OrderTypesValueFilterPar = P")
        ' No kind ticked: the header says none, and no order is shown.
        checkTypes({})
        Assert.AreEqual(0, data.Rows.Count)
        ' With no kind ticked, the header parameter says so.
        CollectionAssert.Contains(Find(Of ListBox)(viewer, "Parameters").Items, "OrderTypesFilterPar = Užsakymų tipai: Jokio")
    End Sub

    <Test>
    Public Sub ChartIsPreviewedAndPrinted()
        ' Assume makes the test inconclusive, not failed, when no printer is installed.
        Assume.That(Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0, "needs a printer (.ci/run sets up CUPS PDF)")
        Dim form = OpenFromMenu(Of frmProductionPlanReport)("tsmiProductionPlanReport")
        Find(Of TabControl)(form, "tcReportChart").SelectedTab = Find(Of TabPage)(form, "tpChart")
        Pump()
        Dim buttons = Find(Of Panel)(form, "paChartButtons")
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "cytano_t7_chart.ps")
        IO.File.Delete(file)
        Dim previewed = False
        OnModal = Function(f)
                      If TypeOf f Is PrintPreviewDialog Then
                          ' The preview counts only if its control was given a document.
                          previewed = Descendants(f).OfType(Of PrintPreviewControl).Single().Document IsNot Nothing
                          f.Close()
                      ElseIf f.Text = "Print" Then
                          Descendants(f).OfType(Of CheckBox).First(Function(b) b.Text = "Print to fil&e").Checked = True
                          Descendants(f).OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                      ElseIf f.Text = "Save As" Then
                          Descendants(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                          Descendants(f).OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                      Else
                          Return False
                      End If
                      Return True
                  End Function
        Find(Of Button)(buttons, "btnPreview").PerformClick()
        Pump()
        Find(Of Button)(buttons, "btnPrint").PerformClick()
        Pump()
        CollectionAssert.IsEmpty(Dialogs)
        Assert.IsTrue(previewed)
        ' The PostScript page-count comment proves exactly one page was printed.
        StringAssert.Contains("%%Pages: 1", IO.File.ReadAllText(file))
    End Sub

    <Test>
    Public Sub MachinesReportSumsTheWorkOfEachMachineInThePeriod()
        Dim form = OpenFromMenu(Of frmGamKriaute)("tsmiGamKriaut")
        ' Finally closes the form even when an assert fails.
        Try
            Assert.AreEqual("Gamybos staklių ataskaita", form.Text)
            Dim dgv = Grid(form, "ucdgvList")
            ' Over the default period the saw has 2 records, 14 products and 7.00 hours of
            ' cutting.
            Assert.AreEqual("Pjovimas|2|14|7.00|Jonaitis Jonas", Cells(dgv, RowOf(dgv, "machine", "Formatinis pjūklas"), "operation", "records", "products", "hours", "workers"))
            ' Starting two days back narrows the period. The saw then shows 1 record, 4 products
            ' and 2.00 hours, and the painting booth 1 record with 3 products.
            Find(Of DateTimePicker)(form, "dtpDateFrom").Value = Today.AddDays(-2)
            Find(Of Button)(form, "btnPreview").PerformClick()
            Pump()
            dgv = Grid(form, "ucdgvList")
            Assert.AreEqual("1|4|2.00", Cells(dgv, RowOf(dgv, "machine", "Formatinis pjūklas"), "records", "products", "hours"))
            Assert.AreEqual("1|3", Cells(dgv, RowOf(dgv, "machine", "Dažymo kamera"), "records", "products"))
            CollectionAssert.IsEmpty(Dialogs)
        Finally
            form.Close()
        End Try
    End Sub
End Class
