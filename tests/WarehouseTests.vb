Imports System.Xml.Linq
Imports JalbeRa.Core
Imports NUnit.Framework

''' <summary>Warehouse → Intrastat and the warehouse reports, on the documents of tests/data/06_warehouse.sql.</summary>
<TestFixture>
Public Class WarehouseTests
    <SetUp>
    Public Sub ClearDialogs()
        Dialogs.Clear()
        DialogAnswer = Nothing
        OnModal = Nothing
    End Sub

    ''' <summary>Sets the period to March 2024, picks the warehouse and presses the button.</summary>
    Private Shared Sub Run(form As Form, warehouse As String, button As String)
        Find(Of DateTimePicker)(form, "dtpDateFrom").Value = #2024-03-01#
        Find(Of DateTimePicker)(form, "dtpDateTo").Value = #2024-03-31#
        If warehouse IsNot Nothing Then
            Dim combo = Find(Of ComboBox)(form, "cmbWarehouse")
            ' FindStringExact returns -1 when nothing matches, which clears the selection instead
            ' of failing.
            combo.SelectedIndex = combo.FindStringExact(warehouse)
        End If
        Find(Of Button)(form, button).PerformClick()
        Pump()
    End Sub

    ''' <summary>One column of the grid's data rows (the totals row left out).</summary>
    Private Shared Function Column(grid As DataGridView, name As String) As List(Of String)
        ' The last row is dropped as the totals row. On a grid with no rows, Take gets -1 and
        ' returns nothing.
        Return grid.Rows.Cast(Of DataGridViewRow).Take(grid.Rows.Count - 1).Select(Function(r) Convert.ToString(r.Cells(name).Value)).ToList()
    End Function

    Private Shared Function Grid(form As Form) As DataGridView
        ' Takes the first ucDGV of the window in depth-first order.
        Return Descendants(form).OfType(Of RenraRel.ucDGV).First().DataGridView
    End Function

    <Test>
    Public Sub IntrastatDispatchesListEuLinesAndExportTheXml()
        ' Clearing the stored country, type and tree selections makes the window open with its
        ' default choices, so results do not depend on earlier runs.
        VelroroRegistry.SetVelroroParameter("frmIntrastatDispatches.cklbCountries", "")
        VelroroRegistry.SetVelroroParameter("frmIntrastatDispatches.cklbCatalogTypes", "")
        VelroroRegistry.SetVelroroParameter("frmIntrastatDispatches.ucTreeView", "")
        ' The export parameters are deleted and inserted again, so the export header can only come
        ' from these rows.
        Execute("DELETE FROM acc_tbl_parameters WHERE code LIKE '%IntrastatXML%' OR code IN ('OurVATPayerCode', 'IntrastatSenderName')")
        Execute("INSERT INTO acc_tbl_parameters (code, darid, computer, par_value) VALUES ('IntrastatSenderName', '', '', 'UAB Testas & Ko'), " &
                "('OurIntrastatXMLAddress', '', '', 'Vilniaus g. 1'), ('OurIntrastatXMLPhone', '', '', '+37052000000'), " &
                "('ContactIntrastatXMLNameSurname', '', '', 'Jonas Jonaitis'), ('ContactIntrastatXMLPhone', '', '', '+37060000000')")
        Dim f = OpenFromMenu(Of frmIntrastatDispatches)("tsmiIntrastatDispatches")
        ' Each checked item is a ValueText3 whose Value holds the country code.
        Dim countries = Find(Of CheckedListBox)(f, "cklbCountries").CheckedItems.Cast(Of ValueText3).Select(Function(c) c.Value.ToString()).ToList()
        Assert.AreEqual(26, countries.Count, "the EU countries but Lithuania are checked")
        CollectionAssert.DoesNotContain(countries, "LT")
        Run(f, "T6 sandėlis", "btnPreview")
        ' Sales to Lithuania and Norway, the deleted sale and the April one stay out.
        CollectionAssert.AreEqual({"T6-S1", "T6-S1", "T6-GT1"}, Column(Grid(f), "dok_nr"))
        CollectionAssert.AreEqual({"DE", "DE", "LV"}, Column(Grid(f), "Salis gaveja"))

        ' The export folder is deleted so that the file existing afterwards proves this export
        ' wrote it.
        Dim file = IO.Path.Combine(Application.StartupPath, "Export", "ucDGVintrastatXML.txt")
        If IO.Directory.Exists(IO.Path.GetDirectoryName(file)) Then IO.Directory.Delete(IO.Path.GetDirectoryName(file), True)
        Dim shown As String = Nothing, clicked, refusedWithoutFile As Boolean
        ' The handler runs on every tick while the export window is modal. The first call reads
        ' the header, fills only the declaration ID and presses Form. Once that click has run, the
        ' next call records whether a file exists, fills the envelope ID and presses Form again.
        ' Returning True keeps the watcher from closing the window.
        OnModal = Function(m)
                      If TypeOf m IsNot RenraRel.frmExportIntrastatXML Then Return False
                      If shown Is Nothing Then
                          shown = Find(Of TextBox)(m, "tbSenderName").Text & ";" & Find(Of TextBox)(m, "tbVATPayerCode").Text & ";" & Find(Of TextBox)(m, "tbReportingPeriod").Text
                          Find(Of TextBox)(m, "tbDeclarationID").Text = "DEC1"
                          ' BeginInvoke queues the click until the tick returns, so the refusal
                          ' box the click raises is handled on a later tick, not inside this
                          ' handler.
                          m.BeginInvoke(Sub()
                                            Find(Of Button)(m, "btnForm").PerformClick()
                                            clicked = True
                                        End Sub)
                      ElseIf clicked AndAlso Not refusedWithoutFile Then
                          refusedWithoutFile = Not IO.File.Exists(file)
                          Find(Of TextBox)(m, "tbEnvelopeID").Text = "ENV1"
                          m.BeginInvoke(Sub() Find(Of Button)(m, "btnForm").PerformClick())
                      End If
                      Return True
                  End Function
        ' Items(2) is the third entry of the export menu, the one that starts the XML export.
        Find(Of RenraRel.ucMenuButton)(f, "btnMenuExport").Menu.Items(2).PerformClick()
        Assert.AreEqual("UAB Testas & Ko;LT100000001;2024-03", shown, "header from the parameters and the company")
        ' The first recorded dialog must be the refusal caused by the empty envelope ID.
        Assert.That(Dialogs(0), Does.Contain("Neįvestas voko ID!"))
        Assert.IsTrue(refusedWithoutFile, "no file while a required field is empty")
        Dim xml = XDocument.Load(file)
        Assert.AreEqual("UAB Testas & Ko", xml.Descendants("partyName").First().Value)
        Assert.AreEqual("D", xml.Descendants("flowCode").Single().Value)
        Assert.AreEqual("206", xml.Descendants("totalInvoicedAmount").Single().Value, "105 + 81 + 20")
        CollectionAssert.AreEqual({"DE", "DE", "LV"}, xml.Descendants("MSConsDestCode").Select(Function(x) x.Value))
        Assert.AreEqual("15000", xml.Descendants("netMass").First().Value)

        ' Catalogue types: Medžiagos (3) is the table only.
        Dim types = Find(Of CheckedListBox)(f, "cklbCatalogTypes")
        ' Checking a catalogue type narrows the next preview to products of that type.
        types.SetItemChecked(types.FindStringExact("Medžiagos"), True)
        Pump()
        Find(Of Button)(f, "btnPreview").PerformClick()
        Pump()
        CollectionAssert.AreEqual({"T6-STL"}, Column(Grid(f), "prekes_kodas"))
        f.Close()
    End Sub

    <Test>
    Public Sub IntrastatArrivalsFilterByTheCatalogueTreeAndKeepItsCheckedNodes()
        VelroroRegistry.SetVelroroParameter("frmIntrastatArrivals.cklbCountries", "")
        VelroroRegistry.SetVelroroParameter("frmIntrastatArrivals.cklbCatalogTypes", "")
        VelroroRegistry.SetVelroroParameter("frmIntrastatArrivals.ucTreeView", "")
        Dim f = OpenFromMenu(Of frmIntrastatArrivals)("tsmiIntrastatArrivals")
        Run(f, "T6 sandėlis", "btnPreview")
        CollectionAssert.AreEqual({"T6-P2", "T6-GP1"}, Column(Grid(f), "dok_nr"))
        CollectionAssert.AreEqual({"LV", "DE"}, Column(Grid(f), "Salis siunteja"))
        CollectionAssert.IsEmpty(Dialogs, "the grid re-finds its rows by the id in its first column")
        ' tables walks from the tree's first root on every call, so it also finds the node in a
        ' newly opened window. Single fails when a name is missing or appears twice.
        Dim tables = Function(form As Form) Descendants(form).OfType(Of TreeView).First().Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "T6 Baldai").Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "T6 Stalai")
        ' Checking a tree node limits the arrivals to the products under it.
        tables(f).Checked = True
        Find(Of Button)(f, "btnPreview").PerformClick()
        Pump()
        CollectionAssert.AreEqual({"T6-P2"}, Column(Grid(f), "dok_nr"))
        f.Close()
        ' Pump after Close lets the window's closing handlers store the tree state before the
        ' window is opened again.
        Pump()
        Dim again = OpenFromMenu(Of frmIntrastatArrivals)("tsmiIntrastatArrivals")
        Assert.IsTrue(tables(again).Checked, "the checked node is kept")
        again.Close()
    End Sub

    <Test>
    Public Sub ResidualsMovementsSummaryAndDetailed()
        ' The three stored selections of this report are cleared so that it opens with its
        ' defaults.
        For Each key In {"cklbStores", "cklbCatalogTypes", "ucTreeView"}
            VelroroRegistry.SetVelroroParameter("frmResidualsMovementsReport." & key, "")
        Next
        Dim f = OpenFromMenu(Of GarveDex.frmResidualsMovementsReport)("tsmiResidualsMovementsReport")
        Dim stores = Find(Of CheckedListBox)(f, "cklbStores")
        stores.SetItemChecked(stores.FindStringExact("T6 sandėlis"), True)
        Pump()
        ' Nothing as the warehouse skips the combo box, because this report takes its stores from
        ' the checked list.
        Run(f, Nothing, "btnTotalReport")
        ' Chair: 10 before March, 1 returned, 6 out (the deleted and April sales not counted).
        CollectionAssert.AreEqual({"T6-KED", "T6-STL"}, Column(Grid(f), "product_code"))
        ' Each value is formatted to three decimals in the current culture, so the comparison does
        ' not depend on how the grid stores the number.
        CollectionAssert.AreEqual({"10,000", "4,000"}, Column(Grid(f), "qty_begin").Select(Function(v) CDec(v).ToString("0.000")))
        CollectionAssert.AreEqual({1D, 2D}, Column(Grid(f), "qty_in").Select(Function(v) CDec(v)))
        CollectionAssert.AreEqual({6D, 2D}, Column(Grid(f), "qty_out").Select(Function(v) CDec(v)))
        CollectionAssert.AreEqual({100D, 200D}, Column(Grid(f), "tot_cost_end").Select(Function(v) CDec(v)))
        ' The detailed report reuses the period and stores already set on the window.
        Find(Of Button)(f, "btnDetailedReport").PerformClick()
        Pump()
        ' AreEquivalent ignores row order.
        CollectionAssert.AreEquivalent({"Möbel GmbH", "Möbel GmbH", "SIA Koks"}, Column(Grid(f), "supplier"))
        ' A partial code is enough: "T6-K" keeps T6-KED and drops T6-STL.
        Find(Of TextBox)(f, "tbProductCode").Text = "T6-K"
        Find(Of Button)(f, "btnTotalReport").PerformClick()
        Pump()
        CollectionAssert.AreEqual({"T6-KED"}, Column(Grid(f), "product_code"))
        f.Close()
    End Sub

    <Test>
    Public Sub PackagesReportHasADoubleHeaderAndListsTheDocumentsOfAWeightCell()
        ' The interval parameter is replaced so that the window's start date can be checked
        ' against it: 45 days before today.
        Execute("DELETE FROM acc_tbl_parameters WHERE code = 'nudDatesIntervalPackagesSheet'")
        Execute("INSERT INTO acc_tbl_parameters (code, darid, computer, par_value) VALUES ('nudDatesIntervalPackagesSheet', '', '', '45')")
        Dim f = OpenFromMenu(Of GarveDex.frmPackagesReport)("tsmiPackages")
        Assert.AreEqual(Today.AddDays(-45), Find(Of DateTimePicker)(f, "dtpDateFrom").Value.Date)
        Dim master = Find(Of RenraRel.ucDGV)(f, "UcDGVMaster").DataGridView
        Dim details = Find(Of RenraRel.ucDGV)(f, "UcDGVDetails").DataGridView
        ' The master grid's header is twice the height of the details grid's header, room for its
        ' two header lines.
        Assert.AreEqual(2 * details.ColumnHeadersHeight, master.ColumnHeadersHeight)
        Run(f, Nothing, "btnPreview")
        ' Single fails unless exactly one row has prid 6001.
        Dim chair = master.Rows.Cast(Of DataGridViewRow).Single(Function(r) Convert.ToString(r.Cells("prid").Value) = "6001")
        ' Packaging 1 kg a chair: 7.5 received in Lithuania, 1 from Germany; 2 sent in Lithuania, 3 + 1 to the EU.
        CollectionAssert.AreEqual({7.5D, 1D, 2D, 4D}, {"lt_received", "eu_received", "lt_dispatched", "eu_dispatched"}.Select(Function(c) CDec(chair.Cells(c).Value)))
        ' A click on the cell, as the mouse gives it.
        Dim cell = master.GetCellDisplayRectangle(master.Columns("eu_dispatched").Index, chair.Index, False)
        ' The click point is the centre of the cell, in the grid's own coordinates.
        Dim click As New MouseEventArgs(MouseButtons.Left, 1, cell.X + cell.Width \ 2, cell.Y + cell.Height \ 2, 0)
        ' OnMouseDown and OnMouseUp are protected, so they are invoked by reflection. Together
        ' they make the grid handle the click as if the mouse had pressed that cell.
        For Each handler In {"OnMouseDown", "OnMouseUp"}
            GetType(DataGridView).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(master, {click})
        Next
        Pump()
        ' The details grid lists the documents behind the clicked cell's value.
        CollectionAssert.AreEqual({"T6-S1", "T6-GT1"}, Column(details, "document_number"))
        CollectionAssert.IsEmpty(Dialogs)
        f.Close()
    End Sub

    ''' <summary>Opens FormWarehouseRemainder from the menu item and runs the script on it.</summary>
    Private Shared Sub OnRemainderForm(menu As String, script As Action(Of Form))
        ' started makes the script run once, although the handler is called on every tick while
        ' the window is open.
        Dim started = False
        OnModal = Function(m)
                      If TypeOf m IsNot FormWarehouseRemainder Then Return False
                      If Not started Then
                          started = True
                          ' BeginInvoke lets the handler return, so the script runs on the UI
                          ' thread outside the watcher's loop. Finally closes the window even when
                          ' an assertion fails, which ends the modal loop.
                          m.BeginInvoke(Sub()
                                            Try
                                                script(m)
                                            Finally
                                                m.Close()
                                            End Try
                                        End Sub)
                      End If
                      Return True
                  End Function
        ' PerformClick returns only after the modal window has closed, so whatever the script set
        ' is ready to assert.
        MenuItem(menu).PerformClick()
    End Sub

    Private Shared Function Bunker(form As Form, warehouse As String) As DataGridView
        Dim panel = Find(Of Panel)(form, "PanelMain")
        Dim combo = panel.Controls.OfType(Of ComboBox).First()
        combo.SelectedIndex = combo.FindStringExact(warehouse)
        ' The grid is taken as the control just before the combo box in PanelMain's collection, so
        ' this depends on that order of controls.
        Return CType(panel.Controls(panel.Controls.IndexOf(combo) - 1), DataGridView)
    End Function

    <Test>
    Public Sub WarehouseRemainderShowsStockAndEmptiesAWarehouse()
        ' Lines are deleted first, then documents, stock cards and the warehouse, so no row is
        ' left pointing at a deleted one and the test can be repeated.
        Execute("DELETE d FROM scd d JOIN scn n ON n.scnid = d.scnid WHERE n.paid = 6003")
        Execute("DELETE FROM scn WHERE paid = 6003")
        Execute("DELETE FROM sck WHERE paid = 6003")
        Execute("DELETE FROM sandeliai WHERE paid = 6003")
        ' A fresh warehouse gets one product card and one receipt of 5 units, so its stock is
        ' known exactly.
        Execute("INSERT INTO sandeliai (paid, pavad, stipas, sakt) VALUES (6003, 'T6 tuštinamas', 1, 1)")
        Execute("INSERT INTO sck (sckid, prid, paid, sckkaina) VALUES (6006, 6001, 6003, 200000)")
        Execute("INSERT INTO scn (scnid, paid, scnnr, scndat, scntip) VALUES (6011, 6003, 'T6-P4', '2024-01-10', 'P')")
        Execute("INSERT INTO scd (scdid, scnid, sckid, scdkiek, sckprice, sckcen) VALUES (6014, 6011, 6006, 5, 200000, 1000000)")
        Dim before, after As String
        OnRemainderForm("tsmiWarehouseRemainder",
            Sub(m)
                Dim grid = Bunker(m, "T6 tuštinamas")
                ' Each row reads as name=quantity.
                before = String.Join(";", grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value & "=" & r.Cells(1).Value))
                Dim panel = Find(Of Panel)(m, "PanelMain")
                ' The button two places after the grid in PanelMain empties that warehouse.
                CType(panel.Controls(panel.Controls.IndexOf(grid) + 2), Button).PerformClick()
                ' Moving the date to yesterday makes the window reload, after which the emptied
                ' warehouse must show no rows.
                Find(Of DateTimePicker)(m, "DateTimePicker1").Value = Today.AddDays(-1)
                after = grid.Rows.Count & " " & Find(Of Label)(m, "Label5").Text
            End Sub)
        Assert.AreEqual("Kėdė ąžuolinė=5", before)
        StringAssert.StartsWith("0 Paskutinį kartą naujinta: ", after, "refreshed and empty")
        ' Emptying must write one document of type N, holding one line for the 5 units.
        Dim writeOff = Query("SELECT n.darid, d.scdkiek FROM scn n JOIN scd d ON d.scnid = n.scnid WHERE n.paid = 6003 AND n.scntip = 'N'")
        Assert.AreEqual(1, writeOff.Rows.Count)
        Assert.AreEqual(1, writeOff.Rows(0)("darid"))
        Assert.AreEqual(5D, writeOff.Rows(0)("scdkiek"))
    End Sub

    <Test>
    Public Sub WarehouseMovementShowsTheStockOnADate()
        Dim title As String = Nothing, onFeb28 As Integer, onMar2 As String
        OnRemainderForm("tsmiWarehouseMovement",
            Sub(m)
                ' The picker's visibility is appended as True or False.
                title = m.Text & " " & Find(Of DateTimePicker)(m, "DateTimePicker1").Visible
                Find(Of DateTimePicker)(m, "DateTimePicker1").Value = #2024-02-28#
                ' Before the movements on the later date, the bunker must show no rows.
                onFeb28 = Bunker(m, "T6 bunkeris").Rows.Count
                Find(Of DateTimePicker)(m, "DateTimePicker1").Value = #2024-03-02#
                onMar2 = String.Join(";", Bunker(m, "T6 bunkeris").Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value & "=" & r.Cells(1).Value))
            End Sub)
        Assert.AreEqual("Bunkerių judėjimų ataskaita True", title)
        Assert.AreEqual(0, onFeb28)
        Assert.AreEqual("Kėdė ąžuolinė=7,5;Stalas pušinis=2", onMar2)
    End Sub

    <Test>
    Public Sub ProductLocationsListPlacesShowTheRackLayoutAndExport()
        Dim documents = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ' The layout file name carries today's date as yyyy-MM-dd, so both exports can be checked
        ' under known names.
        Dim layoutFile = IO.Path.Combine(documents, "PrekiuVietos" & Now.ToString("yyyy-MM-dd") & ".xls")
        ' Old files are deleted (File.Delete ignores a missing file), so finding them later proves
        ' this export wrote them.
        IO.File.Delete(IO.Path.Combine(documents, "PrekiuVietos.xls"))
        IO.File.Delete(layoutFile)
        Dim f = OpenFromMenu(Of FrmProductLocation)("tsmiPrekiuVietos")
        ' Double-clicked before a list is loaded, the window builds no layout.
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {EventArgs.Empty})
        Assert.IsFalse(Find(Of DataGridView)(f, "DataGridView3").Visible)
        Dim warehouse = Find(Of ComboBox)(f, "cbSandelys")
        warehouse.SelectedIndex = warehouse.FindStringExact("T6 sandėlis")
        Find(Of Button)(f, "btnPreview").PerformClick()
        Pump()
        Dim list = Find(Of DataGridView)(f, "DataGridView1")
        ' OrderBy makes the check independent of the grid's row order.
        CollectionAssert.AreEqual({"B-4-1", "C-2-3", "C-3-1"}, list.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Vieta").Value)).OrderBy(Function(v) v))
        Find(Of Button)(f, "btnSandelys").PerformClick()
        Pump()
        Dim layout = Find(Of DataGridView)(f, "DataGridView3")
        Assert.IsTrue(layout.Visible)
        ' Cell 0 of each row holds the rack letter, and the letters must run from A to Z in order.
        Assert.AreEqual("ABCDEFGHIJKLMNOPQRSTUVWXYZ", String.Concat(layout.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value)), "one row per rack")
        ' The row index follows the rack letter, from 0 for A, and the cell index follows the
        ' place number.
        StringAssert.Contains("Kėdė ąžuolinė", CStr(layout.Rows(1).Cells(4).Value), "rack B, place 4")
        StringAssert.Contains("Stalas pušinis", CStr(layout.Rows(2).Cells(3).Value), "rack C, place 3")
        Find(Of Button)(f, "btnExportExcel").PerformClick()
        Pump()
        Assert.IsTrue(IO.File.Exists(IO.Path.Combine(documents, "PrekiuVietos.xls")), "the list")
        Assert.IsTrue(IO.File.Exists(layoutFile), "the layout")
        Dim place = Find(Of ComboBox)(f, "cbVieta")
        ' Picking rack C must limit the list to places in that rack.
        place.SelectedIndex = place.FindStringExact("C")
        Find(Of Button)(f, "btnPreview").PerformClick()
        Pump()
        CollectionAssert.AreEquivalent({"C-2-3", "C-3-1"}, list.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Vieta").Value)))
        f.Close()
    End Sub
End Class
