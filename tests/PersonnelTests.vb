Imports System.Reflection
Imports DocumentFormat.OpenXml.Packaging
Imports NUnit.Framework
Imports W = DocumentFormat.OpenXml.Wordprocessing

''' <summary>Personnel: project planning, payroll (DU) windows, worker categories, the agenda and the analysis tools.</summary>
<TestFixture>
Public Class PersonnelTests
    <SetUp>
    Public Sub ClearDialogs()
        ' Runs before each test, so recorded dialogs, the canned answer and the modal handler
        ' start out empty.
        Dialogs.Clear()
        DialogAnswer = Nothing
        OnModal = Nothing
    End Sub

    <TearDown>
    Public Sub CloseWindows()
        ' The handler is dropped first, so closing the windows does not feed forms to a handler
        ' that a failed test left behind.
        OnModal = Nothing
        ' Every window except the main one is closed, including windows left open by a failed
        ' test, so the next test's lookups by type find only its own forms.
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot MainWindow).ToList()
            f.Close()
        Next
        ' Removes the parameter rows that PointAtStub inserts, so each analysis test adds its own
        ' rows to a table without them.
        Execute("DELETE FROM acc_tbl_parameters WHERE code IN ('PythonPath', 'PrognosisProgram', 'EfficiencyProgram')")
        Pump()
    End Sub

    Private Shared Function Open(Of T As Form)(menu As String) As T
        MenuItem(menu).PerformClick()
        ' Pump(800) gives the newly opened form time to load before it is looked up.
        Pump(800)
        ' LastOrDefault takes the most recently opened instance when more than one window of this
        ' type is open.
        Dim form = Application.OpenForms.OfType(Of T).LastOrDefault()
        Assert.IsNotNull(form, menu & " opened no " & GetType(T).Name)
        Return form
    End Function

    ''' <summary>The grid's rows as shown, "a|b|c" of the named columns (hidden, totals and new rows left out).</summary>
    Private Shared Function Rows(grid As DataGridView, ParamArray columns As String()) As List(Of String)
        ' A row counts as a totals row when the text of its first two cells, joined, begins with
        ' "Iš viso"; joining catches the label in cell 1 when cell 0 is empty. Convert.ToString
        ' turns Nothing and DBNull into "".
        Return grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible AndAlso Not r.IsNewRow AndAlso Not CStr(Convert.ToString(r.Cells(0).Value) & Convert.ToString(r.Cells(1).Value)).StartsWith("Iš viso")).
            Select(Function(r) String.Join("|", columns.Select(Function(c) Convert.ToString(r.Cells(c).FormattedValue)))).ToList()
    End Function

    Private Shared Sub Raise(grid As DataGridView, method As String, args As EventArgs)
        ' The protected method is found by its exact argument type; if no overload matches,
        ' GetMethod returns Nothing and the call fails with a NullReferenceException.
        GetType(DataGridView).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(grid, {args})
    End Sub

    ''' <summary>Presses a button of the program's CustomMessageBox when it comes up.</summary>
    Private Shared Function Answer(button As String) As Func(Of Form, Boolean)
        Return Function(f)
                   If TypeOf f IsNot CustomMessageBox Then Return False
                   ' The caption and label texts go into Dialogs, so a test that expects no
                   ' message still fails if one came up, and other tests can match the message's
                   ' text.
                   Dialogs.Add(f.Text & ": " & String.Join(" ", Descendants(f).OfType(Of Label).Select(Function(l) l.Text)))
                   Descendants(f).OfType(Of Button).First(Function(b) b.Text = button).PerformClick()
                   Return True
               End Function
    End Function

    ' --- FrmPersonnelProjectPlanning (a modal window: the test works in it from the watcher) ---

    ''' <summary>Opens the planning window from the menu, runs the action in it, closes it and rethrows what failed.</summary>
    Private Shared Sub InPlanning(action As Action(Of Form), Optional nested As Func(Of Form, Boolean) = Nothing)
        ' failure carries an exception out of the window's callback, started stops the action from
        ' running twice, and shown collects every dialog so it can be disposed afterwards.
        Dim failure As Exception = Nothing, started = False, shown As New HashSet(Of Form)
        OnModal = Function(f)
                      shown.Add(f)
                      ' Other forms go to the nested handler; without one the handler returns
                      ' False, so the form is not handled here.
                      If TypeOf f IsNot FrmPersonnelProjectPlanning Then Return nested IsNot Nothing AndAlso nested(f)
                      If started Then Return True
                      started = True
                      ' BeginInvoke defers the action until the modal window runs its message
                      ' loop, and Finally closes the window, so the menu click below returns even
                      ' when the action throws.
                      f.BeginInvoke(Sub()
                                        Try
                                            action(f)
                                        Catch ex As Exception
                                            failure = ex
                                        Finally
                                            f.Close()
                                        End Try
                                    End Sub)
                      Return True
                  End Function
        MenuItem("tsmiPersonnelProjectPlanning").PerformClick()
        ' If no planning window came up, the action never ran, so this assertion stops a test from
        ' passing without checking anything.
        Assert.IsTrue(started, "planning window opened")
        ' A dialog is not disposed on closing; left to the finalizer, Mono fails at the process's end.
        For Each f In shown
            f.Dispose()
        Next
        ' The failure is rethrown only after every shown form is disposed, so a failed test still
        ' disposes its dialogs.
        If failure IsNot Nothing Then Throw failure
    End Sub

    Private Shared Function Preview(f As Form, project As String) As DataGridView
        ' The text box takes a prefix: "P-1200" brings up the rows of both P-12001 and P-12002.
        Find(Of TextBox)(f, "tbProj").Text = project
        Find(Of Button)(f, "btnPreview").PerformClick()
        Pump()
        Return Find(Of DataGridView)(f, "DataGridView1")
    End Function

    ''' <summary>
    ''' Sets the template of the planning's document kind, presses its button for P-12001's first
    ''' row, generates the document in FormPrintFromTemplate and reads the written file.
    ''' </summary>
    Private Shared Function Generated(Of T)(kind As String, button As String, template As String, read As Func(Of W.Body, T)) As T
        ' The template path is written under the VB and VBA Program Settings key of the current
        ' user, the key that VB's GetSetting reads, so FormPrintFromTemplate picks it up for this
        ' document kind.
        Microsoft.Win32.Registry.SetValue($"HKEY_CURRENT_USER\Software\VB and VBA Program Settings\VELRORO9001_{JalbeRa.MySQL.ConnInfo.CustomerCompany}\PARAMETRAI", $"FormPrintFromTemplate_{kind}_Path", template)
        ' The first time FormPrintFromTemplate shows, Generate is pressed; when it shows again
        ' with Save visible, the written file is read once and the form is closed.
        Dim result As T = Nothing, generating = False, done = False
        InPlanning(Sub(f)
                       Preview(f, "P-12001").CurrentCell = Find(Of DataGridView)(f, "DataGridView1").Rows(0).Cells(1)
                       Find(Of Button)(f, button).PerformClick()
                   End Sub,
                   Function(p)
                       If TypeOf p IsNot FormPrintFromTemplate Then Return False
                       If Not generating Then
                           generating = True
                           Find(Of Button)(p, "btnGenerate").PerformClick()
                       ElseIf Not done AndAlso Find(Of Button)(p, "btnSave").Visible Then
                           ' The generated file is read from the application's startup folder
                           ' under the template's file name, not from the template's own path.
                           Using doc = WordprocessingDocument.Open(IO.Path.Combine(Windows.Forms.Application.StartupPath, IO.Path.GetFileName(template)), False)
                               result = read(doc.MainDocumentPart.Document.Body)
                           End Using
                           done = True
                           p.Close()
                       End If
                       Return True
                   End Function)
        Return result
    End Function

    <Test>
    Public Sub ProjectPlanningShowsPlannedEmployeesFiltersThemAndShowsTheirInfo()
        InPlanning(Sub(f)
                       Dim grid = Preview(f, "P-12001")
                       Assert.IsFalse(grid.Columns(0).Visible, "order id hidden")
                       CollectionAssert.AreEqual({"P-12001|Laivo korpuso remontas|Antanas Kairys|Vilnius|Lėktuvas", "P-12001|Laivo korpuso remontas|Birutė Lapė|Kaunas|Autobusas"},
                                                 Rows(grid, "Projekto Nr.", "Projektas", "Darbuotojas", "Išvykimo miestas", "Transportas"))
                       Find(Of ComboBox)(f, "cbMiest").Text = "Kaunas"
                       grid = Preview(f, "P-1200")
                       CollectionAssert.AreEqual({"P-12001|Birutė Lapė"}, Rows(grid, "Projekto Nr.", "Darbuotojas"), "departure town")
                       Find(Of ComboBox)(f, "cbMiest").Text = ""
                       grid = Preview(f, "P-1200")
                       Assert.AreEqual(4, Rows(grid, "Darbuotojas").Count)
                       ' Column filter: transport "Autobusas", then also the employee.
                       Dim column = Find(Of ComboBox)(f, "ComboBox1")
                       column.SelectedIndex = column.FindStringExact("Transportas")
                       Dim value = Find(Of ComboBox)(f, "ComboBox4")
                       CollectionAssert.AreEquivalent({"Lėktuvas", "Autobusas"}, value.Items.Cast(Of Object).Select(Function(i) i.ToString()))
                       value.Text = "Autobusas"
                       CollectionAssert.AreEquivalent({"Birutė Lapė", "Česlovas Mažeika"}, Rows(grid, "Darbuotojas"))
                       Dim second = Find(Of ComboBox)(f, "ComboBox2")
                       second.SelectedIndex = second.FindStringExact("Darbuotojas")
                       Find(Of ComboBox)(f, "ComboBox5").Text = "Birutė Lapė"
                       CollectionAssert.AreEqual({"Birutė Lapė"}, Rows(grid, "Darbuotojas"))
                       column.SelectedIndex = 0
                       second.SelectedIndex = 0
                       Assert.AreEqual(4, Rows(grid, "Darbuotojas").Count, "filters cleared")
                       ' The employees of the selected row's project.
                       grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Projekto Nr.").Value) = "P-12002").Cells(1)
                       Find(Of Button)(f, "btnMoreInfo").PerformClick()
                       Pump()
                       Dim info = Application.OpenForms.OfType(Of ValsaTix.frmDgv).Single()
                       Dim infoGrid = Descendants(info).OfType(Of DataGridView).Single()
                       Assert.IsFalse(infoGrid.Columns(0).Visible OrElse infoGrid.Columns(1).Visible, "ids hidden")
                       CollectionAssert.AreEqual({"Česlovas Mažeika|Meistras|AB78", "Česlovas Mažeika|Meistras|"}, Rows(infoGrid, "Darbuotojas", "Pareigos", "Reiso Nr."))
                       info.Close()
                   End Sub)
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub ProjectPlanningS1FillsTheTemplateWithTheProjectAndItsEmployees()
        Dim template = IO.Path.Combine(IO.Path.GetTempPath(), "cytano_t12_S1.docx")
        Using doc = WordprocessingDocument.Create(template, DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
            ' Builds a table row with one cell per given text, each cell holding one run.
            Dim row = Function(texts As IEnumerable(Of String)) New W.TableRow(texts.Select(Function(t) New W.TableCell(New W.Paragraph(New W.Run(New W.Text(t))))))
            doc.AddMainDocumentPart().Document = New W.Document(New W.Body(
                New W.Paragraph(New W.Run(New W.Text("Projektas //sritis_proj_nr// //proj_pav//, atsakingas //atsakingas//"))),
                New W.Table(row(Enumerable.Range(1, 11).Select(Function(i) "H" & i)), row(Enumerable.Repeat("", 11)))))
        End Using
        Dim filled = Generated("S1", "Button1", template,
                               Function(body) {body.Elements(Of W.Paragraph).First().InnerText}.Concat(
                                   body.Descendants(Of W.TableRow).Select(Function(r) String.Join("|", r.Elements(Of W.TableCell).Take(4).Select(Function(c) c.InnerText)))).ToList())
        ' The placeholders between "//" marks are replaced with project data, and the empty row
        ' becomes one row for each of the two planned employees; birth dates keep their time part.
        CollectionAssert.AreEqual({"Projektas P-12001 Laivo korpuso remontas, atsakingas Antanas Kairys", "H1|H2|H3|H4",
                                   "1|Antanas Kairys|1980-05-01 00:00:00|Suvirintojas", "2|Birutė Lapė|1990-07-15 00:00:00|Montuotoja"}, filled)
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub ProjectPlanningS2LeavesNoBlankRowInTheTripTables()
        Dim template = IO.Path.Combine(IO.Path.GetTempPath(), "cytano_t17_S2.docx")
        Using doc = WordprocessingDocument.Create(template, DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
            ' Five tables, each with two empty rows.
            doc.AddMainDocumentPart().Document = New W.Document(New W.Body(Enumerable.Range(1, 5).Select(Function(i) New W.Table(New W.TableRow(New W.TableCell(New W.Paragraph())), New W.TableRow(New W.TableCell(New W.Paragraph()))))))
        End Using
        Dim rows = Generated("S2", "Button2", template, Function(body) String.Join(",", body.Elements(Of W.Table).Select(Function(t) t.Elements(Of W.TableRow).Count())))
        ' The string holds each table's row count after generation, in document order.
        Assert.AreEqual("2,3,2,2,2", rows, "two planned, one with a trip, accommodation and ticket")
    End Sub

    ' --- DU: employees, monthly pay, timesheets, settings ---

    <Test>
    Public Sub PayrollEmployeesShowPositionCategoryAndRates()
        Dim form = Open(Of frmDuDarbuotojai)("tsmiDUdarb")
        Dim grid = Find(Of RenraRel.ucDGV)(form, "ucdgvList").DataGridView
        ' Only rows containing "K12" are kept, so other employees in the shared database do not
        ' affect the comparison.
        Dim mine = Rows(grid, "darbuotojas", "pareigos", "kategorija", "valandinis", "du_kategorija", "bazinis").Where(Function(r) r.Contains("K12")).ToList()
        ' Lapė's missing category shows as an empty cell and her hourly rate as 0,00, so employees
        ' without these values are still listed.
        CollectionAssert.AreEqual({"Kairys Antanas|Suvirintojas|Suvirintojas K12|12,5000|K12-A|15,00", "Lapė Birutė|Montuotoja||0,00|K12-B|12,00"}, mine)
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub MonthlyPayReportSumsHoursPayTaxesAndNetPay()
        Dim form = Open(Of frmMenMok)("tsmiDUsk")
        Find(Of NumericUpDown)(form, "nudYear").Value = 2024
        Find(Of NumericUpDown)(form, "nudMonth").Value = 2
        Find(Of Button)(form, "btnPreview").PerformClick()
        Pump()
        Dim grid = Find(Of RenraRel.ucDGV)(form, "ucdgvList").DataGridView
        ' Per row, hours × rate = accrued, e.g. 7 × 10,00 = 70,00; 37,50 is 20% of 187,50; for
        ' Lapė, 14,00 + 8,76 + 4,89 = 27,65 deducted and 70,00 − 27,65 = 42,35 paid out.
        CollectionAssert.AreEqual({"Kairys Antanas|2|15|12,50|187,50|37,50|23,48|13,09|74,06|113,44", "Lapė Birutė|1|7|10,00|70,00|14,00|8,76|4,89|27,65|42,35"},
                                  Rows(grid, "darbuotojas", "dienos", "valandos", "vid_ikainis", "priskaiciuota", "gpm", "vsd", "psd", "isskaitos", "ismoketi"))
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub TimesheetsShowHoursPayAndProjectsOfThePeriod()
        Dim form = Open(Of frmDUTabelis)("tsmiDUtb")
        Find(Of DateTimePicker)(form, "dtStart").Value = #2024-01-01#
        Find(Of DateTimePicker)(form, "dtEnd").Value = #2024-02-29#
        Dim project = Find(Of ComboBox)(form, "cbProjektas")
        project.SelectedIndex = project.FindStringExact("Laivo korpuso remontas")
        Find(Of Button)(form, "btnPreview").PerformClick()
        Dim grid = Find(Of DataGridView)(form, "DataGridView1")
        ' Order is not asserted; the names come out joined without a space.
        CollectionAssert.AreEquivalent({"AntanasKairys|8", "AntanasKairys|7", "BirutėLapė|7"}, Rows(grid, "darbuot", "valandu"))
        ' 8 + 7 + 7 = 22 hours for the period.
        Assert.AreEqual("22", Find(Of Label)(form, "lblLaikSuma").Text)
        ' 257,5 = 15 hours × 12,50 + 7 hours × 10,00, the rates shown in the monthly report.
        Assert.AreEqual("Atlyg.suma:257,5", Find(Of Label)(form, "lblSumaAtlyg").Text)
        ' 22 hours × 15,00, the base rate of category K12-A, = 330,00.
        Assert.AreEqual("Suma kat. (K12-A)  '15,00' = 330,00", Find(Of Label)(form, "lblSumKat").Text)
        Find(Of Button)(form, "btnObjektai").PerformClick()
        ' After the projects button the same grid lists projects and their objects; IsSubsetOf
        ' allows for other projects in the database.
        CollectionAssert.IsSubsetOf({"Laivo korpuso remontas|Klaipėdos uostas", "Krano montavimas|Molo g. 5"}, Rows(grid, "proj_pavad", "proj_pav"))
        ' "Visi" on one day: every order's working days from that day on.
        Find(Of DateTimePicker)(form, "dtStart").Value = #2024-02-01#
        Find(Of DateTimePicker)(form, "dtEnd").Value = #2024-02-01#
        Find(Of CheckBox)(form, "chkAll").Checked = True
        Find(Of Button)(form, "btnPreview").PerformClick()
        ' The date may carry a time, so the first ten characters are kept with everything from the
        ' first "|"; only early-February dates are compared.
        CollectionAssert.AreEquivalent({"2024-02-05|Laivo korpuso remontas", "2024-02-07|Krano montavimas"}, Rows(grid, "data", "proj_pavad").Select(Function(r) r.Substring(0, 10) & r.Substring(r.IndexOf("|"c))).Where(Function(r) r.StartsWith("2024-02-0")))
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    <Test>
    Public Sub PayrollSettingsShowTheTablesAndSaveConfirmedRates()
        ' Each row is deleted before it is inserted, so the test can run again against the same
        ' database.
        Execute("DELETE FROM kategoriju_ikainiai WHERE Kategorija = 'K12-C'")
        Execute("INSERT INTO kategoriju_ikainiai VALUES ('K12-C', 9, 10, 11, 12, 13, 1, 2)")
        Execute("DELETE FROM papildomi_ikainiai WHERE ID IN (12002, 12003)")
        Execute("INSERT INTO papildomi_ikainiai (ID, KompensacUzKilnDarba, KompensacijaUzKeliones, pavadinimas) VALUES (12002, 1.5, 0.2, 'Komandiruotė'), (12003, 1.1, 0.1, 'Kelionė')")
        Dim form = Open(Of frmDUNustatymai)("tsmiDUnu")
        Dim settings = Find(Of ComboBox)(form, "cbNustatymai")
        Dim grid = Find(Of DataGridView)(form, "DataGridView1")
        ' Picks a settings table by its name, previews it and returns the grid that then shows it.
        Dim show = Function(table As String)
                       settings.Text = table
                       Find(Of Button)(form, "btnPreview").PerformClick()
                       Return grid
                   End Function
        CollectionAssert.IsSubsetOf({"GPM|20,000", "VSD|12,520"}, Rows(show("DU mokkesčių nustatymai"), "kodas", "procentas"))
        CollectionAssert.Contains(Rows(show("Projektų atlyginimai"), "darid", "valandinis"), "12001|12,50")

        show("Kategorijų įkainiai")
        Dim row = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "K12-C").Index
        ' A cell click on the row is expected to load its values into the edit boxes.
        Raise(grid, "OnCellClick", New DataGridViewCellEventArgs(0, row))
        Assert.AreEqual("9,00", Find(Of TextBox)(form, "txtBazinis").Text)
        Find(Of TextBox)(form, "txtBazinis").Text = "9,75"
        OnModal = Answer("Ne")
        Find(Of Button)(form, "btnEnter").PerformClick()
        ' After answering "Ne" the stored rate stays 9 even though the box says 9,75.
        Assert.AreEqual(9D, Query("SELECT Bazinis FROM kategoriju_ikainiai WHERE Kategorija = 'K12-C'").Rows(0)(0), "not confirmed")
        OnModal = Answer("Taip")
        Find(Of Button)(form, "btnEnter").PerformClick()
        Assert.AreEqual(9.75D, Query("SELECT Bazinis FROM kategoriju_ikainiai WHERE Kategorija = 'K12-C'").Rows(0)(0))
        ' Normatyvinis is 10,00 as inserted, so only the edited field changed.
        CollectionAssert.Contains(Rows(grid, "Kategorija", "Bazinis", "Normatyvinis"), "K12-C|9,75|10,00", "grid reloaded")

        show("Papildomi įkainiai")
        row = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "12002").Index
        ' Another row and the empty new row are clicked; 12002 is then reached by the keyboard.
        Raise(grid, "OnCellClick", New DataGridViewCellEventArgs(1, grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "12003").Index))
        Raise(grid, "OnCellClick", New DataGridViewCellEventArgs(1, grid.NewRowIndex))
        grid.CurrentCell = grid.Rows(row).Cells(1)
        grid.BeginEdit(True)
        ' The edit is typed into the editing control and committed by EndEdit, the path a user's
        ' typing takes.
        grid.EditingControl.Text = "1,8"
        grid.EndEdit()
        ' Only 12002 changes, to 1,8, while 12003 keeps 1,1, so the earlier clicks on other rows
        ' did not move the save to another row.
        Assert.AreEqual({1.8D, 1.1D}, Query("SELECT KompensacUzKilnDarba FROM papildomi_ikainiai WHERE ID IN (12002, 12003) ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray())
        ' The recorded message names the rates and the id 12002 that was saved.
        Assert.That(Dialogs, Has.Some.Contains("mokėjimų įkainiai12002"))
    End Sub

    ' --- FormWorkerCategories ---

    <Test>
    Public Sub WorkerCategoriesSaveAnEditedRateAndANewCategory()
        ' The rate rows that point to these categories are deleted before the categories
        ' themselves.
        Execute("DELETE FROM atl_norm_gal WHERE nid IN (SELECT id FROM atl_norm WHERE p_pav IN ('Montuotojas K12', 'Dažytojas K12'))")
        Execute("DELETE FROM atl_norm WHERE p_pav IN ('Montuotojas K12', 'Dažytojas K12', 'Kitas K12')")
        Execute("INSERT INTO atl_norm (id, p_pav, tip) VALUES (12002, 'Montuotojas K12', 'K')")
        ' Two rates saved in the same second: the later one counts.
        Execute("INSERT INTO atl_norm_gal (nid, data_nuo, ga_no) VALUES (12002, '2024-01-01 10:00:00', 9), (12002, '2024-01-01 10:00:00', 9.5)")
        Dim form = Open(Of FormWorkerCategories)("tsmiWorkerCategories")
        Dim grid = Find(Of DataGridView)(form, "dgv")
        ' 9,5000 is shown: of two rates with the same timestamp, the one inserted later counts.
        CollectionAssert.Contains(Rows(grid, "id", "pav", "amount"), "12002|Montuotojas K12|9,5000")
        CollectionAssert.IsEmpty(Dialogs)

        ' Edits one cell as a user would: make it current, open the editor, set its text, commit.
        Dim type = Sub(cell As DataGridViewCell, text As String)
                       grid.CurrentCell = cell
                       grid.BeginEdit(True)
                       grid.EditingControl.Text = text
                       grid.EndEdit()
                   End Sub
        type(grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("id").Value) = "12002").Cells("amount"), "10,25")
        ' The index of the new row is kept, so both of its cells are typed into the same row.
        Dim added = grid.NewRowIndex
        type(grid.Rows(added).Cells("pav"), "Dažytojas K12")
        type(grid.Rows(added).Cells("amount"), "8,5")
        ' Moving to another row commits the new row before Save is pressed.
        grid.CurrentCell = grid.Rows(0).Cells("pav")
        ' Another client adds a category meanwhile, so the id the window expected is taken.
        Execute("INSERT INTO atl_norm (p_pav, tip) VALUES ('Kitas K12', 'K')")
        Find(Of Button)(form, "btnSave").PerformClick()
        ' The latest rate for 12002, by highest id, must be the edited 10,25.
        Assert.AreEqual(10.25D, Query("SELECT ga_no FROM atl_norm_gal WHERE nid = 12002 ORDER BY id DESC LIMIT 1").Rows(0)(0))
        Dim saved = Query("SELECT n.id, g.nid, g.ga_no FROM atl_norm n LEFT JOIN atl_norm_gal g ON g.nid = n.id WHERE n.p_pav = 'Dažytojas K12' AND n.tip = 'K'")
        Assert.AreEqual(1, saved.Rows.Count)
        ' The new rate's nid matches the id the new category actually got, not the id taken by the
        ' other client.
        Assert.AreEqual(saved.Rows(0)("id"), saved.Rows(0)("nid"), "the new rate belongs to the new category")
        Assert.AreEqual(8.5D, saved.Rows(0)("ga_no"))
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    ' --- FormSchedule ---

    <Test>
    Public Sub ScheduleListsTheEmployeesDaysAndSortsWithoutErrors()
        Dim form = Open(Of FormSchedule)("tsmiSchedule")
        Dim employee = Find(Of ComboBox)(form, "cmbEmployee")
        employee.SelectedIndex = employee.FindStringExact("Mažeika Česlovas")
        Find(Of DateTimePicker)(form, "dtpDateFrom").Value = Date.Today
        Find(Of DateTimePicker)(form, "dtpDateTo").Value = Date.Today.AddDays(7)
        Find(Of Button)(form, "btnPreview").PerformClick()
        Pump()
        Dim grid = Find(Of RenraRel.ucDGV)(form, "ucdgvList").DataGridView
        ' Days are counted from today, matching schedule data that lies relative to the current
        ' date.
        Dim day = Function(n As Integer) Date.Today.AddDays(n).ToString("yyyy-MM-dd")
        ' Only the date part and the text after the first "|" are compared, dropping any time in
        ' the date column.
        CollectionAssert.AreEqual({$"{day(0)}|Projektas|Krano montavimas", $"{day(1)}|Projektas|Krano montavimas", $"{day(1)}|Susitikimas|Pasitarimas: Sutarties pasirašymas", $"{day(2)}|Projektas|Krano montavimas"},
                                  Rows(grid, "data", "tipas", "aprasymas").Select(Function(r) r.Substring(0, 10) & r.Substring(r.IndexOf("|"c))))
        Assert.IsFalse(grid.Columns("id").Visible)
        ' Re-sorted by activity (the grid runs the procedure again), the meeting stays the current row.
        grid.CurrentCell = grid.Rows(1).Cells("tipas")
        ' The meeting row, at index 2 before sorting, is made the current row.
        grid.CurrentCell = grid.Rows(2).Cells("tipas")
        Raise(grid, "OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(grid.Columns("tipas").Index, -1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
        Pump()
        ' After sorting by activity the three project rows come first, so the meeting moves to
        ' index 3 and stays current.
        Assert.AreEqual(3, grid.CurrentRow.Index)
        Assert.AreEqual("Susitikimas", grid.CurrentRow.Cells("tipas").Value)
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    ' --- Analysis tools: the programs run are the stand-ins under stubs/ ---

    Private Shared Sub PointAtStub(code As String, folder As String)
        ' The program's path is three folders above the startup folder, under
        ' stubs/<folder>/main.py.
        Dim program = IO.Path.GetFullPath(IO.Path.Combine(Windows.Forms.Application.StartupPath, "..", "..", "..", "stubs", folder, "main.py"))
        ' Execute fills @p0 and @p1 with its extra arguments; darid and computer are left empty.
        Execute("INSERT INTO acc_tbl_parameters (code, darid, computer, par_value) VALUES ('PythonPath', '', '', 'python3'), (@p0, '', '', @p1)", code, program)
    End Sub

    ''' <summary>Presses the button that runs the program, waits until it has finished (the button comes back) and returns how long that took.</summary>
    Private Shared Function RunProgram(button As Button) As TimeSpan
        Dim started = Now
        button.PerformClick()
        ' The wait is capped at 60 seconds, so a program that hangs fails the test instead of
        ' blocking it.
        Dim until = Now.AddSeconds(60)
        Do
            Pump(200)
        Loop Until button.Enabled OrElse Now > until
        Assert.IsTrue(button.Enabled, "the program finished")
        Return Now - started
    End Function

    ''' <summary>With a python that isn't there, pressing the button shows the error and gives the button back.</summary>
    Private Shared Sub NotStarted(button As Button)
        ' A missing interpreter makes the start fail; the setting is put back before the
        ' assertion, so a failure cannot leave it broken for the rest of the test.
        Execute("UPDATE acc_tbl_parameters SET par_value = 'no-such-python' WHERE code = 'PythonPath'")
        button.PerformClick()
        Execute("UPDATE acc_tbl_parameters SET par_value = 'python3' WHERE code = 'PythonPath'")
        ' The button must be usable again and exactly one message must have come up.
        Assert.IsTrue(button.Enabled AndAlso Dialogs.Count = 1, "not started: " & String.Join(" / ", Dialogs))
        ' Dialogs is cleared so the expected error does not count against later checks.
        Dialogs.Clear()
    End Sub

    ''' <summary>Presses a graph button and returns the graph it fetched by FTP to the working folder.</summary>
    Private Shared Function Graph(form As Form, button As String, file As String) As String
        ' The path starts with "C:", which on Mono is a directory relative to the current one, as
        ' in the export test.
        Dim local = IO.Path.Combine("C:", "VelroroFailaiDarbiniai", "_WorkingFiles", "AtsiuntimaiFtp", file)
        ' The file is deleted first, so finding it later proves that the button fetched it.
        IO.File.Delete(local)
        Try
            Find(Of Button)(form, button).PerformClick()
        Catch ex As ComponentModel.Win32Exception
            ' Mono here opens no file in its default program (Process.Start of a document fails).
        End Try
        Assert.IsTrue(IO.File.Exists(local), file & " fetched; " & String.Join(" / ", Dialogs))
        Return IO.File.ReadAllText(local)
    End Function

    <Test>
    Public Sub PrognosisCreatesItsTableRunsTheForecastAndShowsItsGraph()
        ' Dropping the results table makes the window create it again.
        Execute("DROP TABLE IF EXISTS time_series_results")
        PointAtStub("PrognosisProgram", "Prognosis")
        Dim form = Open(Of FormPrognosis)("tsmiPrognosis")
        Dim grid = Find(Of DataGridView)(form, "DataGridView1")
        ' Past months show their counts with empty forecast columns.
        CollectionAssert.IsSubsetOf({"2020-01|2||7|", "2020-02|1||5|"}, Rows(grid, "data", "užsakymų kiekis", "užsakymų prognozė", "gaminių kiekis", "gaminių prognozė"))
        Dim took = RunProgram(Find(Of Button)(form, "btnPrognosis"))
        grid = Find(Of DataGridView)(form, "DataGridView1")
        Dim months = Enumerable.Range(1, 6).Select(Function(n) Date.Today.AddMonths(n).ToString("yyyy-MM")).ToList()
        ' Rows that end in a zero order count and sort after the current month are taken as
        ' forecast months; their first seven characters give the month.
        Dim future = Rows(grid, "data", "užsakymų kiekis").Where(Function(r) r.EndsWith("|0") AndAlso String.Compare(r, Date.Today.ToString("yyyy-MM")) > 0).Select(Function(r) r.Substring(0, 7)).ToList()
        CollectionAssert.AreEqual(months, future, "forecast of the next six months")
        Assert.AreEqual("Prognozė baigta.", Find(Of Label)(form, "lblMessage").Text)
        StringAssert.Contains(months.Last(), Graph(form, "btnGraph", "uzsakymu_prognozes.html"))
        CollectionAssert.IsEmpty(Dialogs)
        NotStarted(Find(Of Button)(form, "btnPrognosis"))
        ' Closed while the forecast runs, the window is left alone when the program ends.
        Find(Of Button)(form, "btnPrognosis").PerformClick()
        form.Close()
        ' Waiting twice as long as a full run lets the program finish while the test still runs,
        ' so any late update to the closed window would happen now.
        Pump(CInt(took.TotalMilliseconds * 2))
    End Sub

    <Test>
    Public Sub EfficiencyRunsTheAssessmentFiltersWorkersAndShowsItsGraphs()
        ' Emptying the aggregate table makes the grid start with no rows.
        Execute("DELETE FROM work_efficiency_agg")
        PointAtStub("EfficiencyProgram", "Efficiency")
        Dim form = Open(Of FormEfficiency)("tsmiEfficiency")
        Dim grid = Find(Of DataGridView)(form, "DataGridView1")
        CollectionAssert.IsEmpty(Rows(grid, "Darbuotojas"))
        Dim took = RunProgram(Find(Of Button)(form, "btnRunPython"))
        Dim columns = {"Darbuotojas", "Data", "Operacija", "Gaminys", "Pagamintas kiekis", "Sugadintas kiekis", "Išdirbta laiko(valandomis)", "Efektyvumas"}
        CollectionAssert.AreEquivalent({"Antanas K|2024-03|Suvirinimas|Valties korpusas|12|1|6,00|1,05", "Birutė L|2024-03|Suvirinimas|Valties korpusas|6|2|4,00|0,64"},
                                       Rows(grid, columns).Where(Function(r) r.Contains("Valties")))
        Find(Of TextBox)(form, "tboxWorker").Text = "Birut"
        Find(Of DateTimePicker)(form, "DateTimePicker1").Value = #2024-03-15#
        Find(Of CheckBox)(form, "cboxDate").Checked = True
        grid = Find(Of DataGridView)(form, "DataGridView1")
        ' The name prefix and the date filter together leave only Lapė's row.
        CollectionAssert.AreEqual({"Birutė L|0,64"}, Rows(grid, "Darbuotojas", "Efektyvumas"))
        StringAssert.Contains("Antanas Kairys", Graph(form, "btnWorkerGraph", "efektyvumas_pagal_darbuotoja.html"))
        StringAssert.Contains("Suvirinimas", Graph(form, "btnOperationGraph", "efektyvumas_pagal_operacija.html"))
        CollectionAssert.IsEmpty(Dialogs)
        NotStarted(Find(Of Button)(form, "btnRunPython"))
        ' Closed while the assessment runs, the window is left alone when the program ends.
        Find(Of Button)(form, "btnRunPython").PerformClick()
        form.Close()
        ' As for the forecast, the wait lets the assessment finish after its window is closed.
        Pump(CInt(took.TotalMilliseconds * 2))
    End Sub
End Class
