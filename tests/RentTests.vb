Imports NUnit.Framework
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>Rent → rent report and account statement; Bookkeeping → general journal and turnover
''' (data: tests/data/11_rent.sql, March 2019).</summary>
<TestFixture>
Public Class RentTests
    ''' <summary>
    ''' Pending work keyed by the exact form type it waits for. An entry is removed as soon as a
    ''' window of that type claims it, so an entry still present after the menu click means no such
    ''' window appeared. InModal asserts exactly this.
    ''' </summary>
    Private ReadOnly handlers As New Dictionary(Of Type, Action(Of Form))
    ''' <summary>
    ''' Holds the first exception thrown inside a window's work or while closing it; later ones are
    ''' dropped. The work runs from the window's message loop, outside the test's own call stack, so
    ''' the exception is parked here and rethrown by InModal after the window is gone.
    ''' </summary>
    Private failure As Exception

    ''' <summary>
    ''' Clears the shared dialog log, the preset answer and the modal hook, plus this fixture's
    ''' pending handlers and stored failure. A handler or exception left by one test therefore can't
    ''' be picked up by the next.
    ''' </summary>
    <SetUp>
    Public Sub ClearDialogs()
        Dialogs.Clear()
        DialogAnswer = Nothing
        OnModal = Nothing
        handlers.Clear()
        failure = Nothing
    End Sub

    ''' <summary>Runs work in the next window of type T shown with ShowDialog, then closes it. The work
    ''' runs from the window's own message loop, so the watcher still closes message boxes.</summary>
    Private Sub OnWindow(Of T As Form)(work As Action(Of T))
        ' A second registration for the same type replaces the first if no window claimed it yet.
        ' The cast back to T lets one dictionary hold work for different form types.
        handlers(GetType(T)) = Sub(f) work(DirectCast(f, T))
        ' One hook serves all pending types: it matches on the shown form's runtime type, so a
        ' form of a class derived from T is not matched. Returning False leaves the form
        ' unhandled.
        OnModal = Function(f)
                      Dim w As Action(Of Form) = Nothing
                      If Not handlers.TryGetValue(f.GetType(), w) Then Return False
                      ' The entry is removed before the work is queued, so a later window of the
                      ' same type is not handled again.
                      handlers.Remove(f.GetType())
                      ' BeginInvoke posts the delegate to the thread owning the form's handle. It
                      ' runs once that thread's message loop picks it up, that is, while the
                      ' dialog is being shown.
                      f.BeginInvoke(Sub()
                                        Try
                                            Pump()
                                            w(f)
                                        Catch ex As Exception
                                            ' Only the first failure is kept, since that one
                                            ' usually explains what followed.
                                            If failure Is Nothing Then failure = ex
                                        End Try
                                        ' Close sits in its own Try and runs even when the work
                                        ' failed, so the modal loop still ends and the test cannot
                                        ' hang on an open dialog. If Close itself throws, Hide
                                        ' also ends a ShowDialog.
                                        Try
                                            f.Close()
                                        Catch ex As Exception
                                            If failure Is Nothing Then failure = ex
                                            f.Hide()
                                        End Try
                                    End Sub)
                      ' Tells the hook's caller that this form was taken over.
                      Return True
                  End Function
    End Sub

    ''' <summary>
    ''' Arms the handler and clicks the menu item. When the item opens T with ShowDialog,
    ''' PerformClick returns only after the window has closed. The method then fails if T never
    ''' opened, and rethrows the first error raised inside it.
    ''' </summary>
    Private Sub InModal(Of T As Form)(menuName As String, work As Action(Of T))
        OnWindow(work)
        MenuItem(menuName).PerformClick()
        Assert.IsFalse(handlers.ContainsKey(GetType(T)), menuName & " opened no " & GetType(T).Name)
        If failure IsNot Nothing Then Throw failure
    End Sub

    ''' <summary>
    ''' Year and month are typed as text rather than selected, then BReport is clicked and messages
    ''' are pumped so the grid is filled before the caller reads it.
    ''' </summary>
    Private Shared Sub Report(form As Form, year As String, month As String)
        Find(Of ComboBox)(form, "ComboBox1").Text = year
        Find(Of ComboBox)(form, "ComboBox2").Text = month
        Find(Of Button)(form, "BReport").PerformClick()
        Pump()
    End Sub

    ''' <summary>
    ''' A negative row counts from the end: with RowCount 4, row -1 reads index 3, the total row.
    ''' FormattedValue gives the text as displayed, so expected numbers use the grid's comma
    ''' decimals.
    ''' </summary>
    Private Shared Function Cell(grid As DataGridView, row As Integer, column As String) As String
        Return CStr(grid(column, If(row < 0, grid.RowCount + row, row)).FormattedValue)
    End Function

    ''' <summary>
    ''' Returns the displayed text of every row, total row included, so expected arrays end with the
    ''' total.
    ''' </summary>
    Private Shared Function Column(grid As DataGridView, name As String) As String()
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(name).FormattedValue)).ToArray()
    End Function

    ''' <summary>
    ''' Asserts the file exists first, so a missing export fails with the file name rather than an
    ''' Excel error. Only the first sheet is returned.
    ''' </summary>
    Private Shared Function OpenSheet(file As String) As Excel.Worksheet
        Assert.IsTrue(IO.File.Exists(file), file & " not written")
        Return CType(New Excel.Application().Workbooks.Open(file).Sheets(1), Excel.Worksheet)
    End Function

    ''' <summary>The workbook the Excel stand-in wrote to the temp folder when the code made Excel visible.</summary>
    Private Shared Function ShownBook(since As Date) As String
        ' Picks the most recently written Book*.xlsx in the temp folder. Callers pass a time one
        ' second before the export click, so a workbook left by an earlier run is rejected.
        Dim file = IO.Directory.GetFiles(IO.Path.GetTempPath(), "Book*.xlsx").OrderByDescending(Function(b) IO.File.GetLastWriteTime(b)).FirstOrDefault()
        Assert.IsTrue(file IsNot Nothing AndAlso IO.File.GetLastWriteTime(file) >= since, "no workbook shown")
        Return file
    End Function

    ''' <summary>
    ''' An empty cell yields Nothing, which the export test checks with IsNull. Numbers come back as
    ''' plain numbers, for example 50 rather than "50,00".
    ''' </summary>
    Private Shared Function Text(sheet As Excel.Worksheet, row As Integer, col As Integer) As String
        Return CStr(CType(sheet.Cells(row, col), Excel.Range).Value)
    End Function

    <Test>
    Public Sub RentReportShowsTheMonthPerCustomerOrderAndProductWithTotal()
        InModal(Of FormRent)("tsmiRentReport1",
            Sub(f)
                Report(f, "2019", "03")
                Dim grid = Find(Of DataGridView)(f, "DataGridView1")
                CollectionAssert.AreEqual({"UAB Be sutarties", "UAB Statybų nuoma", "UAB Statybų nuoma"}, Column(grid, "Customer").Take(3))
                ' Three rent rows and the total: 50,00 + 87,10 + 122,58 = 259,68.
                CollectionAssert.AreEqual({"50,00", "87,10", "122,58", "259,68"}, Column(grid, "Total over the period_Rental fee"))
                ' Row -1 is the total row, which sums quantities too.
                Assert.AreEqual("10,000", Cell(grid, -1, "Starting balance_Quantity"))
                Assert.AreEqual("31,000", Cell(grid, -1, "End balance_Quantity"))
                ' The customer without a rent contract is flagged (c1) and shown yellow; c1..c3 are hidden.
                Assert.AreEqual(Color.Yellow, grid.Rows(0).DefaultCellStyle.BackColor)
                Assert.AreNotEqual(Color.Yellow, grid.Rows(1).DefaultCellStyle.BackColor)
                ' Or, unlike OrElse, evaluates all three, and the assertion passes only if each of
                ' the three columns is hidden.
                Assert.IsFalse(grid.Columns(1).Visible Or grid.Columns(2).Visible Or grid.Columns(3).Visible)
                Assert.AreEqual(DataGridViewContentAlignment.MiddleRight, grid.Columns("Starting balance_Quantity").DefaultCellStyle.Alignment)
            End Sub)
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub EachReportKindShowsItsOwnPartAndUnchecksTheOthers()
        InModal(Of FormRent)("tsmiRentReport1",
            Sub(f)
                Dim grid = Find(Of DataGridView)(f, "DataGridView1")
                ' All five kind boxes, used to check that only the box just ticked stays ticked.
                Dim kinds = {"CbSumReport", "CbDelivery", "CbReturn", "CbRemainderStart", "CbRemainderEnd"}
                ' Each entry holds the checkbox to tick, the column that kind fills, and its
                ' expected values joined with "|", total last.
                For Each kind In {({"CbSumReport", "Total over the period_Rental fee", "50,00|209,67|259,67"}),
                                  ({"CbDelivery", "Delivery_Quantity", "5,000|20,000|25,000"}),
                                  ({"CbReturn", "Return_Quantity", "4,000|4,000"}),
                                  ({"CbRemainderStart", "Starting balance_Quantity", "10,000|10,000"}),
                                  ({"CbRemainderEnd", "End balance_Quantity", "5,000|6,000|20,000|31,000"})}
                    Find(Of CheckBox)(f, kind(0)).Checked = True
                    Report(f, "2019", "03")
                    Assert.AreEqual(kind(2), String.Join("|", Column(grid, kind(1))), kind(0))
                    ' Counting ticked boxes after each report proves that ticking one kind unticks
                    ' the previous one.
                    Assert.AreEqual(1, kinds.Count(Function(k) Find(Of CheckBox)(f, k).Checked), kind(0))
                Next
            End Sub)
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub ClientFilterListsTheMonthsTenantsAndRejectsUnknownOnesAndEmptyMonthsAreReported()
        InModal(Of FormRent)("tsmiRentReport1",
            Sub(f)
                Dim grid = Find(Of DataGridView)(f, "DataGridView1")
                ' A month without data leaves the grid empty and records exactly one message box.
                Report(f, "2019", "01")
                Assert.AreEqual(0, grid.RowCount)
                Assert.AreEqual(1, Dialogs.Count, "no data")
                Find(Of ComboBox)(f, "ComboBox2").Text = "03"
                Find(Of CheckBox)(f, "CbClient").Checked = True
                Dim clients = Find(Of ComboBox)(f, "ComboBox3")
                ' With the client filter on, the list holds only the two customers that have data
                ' in the report month.
                Assert.AreEqual(2, clients.Items.Count)
                clients.SelectedIndex = clients.FindStringExact("UAB Be sutarties")
                Report(f, "2019", "03")
                CollectionAssert.AreEqual({"UAB Be sutarties", "50,00"}, {Cell(grid, 0, "Customer"), Cell(grid, -1, "Total over the period_Rental fee")})
                ' The filtered report keeps one customer row plus the total row.
                Assert.AreEqual(2, grid.RowCount)
                ' A name not in the list is rejected with a second message box, and the grid keeps
                ' the previous two rows.
                clients.Text = "UAB Nėra tokio"
                Report(f, "2019", "03")
                Assert.AreEqual(2, Dialogs.Count, "unknown client")
                Assert.AreEqual(2, grid.RowCount)
            End Sub)
    End Sub

    <Test>
    Public Sub RentReportExportWritesTheWorkbookUnderExportWithoutHiddenColumns()
        Dim file = IO.Path.Combine(Application.StartupPath, "Export", "Nuomos ataskaita 03-2019.xlsx")
        ' Deleting the file first makes OpenSheet's existence check prove that this run wrote it.
        If IO.File.Exists(file) Then IO.File.Delete(file)
        InModal(Of FormRent)("tsmiRentReport1",
            Sub(f)
                Report(f, "2019", "03")
                Find(Of Button)(f, "BExport").PerformClick()
                Pump()
            End Sub)
        CollectionAssert.IsEmpty(Dialogs)
        Dim sheet = OpenSheet(file)
        Assert.AreEqual("Nuomos ataskaita", Text(sheet, 1, 1))
        StringAssert.StartsWith("Nuomotojas: UAB Testas", Text(sheet, 2, 1))
        Assert.AreEqual("Vieneto", Text(sheet, 5, 10))
        ' Rows from 7: three rent rows and the total; Flag, adrid and prid (hidden) are left out, so
        ' the 42 columns become 39.
        CollectionAssert.AreEqual({"UAB Be sutarties", "Kaunas, Laisvės al. 2", "50", "259,68"},
                                  {Text(sheet, 7, 1), Text(sheet, 7, 6), Text(sheet, 7, 39), Text(sheet, 10, 39).Replace(".", ",")})
        ' Nothing is written past column 39.
        Assert.IsNull(Text(sheet, 7, 40))
    End Sub

    <Test>
    Public Sub SettingsHideColumnsAndReloadTheReportWhenTheMonthChanges()
        ' Element 0 of the command line is the executable path, so element 6 is the sixth program
        ' argument. It prefixes the saved form settings.
        Dim prefix = Environment.GetCommandLineArgs()(6) & "_FormRent_"
        Try
            InModal(Of FormRent)("tsmiRentReport1",
                Sub(f)
                    Dim grid = Find(Of DataGridView)(f, "DataGridView1")
                    Report(f, "2019", "03")
                    ' Both the parameters window and the column window can be pending at once,
                    ' because handlers are keyed by type. The inner one is armed from within the
                    ' outer window's work, just before its button opens it.
                    OnWindow(Of frmFormParameters)(
                        Sub(p)
                            Find(Of CheckBox)(p, "CbFillFormAfterChangingSettings").Checked = True
                            OnWindow(Of RenraRel.frmHideColumns)(
                                Sub(h)
                                    ' Unticking an item in the column list hides that column once
                                    ' confirmed.
                                    Find(Of CheckedListBox)(h, "CheckedListBox1").SetItemChecked(5, False) ' Object
                                    Find(Of Button)(h, "btnConfirm").PerformClick()
                                End Sub)
                            Find(Of Button)(p, "BHideShowTableColumns").PerformClick()
                        End Sub)
                    Find(Of Button)(f, "Button2").PerformClick()
                    Assert.IsFalse(grid.Columns("Object").Visible)
                    ' No report click follows. With the fill setting on, changing the month alone
                    ' must reload the grid, and the hidden column must stay hidden after the
                    ' reload.
                    Find(Of ComboBox)(f, "ComboBox2").Text = "02"
                    Pump()
                    CollectionAssert.AreEqual({"A-11001", ""}, Column(grid, "Delivery_Act No"))
                    Assert.IsFalse(grid.Columns("Object").Visible)
                End Sub)
        Finally
            ' Resets both saved settings even when an assertion failed, so later tests open the
            ' form with them cleared.
            JalbeRa.Core.VelroroRegistry.SetVelroroParameter(prefix & "FillFormAfterChangingSettings", "0")
            JalbeRa.Core.VelroroRegistry.SetVelroroParameter(prefix & "VisibleColumns", "")
        End Try
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub AccountStatementInvoicesTheTickedRowsForTheRegistryWarehouseOnce()
        ' Invoices for both addresses are removed, then one old invoice is inserted for 11002.
        ' That customer's row is therefore already invoiced, and the test checks that it is not
        ' invoiced again.
        Execute("DELETE FROM nuomos_saskaitos WHERE adrid IN (11001, 11002)")
        Execute("INSERT INTO nuomos_saskaitos (adrid, metai, menuo, suma_be_pvm, pvm_suma, suma_su_pvm, sask_nr, sask_data) VALUES (11002, 2019, 3, 50, 10.5, 60.5, 'NU-OLD', '2019-03-31')")
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\VELRORO9001_" & JalbeRa.MySQL.ConnInfo.CustomerCompany & "\URL", "SANDPAID", "1")
        InModal(Of BillReport)("tsmiRentReport2",
            Sub(f)
                Report(f, "2019", "03")
                Dim grid = Find(Of DataGridView)(f, "DataGridView1")
                CollectionAssert.AreEqual({"UAB Be sutarties", "UAB Statybų nuoma", ""}, Column(grid, "Customer"))
                CollectionAssert.AreEqual({"50,0000", "209,6700", "259,6700"}, Column(grid, "Rental fee"))
                ' The invoiced row can't be ticked; the others start ticked.
                CollectionAssert.AreEqual({True, False}, {grid(0, 0).ReadOnly, grid(0, 1).ReadOnly})
                Assert.AreEqual(True, grid(0, 1).Value)
                Find(Of Button)(f, "BBill").PerformClick()
                Pump()
                StringAssert.StartsWith("NU-201903-", Cell(grid, 1, "Invoice No."))
                ' After billing, the newly invoiced row is locked as well.
                Assert.IsTrue(grid(0, 1).ReadOnly)
            End Sub)
        CollectionAssert.IsEmpty(Dialogs)
        Dim rows = Query("SELECT adrid, paid, suma_be_pvm, suma_su_pvm, darid FROM nuomos_saskaitos WHERE adrid IN (11001, 11002) ORDER BY adrid")
        ' Two rows: the inserted old invoice and one new invoice for 11001, with no duplicate for
        ' 11002.
        Assert.AreEqual(2, rows.Rows.Count)
        ' The gross amount keeps the inserted row's ratio: 209,67 × 1,21 = 253,7007, stored as
        ' 253,70.
        CollectionAssert.AreEqual({11001, 1, 209.67D, 253.7D, 1}, rows.Rows(0).ItemArray)
    End Sub

    <Test>
    Public Sub AccountStatementExportWritesTheWorkbook()
        Dim file = IO.Path.Combine(Application.StartupPath, "Export", "Dokumentas.xlsx")
        If IO.File.Exists(file) Then IO.File.Delete(file)
        ' With the invoice rows removed, both customers appear in the export unbilled.
        Execute("DELETE FROM nuomos_saskaitos WHERE adrid IN (11001, 11002)")
        InModal(Of BillReport)("tsmiRentReport2",
            Sub(f)
                Report(f, "2019", "03")
                Find(Of Button)(f, "BExport").PerformClick()
                Pump()
            End Sub)
        CollectionAssert.IsEmpty(Dialogs)
        Dim sheet = OpenSheet(file)
        ' The total cell holds a SUM formula over the two data rows, C7:C8, not a computed value.
        CollectionAssert.AreEqual({"Nuomos mokestis", "1", "UAB Be sutarties", "50", "UAB Statybų nuoma", "=SUM(C7:C8)"},
                                  {Text(sheet, 6, 3), Text(sheet, 7, 1), Text(sheet, 7, 2), Text(sheet, 7, 3), Text(sheet, 8, 2), CType(sheet.Cells(9, 3), Excel.Range).Formula})
    End Sub

    <Test>
    Public Sub GeneralJournalGroupsWithSubtotalsAndFiltersAndExports()
        ' Opened without a modal loop, so the test drives the form directly and closes it itself
        ' in Finally.
        Dim f = OpenFromMenu(Of FormTransactionLogSheet)("tsmiTransactionLogSheet")
        Try
            Find(Of DateTimePicker)(f, "FromPicker").Value = New Date(2019, 3, 1)
            Find(Of DateTimePicker)(f, "ToPicker").Value = New Date(2019, 3, 31)
            Find(Of TextBox)(f, "TextBox1").Text = "110"
            Find(Of Button)(f, "btnMarkAll").PerformClick()
            Find(Of Button)(f, "btnPreview").PerformClick()
            Dim grid = Find(Of DataGridView)(f, "DataGridView1")
            ' Grouped by date (the default): subtotal rows are not numbered; the last row is the grand total.
            CollectionAssert.AreEqual({"1", "2", "", "3", "", ""}, Column(grid, "Serial Number"))
            ' Row 2 is the first date subtotal, labelled in the Rate column: the two entries of
            ' that date total 290,00.
            CollectionAssert.AreEqual({"Viso: 2019-03-05", "290,00"}, {Cell(grid, 2, "Rate"), Cell(grid, 2, "Debit")})
            CollectionAssert.AreEqual({"410,00", "420,00"}, {Cell(grid, -1, "Debit"), Cell(grid, -1, "Currency Credit")})
            Dim grouping = Find(Of CheckedListBox)(f, "GroupingListBox")
            ' Unticking grouping 0 and ticking grouping 3 regroups by account, so subtotals carry
            ' the account code.
            grouping.SetItemChecked(0, False)
            grouping.SetItemChecked(3, True)
            Dim currency = Find(Of ComboBox)(f, "CurrencyBox")
            currency.SelectedIndex = currency.FindStringExact("USD")
            Find(Of Button)(f, "btnPreview").PerformClick()
            CollectionAssert.AreEqual({"S-11003", "", ""}, Column(grid, "Document"))
            CollectionAssert.AreEqual({"Viso: 11020", "100,00"}, {Cell(grid, 1, "Rate"), Cell(grid, 1, "Currency Debit")})
            ' One second back, so a workbook written in the same second still counts as new.
            Dim since = Now.AddSeconds(-1)
            Find(Of Button)(f, "btnExport").PerformClick()
            Dim sheet = OpenSheet(ShownBook(since))
            ' Row 1 holds headers and data starts in row 2, so the grid's first entry and its
            ' subtotal follow directly.
            CollectionAssert.AreEqual({"Serial Number", "S-11003", "Viso: 11020"}, {Text(sheet, 1, 1), Text(sheet, 2, 3), Text(sheet, 3, 11)})
        Finally
            f.Close()
        End Try
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub TurnoverByAccountsAndMonthsIsShownPrintedAndExported()
        Dim f = OpenFromMenu(Of FormCirculationReport)("tsmiCirculationReport")
        Try
            Dim fromBox = Find(Of ComboBox)(f, "FromBox"), toBox = Find(Of ComboBox)(f, "ToBox")
            fromBox.SelectedIndex = fromBox.FindStringExact("2019-03")
            toBox.SelectedIndex = toBox.FindStringExact("2019-03")
            Find(Of TextBox)(f, "TextBox1").Text = "1102"
            Dim fill = Environment.GetCommandLineArgs()(6) & "_FormCirculationReport_FillFormAfterChangingSettings"
            ' The fill setting is on only while accounts are marked. Marking alone then fills the
            ' grid, and Finally switches the setting back off.
            JalbeRa.Core.VelroroRegistry.SetVelroroParameter(fill, "1")
            Try
                Find(Of Button)(f, "btnMarkAll").PerformClick()
            Finally
                JalbeRa.Core.VelroroRegistry.SetVelroroParameter(fill, "0")
            End Try
            Dim grid = Find(Of DataGridView)(f, "DataGridView1")
            ' With filter 1102 only account 11020 is marked, plus the total row.
            CollectionAssert.AreEqual({"11020", ""}, Column(grid, "Code"), "filled with the accounts just marked")
            Find(Of TextBox)(f, "TextBox1").Text = "110"
            Find(Of Button)(f, "btnMarkAll").PerformClick()
            Find(Of Button)(f, "btnPreview").PerformClick()
            CollectionAssert.AreEqual({"11010", "11020", "11030", ""}, Column(grid, "Code"))
            CollectionAssert.AreEqual({"50,00", "290,00", "120,00", "220,00"},
                {Cell(grid, 1, "Opening debit"), Cell(grid, 1, "Debit turnover"), Cell(grid, 1, "Credit turnover"), Cell(grid, 1, "Closing debit")})
            CollectionAssert.AreEqual({"Iš viso:", "410,00", "340,00"}, {Cell(grid, -1, "Name"), Cell(grid, -1, "Debit turnover"), Cell(grid, -1, "Closing credit")})
            ' Detailed: a row per account and month.
            Find(Of CheckBox)(f, "DetailsBox").Checked = True
            fromBox.SelectedIndex = fromBox.FindStringExact("2019-02")
            Find(Of Button)(f, "btnPreview").PerformClick()
            ' Detailed mode gives one row per account and month, newest month first, then the
            ' total row.
            CollectionAssert.AreEqual({"2019-03", "2019-02", "2019-03", "2019-02", "2019-03", ""}, Column(grid, "Period"))
            Dim printed As String = Nothing
            ' Armed before the export click. The print window's text is captured, and then the
            ' handler closes the window.
            OnWindow(Of FormPrint)(Sub(p) printed = Descendants(p).OfType(Of RichTextBox).Single().Text)
            Dim since = Now.AddSeconds(-1)
            Find(Of Button)(f, "btnExport").PerformClick()
            Pump()
            ' The printed text is tab-separated, one line per grid row.
            StringAssert.Contains("11020" & vbTab & "2019-02" & vbTab & "Pirkėjų skolos" & vbTab & "0,00", printed)
            StringAssert.DoesNotContain("mytable", printed)
            Dim sheet = OpenSheet(ShownBook(since))
            ' The workbook has a header row, then data from row 2, with the total label in row 7.
            CollectionAssert.AreEqual({"Kodas", "11010", "Iš viso:"}, {Text(sheet, 1, 1), Text(sheet, 2, 1), Text(sheet, 7, 3)})
        Finally
            f.Close()
        End Try
        CollectionAssert.IsEmpty(Dialogs)
    End Sub
End Class
