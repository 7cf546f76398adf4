Imports System.Reflection
Imports NUnit.Framework

''' <summary>Commerce, supply and CRM reports: orders delays, supplier delivery, meeting plan, tender states.</summary>
<TestFixture>
Public Class CommerceTests
    ''' <summary>
    ''' Runs before each test, so the recorded message boxes, the canned answer and the modal-window
    ''' hook from one test can never reach the next test's checks such as
    ''' CollectionAssert.IsEmpty(Dialogs).
    ''' </summary>
    <SetUp>
    Public Sub ClearDialogs()
        Dialogs.Clear()
        DialogAnswer = Nothing
        OnModal = Nothing
    End Sub

    <TearDown>
    Public Sub CloseWindows()
        ' The tender-state windows are closed one by one after the close-all menu item. ToList
        ' copies the open forms first, because closing a form removes it from
        ' Application.OpenForms while the loop would still be enumerating it.
        MenuItem("tsmiCloseAllWindows").PerformClick()
        For Each f In Application.OpenForms.OfType(Of frmKonkursBusenos).ToList()
            f.Close()
        Next
        Pump()
    End Sub

    ''' <summary>The values of a column in the grid's rows, the totals row left out.</summary>
    Private Shared Function Column(grid As RenraRel.ucDGV, name As String) As List(Of String)
        ' Take(Count - 1) drops the grid's last row, the totals row. With five rows, four values
        ' come back. Values are read as strings, so numbers are compared in their displayed form.
        Return grid.DataGridView.Rows.Cast(Of DataGridViewRow).Take(grid.DataGridView.Rows.Count - 1).Select(Function(r) CStr(r.Cells(name).Value)).ToList()
    End Function

    ''' <summary>
    ''' Keeps only the values that start with the prefix, sorts them and joins them with commas. The
    ''' checks then ignore grid order and any rows not from this fixture. For example, {"U-8003",
    ''' "X-1", "U-8001"} with "U-" gives "U-8001,U-8003".
    ''' </summary>
    Private Shared Function Mine(values As IEnumerable(Of String), prefix As String) As String
        Return String.Join(",", values.Where(Function(v) v.StartsWith(prefix)).OrderBy(Function(v) v))
    End Function

    Private Shared Sub Pick(combo As ComboBox, text As String)
        ' FindStringExact returns -1 when no item has that exact text, and index -1 leaves nothing
        ' selected. The assertion below therefore fails with the missing text instead of letting
        ' the report run unfiltered.
        combo.SelectedIndex = combo.FindStringExact(text)
        Assert.That(combo.SelectedIndex, [Is].GreaterThanOrEqualTo(0), text & " listed in " & combo.Name)
    End Sub

    Private Shared Sub Click(form As Form, button As String)
        ' Presses a button found by name, then pumps, so the button's handlers have filled the
        ' grids before the caller checks them.
        Find(Of Button)(form, button).PerformClick()
        Pump()
    End Sub

    ' --- frmOrdersDelaysReport ---

    Private Shared Function OpenOrdersDelays() As GarveDex.frmOrdersDelaysReport
        Dim form = OpenFromMenu(Of GarveDex.frmOrdersDelaysReport)("tsmiOrdersDelaysReport")
        ' Both date filters are switched off and "check all" is chosen, so the report starts
        ' unfiltered by dates or lateness. Each test then applies only its own filters.
        Find(Of CheckBox)(form, "cbPostDate").Checked = False
        Find(Of CheckBox)(form, "cbOrderDate").Checked = False
        Find(Of RadioButton)(form, "rbCheckAll").Checked = True
        Return form
    End Function

    <Test>
    Public Sub OrdersDelaysReportShowsOrdersColoursTotalsAndTheOrdersLines()
        Dim form = OpenOrdersDelays()
        Pick(Find(Of ComboBox)(form, "cmbExecutivePerson"), "Petraitis Petras")
        Click(form, "btnPreview")
        Dim master = Find(Of RenraRel.ucDGV)(form, "UcDGVMaster")
        ' Four orders of the chosen person are expected, whichever other orders the database
        ' holds.
        Assert.AreEqual("U-8001,U-8002,U-8003,U-8004", Mine(Column(master, "order_number"), "U-"))
        Assert.AreEqual("2", Find(Of Label)(form, "laDelayValue").Text)
        Assert.AreEqual("2", Find(Of Label)(form, "laPreviouslyValue").Text)
        ' The legend labels carry the three row colours. The same HTML values are checked later
        ' against what the grid actually paints.
        Assert.AreEqual(ColorTranslator.FromHtml("#FF9999"), Find(Of Label)(form, "laDelayedColor").BackColor)
        Assert.AreEqual(ColorTranslator.FromHtml("#99FF99"), Find(Of Label)(form, "laNotDelayedHasPrimaryTermColor").BackColor)
        Assert.AreEqual(ColorTranslator.FromHtml("#FFFF99"), Find(Of Label)(form, "laNotDelayedHasProductionTermColor").BackColor)

        Dim grid = master.DataGridView
        ' Finds the grid row by its order number. First throws if no row matches, which fails the
        ' test.
        Dim rowOf = Function(number As String) grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("order_number").Value) = number)
        Dim shown = Function(number As String)
                        ' Reads the colour really painted on screen, not the cell style. The point
                        ' is 3 pixels inside the bottom-right corner of the customer cell, clear
                        ' of the gridlines and of the text. CopyFromScreen copies that one pixel
                        ' into a 1×1 bitmap. ToHtml turns it into "#RRGGBB", for example
                        ' "#FF9999", so it compares directly with the legend strings.
                        Dim area = grid.GetCellDisplayRectangle(grid.Columns("customer").Index, rowOf(number).Index, False)
                        Dim at = grid.PointToScreen(New Point(area.Right - 3, area.Bottom - 3))
                        Using screen As New Bitmap(1, 1), g = Graphics.FromImage(screen)
                            g.CopyFromScreen(at, Point.Empty, New Size(1, 1))
                            Return ColorTranslator.ToHtml(screen.GetPixel(0, 0))
                        End Using
                    End Function
        Assert.AreEqual("#FF9999", shown("U-8001"), "delayed")
        Assert.AreEqual("#99FF99", shown("U-8002"), "primary term")
        Assert.AreEqual("#FFFF99", shown("U-8003"), "production term")

        Dim details = Find(Of RenraRel.ucDGV)(form, "UcDGVDetails")
        ' Before any click, the details grid holds the lines of the grid's first order.
        CollectionAssert.AreEquivalent({"Spinta ąžuolinė", "Stalas"}, Column(details, "product_name"), "lines of the first order")
        Dim cell = grid.GetCellDisplayRectangle(grid.Columns("order_number").Index, rowOf("U-8003").Index, False)
        ' A left press 3 pixels inside the order-number cell of U-8003.
        Dim press As New MouseEventArgs(MouseButtons.Left, 1, cell.X + 3, cell.Y + 3, 0)
        For Each handler In {"OnMouseDown", "OnMouseUp"}
            ' OnMouseDown and OnMouseUp are protected, so they are called through reflection. The
            ' grid's own click handling then runs as for a real click, without moving the cursor.
            GetType(DataGridView).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {press})
        Next
        Pump()
        ' After the click, the details grid follows the clicked order: U-8003 has only the one
        ' line.
        Assert.AreEqual({"Stalas"}, Column(details, "product_name"), "lines of the order clicked")
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub OrdersDelaysReportFiltersByLatenessAndDates()
        Dim form = OpenOrdersDelays()
        Pick(Find(Of ComboBox)(form, "cmbWarehouse"), "Cechas Nr. 8")
        ' Sets the lateness radio button and both date check boxes, previews, and returns the U-
        ' orders listed. The warehouse picked above stays fixed for every run.
        Dim run = Function(radio As String, postDates As Boolean, orderDates As Boolean)
                      Find(Of RadioButton)(form, radio).Checked = True
                      Find(Of CheckBox)(form, "cbPostDate").Checked = postDates
                      Find(Of CheckBox)(form, "cbOrderDate").Checked = orderDates
                      Click(form, "btnPreview")
                      Return Mine(Column(Find(Of RenraRel.ucDGV)(form, "UcDGVMaster"), "order_number"), "U-")
                  End Function
        Assert.AreEqual("U-8001,U-8004", run("rbCheckTerm", False, False), "late from the primary term")
        Assert.AreEqual("U-8001", run("rbCheckProductionTerm", False, False), "late from the production term")
        Assert.AreEqual("U-8002,U-8003", run("rbCheckNotLate", False, False), "not late")
        ' After the not-late run, the delay count label reads 0, because none of the listed orders
        ' is late.
        Assert.AreEqual("0", Find(Of Label)(form, "laDelayValue").Text)
        ' With the order-date filter on, U-8004 drops out. Only the orders placed in the last 30
        ' days remain.
        Assert.AreEqual("U-8001,U-8002,U-8003", run("rbCheckAll", False, True), "ordered in the last 30 days")
        Assert.AreEqual("U-8001", run("rbCheckAll", True, False), "posted in the last 30 days")
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    ' --- frmSupplierDeliveryReport ---

    Private Shared Function RunSupplierDelivery(form As Form, supplier As String, orderDates As Boolean, postDates As Boolean) As RenraRel.ucDGV
        Dim combo = Find(Of ComboBox)(form, "cmbSupplier")
        ' An empty supplier name selects index 0, the list's first entry. Under that entry, the
        ' report lists orders of several suppliers together.
        If supplier = "" Then combo.SelectedIndex = 0 Else Pick(combo, supplier)
        Find(Of CheckBox)(form, "cbOrderDate").Checked = orderDates
        Find(Of CheckBox)(form, "cbPostDate").Checked = postDates
        Click(form, "btnPreview")
        Return Find(Of RenraRel.ucDGV)(form, "ucdgvList")
    End Function

    <Test>
    Public Sub SupplierDeliveryReportShowsWhatTheSupplierDelivered()
        Dim form = OpenFromMenu(Of GarveDex.frmSupplierDeliveryReport)("tsmiSupplierDeliveryReport")
        ' Only suppliers are offered: a buyer from the same data must not be in the list.
        Dim suppliers = Find(Of ComboBox)(form, "cmbSupplier").Items.Cast(Of Object).Select(Function(i) i.ToString()).ToList()
        CollectionAssert.Contains(suppliers, "UAB Tiekėjas Beta")
        CollectionAssert.DoesNotContain(suppliers, "UAB Pirkėjas")
        Dim grid = RunSupplierDelivery(form, "UAB Tiekėjas Alfa", False, False)
        ' Turns each row, totals row left out, into one readable line. The "0.##" format drops
        ' trailing zeros, so a quantity of 10.0000 prints as "10".
        Dim lines = grid.DataGridView.Rows.Cast(Of DataGridViewRow).Take(grid.DataGridView.Rows.Count - 1).Select(Function(r) $"{r.Cells("supplier").Value} {r.Cells("product_name").Value}: {CDec(r.Cells("received_quantity").Value):0.##} received, {CDec(r.Cells("remaining_quantity").Value):0.##} left, {r.Cells("delay_days").Value} days late")
        CollectionAssert.AreEquivalent({"UAB Tiekėjas Alfa Spinta ąžuolinė: 10 received, 0 left, 5 days late", "UAB Tiekėjas Alfa Stalas: 2 received, 3 left, 10 days late"}, lines)
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub SupplierDeliveryReportFiltersByOrderAndPostingDates()
        Dim form = OpenFromMenu(Of GarveDex.frmSupplierDeliveryReport)("tsmiSupplierDeliveryReport")
        ' T-8011 appears twice because that order has two delivered lines.
        Assert.AreEqual("T-8011,T-8011,T-8012", Mine(Column(RunSupplierDelivery(form, "", False, False), "order_number"), "T-80"))
        Assert.AreEqual("T-8011,T-8011", Mine(Column(RunSupplierDelivery(form, "", True, False), "order_number"), "T-80"), "ordered in the last 30 days")
        Assert.AreEqual("T-8011,T-8011", Mine(Column(RunSupplierDelivery(form, "", False, True), "order_number"), "T-80"), "posted in the last 30 days")
        ' This supplier has nothing posted in the last 30 days, so the list is empty.
        CollectionAssert.IsEmpty(Column(RunSupplierDelivery(form, "UAB Tiekėjas Beta", False, True), "order_number"))
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    ' --- frmMeetingPlanReport ---

    ''' <summary>Drops an item of one region list on the other, as the list does when the mouse lets a dragged item go.</summary>
    Private Shared Sub DragRegion(source As ListBox, target As ListBox, region As String)
        Dim item = source.Items.Cast(Of Object).First(Function(i) i.ToString() = region)
        ' The list's private nested DragItem type is what its drop handler expects as drag data.
        ' It is built through reflection, with Source and Item filled in as a real drag would fill
        ' them.
        Dim dragType = source.GetType().GetNestedType("DragItem", BindingFlags.NonPublic)
        Dim drag = Activator.CreateInstance(dragType, True)
        dragType.GetField("Source").SetValue(drag, source)
        dragType.GetField("Item").SetValue(drag, item)
        Dim at = target.PointToScreen(New Point(5, 5))
        ' The drop point is 5 pixels inside the target list, in screen coordinates, as
        ' DragEventArgs carries them. Move is the allowed effect.
        Dim e As New DragEventArgs(New DataObject(drag), 0, at.X, at.Y, DragDropEffects.Move, DragDropEffects.None)
        For Each handler In {"OnDragOver", "OnDragDrop"}
            ' OnDragOver runs before OnDragDrop, the order of a real drag, so whatever the over
            ' handler sets up is in place when the drop handler runs.
            target.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
        Next
        Pump()
    End Sub

    <Test>
    Public Sub MeetingPlanShowsMeetingsInTheRegionsDroppedIntoTheSelectedList()
        Dim form = OpenFromMenu(Of GarveDex.frmMeetingPlanReport)("tsmiMeetingPlanReport")
        Dim notSelected = Find(Of ListBox)(form, "boxNotSelectedRegions")
        Dim selected = Find(Of ListBox)(form, "boxSelectedRegions")
        Pick(Find(Of ComboBox)(form, "cmbEmployee"), "Petraitis Petras")
        DragRegion(notSelected, selected, "Aštuntasis kraštas")
        ' The dropped region now appears only in the selected list and has left the other one.
        Assert.AreEqual({"Aštuntasis kraštas"}, selected.Items.Cast(Of Object).Select(Function(i) i.ToString()))
        CollectionAssert.DoesNotContain(notSelected.Items.Cast(Of Object).Select(Function(i) i.ToString()), "Aštuntasis kraštas")
        Click(form, "btnPreview")
        Dim grid = Find(Of RenraRel.ucDGV)(form, "ucdgvList")
        ' Only the meeting in the dropped region is listed: one row, with its note, town and
        ' importance.
        Assert.AreEqual({"Katalogas"}, Column(grid, "note"))
        Assert.AreEqual({"Aštuonmiestis"}, Column(grid, "town"))
        Assert.AreEqual({"Labai svarbus"}, Column(grid, "importance"))
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub MeetingPlanFiltersByEmployeeDatesTownAndRegionsDraggedBack()
        Dim form = OpenFromMenu(Of GarveDex.frmMeetingPlanReport)("tsmiMeetingPlanReport")
        Dim notSelected = Find(Of ListBox)(form, "boxNotSelectedRegions")
        Dim selected = Find(Of ListBox)(form, "boxSelectedRegions")
        Dim grid = Find(Of RenraRel.ucDGV)(form, "ucdgvList")
        Pick(Find(Of ComboBox)(form, "cmbEmployee"), "Petraitis Petras")
        DragRegion(notSelected, selected, "Aštuntoji žemė")
        ' Dragging the region back leaves the selected list empty. As the next assertion shows, an
        ' empty selected list means meetings in any region.
        DragRegion(selected, notSelected, "Aštuntoji žemė")
        CollectionAssert.IsEmpty(selected.Items)
        Click(form, "btnPreview")
        Assert.AreEqual({"Katalogas", "Kainos"}, Column(grid, "note"), "the last 30 days, any region")
        ' The town is typed in lower case instead of picked from the list, and the report still
        ' matches it.
        Find(Of ComboBox)(form, "cmbTown").Text = "aštuonkaimis"
        Click(form, "btnPreview")
        Assert.AreEqual({"Kainos"}, Column(grid, "note"), "the town as typed")
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    ' --- frmKonkursBusenos ---

    Private Shared Function OpenTenders() As frmKonkursBusenos
        MenuItem("tsmiKonkursBusen").PerformClick()
        ' Pump(500) gives the tender window time to open. Last then takes the newest of the open
        ' tender windows.
        Pump(500)
        Dim form = Application.OpenForms.OfType(Of frmKonkursBusenos).Last()
        ' The customer is chosen by its value, 8004, not by its displayed text.
        Find(Of ComboBox)(form, "cbCustomers").SelectedValue = 8004
        Return form
    End Function

    Private Shared Function Tenders(form As frmKonkursBusenos) As List(Of String)
        ' Each row becomes "tender name: state it moved to", so a whole grid compares as one list
        ' of strings.
        Return Find(Of DataGridView)(form, "DataGridView1").Rows.Cast(Of DataGridViewRow).Select(Function(r) $"{r.Cells("Konkurso pavadinimas").Value}: {r.Cells("Į būklę").Value}").ToList()
    End Function

    <Test>
    Public Sub TenderStatesAreListedAndExportedToExcel()
        Dim form = OpenTenders()
        Click(form, "btnPreview")
        Assert.AreEqual({"Mokyklos renovacija: Pasiūlymas", "Tilto statyba: Laimėtas"}, Tenders(form))
        Dim grid = Find(Of DataGridView)(form, "DataGridView1")
        Assert.AreEqual("Petraitis Petras", grid.Rows(0).Cells("Pardavėjas").Value)
        Assert.AreEqual("Aštuntasis kraštas", grid.Rows(0).Cells("Regionas").Value)

        ' The export goes to My Documents under a name carrying today's date. File.Delete does
        ' nothing if the file is absent. Deleting first means the read below sees the file this
        ' click writes, not one left from an earlier run.
        Dim file = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "KonkursuBusenos" & Now.ToString("yyyy-MM-dd") & ".xls")
        IO.File.Delete(file)
        Click(form, "btnPrint")
        Using stream = IO.File.OpenRead(file)
            ' HSSFWorkbook reads the old binary .xls format. The sheet's first cell holds the
            ' report title.
            Dim sheet = New NPOI.HSSF.UserModel.HSSFWorkbook(stream).GetSheetAt(0)
            Assert.AreEqual("Konkursų būsenos", sheet.GetRow(0).GetCell(0).StringCellValue)
            ' Collects the text of every cell in the sheet. LastRowNum is zero-based, hence the
            ' +1. GetRow returns Nothing for rows never written, which is why they are filtered
            ' out.
            Dim cells = Enumerable.Range(0, sheet.LastRowNum + 1).Select(Function(i) sheet.GetRow(i)).Where(Function(r) r IsNot Nothing).SelectMany(Function(r) r.Cells).Select(Function(c) c.ToString()).ToList()
            CollectionAssert.IsSupersetOf(cells, {"Konkurso pavadinimas", "Mokyklos renovacija", "Tilto statyba", "Laimėtas"})
        End Using
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub TenderStatesFilterByStateHistoryAndSubmissionDatesInEveryLanguage()
        Dim form = OpenTenders()
        ' Index 3 is the fourth state in the list. Only the tender in that state remains.
        Find(Of ComboBox)(form, "cbBusena").SelectedIndex = 3
        Click(form, "btnPreview")
        Assert.AreEqual({"Tilto statyba: Laimėtas"}, Tenders(form), "state")

        Find(Of ComboBox)(form, "cbBusena").SelectedIndex = 0
        ' Back to any state, but with the history check box on: only tenders that have a previous
        ' state are listed, and "Iš būklės" shows that previous state.
        Find(Of CheckBox)(form, "ChkIstorija").Checked = True
        Click(form, "btnPreview")
        Assert.AreEqual({"Mokyklos renovacija: Pasiūlymas"}, Tenders(form), "only tenders with a state history")
        Assert.AreEqual("Naujas", Find(Of DataGridView)(form, "DataGridView1").Rows(0).Cells("Iš būklės").Value)
        ' Closed so that OpenTenders, after the language switch, opens a fresh window built with
        ' the English texts.
        form.Close()

        MenuItem("tsmiEnglish").PerformClick()
        Try
            form = OpenTenders()
            ' A submission range from today to 20 days ahead leaves only the tender due within it.
            Find(Of DateTimePicker)(form, "dtpStart").Value = Today
            Find(Of DateTimePicker)(form, "dtpEnd").Value = Today.AddDays(20)
            Click(form, "btnPreview")
            Assert.AreEqual({"Mokyklos renovacija: Pasiūlymas"}, Tenders(form), "due in the next 20 days")
        Finally
            ' Switching back runs even when an assertion fails, so later tests still find the
            ' Lithuanian texts they assert.
            MenuItem("tsmiLithuanian").PerformClick()
        End Try
        CollectionAssert.IsEmpty(Dialogs)
    End Sub
End Class
