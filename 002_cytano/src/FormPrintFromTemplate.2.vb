Imports Microsoft.Office.Interop

Partial Class FormPrintFromTemplate
    ''' <summary>
    ''' Set while Ready_file runs. Shown can start it twice (for a handed-over document, and again
    ''' through BtnGenerate_Click in progress-only mode), and a document may be filled only once.
    ''' </summary>
    Private readyBusy As Boolean = False

    ''' <summary>
    ''' Fills the template with TextToReplaceTo, each key (e.g. "//proj_pav//") replaced everywhere
    ''' by its value, and with TableTextToReplaceTo in its order: "T;C;R" puts the value in cell
    ''' (R, C) of table T, "add;T;R" adds an empty row below row R formatted like it, and
    ''' "delete;T;R" removes row R. An entry naming a table, row or cell the template lacks is
    ''' skipped. A Word document handed to the constructor (File, FormTemplates' Word) is filled in
    ''' place and left open to its owner. Otherwise the template in TextBox1 is filled and saved in
    ''' the startup folder under its base name with .docx, where Print (and, for a .docx template,
    ''' Save) reads it.
    ''' </summary>
    Private Sub Ready_file()
        SyncLock Me
            If readyBusy Then Exit Sub
            readyBusy = True
        End SyncLock
        Dim wApp As Word.Application = Nothing, wDoc As Word.Document = Nothing
        Dim done As Boolean = False
        Try
            DisableForm()
            SetProgressBarValue(0)
            SetLabelText("Ruošiamas dokumentas.")
            If IsNothing(fileObject) Then
                OpenFileDialog1.FileName = TextBox1.Text
                wApp = New Word.Application With {.Visible = False, .DisplayAlerts = Word.WdAlertLevel.wdAlertsNone}
                wDoc = wApp.Documents.Add(TextBox1.Text)
            Else
                wApp = fileObject
                wDoc = wApp.ActiveDocument
            End If
            Dim texts = If(TextToReplaceTo, New Dictionary(Of String, String))
            Dim cells = If(TableTextToReplaceTo, New Dictionary(Of String, String))
            Dim n As Integer = 0, total As Integer = Math.Max(1, texts.Count + cells.Count)
            For Each kv In texts
                wDoc.Content.Find.Execute(FindText:=kv.Key, ReplaceWith:=If(kv.Value, ""), Replace:=Word.WdReplace.wdReplaceAll)
                n += 1 : SetProgressBarValue(n * 90 / total)
            Next
            For Each kv In cells
                Try
                    Dim tbl As Word.Table = wDoc.Tables(GetTableNum(kv.Key))
                    Dim row As Integer = CInt(kv.Key.Split(";"c)(2))
                    If kv.Key.StartsWith("add;") Then
                        If row > tbl.Rows.Count Then
                            tbl.Rows.Add()
                        Else
                            tbl.Rows(row).Range.Select()
                            wApp.Selection.InsertRowsBelow(1)
                        End If
                    ElseIf kv.Key.StartsWith("delete;") Then
                        If row <= tbl.Rows.Count Then tbl.Rows(row).Delete()
                    Else
                        tbl.Cell(row, CInt(kv.Key.Split(";"c)(1))).Range.Text = If(kv.Value, "")
                    End If
                Catch ex As Exception
                End Try
                n += 1 : SetProgressBarValue(n * 90 / total)
            Next
            If IsNothing(fileObject) Then
                wDoc.SaveAs2($"{Application.StartupPath}{IO.Path.DirectorySeparatorChar}{RemoveExt(OpenFileDialog1.SafeFileName)}.docx", Word.WdSaveFormat.wdFormatDocumentDefault)
            ElseIf Not hfd Then
                wApp.Visible = True
            End If
            done = True
            SetProgressBarValue(100)
            SetLabelText("Dokumentas paruoštas.")
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "Ready_file")
        Finally
            ' Only Word opened here is closed; a handed-over document stays filled once.
            If IsNothing(fileObject) Then
                If Not wDoc Is Nothing Then wDoc.Close(False)
                If Not wApp Is Nothing Then wApp.Quit(False)
                readyBusy = False
            End If
            ' Also in progress-only mode: Mono ignores Close on a disabled form.
            EnableForm()
        End Try
        If done And IsNothing(fileObject) And Not onlybar Then ShowButtons()
        If done And Sav Then Save()
        ' In progress-only mode the form closes when done; the caller waits for that.
        If done And Pr Then Print(False) Else If onlybar Then Quit()
    End Sub

    ''' <summary>
    ''' Save and Print stand where Generate and its check box are, so these give way to them.
    ''' </summary>
    Private Sub ShowButtons()
        Try
            If Me.InvokeRequired = True Then
                Me.Invoke(New DelNoParamHelper(AddressOf ShowButtons))
            Else
                btnGenerate.Visible = False
                cbGenerateAutomatically.Visible = False
                btnSave.Visible = True
                btnPrint.Visible = True
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "ShowButtons")
        End Try
    End Sub
End Class
