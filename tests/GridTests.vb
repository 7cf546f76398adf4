Imports NUnit.Framework
Imports JalbeRa.Core

''' <summary>
''' The report grid (ucDGV) behind every report, through frmSupplierDeliveryReport, and the column
''' dialogs of the Form* windows, through FormRent.
''' </summary>
<TestFixture>
Public Class GridTests
    ''' <summary>
    ''' Registry parameter names for this report grid's settings are this key plus a suffix such as
    ''' "PermanentVisibleColumns" or "DisplayColumns", so clearing those names removes what an
    ''' earlier run stored.
    ''' </summary>
    Private Const Key As String = "prc_supplier_delivery_report_0_dgv"

    ''' <summary>
    ''' Runs before each test, so recorded dialogs, a canned answer and a modal handler from the
    ''' previous test cannot carry over into the next one.
    ''' </summary>
    <SetUp>
    Public Sub ClearDialogs()
        Dialogs.Clear()
        DialogAnswer = Nothing
        OnModal = Nothing
    End Sub

    ''' <summary>Opens the report from its menu and previews supplier 4001's order lines.</summary>
    Private Shared Function OpenReport() As GarveDex.frmSupplierDeliveryReport
        ' Clicking the close-all menu item first means the report form returned below is not one
        ' that an earlier test left open.
        MenuItem("tsmiCloseAllWindows").PerformClick()
        Dim form = OpenFromMenu(Of GarveDex.frmSupplierDeliveryReport)("tsmiSupplierDeliveryReport")
        Dim supplier = Find(Of ComboBox)(form, "cmbSupplier")
        ' FindIndex gives -1 when no item has the value 4001, and setting SelectedIndex to -1 only
        ' clears the selection, so a missing supplier shows up as wrong grid data in the
        ' assertions rather than here.
        supplier.SelectedIndex = supplier.Items.Cast(Of ValueText).ToList().FindIndex(Function(v) CInt(v.Value) = 4001)
        Find(Of Button)(form, "btnPreview").PerformClick()
        ' Pump lets the work queued by the preview click run before the form is handed back and
        ' its grid is read.
        Pump()
        Return form
    End Function

    Private Shared Function ReportGrid(form As Form) As DataGridView
        ' The assertions read the DataGridView inside the ucDGV control, so they see the same rows
        ' and columns that the control displays.
        Return Find(Of RenraRel.ucDGV)(form, "ucdgvList").DataGridView
    End Function

    Private Shared Function Column(grid As DataGridView, name As String) As String()
        ' FormattedValue is used instead of Value, so the compared strings are the displayed
        ' texts, such as "100,00" with a decimal comma and dates without the time.
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(name).FormattedValue)).ToArray()
    End Function

    ''' <summary>A mouse click on a column header, as the grid raises it.</summary>
    Private Shared Sub HeaderClick(grid As DataGridView, column As String, button As MouseButtons)
        ' Row index -1 addresses the header row, and the 5,5 point lies inside the header cell;
        ' the wrapped MouseEventArgs carries the button, so left and right clicks reach the grid's
        ' handlers as different clicks.
        Dim e As New DataGridViewCellMouseEventArgs(grid.Columns(column).Index, -1, 5, 5, New MouseEventArgs(button, 1, 5, 5, 0))
        ' OnColumnHeaderMouseClick is protected, so it is invoked by reflection; it raises
        ' ColumnHeaderMouseClick to every subscriber as a real click would, with no mouse input
        ' needed.
        GetType(DataGridView).GetMethod("OnColumnHeaderMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {e})
        Pump()
    End Sub

    <Test>
    Public Sub GridShowsTheReportAsItsFieldListSaysWithATotalsRow()
        ' Clearing the stored visible-column list makes the grid fall back to its field list, so
        ' columns chosen in another test cannot change what is asserted here.
        VelroroRegistry.SetVelroroParameter(Key & "PermanentVisibleColumns", "")
        Dim form = OpenReport()
        Dim grid = ReportGrid(form)
        Assert.IsFalse(grid.Columns("uzid").Visible, "hidden by the field list")
        Assert.AreEqual("Užsakymo Nr.", grid.Columns("order_number").HeaderText)
        ' The fourth row is the totals row: its order_number cell carries the count label for the
        ' three data rows, and its date cell stays empty.
        CollectionAssert.AreEqual({"T-4001", "T-4001", "T-4002", "Iš viso: 3"}, Column(grid, "order_number"))
        CollectionAssert.AreEqual({"2024-03-01", "2024-03-01", "2024-03-05", ""}, Column(grid, "order_date"), "dates without the time")
        ' 100,00 + 2,50 + 40,00 = 142,50, so the totals row holds the sum of the ordered
        ' quantities.
        CollectionAssert.AreEqual({"100,00", "2,50", "40,00", "142,50"}, Column(grid, "ordered_quantity"), "sum in the totals row")
        ' The value stays a Decimal, so the number is shown through the column's cell style and is
        ' not turned into text in the data.
        Assert.IsInstanceOf(Of Decimal)(grid(grid.Columns("received_quantity").Index, 0).Value)
        Assert.AreEqual(DataGridViewContentAlignment.MiddleRight, grid.Columns("received_quantity").DefaultCellStyle.Alignment)
        Assert.IsTrue(grid.Rows(0).Cells("delay_days").Style.Font.Bold, "bold column")
        ' A null cell Font means the cell inherits the grid's font, unlike the delay_days cells,
        ' which get an explicit bold font.
        Assert.IsNull(grid.Rows(0).Cells("supplier").Style.Font)
        Assert.IsTrue(grid.Columns("supplier").ReadOnly)
        Assert.AreEqual("Filtras: Tiekėjas", Find(Of Label)(form, "laFilterCondition").Text)
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub HeaderClickSortsByRunningTheReportAgainAfterTheFormClosedItsConnection()
        ' The name is changed once before the report opens and once after it has loaded; seeing
        ' the second value after the header click proves that sorting fetched the rows again
        ' instead of reordering the loaded ones.
        Execute("UPDATE pr_zodynas SET pr_pavad = 'Ąsotis' WHERE pr_id = 4002")
        Dim grid = ReportGrid(OpenReport())
        Execute("UPDATE pr_zodynas SET pr_pavad = 'Ąsotis molinis' WHERE pr_id = 4002")
        HeaderClick(grid, "product_name", MouseButtons.Left)
        ' In ascending order "Ąsotis molinis" comes first, so Ą sorts with A and not after Z; the
        ' totals row, whose name is empty, still comes last.
        CollectionAssert.AreEqual({"Ąsotis molinis", "Kabelis 3x2.5", "Varžtas M8", ""}, Column(grid, "product_name"))
        ' A second left click on the same header reverses the order.
        HeaderClick(grid, "product_name", MouseButtons.Left)
        CollectionAssert.AreEqual({"Varžtas M8", "Kabelis 3x2.5", "Ąsotis molinis", ""}, Column(grid, "product_name"))
        Assert.AreEqual("Iš viso: 3", grid(grid.Columns("order_number").Index, 3).Value, "the totals row stays last")
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub ChosenColumnsAndWidthsAreKeptForTheReport()
        ' The Finally block clears both stored settings, so a failed assertion cannot leave column
        ' choices behind for the other tests.
        Try
            VelroroRegistry.SetVelroroParameter(Key & "PermanentVisibleColumns", "")
            Dim grid = ReportGrid(OpenReport())
            Dim offered As New List(Of String)
            ' The handler answers only the column-selection dialog; returning False for any other
            ' form leaves that form unhandled by this test.
            OnModal = Function(f)
                          If TypeOf f IsNot RenraRel.frmSelectColumns Then Return False
                          Dim list = Find(Of CheckedListBox)(f, "cklbColumns")
                          For i = 0 To list.Items.Count - 1
                              offered.Add(list.Items(i).ToString())
                              ' Each item pairs a caption with a column name in Value, so
                              ' unchecking by the Value "unit" targets that column whatever its
                              ' caption says.
                              If CType(list.Items(i), StrValueText).Value = "unit" Then list.SetItemChecked(i, False)
                          Next
                          Find(Of Button)(f, "btnOK").PerformClick()
                          Return True
                      End Function
            ' A right click on a header, here the supplier header, brings up the column-selection
            ' dialog.
            HeaderClick(grid, "supplier", MouseButtons.Right)
            Assert.AreEqual(12, offered.Count)
            CollectionAssert.DoesNotContain(offered, "Užsakymo ID", "columns the field list hides are not offered")
            Assert.IsFalse(grid.Columns("unit").Visible)
            ' The width is set straight on the column; reopening the report then shows whether the
            ' width was stored along with the visibility.
            grid.Columns("product_name").Width = 170

            ' OpenReport closes all windows first, so this grid belongs to a new form and every
            ' assertion that follows checks values read back from storage.
            grid = ReportGrid(OpenReport())
            Assert.IsFalse(grid.Columns("unit").Visible)
            Assert.IsTrue(grid.Columns("supplier").Visible)
            Assert.AreEqual(170, grid.Columns("product_name").Width)
            CollectionAssert.IsEmpty(Dialogs)
        Finally
            VelroroRegistry.SetVelroroParameter(Key & "PermanentVisibleColumns", "")
            VelroroRegistry.SetVelroroParameter(Key & "DisplayColumns", "")
        End Try
    End Sub

    <Test>
    Public Sub PrintPreviewsTheGridAndItsPrintButtonPrintsToTheFileChosenInThePrintDialog()
        ' Assume makes NUnit report the test as inconclusive rather than failed when no printer is
        ' installed.
        Assume.That(Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0, "needs a printer (.ci/run sets up CUPS PDF)")
        ' The file is deleted first so that, when it exists later, it can only have been written
        ' by this run.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "cytano-grid-print.ps")
        IO.File.Delete(file)
        Dim form = OpenReport()
        ' Three states: Nothing until the preview dialog appears, then whether the output file
        ' already existed at that moment.
        Dim writtenByPreview As Boolean? = Nothing
        Dim saves = 0
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' Mono's print, save and preview dialogs (their texts are Mono's).
        OnModal = Function(f)
                      ' Dialogs are told apart by their captions and button texts, so the handler
                      ' depends on the exact texts of Mono's dialogs.
                      If f.Text = "Print" Then
                          Descendants(f).OfType(Of CheckBox).First(Function(b) b.Text = "Print to fil&e").Checked = True
                          Descendants(f).OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                      ElseIf f.Text = "Save As" AndAlso saves > 0 Then ' asked again: give up
                          f.Close()
                          Application.OpenForms.OfType(Of PrintPreviewDialog).ToList().ForEach(Sub(p) p.Close())
                      ElseIf f.Text = "Save As" Then
                          saves += 1
                          ' The Save As window is a private form; its owner field leads to the
                          ' FileDialog, whose private fileNameComboBox holds the name that the
                          ' Save button reads.
                          Dim dialog = f.GetType().GetField("owner", flags).GetValue(f)
                          CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dialog), ComboBox).Text = file
                          Descendants(f).OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                      ElseIf TypeOf f Is PrintPreviewDialog AndAlso writtenByPreview Is Nothing Then
                          writtenByPreview = False
                          f.BeginInvoke(Sub()
                                            Pump()
                                            ' Checked before anything is printed; a file found
                                            ' here would mean the preview itself had written
                                            ' output.
                                            writtenByPreview = IO.File.Exists(file)
                                            Dim bar = Descendants(f).OfType(Of ToolBar).First()
                                            ' The preview's first toolbar button is pressed
                                            ' through the protected OnButtonClick, which is
                                            ' expected to start printing and so brings up the
                                            ' Print and Save As dialogs handled above.
                                            GetType(ToolBar).GetMethod("OnButtonClick", flags).Invoke(bar, {New ToolBarButtonClickEventArgs(bar.Buttons(0))})
                                            f.Close()
                                        End Sub)
                      End If
                      ' True is returned for each of the three dialog kinds that this handler
                      ' deals with, and False for every other form.
                      Return f.Text = "Print" OrElse f.Text = "Save As" OrElse TypeOf f Is PrintPreviewDialog
                  End Function
        Find(Of Button)(form, "btnPrint").PerformClick()
        ' Comparing with False rather than with Nothing also proves that the preview dialog came
        ' up at all.
        Assert.AreEqual(False, writtenByPreview, "the preview came up and printed nothing")
        ' "%!PS" opens every PostScript file, so this shows that the print went to the file name
        ' entered in Save As.
        StringAssert.StartsWith("%!PS", IO.File.ReadAllText(file))
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub ExportWritesExcelWithNumbersAndCsvIntoTheExportFolderItMakes()
        VelroroRegistry.SetVelroroParameter(Key & "PermanentVisibleColumns", "")
        ' The path is built from parts with the platform separator; on Mono "C:" is an ordinary
        ' directory name, which GetFullPath resolves under the current directory.
        Dim folder = IO.Path.GetFullPath(String.Join(IO.Path.DirectorySeparatorChar, {"C:", "VelroroFailaiDarbiniai", "_WorkingFiles", "Exported"}))
        ' Deleting the folder recursively lets the test check that the export creates the folder
        ' itself.
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        Dim form = OpenReport()
        Dim menu = Find(Of RenraRel.ucMenuButton)(form, "btnMenuExport").Menu
        ' The text file has the data rows of the visible columns, each value followed by ";".
        menu.Items(1).PerformClick()
        ' Only the first line is compared; the file has three lines for the three data rows, so
        ' neither a header nor a totals line is written.
        CollectionAssert.AreEqual({"T-4001;2024-03-01;UAB Tinklelis;4001;Varžtas M8;vnt;100,00;2024-03-10;100,00;2024-03-12;0,00;2;"},
                                  IO.File.ReadAllLines(IO.Path.Combine(folder, "ucDGVcsv.txt")).Take(1))
        Assert.AreEqual(3, IO.File.ReadAllLines(IO.Path.Combine(folder, "ucDGVcsv.txt")).Length)
        ' Items(0) is the Excel export, which writes ucDGV.xls into the same folder.
        menu.Items(0).PerformClick()
        Using stream = IO.File.OpenRead(IO.Path.Combine(folder, "ucDGV.xls"))
            ' NPOI's HSSFWorkbook reads the binary .xls format.
            Dim sheet = New NPOI.HSSF.UserModel.HSSFWorkbook(stream).GetSheetAt(0)
            Assert.AreEqual("Tiekėjo pristatymo ataskaita", sheet.GetRow(0).GetCell(0).StringCellValue)
            ' Row index 3 holds the column captions, and row 0 the report title; cells below are
            ' found by the position of their caption text.
            Dim header = sheet.GetRow(3).Cells.Select(Function(c) c.StringCellValue).ToList()
            Dim quantity = sheet.GetRow(4).GetCell(header.IndexOf("Užsakytas kiekis"))
            Assert.AreEqual(NPOI.SS.UserModel.CellType.Numeric, quantity.CellType)
            ' The quantity is stored as a numeric cell with the value 100, not as the text
            ' "100,00".
            Assert.AreEqual(100, quantity.NumericCellValue)
            Assert.AreEqual("4001", sheet.GetRow(4).GetCell(header.IndexOf("Prekės kodas")).StringCellValue, "text stays text")
            ' Rows 4 to 6 hold the three data rows, so the totals row lands at index 7.
            Assert.AreEqual("Iš viso: 3", sheet.GetRow(7).GetCell(0).StringCellValue)
        End Using
    End Sub

    <Test>
    Public Sub FormRentKeepsColumnsHiddenFromItsHeaderAndItsFormOptions()
        ' The seventh command-line argument, followed by "_FormRent_", makes the prefix under
        ' which FormRent's settings are stored.
        Dim prefix = Environment.GetCommandLineArgs()(6) & "_FormRent_"
        ' An exception thrown inside the BeginInvoke callback would not reach NUnit, so it is kept
        ' here and rethrown after the menu click returns.
        Dim failure As System.Exception = Nothing
        Dim shown As Boolean
        Try
            VelroroRegistry.SetVelroroParameter(prefix & "VisibleColumns", "")
            VelroroRegistry.SetVelroroParameter(prefix & "FillFormAfterChangingSettings", "0")
            ' A stored 1 here lets the test check later that the options dialog shows the stored
            ' value and then saves the changed one.
            VelroroRegistry.SetVelroroParameter(prefix & "CloseApplicationWhenFinished", "1")
            OnModal = Function(rent)
                          If TypeOf rent IsNot FormRent Then Return False
                          ' The handler clears itself at once, so dialogs that open later from
                          ' inside FormRent are not taken for FormRent.
                          OnModal = Nothing
                          rent.BeginInvoke(Sub()
                                               Try
                                                   Find(Of ComboBox)(rent, "ComboBox1").Text = "2024"
                                                   Find(Of ComboBox)(rent, "ComboBox2").Text = "03"
                                                   Find(Of Button)(rent, "BReport").PerformClick()
                                                   Dim grid = Find(Of DataGridView)(rent, "DataGridView1")
                                                   OnModal = Function(h)
                                                                 If TypeOf h IsNot RenraRel.frmHideColumns Then Return False
                                                                 Find(Of CheckedListBox)(h, "CheckedListBox1").SetItemChecked(5, False) ' Object
                                                                 Find(Of Button)(h, "btnConfirm").PerformClick()
                                                                 Return True
                                                             End Function
                                                   HeaderClick(grid, "Customer", MouseButtons.Right)
                                                   Assert.IsFalse(grid.Columns("Object").Visible)
                                                   ' Running the report again rebuilds the grid, so
                                                   ' Object staying hidden shows that the choice was
                                                   ' read back from storage.
                                                   Find(Of Button)(rent, "BReport").PerformClick()
                                                   Assert.IsFalse(grid.Columns("Object").Visible, "read back under the form's name")
                                                   Assert.IsTrue(grid.Columns("Customer").Visible)
                                                   OnModal = Function(p)
                                                                 If TypeOf p IsNot frmFormParameters Then Return False
                                                                 ' The checkbox is read before it is unchecked,
                                                                 ' recording whether the stored 1 was shown; after
                                                                 ' the dialog closes, the stored value is expected to
                                                                 ' be "0".
                                                                 Dim close = Find(Of CheckBox)(p, "CbCloseApplicationWhenFinished")
                                                                 shown = close.Checked
                                                                 close.Checked = False
                                                                 p.Close()
                                                                 Return True
                                                             End Function
                                                   Find(Of Button)(rent, "Button2").PerformClick()
                                               Catch ex As System.Exception
                                                   failure = ex
                                               End Try
                                               ' FormRent is closed whether or not an assertion
                                               ' failed, so the menu click below can return.
                                               rent.Close()
                                           End Sub)
                          Return True
                      End Function
            MenuItem("tsmiRentReport1").PerformClick()
            If failure IsNot Nothing Then Throw failure
            ' The stored list for this form ends with Object, the column hidden through the header
            ' dialog above.
            Assert.AreEqual("Flag;adrid;prid;Object", VelroroRegistry.GetVelroroParameter(prefix & "VisibleColumns", ""), "kept under the form's name")
            Assert.IsTrue(shown, "the form's stored option is shown")
            Assert.AreEqual("0", VelroroRegistry.GetVelroroParameter(prefix & "CloseApplicationWhenFinished", ""))
            CollectionAssert.IsEmpty(Dialogs)
        Finally
            VelroroRegistry.SetVelroroParameter(prefix & "VisibleColumns", "")
            VelroroRegistry.SetVelroroParameter(prefix & "CloseApplicationWhenFinished", "0")
        End Try
    End Sub
End Class
