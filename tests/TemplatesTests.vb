Imports System.IO
Imports DocumentFormat.OpenXml.Packaging
Imports NUnit.Framework
Imports W = DocumentFormat.OpenXml.Wordprocessing

''' <summary>
''' Documents from templates: the Templates window (an order offer from the order's template on
''' the FTP server and an invoice from a picked template, each in a program started for that
''' document as a launcher does) and FormPrintFromTemplate's generate, save and preview.
''' </summary>
<TestFixture>
Public Class TemplatesTests
    ''' <summary>
    ''' Per-test scratch folder, made in Prepare and deleted together with its contents in Clean.
    ''' </summary>
    Private work As String

    <SetUp>
    Public Sub Prepare()
        Dialogs.Clear()
        DialogAnswer = Nothing
        OnModal = Nothing
        ' A GUID in the folder name gives each test a folder of its own, so files left by a failed
        ' run never collide with a new one.
        work = Path.Combine(Path.GetTempPath(), "templates10_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(work)
    End Sub

    <TearDown>
    Public Sub Clean()
        Directory.Delete(work, True)
    End Sub

    <Test>
    Public Sub OrderOfferIsMadeFromTheOrdersTemplateOnTheFtpServer()
        ' CYTANO_FTP_DIR is the local folder served over FTP. The test relies on the program
        ' finding the order's template under this subfolder.
        Dim remote = Path.Combine(Environment.GetEnvironmentVariable("CYTANO_FTP_DIR"), "docs", "charak_iv", "k")
        Directory.CreateDirectory(remote)
        ' The table has a header row and one empty row, so every product row seen in the output
        ' must have been added by the program.
        MakeTemplate(Path.Combine(remote, "pasiulymas10.docx"),
                     {"//kalba_lt//Pasiūlymas Nr. //SRITIS_NR//, //SRITIS_DAT//", "Klientas: //SRITIS_KL_PAV//, //SRITIS_KL_ATS//", "Vadybininkas: //SRITIS_ATS_ASM//"},
                     {"Prekė", "Reikšmė", "Trump.", "Kaina"}, {"", "", "", ""})
        Dim export = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Export")
        ' Older Dokumentas files are deleted so that the file read below can only have been
        ' written by this run.
        If Directory.Exists(export) Then Array.ForEach(Directory.GetFiles(export, "Dokumentas*"), Sub(f) File.Delete(f))
        ' The document is made in a separate process started as a launcher would start it, so this
        ' run's main window and settings are left untouched.
        RunStartedFor("uzid(10001)")
        Dim text = DocumentText(Path.Combine(export, "Dokumentas.docx"))
        StringAssert.Contains("Pasiūlymas Nr. P-10001, 2026-03-02", text)
        StringAssert.Contains("Klientas: UAB Pirkėjas, Petras Petraitis", text)
        StringAssert.Contains("Vadybininkas: Ona Onaitė", text)
        StringAssert.Contains("Langas PVC|", text)
        StringAssert.Contains("Spalva|Balta|Sp.|5,00", text)
        StringAssert.Contains("Stiklas|Dvigubas|St.|15,00", text)
        StringAssert.Contains("Durys|", text)
        StringAssert.Contains("216,00000€", text) ' 2 × 108.00 after the 10 % discount
        StringAssert.Contains("|321,86000 €", text) ' total with VAT
        StringAssert.Contains("Kiekis: 2,000 vnt.|Suma be PVM:|", text)
        StringAssert.Contains("Iš viso su PVM|", text)
        ' No "//" left in the text means every placeholder in the template was replaced, including
        ' the language marker.
        StringAssert.DoesNotContain("//", text)
    End Sub

    <Test>
    Public Sub InvoiceDocumentIsMadeFromThePickedTemplate()
        Dim template = Path.Combine(work, "saskaita10.docx")
        MakeTemplate(template, {"//kalba_lt//PVM sąskaita faktūra //nr//, //data//", "Pirkėjas: //pirkejas//", "Iš viso su PVM: //suma_su_pvm// //valiuta//"},
                     {"Prekė", "Kiekis", "Suma"}, {"//row<2>////sablpar_prpavad//", "//sablpar_prkiekis//", "//sablpar_prsuma//"})
        ' The picked template reaches the child through TEMPLATES10_FILE. Its output lands in the
        ' child's home folder, where Single requires exactly one Document file.
        RunStartedFor("scnid(10001)", template)
        Dim text = DocumentText(Directory.GetFiles(Path.Combine(work, "home"), "Document*.docx").Single())
        StringAssert.Contains("PVM sąskaita faktūra SF-10001, 2026-03-05", text)
        StringAssert.Contains("Pirkėjas: UAB Pirkėjas", text)
        ' The total here is written with a decimal point and the currency code, while the table
        ' cells use a decimal comma.
        StringAssert.Contains("Iš viso su PVM: 302.50 EUR", text)
        StringAssert.Contains("Langas PVC|2,000|200,00", text)
        StringAssert.Contains("Durys|1,000|50,00", text)
        StringAssert.DoesNotContain("//", text)
    End Sub

    <Test>
    Public Sub TemplatesWindowKeepsThePickedTemplateAndRefusesAMissingOne()
        Dim template = Path.Combine(work, "pasirinktas10.docx")
        ' MakeTemplate takes its table grid from the first row, so even a template without table
        ' content needs one row; a single empty cell is enough.
        MakeTemplate(template, {"//kalba_lt//"}, {""})
        Dim form = OpenFromMenu(Of FormTemplates)("tsmiTemplates")
        ' Generating from a path that does not exist must be refused with a message box, which the
        ' watcher records.
        Find(Of TextBox)(form, "TextBox1").Text = Path.Combine(work, "nera.docx")
        Find(Of Button)(form, "btnGenerate").PerformClick()
        Assert.That(Dialogs, Has.Some.Contains("Failas neegzistuoja"))
        Find(Of TextBox)(form, "TextBox1").Text = template
        Find(Of Button)(form, "btnGenerate").PerformClick()
        form.Close()
        ' A new window opened from the menu must show the template picked before, so the choice
        ' outlives the window instance.
        Assert.AreEqual(template, Find(Of TextBox)(OpenFromMenu(Of FormTemplates)("tsmiTemplates"), "TextBox1").Text)
        MenuItem("tsmiCloseAllWindows").PerformClick()
    End Sub

    <Test>
    Public Sub PrintFromTemplateFillsThePickedTemplateSavesPreviewsAndKeepsIt()
        Dim template = Path.Combine(work, "ataskaita10.docx"), copy = Path.Combine(work, "kopija.docx")
        MakeTemplate(template, {"Projektas //proj_pav//"}, {"Darbuotojas", "Valandos"}, {"", ""})
        ' The stored path for this window's S10 key is emptied, so the window opens with no
        ' template. The check at the end then proves that this run stored the path.
        Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\VELRORO9001_TESTCO\PARAMETRAI", "FormPrintFromTemplate_S10_Path", "")
        ' As the S1 button of the personnel planning opens it.
        Dim open = Function() New FormPrintFromTemplate(New Dictionary(Of String, String) From {{"//proj_pav//", "Namas"}},
                                                        New Dictionary(Of String, String) From {{"1;1;2", "Ona"}, {"1;2;2", "8"}, {"add;1;2", ""}, {"1;1;3", "Jonas"}, {"1;2;3", "6"}},
                                                        Nothing, 10001, True, False, False, "", "S10", Nothing, 1, False, False, "", 0, Nothing, False)
        ' open passes the same arguments every time, so the second instance can differ from the
        ' first only in what it reads from stored settings.
        Dim form As FormPrintFromTemplate = open()
        form.Show(MainWindow)
        Pump()
        ' PickFile answers the file dialog that Button2 opens. WaitFor polls because the text box
        ' may be filled only after the dialog has closed.
        OnModal = PickFile(template)
        Find(Of Button)(form, "Button2").PerformClick()
        WaitFor(Function() Find(Of TextBox)(form, "TextBox1").Text = template)
        Find(Of Button)(form, "btnGenerate").PerformClick()
        ' The test polls for the Save button instead of checking it at once, so generation may
        ' finish some time after the click.
        WaitFor(Function() Find(Of Button)(form, "btnSave").Visible)
        ' A fresh PickFile is needed because each one answers a single dialog.
        OnModal = PickFile(copy)
        Find(Of Button)(form, "btnSave").PerformClick()
        WaitFor(Function() File.Exists(copy))
        Dim text = DocumentText(copy)
        StringAssert.Contains("Projektas Namas", text)
        StringAssert.Contains("Ona|8", text)
        StringAssert.Contains("Jonas|6", text)
        Find(Of Button)(form, "btnPrint").PerformClick()
        ' The label showing "Darbas baigtas." is the signal that the preview has finished.
        WaitFor(Function() Find(Of Label)(form, "Label2").Text = "Darbas baigtas.")
        form.Close()
        ' Closing the window must delete the filled copy it prepared next to the program.
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "ataskaita10.docx")), "the prepared file is removed on close")
        form = open()
        form.Show(MainWindow)
        Assert.AreEqual(template, Find(Of TextBox)(form, "TextBox1").Text)
        form.Close()
        ' No message box may come up anywhere in the sequence.
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    ''' <summary>Answers the next file dialog with the file given: typed as its name, then Open or Save.</summary>
    Private Shared Function PickFile(file As String) As Func(Of Form, Boolean)
        ' done is captured by the lambda, so a PickFile answers only the first file dialog it
        ' sees. Later ticks on the same dialog still return True, so the watcher neither records
        ' nor closes it while the queued clicks run.
        Dim done = False
        Return Function(f)
                   ' The file dialog is recognised by its type name, because the watcher sees it
                   ' as just another modal form.
                   If Not f.GetType().FullName.Contains("CommonDialog") Then Return False
                   If done Then Return True
                   done = True
                   ' BeginInvoke defers the typing and the click until the tick handler has
                   ' returned, so the dialog is not driven from inside the watcher's loop.
                   f.BeginInvoke(Sub()
                                     ' The editable combo box is the file name field, and the
                                     ' first button reading Open or Save confirms it; both depend
                                     ' on English button texts.
                                     Descendants(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                                     Descendants(f).OfType(Of Button).First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                                 End Sub)
                   Return True
               End Function
    End Function

    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        ' Pump(200) between checks keeps the message loop running so the awaited work can
        ' progress. The loop gives up after sixty seconds.
        Dim until = Now.AddSeconds(60)
        Do
            Pump(200)
        Loop Until condition() OrElse Now > until
        ' The condition is checked once more after the loop, so a timeout fails with "timed out"
        ' instead of passing silently.
        Assert.IsTrue(condition(), "timed out")
    End Sub

    ''' <summary>What a user does in a program started for a document: opens Templates, picks the template
    ''' (TEMPLATES10_FILE) if one is given and generates. Run by RunStartedFor only.</summary>
    <Test, Explicit>
    Public Sub GenerateInAProgramStartedForADocument()
        ' GetCommandLineArgs(0) is the program itself, so index 8 is the eighth argument. Assume
        ' makes the test inconclusive rather than failed when no document was passed there.
        Assume.That(Environment.GetCommandLineArgs().Length > 8 AndAlso Environment.GetCommandLineArgs()(8).Contains("id("))
        Dim form = OpenFromMenu(Of FormTemplates)("tsmiTemplates")
        Dim picked = Environment.GetEnvironmentVariable("TEMPLATES10_FILE")
        ' In VB a missing variable (Nothing) compares equal to "", so an absent variable and an
        ' empty one both leave the template the window already offers.
        If picked <> "" Then Find(Of TextBox)(form, "TextBox1").Text = picked
        Find(Of Button)(form, "btnGenerate").PerformClick()
        ' The Generate button being enabled again is taken as the end of generation. The extra
        ' half-second pump lets any work queued after that finish before the dialogs are checked.
        WaitFor(Function() Find(Of Button)(form, "btnGenerate").Enabled)
        Pump(500)
        ' A message box during generation fails the child run, and the parent then fails on its
        ' pass count.
        CollectionAssert.IsEmpty(Dialogs)
    End Sub

    ''' <summary>Starts the program (this test program) as a launcher does for one document, the document
    ''' (e.g. "uzid(10001)") as the eighth argument, in a home of its own, and runs
    ''' GenerateInAProgramStartedForADocument there.</summary>
    Private Sub RunStartedFor(document As String, Optional template As String = "")
        Dim home = Path.Combine(work, "home")
        Directory.CreateDirectory(home)
        ' Arguments 1 to 7 of this run are passed on unchanged; the first five are the connection
        ' settings that ConnectionString reads, so the child uses the same database.
        Dim a = Environment.GetCommandLineArgs()
        ' The test assembly itself is run under mono, with the document as the eighth argument and
        ' the name of the single test to run after "--".
        Dim start As New ProcessStartInfo("mono", String.Join(" ", {GetType(TemplatesTests).Assembly.Location, a(1), a(2), a(3), a(4), a(5), a(6), a(7), document, "--", "GenerateInAProgramStartedForADocument"})) With {
            .UseShellExecute = False, .WorkingDirectory = home, .RedirectStandardOutput = True}
        ' HOME and TMPDIR point into the scratch folder. Anything the child writes to its home or
        ' temp folder lands where the invoice test looks for it and is deleted in Clean.
        start.EnvironmentVariables("HOME") = home
        start.EnvironmentVariables("TMPDIR") = home
        start.EnvironmentVariables("TEMPLATES10_FILE") = template
        Using p = Process.Start(start)
            ' The output is read to the end before WaitForExit, since waiting first could deadlock
            ' once the child fills the pipe.
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            ' The whole output is passed as the failure message, so a failing child run shows its
            ' own report.
            StringAssert.Contains("1 passed, 0 failed", output, output)
        End Using
    End Sub

    ''' <summary>A .docx with the paragraphs given and then one table with the rows given.</summary>
    Private Shared Sub MakeTemplate(file As String, paragraphs As String(), ParamArray rows As String()())
        Using doc = WordprocessingDocument.Create(file, DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
            ' Each paragraph holds one run with one text, so a placeholder is never split across
            ' runs.
            Dim body As New W.Body(paragraphs.Select(Function(t) New W.Paragraph(New W.Run(New W.Text(t)))))
            ' The grid takes its column count from the first row, and every row is expected to
            ' have that many cells.
            Dim table As New W.Table(New W.TableGrid(rows(0).Select(Function(c) New W.GridColumn With {.Width = "2000"})))
            For Each cells In rows
                table.Append(New W.TableRow(cells.Select(Function(c) New W.TableCell(New W.TableCellProperties(New W.TableCellWidth With {.Width = "2000", .Type = W.TableWidthUnitValues.Dxa}),
                                                                                    New W.Paragraph(New W.Run(New W.Text(c)))))))
            Next
            ' An empty paragraph follows the table, because a Word document body should not end
            ' with a table.
            body.Append(table, New W.Paragraph())
            doc.AddMainDocumentPart().Document = New W.Document(body)
        End Using
    End Sub

    ''' <summary>The document's paragraphs, one a line; a table row as its cells joined by "|".</summary>
    Private Shared Function DocumentText(file As String) As String
        ' A file that was never written fails with its path, instead of with an exception from
        ' Open.
        Assert.IsTrue(IO.File.Exists(file), file & " was not written")
        Using doc = WordprocessingDocument.Open(file, False)
            Dim lines As New List(Of String)
            For Each block In doc.MainDocumentPart.Document.Body.ChildElements
                If TypeOf block Is W.Paragraph Then lines.Add(block.InnerText)
                ' InnerText joins the texts inside a cell with no separator, so a cell holding
                ' several paragraphs reads as one string.
                If TypeOf block Is W.Table Then lines.AddRange(block.Elements(Of W.TableRow).Select(Function(r) String.Join("|", r.Elements(Of W.TableCell).Select(Function(c) c.InnerText))))
            Next
            ' Lines are joined with vbLf, so each assertion matches within one paragraph or one
            ' row, as in "Ona|8".
            Return String.Join(vbLf, lines)
        End Using
    End Function
End Class
