Imports JalbeRa.Core
Imports NUnit.Framework

''' <summary>The Projects menu: project management, reports, machines, worked time, work tasks, activity documents.</summary>
<TestFixture>
Public Class ProjectsTests
    ''' <summary>
    ''' Runs before each test and resets the shared dialog state. Several tests assert that Dialogs
    ''' is empty or holds given messages, and most tests assign their own OnModal handler, so
    ''' anything left over from an earlier test would change their results.
    ''' </summary>
    <SetUp>
    Public Sub ClearDialogs()
        Dialogs.Clear()
        DialogAnswer = Nothing
        OnModal = Nothing
    End Sub

    ''' <summary>Opens "Projektų vykdymo valdymas" and shows project 9001 for March 2024.</summary>
    Private Function OpenBuilding() As frmBuilding
        Dim f = OpenFromMenu(Of frmBuilding)("tsmiProjectManagement")
        Dim list = Find(Of ListBox)(f, "ListBox1")
        ' Selects the list entry whose DictionaryEntry key is 9001. If no such key exists,
        ' FindIndex gives -1, and setting SelectedIndex to -1 only clears the selection, so a
        ' missing project does not fail here.
        list.SelectedIndex = list.Items.Cast(Of DictionaryEntry).ToList().FindIndex(Function(d) CInt(d.Key) = 9001)
        Find(Of DateTimePicker)(f, "DateTimePicker1").Value = #3/15/2024#
        ' All three toggles start cleared, so the grid shows prices without markups, without VAT
        ' and with non-invoiced works still visible. The toggle test builds its expected numbers
        ' on this base: 570 becomes 600 with markups, then 726 with VAT.
        For Each name In {"CheckBox1", "CheckBox2", "CheckBox3"}
            Find(Of CheckBox)(f, name).Checked = False
        Next
        ' The tests read the grid as soon as this helper returns, so the load started by Button1
        ' has to have finished before the form is handed back.
        Find(Of Button)(f, "Button1").PerformClick()
        Pump()
        Return f
    End Function

    Private Shared Function Row(grid As DataGridView, name As String) As DataGridViewRow
        ' Matches on the "pav" cell and takes the first match. First throws when no row has that
        ' name, so a renamed or missing row fails the test at the lookup and not at a later
        ' assertion.
        Return grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("pav").Value) = name)
    End Function

    Private Shared Function Num(value As Object) As Decimal
        ' CDec turns a cell value into Decimal so that it compares equal to Decimal literals such
        ' as 570D in Assert.AreEqual.
        Return CDec(value)
    End Function

    Private Shared Sub ClickCell(grid As DataGridView, column As String, r As DataGridViewRow, Optional method As String = "OnCellClick")
        ' Calls the grid's protected handler (OnCellClick by default, or one passed by name such
        ' as OnCellDoubleClick) through reflection. The event args are built from the column's
        ' index and the row's index, so CellClick handlers run as if the user had clicked, with no
        ' mouse position needed.
        GetType(DataGridView).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(grid.Columns(column).Index, r.Index)})
    End Sub

    Private Shared Sub EditCell(grid As DataGridView, cell As DataGridViewCell, text As String)
        ' Making the cell current first is what lets BeginEdit open that cell.
        grid.CurrentCell = cell
        ' BeginEdit returns False when the cell is read-only or editing is cancelled. Asserting on
        ' it stops the test here instead of at a null EditingControl on the next line.
        Assert.IsTrue(grid.BeginEdit(True), "the cell opens for editing")
        grid.EditingControl.Text = text
        ' EndEdit commits the typed text, so the grid's parsing and end-edit handlers run just as
        ' they do after user typing.
        grid.EndEdit()
    End Sub

    Private Shared Function Visible(grid As DataGridView) As Integer
        ' Collapsing and expanding hide rows rather than remove them, so RowCount stays 13 while
        ' this count changes.
        Return grid.Rows.Cast(Of DataGridViewRow).Count(Function(r) r.Visible)
    End Function

    ''' <summary>
    ''' Opens a window that its menu item shows modally and runs the steps in it from its message
    ''' loop, so the dialogs they bring up reach OnModal (other, then the usual closing); gives the
    ''' error the steps ended with.
    ''' </summary>
    Private Shared Function RunModal(Of T As Form)(menu As String, steps As Action(Of Form), Optional other As Func(Of Form, Boolean) = Nothing) As String
        ' failed carries the exception text out of the modal window. started makes sure the steps
        ' are posted only once, even if OnModal is called again for another window of type T.
        Dim failed As String = Nothing, started As Boolean
        OnModal = Function(m)
                      ' Windows of other types go to other. Without an other handler they are
                      ' reported as not handled.
                      If TypeOf m IsNot T Then Return other IsNot Nothing AndAlso other(m)
                      ' BeginInvoke queues the steps so they run from the modal window's own
                      ' message loop, once it is running. The menu click that opened the window
                      ' does not return until the window closes.
                      If Not started Then m.BeginInvoke(Sub()
                                                            Try
                                                                steps(m)
                                                            Catch ex As System.Exception
                                                                ' The exception is caught inside the queued call and
                                                                ' kept as text, so a failing step reaches the test
                                                                ' as a non-null return value instead of escaping
                                                                ' from the message loop.
                                                                failed = ex.ToString()
                                                            Finally
                                                                ' Closing the window ends its modal loop, which lets
                                                                ' PerformClick return. Steps that already closed the
                                                                ' window themselves, as the documents test does with
                                                                ' btnClose, are not closed a second time.
                                                                If m.Visible Then m.Close()
                                                            End Try
                                                        End Sub)
                      started = True
                      Return True
                  End Function
        ' This returns only after the window has closed. By then failed holds the error text, or
        ' Nothing if every step finished.
        MenuItem(menu).PerformClick()
        Return failed
    End Function

    <Test>
    Public Sub BuildingShowsTheMonthsAccumulationOfAProject()
        Dim f = OpenBuilding()
        Dim grid = Find(Of DataGridView)(f, "DataGridView1")
        ' Components start hidden; the expand test counts 7 visible rows out of these 13.
        Assert.AreEqual(13, grid.RowCount, "2 estimates, 2 sections, 3 works, 6 components")
        Dim work = Row(grid, "Stogo dengimas")
        Assert.AreEqual({100D, 40D, 35D, 30D}, {"kiekis", "planas", "faktas", "atlikta"}.Select(Function(c) Num(work.Cells(c).Value)).ToArray())
        ' The month price is the completed quantity times the unit price. With the 30 completed
        ' and the unit price of 19 used without markups, that gives 570.
        Assert.AreEqual(570D, Num(work.Cells("men_kaina").Value), "month price without markups: 30 × 19")
        ' The estimate row sums the month prices of its works. Here only this work contributes, so
        ' the estimate also shows 570.
        Assert.AreEqual(570D, Num(Row(grid, "Stogas").Cells("men_kaina").Value))
        Assert.AreEqual(250D, Num(Row(grid, "Fasadas").Cells("men_kaina").Value), "not accepted: the done 50 × 5")
        Assert.AreEqual(600D, Num(Row(grid, "Stogdengio darbas").Cells("darbas").Value), "labour without markup")
        ' Each parent row receives its child's cost price unchanged, since this chain holds a
        ' single priced child at every level.
        Assert.AreEqual({1300D, 1300D, 1300D}, {"Stogo dengimas", "Stogo darbai", "Stogas"}.Select(Function(n) Num(Row(grid, n).Cells("savikaina").Value)).ToArray(), "cost price 13 × 100, summed up to the section and the estimate")
        ' Loading the project raised no message boxes.
        CollectionAssert.IsEmpty(Dialogs)
        f.Close()
    End Sub

    <Test>
    Public Sub BuildingMarkupVatAndNonInvoicedToggles()
        Dim f = OpenBuilding()
        Dim grid = Find(Of DataGridView)(f, "DataGridView1")
        ' Each toggle takes effect as soon as Checked changes, with no further click on Button1.
        Find(Of CheckBox)(f, "CheckBox1").Checked = True
        Assert.AreEqual(600D, Num(Row(grid, "Stogo dengimas").Cells("men_kaina").Value), "with markups: 30 × 20")
        Assert.AreEqual(720D, Num(Row(grid, "Stogdengio darbas").Cells("darbas").Value), "labour 600 × markup 1.2")
        Find(Of CheckBox)(f, "CheckBox2").Checked = True
        ' 600 × 1.21 = 726. VAT is applied on top of the markup already switched on.
        Assert.AreEqual(726D, Num(Row(grid, "Stogo dengimas").Cells("men_kaina").Value), "and VAT 21 %")
        Assert.IsTrue(Row(grid, "Langų keitimas").Visible)
        ' Works with nothing done in the month are hidden, not removed, so Row can still find them
        ' and report Visible as False.
        Find(Of CheckBox)(f, "CheckBox3").Checked = True
        Assert.IsFalse(Row(grid, "Langų keitimas").Visible, "nothing done in March")
        Assert.IsTrue(Row(grid, "Fasado dažymas").Visible)
        f.Close()
    End Sub

    <Test>
    Public Sub BuildingCompletedQuantityEditKeepsToTheDoneAndSumsAgain()
        Dim f = OpenBuilding()
        Dim grid = Find(Of DataGridView)(f, "DataGridView1")
        ' The typed 50 is capped at the quantity actually done, 35. The estimate's month price is
        ' then summed again from the capped value.
        EditCell(grid, Row(grid, "Stogo dengimas").Cells("atlikta"), "50")
        Assert.AreEqual(35D, Num(Row(grid, "Stogo dengimas").Cells("atlikta").Value), "no more than done (35)")
        Assert.AreEqual(665D, Num(Row(grid, "Stogas").Cells("men_kaina").Value), "35 × 19")
        ' A negative entry leaves the estimate's month price at 0, not a negative amount.
        EditCell(grid, Row(grid, "Stogo dengimas").Cells("atlikta"), "-3")
        Assert.AreEqual(0D, Num(Row(grid, "Stogas").Cells("men_kaina").Value))
        f.Close()
    End Sub

    <Test>
    Public Sub BuildingExpandsAndCollapses()
        Dim f = OpenBuilding()
        Dim grid = Find(Of DataGridView)(f, "DataGridView1")
        ' 13 rows minus 6 hidden components leaves 7 visible.
        Assert.AreEqual(7, Visible(grid), "estimates, sections and works")
        ' Button3 collapses the grid to the 2 estimate rows. Button2 brings back estimates,
        ' sections and works (7 rows), and "+" then adds this work's 3 components.
        Find(Of Button)(f, "Button3").PerformClick()
        Assert.AreEqual(2, Visible(grid))
        Find(Of Button)(f, "Button2").PerformClick()
        ClickCell(grid, "+", Row(grid, "Stogo dengimas"))
        Assert.AreEqual(10, Visible(grid), "and the work's 3 components")
        ' Button4 expands everything: 13 rows.
        Find(Of Button)(f, "Button4").PerformClick()
        Assert.AreEqual(13, Visible(grid))
        ' "+" on an expanded work hides its components again: 13 − 2 = 11. The remaining 1 of the
        ' 6 components belongs to the third work.
        ClickCell(grid, "+", Row(grid, "Fasado dažymas"))
        Assert.AreEqual(11, Visible(grid))
        f.Close()
    End Sub

    <Test>
    Public Sub BuildingFillsTheForma3Template()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "t9_forma3")
        IO.Directory.CreateDirectory(dir)
        Dim template = IO.Path.Combine(dir, "Forma3_projektai.xlsx")
        Dim shown = IO.Path.Combine(IO.Path.GetTempPath(), "Forma3_projektai.xlsx")
        ' The output is deleted first, so the File.Exists check proves this run wrote it.
        ' File.Delete does not throw when the file is absent.
        IO.File.Delete(shown)
        Dim app As New Microsoft.Office.Interop.Excel.Application
        Dim ws = app.Workbooks.Add().Sheets(1)
        ' The array holds address and text in pairs, which is why the loop steps by 2. The [start]
        ' and [end] markers delimit the block that is repeated for each estimate, and [next_job]
        ' and [next_estimate] mark where a row ends for each job and for each estimate.
        Dim cells = {"A1", "[client]", "B1", "[project_name]", "A3", "[start][estimate_name]", "B3", "[chapter_name]",
                     "A4", "[job_name]", "B4", "[amount]", "D4", "[cost][next_job]", "A5", "[total]", "B5", "[total_with_vat]", "D5", "[end][next_estimate]"}
        For i = 0 To cells.Length - 1 Step 2
            ws.Range(cells(i)).Value = cells(i + 1)
        Next
        ws.SaveAs(template)
        ' With this set to "0", Button8 fills the template without first asking for its location;
        ' the next test shows that "1" brings up the prompt.
        VelroroRegistry.SetVelroroParameter("1_frmBuilding_OpenTemplateWindows", "0")
        ' The second estimate gets a second chapter; its block still begins with the first.
        Execute("UPDATE turuz SET sk_eil_nr = 2, skyrius = 'Langai' WHERE tid = 9003")
        Dim f = OpenBuilding()
        ' Button7 brings up frmWriteToRegistry. The handler types the template path into its first
        ' TextBox and confirms with its first Button, and the next assertion shows the path was
        ' stored under "1_frmBuilding_Forma3".
        OnModal = Function(m)
                      If TypeOf m IsNot frmWriteToRegistry Then Return False
                      Descendants(m).OfType(Of TextBox).First().Text = template
                      Descendants(m).OfType(Of Button).First().PerformClick()
                      Return True
                  End Function
        Find(Of Button)(f, "Button7").PerformClick()
        Assert.AreEqual(template, VelroroRegistry.GetVelroroParameter("1_frmBuilding_Forma3", ""))
        Find(Of Button)(f, "Button8").PerformClick()
        ' The chapter data is restored right after filling, before the assertions, so later tests
        ' read the original rows.
        Execute("UPDATE turuz SET sk_eil_nr = 1, skyrius = 'Sienų darbai' WHERE tid = 9003")
        Assert.IsTrue(IO.File.Exists(shown), "the filled workbook is saved")
        Dim filled = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(shown).Sheets(1)
        ' InvariantCulture keeps numbers formatted the same whatever the machine's locale is.
        Dim v = Function(a As String) Convert.ToString(filled.Range(a).Value, Globalization.CultureInfo.InvariantCulture)
        ' The first estimate fills template rows 3-5, with its job on row 4 and totals of 600 and
        ' 600 × 1.21 = 726 on row 5. The second estimate repeats the block on rows 6-8, so its
        ' total lands in A8.
        Assert.AreEqual({"UAB Statyba", "Mokyklos renovacija", "Stogas", "Stogo darbai", "Stogo dengimas", "30", "600", "600", "726", "Fasadas", "Sienų darbai", "Fasado dažymas", "180"},
                        {v("A1"), v("B1"), v("A3"), v("B3"), v("A4"), v("B4"), v("D4"), v("A5"), v("B5"), v("A6"), v("B6"), v("A7"), v("A8")})
        CollectionAssert.IsEmpty(Dialogs)
        f.Close()
    End Sub

    <Test>
    Public Sub BuildingExportsTheGridToExcel()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "t9_projektas.xls")
        IO.File.Delete(file)
        Dim f = OpenBuilding()
        ' The save dialog is recognised by its type name. Its editable combo box (DropDown style)
        ' takes the file name, and "Save" confirms it.
        OnModal = Function(m)
                      If m.GetType().Name <> "DialogForm" Then Return False
                      Descendants(m).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                      Descendants(m).OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                      Return True
                  End Function
        Find(Of Button)(f, "Button6").PerformClick()
        Dim sheet = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(file).Sheets(1)
        ' The first three rows of column 1 hold the report title, the project name and the month
        ' as yyyy-MM.
        Assert.AreEqual({"Projektų vykdymo valdymas", "Mokyklos renovacija", "2024-03"}, {1, 2, 3}.Select(Function(r) CStr(sheet.Cells(r, 1).Value)).ToArray())
        f.Close()
    End Sub

    <Test>
    Public Sub BuildingAsksForTheTemplateWhenSetSo()
        Dim f = OpenBuilding()
        Dim asked As String = Nothing
        OnModal = Function(m)
                      ' Button5 opens frmFormParameters, where ticking CbOpenTemplateWindows
                      ' stores "1". frmWriteToRegistry, opened by Button8, is only recorded and
                      ' closed, so no template is filled.
                      If TypeOf m Is frmFormParameters Then
                          Find(Of CheckBox)(m, "CbOpenTemplateWindows").Checked = True
                      ElseIf TypeOf m Is frmWriteToRegistry Then
                          asked = m.Text
                      Else
                          Return False
                      End If
                      m.Close()
                      Return True
                  End Function
        Find(Of Button)(f, "Button5").PerformClick()
        Assert.AreEqual("1", VelroroRegistry.GetVelroroParameter("1_frmBuilding_OpenTemplateWindows", ""))
        Find(Of Button)(f, "Button8").PerformClick()
        Assert.AreEqual("Formos 3 šablono vieta", asked)
        ' Resetting to "0" keeps the template-filling test from being stopped by the location
        ' prompt.
        VelroroRegistry.SetVelroroParameter("1_frmBuilding_OpenTemplateWindows", "0")
        f.Close()
    End Sub

    <Test>
    Public Sub BuildingCarriesTheUnfinishedPlanOver()
        ' The carry-over writes to turuz_menuo, so the Finally block undoes it even when an
        ' assertion fails.
        Try
            Dim f = OpenBuilding()
            Find(Of Button)(f, "Button9").PerformClick()
            Assert.That(Dialogs, Has.Some.Contains("Kiekiai sėkmingai perkelti"))
            ' Expected results per work. Work 9001 is carried over by accepted quantity: March is
            ' cut to the accepted 30, and April gets 40 − 30 = 10. Work 9002 is carried over by
            ' done quantity: March keeps the 50 done, and April gets 100 − 50 = 50.
            Dim plan = Query("SELECT tid, DATE_FORMAT(men, '%m') m, p_kiekis FROM turuz_menuo WHERE tid IN (9001, 9002) ORDER BY tid, men")
            Assert.AreEqual({"9001 03 30", "9001 04 10", "9002 03 50", "9002 04 50"},
                            plan.Rows.Cast(Of DataRow).Select(Function(r) $"{r(0)} {r(1)} {CDec(r(2)):0}").ToArray(), "accepted 30 of 40; done 50 of 100")
            ' The grid still holds all 13 rows after the carry-over.
            Assert.AreEqual(13, Find(Of DataGridView)(f, "DataGridView1").RowCount)
            f.Close()
        Finally
            ' Removes the April rows and puts back the March plans: 40 for 9001 and 100 for 9002.
            Execute("DELETE FROM turuz_menuo WHERE tid IN (9001, 9002) AND men = '2024-04-01'")
            Execute("UPDATE turuz_menuo SET p_kiekis = IF(tid = 9001, 40, 100) WHERE tid IN (9001, 9002)")
        End Try
    End Sub
    <Test>
    Public Sub AccumulationReportShowsProjectCostsAndTheirMonths()
        ' These are filled inside the steps, which run in the modal window's loop, and are
        ' asserted after it closes. emptied starts at -1, so a step that was never reached cannot
        ' pass for an empty grid.
        Dim grid As String() = Nothing, months As String() = Nothing, settings As Boolean, emptied As Integer = -1
        Dim failed = RunModal(Of FormAccumulationReport)("tsmiSankaupine",
            Sub(m)
                Find(Of ComboBox)(m, "cbProjects").SelectedValue = 9001
                Find(Of DateTimePicker)(m, "dtpStart").Value = #2/1/2024#
                Find(Of DateTimePicker)(m, "dtpEnd").Value = #3/31/2024#
                Find(Of Button)(m, "btnPreview").PerformClick()
                Dim dgv = Find(Of DataGridView)(m, "DataGridView1")
                ' Each row becomes its selected columns joined with "|", with numbers formatted as
                ' 0.##.
                grid = dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", {1, 2, 3, 4, 7, 10, 11, 14}.Select(Function(c) $"{r.Cells(c).Value:0.##}"))).ToArray()
                Find(Of Button)(m, "btnMoreInfo").PerformClick()
                ' btnMoreInfo opens a frmDgv window. Last takes the newest open one.
                Dim popup = Application.OpenForms.OfType(Of ValsaTix.frmDgv).Last()
                months = Descendants(popup).OfType(Of DataGridView).First().Rows.Cast(Of DataGridViewRow).Select(Function(r) $"{r.Cells(0).Value} {r.Cells(1).Value:0.##} {r.Cells(4).Value:0.##}").ToArray()
                popup.Close()
                ' Switching to a customer without this project leaves the grid empty.
                Find(Of ComboBox)(m, "cbCustomers").SelectedValue = 11002
                Find(Of Button)(m, "btnPreview").PerformClick()
                emptied = dgv.RowCount
                ' btnMoreInfo on the empty grid must not raise any message; the Dialogs assertion
                ' below checks that.
                Find(Of Button)(m, "btnMoreInfo").PerformClick()
                ' btnSettings opens frmFormParameters, which the second handler marks as seen and
                ' closes.
                Find(Of Button)(m, "btnSettings").PerformClick()
            End Sub,
            Function(d)
                If TypeOf d IsNot frmFormParameters Then Return False
                settings = True
                d.Close()
                Return True
            End Function)
        Assert.IsNull(failed)
        Assert.AreEqual({"Statyba|Mokyklos renovacija|3520|1080|330|2710|180|2980"}, grid, "planned, done, accepted")
        Assert.AreEqual({"Vasaris(2024-02) 0 0", "Kovas(2024-03) 480 330"}, months)
        Assert.AreEqual(0, emptied, "another customer's projects: none")
        Assert.IsTrue(settings)
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub DailyReportShowsTheDaysWork()
        Dim f = OpenFromMenu(Of frmDienosAtaskaita)("tsmiDienosAtaskaita")
        Find(Of DateTimePicker)(f, "dtpDate").Value = #3/5/2024#
        Find(Of Button)(f, "btnPreview").PerformClick()
        ' Only this project's rows are kept, because the day may also hold work from other
        ' projects.
        Dim rows = Find(Of DataGridView)(f, "dgvVelroroDGV").Rows.Cast(Of DataGridViewRow).Where(Function(r) CStr(r.Cells(1).Value) = "Mokyklos renovacija")
        ' Each expected row reads section, work, quantity, workers and hours. Two workers at 8
        ' hours each give 16 hours on one work, and one worker gives 6 on the other.
        Assert.AreEqual({"Fasadas Fasado dažymas 50 Onaitė Ona 6", "Stogas Stogo dengimas 20 Onaitė Ona, Petraitis Petras 16"},
                        rows.Select(Function(r) $"{r.Cells(2).Value} {r.Cells(3).Value} {r.Cells(5).Value:0.##} {r.Cells(7).Value} {r.Cells(10).Value:0.##}").ToArray())
        CollectionAssert.IsEmpty(Dialogs)
        f.Close()
    End Sub

    <Test>
    Public Sub ManufactureStatisticFiltersAndExports()
        Dim f = OpenFromMenu(Of FrmManufactureStatistic)("tsmiGamybStatist")
        Find(Of ComboBox)(f, "cbProjects").SelectedValue = 9001
        Find(Of DateTimePicker)(f, "dtpStart").Value = #3/1/2024#
        Find(Of DateTimePicker)(f, "dtpEnd").Value = #3/31/2024#
        Dim grid = Find(Of DataGridView)(f, "DataGridView1")
        ' Each call clicks btnPreview again, so filters changed since the last call apply.
        Dim preview = Function() As String()
                          Find(Of Button)(f, "btnPreview").PerformClick()
                          Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) $"{r.Cells(1).Value} {r.Cells(4).Value:0.##}").ToArray()
                      End Function
        Assert.AreEqual({"9001 Stogo dengimas 50", "9002 Fasado dažymas 40"}, preview(), "labour of the works")
        ' Ticking ChkMedziagos adds the works' materials and machines: 2 works plus 3 such rows
        ' gives 5.
        Find(Of CheckBox)(f, "ChkMedziagos").Checked = True
        Assert.AreEqual(5, preview().Length, "and their materials and machines")
        Find(Of ComboBox)(f, "cbDarbuotojas").SelectedValue = 9001
        ' AreEquivalent ignores order. The worker filter keeps only that worker's works together
        ' with their materials and machines.
        CollectionAssert.AreEquivalent({"9001 Stogo dengimas 50", "9001 Čerpės 1000", "9001 Kranas 10"}, preview(), "works Petras worked on")
        Dim docs = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        ' The old export is deleted so that the file opened below was written by this btnPrint.
        IO.File.Delete(IO.Path.Combine(docs, "GamybStatistika.xls"))
        Find(Of Button)(f, "btnPrint").PerformClick()
        Assert.That(Dialogs, Has.Some.Contains("GamybStatistika.xls"))
        Dim sheet = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(IO.Path.Combine(docs, "GamybStatistika.xls")).Sheets("GamybStatistik")
        Assert.AreEqual({"C1 Objektas", "9001 Stogo dengimas"}, {CStr(sheet.Range("A1").Value), CStr(sheet.Range("B2").Value)})
        Find(Of Button)(f, "btnXML").PerformClick()
        ' XML names cannot contain spaces, so the space in the column name is written as _x0020_.
        StringAssert.Contains("<C2_x0020_Darbas>9001 Kranas</C2_x0020_Darbas>", IO.File.ReadAllText(IO.Path.Combine(docs, "GamybStatistika2.xml")))
        f.Close()
    End Sub
    ''' <summary>Opens the machine schedule for 7-20 January 2030 and gives the grid row of the crane (prid 9005).</summary>
    Private Function OpenMechGraph(ByRef crane As DataGridViewRow) As FormMechGraph
        Dim f = OpenFromMenu(Of FormMechGraph)("tsmiMechGraf")
        ' This period keeps the crane's reservations apart from the 2024 data the other tests use.
        Find(Of DateTimePicker)(f, "DateTimePickerNuo").Value = #1/7/2030#
        Find(Of DateTimePicker)(f, "DateTimePickerIki").Value = #1/20/2030#
        Pump()
        crane = Find(Of DataGridView)(f, "DataGridView1").Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("cprid").Value) = 9005)
        Return f
    End Function

    ''' <summary>Selects days of a machine row as the user does: double click on the last day, click on the first.</summary>
    Private Shared Sub SelectDays(f As Form, r As DataGridViewRow, firstDay As Integer, Optional lastDay As Integer = 0)
        Dim grid = Find(Of DataGridView)(f, "DataGridView1")
        ' Day columns are named cb followed by the day minus 6, so 8 January is cb2. The last day
        ' is marked by a double click. When lastDay is 0, only the first day is clicked.
        If lastDay > 0 Then ClickCell(grid, $"cb{lastDay - 6}", r, "OnCellDoubleClick")
        ClickCell(grid, $"cb{firstDay - 6}", r)
    End Sub

    Private Shared Function Reservation() As String
        ' Takes the newest reservation of machine 9005 (highest tnid) and returns its project,
        ' worker, first day, last day, rent flag, and a deleted flag of 1 or 0.
        Dim t = Query("SELECT uzid, darid, DATE_FORMAT(nuo_dat, '%d'), DATE_FORMAT(iki_dat, '%d'), nuoma, del_date IS NOT NULL FROM turuz_nuom WHERE prid = 9005 ORDER BY tnid DESC LIMIT 1")
        Return String.Join(" ", t.Rows(0).ItemArray)
    End Function

    <Test>
    Public Sub MechGraphAddsFlagsShortensAndDeletesReservations()
        ' Clearing the crane's reservations makes Reservation see only the ones this test creates.
        Execute("DELETE FROM turuz_nuom WHERE prid = 9005")
        Dim crane As DataGridViewRow = Nothing
        Dim f = OpenMechGraph(crane)
        Find(Of Button)(f, "BAddF").PerformClick()
        SelectDays(f, crane, 8, 10)
        Find(Of ComboBox)(f, "ComboBoxProjPrideti").SelectedValue = 9001
        Find(Of Button)(f, "BPrideti").PerformClick()
        ' The new reservation belongs to project 9001 and to worker 1, covers 8-10 January, and is
        ' neither rented nor deleted.
        Assert.AreEqual("9001 1 08 10 0 0", Reservation())
        ' Cells 3 to 5 (8-10 January) are marked "1", and the 11th, in cell 6, stays empty.
        Assert.AreEqual({"1", "1", "1", ""}, {3, 4, 5, 6}.Select(Function(c) Convert.ToString(crane.Cells(c).Value)).ToArray(), "8-10 January drawn")
        Dim day = crane.DataGridView.Columns("cb2")
        Assert.AreEqual("01 -08 3", $"{day.HeaderText} {day.DisplayIndex}", "a day column in its place")
        ' One click on a day inside the reservation is enough for saving to mark the whole
        ' reservation as rented.
        SelectDays(f, crane, 9)
        Find(Of CheckBox)(f, "cbNuoma").Checked = True
        Find(Of Button)(f, "bSave").PerformClick()
        Assert.AreEqual("9001 1 08 10 1 0", Reservation(), "rented")
        SelectDays(f, crane, 9, 10)
        Find(Of Button)(f, "BDelete").PerformClick()
        Assert.AreEqual("9001 1 08 09 1 0", Reservation(), "shortened to the 9th")
        ' Deleting the whole span sets the deleted flag rather than removing the row, so
        ' Reservation still finds it.
        SelectDays(f, crane, 8, 10)
        Find(Of Button)(f, "BDelete").PerformClick()
        Assert.AreEqual("9001 1 08 09 1 1", Reservation())
        ' One message per action, in order: added, saved, partly deleted, deleted.
        Assert.AreEqual({": Pridėta.", ": Išsaugota.", ": Ištrinta dalinai.", ": Ištrinta."}, Dialogs.ToArray())
        f.Close()
    End Sub

    <Test>
    Public Sub MechGraphLeavesOthersReservationsToTheirOwnersAndAdmins()
        Execute("DELETE FROM turuz_nuom WHERE prid = 9005")
        ' The reservation belongs to worker 9002, and worker 1 loses administrator rights, so both
        ' the delete and the save below are refused.
        Execute("INSERT INTO turuz_nuom (uzid, prid, darid, nuo_dat, iki_dat) VALUES (9001, 9005, 9002, '2030-01-08', '2030-01-10')")
        Execute("UPDATE dar SET adminas = 0 WHERE darid = 1")
        Try
            Dim crane As DataGridViewRow = Nothing
            Dim f = OpenMechGraph(crane)
            SelectDays(f, crane, 8, 10)
            Find(Of Button)(f, "BDelete").PerformClick()
            Find(Of CheckBox)(f, "cbNuoma").Checked = True
            Find(Of Button)(f, "bSave").PerformClick()
            ' The reservation is unchanged: same owner and days, not rented, not deleted.
            Assert.AreEqual("9001 9002 08 10 0 0", Reservation())
            Assert.AreEqual({": Galima ištrinti tik sau priklausančius įrašus.", ": Galima išsaugoti tik sau priklausančius įrašus."}, Dialogs.ToArray())
            f.Close()
        Finally
            ' Administrator rights are restored even if an assertion fails, since other tests rely
            ' on worker 1 being an administrator.
            Execute("UPDATE dar SET adminas = 1 WHERE darid = 1")
        End Try
    End Sub
    <Test>
    Public Sub WagesShowWorkedHoursAndEarningsAgainstThePrice()
        Dim f = OpenFromMenu(Of FormWages)("tsmiDirbtasLaikas")
        Find(Of DateTimePicker)(f, "DateTimePicker1").Value = #3/1/2024#
        Find(Of DateTimePicker)(f, "DateTimePicker2").Value = #3/31/2024#
        Find(Of ComboBox)(f, "ComboBox2").SelectedValue = 9001
        Dim grid = Find(Of DataGridView)(f, "DataGridView1")
        ' Only visible rows are read, because the worker filter hides rows rather than removing
        ' them.
        Dim rows = Function() grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible).Select(Function(r) String.Join("|", {"darbas", "data", "darbuotojas", "valandos", "uzdarbis", "pagal_valandas", "atlikimas", "balansas"}.Select(Function(c) $"{r.Cells(c).Value:0.##}"))).ToArray()
        ' Earnings add up from the days: 80 + 100 + 80 = 260 for the roofing work and 260 + 75 =
        ' 335 for the project. The balance is the hour-based amount minus the earnings: 19 − 260 =
        ' −241, 5 − 75 = −70 and 24 − 335 = −311.
        Assert.AreEqual({"Mokyklos renovacija||||335|24||-311", "Stogas||||260|19||-241", "Stogo dengimas||||260|19|35%|-241",
                         "|2024-03-05|Petraitis Petras|8|80|||", "|2024-03-05|Onaitė Ona|8|100|||", "|2024-03-06|Petraitis Petras|8|80|||",
                         "Fasadas||||75|5||-70", "Fasado dažymas||||75|5|25%|-70", "|2024-03-05|Onaitė Ona|6|75|||"}, rows())
        Find(Of ComboBox)(f, "ComboBox1").Text = "Onaitė Ona"
        Find(Of CheckBox)(f, "CheckBox1").Checked = True
        ' With the worker filter on, the other worker's two day rows are hidden: 9 − 2 = 7.
        Assert.AreEqual(7, rows().Length, "Petras' days hidden")
        ' The first row's earnings now count only the shown worker: 100 + 75 = 175.
        Assert.AreEqual(175D, CDec(grid(grid.Columns("uzdarbis").Index, 0).Value), "totals of the shown workers")
        Dim categories As Form = Nothing
        OnModal = Function(m)
                      If TypeOf m IsNot FormWorkerCategories Then Return False
                      categories = m
                      m.Close()
                      Return True
                  End Function
        Find(Of Button)(f, "Button1").PerformClick()
        Assert.IsNotNull(categories, "administrators open the worker categories")
        CollectionAssert.IsEmpty(Dialogs)
        ' Changing the end date reloads the grid at once. 1-2 March has no work, so no rows
        ' remain.
        Find(Of DateTimePicker)(f, "DateTimePicker2").Value = #3/2/2024#
        Assert.AreEqual(0, grid.RowCount, "a period with no work")
        ' Worker 9099 has no entry in the worker list. The row has 4 day hours and no night hours.
        Execute("INSERT INTO turuz_diena_darb (id, td_id, darid, d_val, n_val) VALUES (9005, 9002, 9099, '04:00', '00:00')")
        Try
            ' The worker filter is switched off and the full month brought back, so the inserted
            ' row shows with an empty name and earnings of 0.
            Find(Of CheckBox)(f, "CheckBox1").Checked = False
            Find(Of DateTimePicker)(f, "DateTimePicker2").Value = #3/31/2024#
            CollectionAssert.Contains(rows(), "|2024-03-06||4|0|||", "a worker missing from the list earns 0")
        Finally
            Execute("DELETE FROM turuz_diena_darb WHERE id = 9005")
        End Try
        f.Close()
    End Sub
    <Test>
    Public Sub WorkTaskShowsTheMonthsMaterialsAndSavesWhatWasDone()
        ' Saved done quantities are cleared so the row count checked below comes from this run
        ' only.
        Execute("DELETE FROM WorkTask_atl_k WHERE proj_id = 9001")
        Dim shown As String() = Nothing, again As String = Nothing, saved As DataTable = Nothing
        Dim failed = RunModal(Of FormWorkTask)("tsmiDarbuUzduotys",
            Sub(m)
                Dim list = Find(Of ListBox)(m, "ListBox1")
                list.SelectedIndex = list.Items.Cast(Of DictionaryEntry).ToList().FindIndex(Function(d) CInt(d.Key) = 9001)
                Find(Of MonthCalendar)(m, "MonthCalendar1").SetDate(#3/15/2024#)
                Dim grid = Find(Of DataGridView)(m, "DataGridView1")
                Dim view = Sub() Find(Of Button)(m, "Button1").PerformClick()
                ' Names are trimmed, and the final Trim drops the trailing spaces left when unit
                ' and quantity are empty, as on section rows.
                Dim visibleRows = Function() grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible).Select(Function(r) $"{CStr(r.Cells("pav").Value).Trim()} {r.Cells("vnt").Value} {r.Cells("kiekis").Value}".Trim()).ToArray()
                view()
                shown = visibleRows()
                Dim cerpes = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("pav").Value).Trim() = "Čerpės")
                ' Saving 100 and then 120 for the same material and month must leave a single row,
                ' with the second value replacing the first.
                EditCell(grid, cerpes.Cells("atlikta"), "100")
                Find(Of Button)(m, "Button2").PerformClick()
                EditCell(grid, cerpes.Cells("atlikta"), "120")
                Find(Of Button)(m, "Button2").PerformClick()
                ' A date in mid-March is stored as the first day of the month.
                saved = Query("SELECT eil_nr, kiekis FROM WorkTask_atl_k WHERE proj_id = 9001 AND dat = '2024-03-01'")
                view()
                Dim r3 = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("pav").Value).Trim() = "Čerpės")
                ' Done 120 against the planned 400 gives 120 / 400 = 30 %.
                again = $"{r3.Cells("atlikta").Value} {r3.Cells("visas").Value} {r3.Cells("proc").Value}"
            End Sub)
        Assert.IsNull(failed)
        Assert.AreEqual({"Stogas", "Darbo jėga žm.val. 20", "Čerpės vnt 400", "Mechanizmai maš.val. 4", "Fasadas", "Darbo jėga žm.val. 20", "Dažai l 30"}, shown)
        Assert.AreEqual(1, saved.Rows.Count, "one row a material and month")
        Assert.AreEqual(120D, CDec(saved.Rows(0)("kiekis")))
        Assert.AreEqual("120 120 30", again, "done this month, in all, per cent of the plan")
        CollectionAssert.IsEmpty(Dialogs)
    End Sub
    <Test>
    Public Sub DocumentsAreAddedEditedGivenWorkersAndFilesExportedAndDeleted()
        Dim upload = IO.Path.Combine(IO.Path.GetTempPath(), "t9_leidimas.pdf")
        IO.File.WriteAllText(upload, "leidimas")
        Dim sep = IO.Path.DirectorySeparatorChar
        Dim export = $"C:{sep}VelroroFailaiDarbiniai{sep}_WorkingFiles{sep}Exported{sep}DokumentuEksportas.xlsx"
        IO.File.Delete(export)
        ' Clears rows for uzid 9101 from all three tables so the inserts below start from a clean
        ' state on every run.
        For Each table In {"dok_list", "uz_add", "uz"}
            Execute($"DELETE FROM {table} WHERE uzid = 9101")
        Next
        Execute("INSERT INTO uz (uzid, uzpoz, uzdat, eil_nr, uz_nr, uz_objektas) VALUES (9101, 'D', NOW(), 900, 'S-1', 'Rangos sutartis')")
        Execute("INSERT INTO dok_list (did, uzid, dtip, pavad, failas, pdata) VALUES (9101, 9101, 1, 'sutartis.pdf', 'sutartis1.pdf', NOW())")
        ' Extra workers are stored as ids, each followed by ";".
        Execute("INSERT INTO uz_add (uzid, papild_darid) VALUES (9101, '9002;')")
        Dim uzid As Integer, listed As String = Nothing, chosen As String = Nothing, workers As String = Nothing, file As String = Nothing, stored As DataTable = Nothing
        Dim failed = RunModal(Of FormDocuments)("tsmiActivityDocuments",
            Sub(docs)
                Dim grid = Find(Of DataGridView)(docs, "DataGridView1")
                Dim old = grid.Rows.Cast(Of DataGridViewRow).First(Function(x) CInt(x.Cells("uzid").Value) = 9101)
                ' FormattedValue gives the shown texts: the stored category number appears as its
                ' name, and worker ids appear as names.
                listed = String.Join("|", {"id", "docNr", "docCat", "docName", "workers", "file"}.Select(Function(c) old.Cells(c).FormattedValue))
                grid.CurrentCell = old.Cells("docCat")
                grid.BeginEdit(True)
                Dim category = CType(grid.EditingControl, ComboBox)
                category.SelectedIndex = category.FindStringExact("Brėžinys")
                ' Moving the current cell commits the combo-box choice, and the query that follows
                ' reads the stored category number.
                grid.CurrentCell = old.Cells("docName")
                chosen = $"{old.Cells("docCat").FormattedValue} {Query("SELECT dtip FROM dok_list WHERE did = 9101").Rows(0)(0)}"
                Find(Of Button)(docs, "btnNewDocument").PerformClick()
                ' The new document is appended as the last row, and its uzid is used to query the
                ' stored data later.
                Dim r = grid.Rows(grid.RowCount - 1)
                uzid = CInt(r.Cells("uzid").Value)
                EditCell(grid, r.Cells("docNr"), "V-7")
                EditCell(grid, r.Cells("docName"), "Statybos leidimas")
                EditCell(grid, r.Cells("notes"), "Skubu")
                ClickCell(grid, "workers", r)
                Dim all = Find(Of ComboBox)(docs, "cmbWorkers").Items.Cast(Of DataRowView).ToList()
                ' Both selectors are set by index in cmbWorkers' list, so they have to list the
                ' workers in the same order.
                Find(Of ComboBox)(docs, "cmbAddWorkers1").SelectedIndex = all.FindIndex(Function(d) CInt(d.Row(0)) = 9001)
                Find(Of Button)(docs, "btnPlus1").PerformClick()
                Find(Of ComboBox)(docs, "cmbAddWorkers2").SelectedIndex = all.FindIndex(Function(d) CInt(d.Row(0)) = 9002)
                ' btnDone writes the chosen workers' names into the cell, while their ids are
                ' stored as "9001;9002;".
                Find(Of Button)(docs, "btnDone").PerformClick()
                workers = CStr(r.Cells("workers").Value)
                ' btnAddFile opens the file dialog, which the second handler answers with the
                ' upload path and "Open". The stored name comes back in the row's filePath cell.
                Find(Of Button)(docs, "btnAddFile").PerformClick()
                file = CStr(r.Cells("filePath").Value)
                ' Clicking the file cell downloads the file into the AtsiuntimaiFtp folder
                ' (checked below) and tries to open it.
                ClickCell(grid, "file", r)
                stored = Query("SELECT u.uz_nr, u.uz_objektas, u.pastaba, a.papild_darid, l.pavad, l.failas FROM uz u JOIN uz_add a ON a.uzid = u.uzid JOIN dok_list l ON l.uzid = u.uzid WHERE u.uzid = @p0", uzid)
                ' btnPrint writes the export workbook checked after the window closes.
                Find(Of Button)(docs, "btnPrint").PerformClick()
                grid.CurrentCell = r.Cells("docName")
                ' btnRemDoc acts on the current row. The deletion sets uz.del_date and removes the
                ' uz_add row, as the last query confirms.
                Find(Of Button)(docs, "btnRemDoc").PerformClick()
                ' Closing the form here means RunModal's Finally block finds it already hidden.
                Find(Of Button)(docs, "btnClose").PerformClick()
            End Sub,
            Function(m)
                If m.GetType().Name <> "DialogForm" Then Return False
                Descendants(m).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = upload
                Descendants(m).OfType(Of Button).First(Function(x) x.Text = "Open").PerformClick()
                Return True
            End Function)
        Assert.IsNull(failed)
        Assert.AreEqual("900|S-1|Sutartis|Rangos sutartis|Ona Onaitė|sutartis.pdf", listed)
        Assert.AreEqual("Brėžinys 4", chosen, "the category chosen in the cell, shown and stored")
        Assert.AreEqual("Petras Petraitis, Ona Onaitė", workers)
        Assert.AreEqual({"V-7", "Statybos leidimas", "Skubu", "9001;9002;", "t9_leidimas.pdf", file}, stored.Rows(0).ItemArray)
        ' The uploaded copy under the FTP folder must hold the same text that was written before
        ' the upload.
        Assert.AreEqual("leidimas", IO.File.ReadAllText(IO.Path.Combine(Environment.GetEnvironmentVariable("CYTANO_FTP_DIR"), "docs", "docs", file)), "uploaded by FTP")
        Assert.IsTrue(IO.File.Exists($"C:{sep}VelroroFailaiDarbiniai{sep}_WorkingFiles{sep}AtsiuntimaiFtp{sep}{file}"), "and downloaded again")
        Dim sheet = New Microsoft.Office.Interop.Excel.Application().Workbooks.Open(export).Sheets(1)
        Assert.AreEqual("VEIKLOS DOKUMENTAI", CStr(sheet.Range("A1").Value))
        ' The document's exact cell is not fixed, so rows 6-25 and columns 1-12 are searched for
        ' its name.
        Assert.IsTrue(Enumerable.Range(6, 20).Any(Function(r) Enumerable.Range(1, 12).Any(Function(c) CStr(sheet.Cells(r, c).Value) = "Statybos leidimas")), "the document's row")
        Assert.AreEqual(1, Query("SELECT 1 FROM uz WHERE uzid = @p0 AND del_date IS NOT NULL AND NOT EXISTS (SELECT 1 FROM uz_add WHERE uzid = @p0)", uzid).Rows.Count, "deleted")
        ' Opening the downloaded file needs a program that opens it (xdg-open); there is none here.
        Assert.That(Dialogs, [Is].Empty.Or.EqualTo({"pgWorkPlace.ShowDrawing: Cannot find the specified file"}))
    End Sub
End Class
