Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Office.Interop

Partial Class FormMechGraph
    ''' <summary>
    ''' DoWork of BackgroundWorker1: writes pi, filled by BExport_Click, to a new Word document, the
    ''' title, the filters and the period first, then a table with one row per reservation, the
    ''' machine's code and name on its first row. The document is saved as
    ''' Export\MechanizmuUzsakymai.docx under the startup folder (MechanizmuUzsakymai2.docx… when
    ''' taken) and shown in Word.
    ''' </summary>
    Private Sub Generate_word(sender As Object, e As DoWorkEventArgs)
        Try
            ' Word runs hidden, with alerts off, while the document is built. It is shown only
            ' after the save.
            Dim wApp As New Word.Application With {.Visible = False, .DisplayAlerts = Word.WdAlertLevel.wdAlertsNone}
            Dim wDoc As Word.Document = wApp.Documents.Add()
            ' Each vbCr starts a new paragraph, giving seven header paragraphs: the title, the
            ' print time, the period and the four filters.
            wDoc.Content.Text = String.Join(vbCr, {pi.Title,
                String.Format("Spausdinta: {0:g}", pi.date_printed),
                String.Format("Laikotarpis: nuo {0:d} iki {1:d}", pi.laikotarpis_nuo, pi.laikotarpis_iki),
                "Projektai: " & pi.projektu_filtras,
                "Mechanizmų grupės: " & pi.mechanizmu_grupes_filtras,
                "Užsakovai: " & pi.uzsakovu_filtras,
                "Vykdytojai: " & pi.vykdytoju_filtras})
            ' Only the title's characters, at the start of the content, are made bold.
            wDoc.Range(0, pi.Title.Length).Bold = True
            ' The table goes at the end of the content, just before the final paragraph mark. It
            ' has one header row plus one row per reservation of every machine, so machines with 2
            ' and 3 reservations give 6 rows.
            Dim tbl As Word.Table = wDoc.Tables.Add(wDoc.Range(wDoc.Content.End - 1, wDoc.Content.End - 1), 1 + pi.rezervuota.Sum(Function(l) l.Count), 7)
            Dim header() As String = {"Kodas", "Mechanizmas", "Rezervuota", "Vykdytojas", "Užsakovas", "Projektas", "Pastaba"}
            For c As Integer = 1 To header.Length
                tbl.Cell(1, c).Range.Text = header(c - 1)
            Next
            tbl.Rows(1).Range.Bold = True
            ' The per-machine lists are read by index i and the per-reservation lists by i and j,
            ' so all of them must stay aligned. A machine's code and name go only on the row of
            ' its first reservation.
            Dim row As Integer = 2
            For i As Integer = 0 To pi.uzsakymo_kodas.Count - 1
                tbl.Cell(row, 1).Range.Text = pi.uzsakymo_kodas(i)
                tbl.Cell(row, 2).Range.Text = pi.mechanizmo_pavadinimas(i)
                For j As Integer = 0 To pi.rezervuota(i).Count - 1
                    tbl.Cell(row, 3).Range.Text = pi.rezervuota(i)(j)
                    tbl.Cell(row, 4).Range.Text = pi.vykdytojas(i)(j)
                    tbl.Cell(row, 5).Range.Text = pi.uzsakovas(i)(j)
                    tbl.Cell(row, 6).Range.Text = pi.projektas(i)(j)
                    tbl.Cell(row, 7).Range.Text = pi.pastaba(i)(j)
                    row += 1
                Next
            Next
            Dim dir As String = Application.StartupPath & Path.DirectorySeparatorChar & "Export"
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            Dim file As String = dir & Path.DirectorySeparatorChar & "MechanizmuUzsakymai.docx"
            Dim k As Integer = 2
            ' This picks the first free name: MechanizmuUzsakymai.docx, then
            ' MechanizmuUzsakymai2.docx, 3 and so on, so earlier exports are kept.
            While IO.File.Exists(file)
                file = dir & Path.DirectorySeparatorChar & "MechanizmuUzsakymai" & k & ".docx"
                k += 1
            End While
            ' wdFormatDocumentDefault saves in the .docx format that the file name carries.
            wDoc.SaveAs2(file, Word.WdSaveFormat.wdFormatDocumentDefault)
            wApp.Visible = True
        Catch ex As Exception
            ' Any failure, from starting Word through saving, is reported with "Generate_word" as
            ' the caption.
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "Generate_word")
        End Try
    End Sub
End Class
