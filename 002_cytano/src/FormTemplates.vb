' Fills a Word template with data from MySQL and opens the result in Word. On load the form reads
' an order id (uzId) or a second id (scnId) from command-line argument 8, gets the template file
' name from the database and fetches it over FTP into a local folder when it is missing, then
' wires BackgroundWorker1 to one of two paths. The uzId path (GenerateGARRIZO) collects header
' values and goods into wordList and tableList on the UI thread, hands them to
' FormPrintFromTemplate from the worker, and GenerateGarrizo_continuation then formats the first
' table, writes totals and saves a copy under Export. The scnId path (GenerateOBNEDOR) runs
' entirely on the worker, treating each //...// marker in the document as a command or a lookup
' and reporting progress through SetProgressBarValue. The Word objects, the connection and the
' collected lists are form fields shared by every step, and the controls stay disabled from the
' click until a path finishes or fails.
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Office.Interop
Imports JalbeRa.Core.StringFunctions
Imports JalbeRa.Core.VelroroRegistry
Imports JalbeRa.Core.Variables
Imports JalbeRa.Core.FileRoutines

Public Class FormTemplates
    Inherits ValsaTix.frmAny
    ''' <summary>
    ''' Single connection shared by every method here; Me_load and GenerateGARRIZO open it when
    ''' needed and GenerateGarrizo_continuation closes it.
    ''' </summary>
    Private c As New JalbeRa.MySQL.Connection(True, "", "", "", "", "")
    Private conn As MySql.Data.MySqlClient.MySqlConnection = c.Connection
    ''' <summary>
    ''' Local template folder; DownloadFile creates it and saves fetched templates into it, and the
    ''' file dialog starts here.
    ''' </summary>
    Private fPath As String = "C:" & Path.DirectorySeparatorChar & "VelroroFailaiDarbiniai" & Path.DirectorySeparatorChar & "Templates"
    Private templateName As String = ""
    ''' <summary>
    ''' Placeholder-to-value pairs for the uzId path, rebuilt on each run and passed to
    ''' FormPrintFromTemplate.
    ''' </summary>
    Private wordList As New Dictionary(Of String, String)
    ''' <summary>
    ''' Table cell contents for the uzId path, keyed "add;1;&lt;row&gt;" for row markers and
    ''' "1;&lt;column&gt;;&lt;row&gt;" for cell text.
    ''' </summary>
    Private tableList As New Dictionary(Of String, String)
    Private uzId As Integer = 0
    Private scnId As Integer = 0
    ''' <summary>
    ''' Word instance and document are kept between runs, so each generation first closes the
    ''' previous ones before starting anew.
    ''' </summary>
    Private wordApp As Word.Application = Nothing
    Private wordDoc As Word.Document = Nothing
    ''' <summary>
    ''' Goods rows of the current order, filled by GenerateGARRIZO and read again by
    ''' GenerateGarrizo_continuation for the per-row summaries and totals.
    ''' </summary>
    Private list As New List(Of OrderInfo)
    ''' <summary>
    ''' Language code taken from the //kalba_xx// marker; it selects the database language and the
    ''' resource culture.
    ''' </summary>
    Private docLang As String = ""
    ''' <summary>
    ''' Read once when the form is built; Me_load uses it to decide which id a bare argument 8
    ''' stands for.
    ''' </summary>
    Private customerCompany = Trim(JalbeRa.MySQL.DB.FieldValueFromTableRecord("catalogue_login", "company", conn))
    ''' <summary>
    ''' One goods row of an order plus the table row where its summary is written (tableRow, set
    ''' during GenerateGARRIZO).
    ''' </summary>
    Public Class OrderInfo
        ''' <summary>
        ''' Rows with type 1 get only a price line, are left out of the quantity total, and have
        ''' their border extended one row upward.
        ''' </summary>
        Public prid, tid, tableRow, type As Integer 'Type = 1: pavadinimas, kitu atveju preke
        Public name As String
        Public cost, discount, discountPerc, totalCost, quantity As Decimal
        Public totalCostPvm, PvmPerc, PvmSum As Decimal
        ''' <summary>
        ''' Parameter order differs from the field declaration order. The reader call in
        ''' GenerateGARRIZO passes values by position, so both must change together.
        ''' </summary>
        Public Sub New(p As Integer, t As Integer, n As String, c As Decimal, d As Decimal, dp As Decimal, tc As Decimal, q As Decimal, tcp As Decimal, pp As Decimal, ps As Decimal, tp As Integer)
            prid = p
            tid = t
            name = n
            cost = c
            discount = d
            discountPerc = dp
            totalCost = tc
            quantity = q
            totalCostPvm = tcp
            PvmPerc = pp
            PvmSum = ps
            type = tp
        End Sub
    End Class

    ''' <summary>
    ''' Win32 call used after generation to bring the Word window to the front.
    ''' </summary>
    Public Declare Function SetForegroundWindow Lib "User32.dll" (ByVal hWnd As IntPtr) As Boolean
    Private Sub Me_load() Handles Me.Load
        ' Instances created by RunForm only to own another form carry Tag "n" and skip all
        ' loading, including database access.
        If Me.Tag = "n" Then Exit Sub
        Me.Text = ResMan.GetResourceString(Me.Name, Me.Text)
        For Each ctrl As Control In Me.Controls
            ' Translates the text of every control whose type matches the label, the button or the
            ' checkbox.
            If ctrl.GetType = Me.lblTemplateLocation.GetType Or ctrl.GetType = Me.btnGenerate.GetType Or ctrl.GetType = Me.cbGenerateAutomatically.GetType Then ctrl.Text = ResMan.GetResourceString(ctrl.Name, ctrl.Text)
        Next
        ' Centers the label horizontally in the form.
        Me.lblTemplateLocation.Location = New Point((Me.Size.Width / 2) - (Me.lblTemplateLocation.Size.Width / 2), Me.lblTemplateLocation.Location.Y)
        Me.OpenFileDialog1.InitialDirectory = fPath
        Dim sql As String = ""
        Dim _command As New MySql.Data.MySqlClient.MySqlCommand(sql, conn)
        If Not (conn.State = ConnectionState.Open) Then conn.Open()
        Dim strArgs() = System.Environment.GetCommandLineArgs
        ' Argument 8 is either "scnid(<n>)" or "uzid(<n>)", or a bare number whose meaning depends
        ' on the company value read at construction.
        If strArgs.Count > 8 Then
            If strArgs(8).Contains("(") Then
                ' Example: "scnid(42)" splits to "scnid" before the parenthesis, so scnId becomes
                ' 42.
                If strArgs(8).Split("(")(0) = "scnid" Then scnId = GetStringsBetween({strArgs(8)}, "(", ")")(0)
                If strArgs(8).Split("(")(0) = "uzid" Then uzId = GetStringsBetween({strArgs(8)}, "(", ")")(0)
            Else
                ' For one company value the bare number becomes uzId, for another scnId; for any
                ' other value both stay 0.
                If customerCompany = "GARRIZO" Then uzId = strArgs(8)
                If customerCompany = "DORLETEC" Then scnId = strArgs(8)
            End If
        End If
        ' The template name is looked up by uzId only; a failed query leaves templateName empty,
        ' and the default path below is used.
        Try
            _command.Parameters.AddWithValue("@p_uzid", uzId)
            _command.CommandText = "Select fnc_get_template_file(@p_uzid)"
            templateName = Isnull(_command.ExecuteScalar)
        Catch ex As Exception
            ' OK
        End Try
        ' DownloadFile returns True when the file already exists locally or the FTP fetch
        ' succeeded; otherwise the last path remembered for this argument-6 prefix and form is
        ' shown.
        If DownloadFile() AndAlso templateName <> "" Then
            TextBox1.Text = fPath & Path.DirectorySeparatorChar & templateName
        Else
            TextBox1.Text = GetVelroroParameter(Environment.GetCommandLineArgs()(6) & "_" & Me.Name & "_DefaultTemplate", "")
        End If
        ' Set after the path so the TextChanged raised by the path assignment sees the box's
        ' earlier state; the automatic start comes from Me_Shown.
        cbGenerateAutomatically.Checked = GetProperBooleanValue(GetVelroroParameter(System.Environment.GetCommandLineArgs()(6) & "_" & Me.Name & "_GenerateAfterStart", "0"))
        ' uzId selects the intermediate-form path and scnId the direct fill path; the worker runs
        ' whichever handlers were added here.
        If uzId <> 0 Then
            AddHandler BackgroundWorker1.DoWork, AddressOf GenerateIntermediateFile
            AddHandler BackgroundWorker1.RunWorkerCompleted, AddressOf GenerateGarrizo_continuation
        End If
        If scnId <> 0 Then
            AddHandler BackgroundWorker1.DoWork, AddressOf GenerateOBNEDOR
            AddHandler BackgroundWorker1.RunWorkerCompleted, AddressOf GenerateObnedorContinuation
        End If
    End Sub
    Private Sub Me_Shown() Handles Me.Shown
        ' Starts generation once the form is visible when a path is present and automatic
        ' generation is on.
        If TextBox1.Text <> "" AndAlso cbGenerateAutomatically.Checked Then Button1_Click(Me, New EventArgs)
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnGenerate.Click
        Try
            If TextBox1.Text = "" Then
                MessageBox.Show("Pasirinkite šablono vietą / Select template path", "Informacija / Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If Not File.Exists(TextBox1.Text) Then
                MessageBox.Show("Failas neegzistuoja / File does not exist", "Informacija / Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Remembers the chosen template for this argument-6 prefix and form so the next start
            ' preloads it.
            SetVelroroParameter(Environment.GetCommandLineArgs()(6) & "_" & Me.Name & "_DefaultTemplate", TextBox1.Text)
            ' All controls are disabled for the run, then the checkbox and the settings button are
            ' re-enabled; the continuations or error paths enable the rest again.
            For Each ctrl As Control In Me.Controls
                ctrl.Enabled = False
            Next
            Me.cbGenerateAutomatically.Enabled = True
            Me.Button1.Enabled = True
            ' The uzId path starts on the UI thread and launches the worker itself at its end,
            ' while the scnId path runs entirely on the worker.
            If uzId <> 0 Then GenerateGARRIZO()
            If scnId <> 0 Then
                Me.ProgressBar1.Visible = True
                SetProgressBarValue(0)
                Me.BackgroundWorker1.RunWorkerAsync()
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "btnGenerate.Click")
        End Try
    End Sub
    ''' <summary>
    ''' Unrounded progress, kept so that fractional steps in GenerateOBNEDOR add up without rounding
    ''' loss.
    ''' </summary>
    Dim progressBarValue As Decimal = 0
    ''' <summary>
    ''' Runs on the BackgroundWorker thread; it replaces template markers in place in the open Word
    ''' document and returns progress through SetProgressBarValue.
    ''' </summary>
    Private Sub GenerateOBNEDOR()
        Try
            If scnId <= 0 Then
                MessageBox.Show("Nežinoma sąskaita / Unknown account", "Klaida / Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                For Each ctrl As Control In Me.Controls
                    ctrl.Enabled = True
                Next
                Exit Sub
            End If
            wordList = New Dictionary(Of String, String)
            tableList = New Dictionary(Of String, String)
            list = New List(Of OrderInfo)
            Dim _command As String = "Call prc_get_invoices_goods(@p_scnid,@p_kalba)"
            Dim sql As New MySql.Data.MySqlClient.MySqlCommand(_command, conn)
            Dim field As String = ""
            ' Closes any document and Word instance from an earlier run; errors while closing are
            ' ignored so a dead instance does not stop the new run.
            If Not IsNothing(wordDoc) Then
                Try
                    wordDoc.Close(True)
                Catch ex As Exception
                End Try
                wordDoc = Nothing
            End If
            If Not IsNothing(wordApp) Then
                Try
                    wordApp.Quit()
                Catch ex As Exception
                End Try
                wordApp = Nothing
            End If
            ' Adds a new document based on the template file; on failure everything opened is
            ' released, controls are re-enabled and the run ends.
            Try
                wordApp = New Word.Application
                wordDoc = wordApp.Documents.Add(TextBox1.Text)
            Catch ex As Exception
                If wordDoc IsNot Nothing Then
                    wordDoc.Close(False)
                    wordDoc = Nothing
                End If
                If wordApp IsNot Nothing Then
                    wordApp.Quit(False)
                    wordApp = Nothing
                End If
                MessageBox.Show("Failas atidarytas apsaugotame režime. Prašome atidaryti failą ir išjungti apsaugotą režimą arba pasikeisti apsaugoto režimo nustatymus Microsoft Word programoje.", "Klaida", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                For Each ctrl As Control In Me.Controls
                    ctrl.Enabled = True
                Next
                Exit Sub
            End Try
            SetProgressBarValue(20)
            Dim documentText As String = wordDoc.Content.Text
            Dim documentArray() As String = documentText.Split(vbCrLf)
            Dim wordFields As New List(Of String) From {}
            ' Cell writes go to the first table at row 1, column 1 until a table, row or column
            ' marker moves them.
            Dim table As Word.Table = wordDoc.Tables(1)
            Dim column As Integer = 1, row As Integer = 1
            wordFields.AddRange(GetStringsBetween(documentArray, "//", "//"))
            Dim index As Integer = -1
            ' Finds the first marker starting with "kalba", takes the text after "_" as the
            ' language, removes every occurrence from the document and stops.
            For Each s As String In wordFields
                index += 1
                Dim ss As String = s.ToLower
                Dim ts As String = "//" & s & "//"
                Try
                    If ss Like "kalba*" Then
                        docLang = s.Split("_")(1)
                        Replace(ts, Word.WdReplace.wdReplaceAll)
                        Exit For
                    End If
                Catch ex As Exception
                End Try
            Next
            ' The language marker is dropped so the main loop below does not treat it as a field.
            wordFields.RemoveAt(index)
            If docLang = "" Then
                MessageBox.Show("Neaptiktas laukas / Field not found //kalba_//", "Klaida / Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                For Each ctrl As Control In Me.Controls
                    ctrl.Enabled = True
                Next
                Exit Sub
            End If
            sql.Parameters.AddWithValue("@p_scnid", scnId)
            sql.Parameters.AddWithValue("@p_kalba", docLang)
            Dim dict As New Dictionary(Of String, List(Of String))
            Dim dict2 As New Dictionary(Of String, List(Of String))
            ' Collects the result column by column: the first row creates one list per column name
            ' and every row appends its values, so dict maps each column to its values in row
            ' order.
            Using reader As MySql.Data.MySqlClient.MySqlDataReader = sql.ExecuteReader
                Dim i As Integer = 0
                While reader.Read
                    For ii As Integer = 0 To reader.FieldCount - 1
                        If i = 0 Then
                            dict.Add(reader.GetName(ii), New List(Of String))
                        End If
                        dict.Item(reader.GetName(ii)).Add(Isnull(reader.Item(ii)))
                    Next
                    i += 1
                End While
                reader.Close()
            End Using
            ' Renames result columns to the names used after "sablpar_" in markers; any other
            ' column keeps its own name.
            For Each kvp In dict
                If kvp.Key = "pavad" Then
                    dict2.Add("prpavad", kvp.Value)
                ElseIf kvp.Key = "short_desc" Then
                    dict2.Add("prtrapras", kvp.Value)
                ElseIf kvp.Key = "vienetas" Then
                    dict2.Add("prmatvnt", kvp.Value)
                ElseIf kvp.Key = "kiekis" Then
                    dict2.Add("prkiekis", kvp.Value)
                ElseIf kvp.Key = "pakavimas" Then
                    dict2.Add("prpakuotru", kvp.Value)
                ElseIf kvp.Key = "kartonokiekis" Then
                    dict2.Add("prpakuotkiekis", kvp.Value)
                ElseIf kvp.Key = "kartonosvoris" Then
                    dict2.Add("prpakuotsuma", kvp.Value)
                ElseIf kvp.Key = "bruto" Then
                    dict2.Add("prbrutto", kvp.Value)
                ElseIf kvp.Key = "neto" Then
                    dict2.Add("prnetto", kvp.Value)
                ElseIf kvp.Key = "turis" Then
                    dict2.Add("prturis", kvp.Value)
                ElseIf kvp.Key = "vienetokainaeurais" Then
                    dict2.Add("prkaina", kvp.Value)
                ElseIf kvp.Key = "discount" Then
                    dict2.Add("prnuol", kvp.Value)
                ElseIf kvp.Key = "amount" Then
                    dict2.Add("prsuma", kvp.Value)
                ElseIf kvp.Key = "gamintojas" Then
                    dict2.Add("prgamint", kvp.Value)
                Else
                    dict2.Add(kvp.Key, kvp.Value)
                End If
            Next
            ' The resource culture is switched to the document language for the word markers and
            ' restored after the loop; any language other than lt, en or ru gives an empty
            ' culture.
            Dim s1 As String = ResMan.CompanyLanguage
            ResMan.CompanyLanguage = If(docLang.ToLower = "lt", "lt-LT", If(docLang.ToLower = "en", "en-US", If(docLang.ToLower = "ru", "ru-RU", "")))
            SetProgressBarValue(40)
            ' From here the same command runs the per-field lookup, reusing the id and language
            ' parameters and setting only the code for each marker.
            sql.Parameters.Add("@p_kodas", MySql.Data.MySqlClient.MySqlDbType.String)
            sql.CommandText = "select fnc_get_meaning_template_code('f', @p_scnid, @p_kodas, @p_kalba)"
            ' The remaining 60 percent is spread evenly over the fields; for example 12 fields
            ' give 5 per field, taking the bar from 40 to 100.
            Dim k As Decimal = 60 / wordFields.Count
            ' Markers are handled in document order; each command marker removes only its first
            ' occurrence, which is the one just handled.
            For Each s As String In wordFields
                Dim ss As String = s.ToLower
                Dim ts As String = "//" & s & "//"
                ' table<n>, column<n> and row<n> set the current table or cell position from the
                ' number between the angle brackets.
                If ss Like "table*" Then
                    table = wordDoc.Tables(GetStringsBetween({ss}, "<", ">")(0))
                    Replace(ts, Word.WdReplace.wdReplaceOne)
                ElseIf ss Like "column*" Then
                    column = GetStringsBetween({ss}, "<", ">")(0)
                    Replace(ts, Word.WdReplace.wdReplaceOne)
                ElseIf ss Like "row*" Then
                    row = GetStringsBetween({ss}, "<", ">")(0)
                    Replace(ts, Word.WdReplace.wdReplaceOne)
                ElseIf ss Like "new*" Then
                    If GetStringsBetween({ss}, "<", ">")(0) = "row" Then
                        table.Rows.Add()
                        row = table.Rows.Count
                        Replace(ts, Word.WdReplace.wdReplaceOne)
                    End If
                    If GetStringsBetween({ss}, "<", ">")(0) = "column" Then
                        table.Columns.Add()
                        column = table.Columns.Count
                        Replace(ts, Word.WdReplace.wdReplaceOne)
                    End If
                    If GetStringsBetween({ss}, "<", ">")(0) = "table" Then
                        wordDoc.Tables.Add(wordDoc.Range(table.Range.End, table.Range.End), 1, 1)
                        table = wordDoc.Tables(wordDoc.Tables.Count)
                        Replace(ts, Word.WdReplace.wdReplaceOne)
                    End If
                ElseIf ss Like "word*" Then
                    If ss Like "wordcap*" Then
                        With table.Cell(row, column).Range
                            .Text = .Text & ResMan.GetResourceString(GetStringsBetween({ss}, "<", ">")(0), GetStringsBetween({ss}, "<", ">")(0)).ToUpper
                        End With
                    Else
                        With table.Cell(row, column).Range
                            .Text = .Text & ResMan.GetResourceString(GetStringsBetween({ss}, "<", ">")(0), GetStringsBetween({ss}, "<", ">")(0))
                        End With
                    End If
                    If ss Like "*adv<*>" Then column += 1
                    Replace(ts, Word.WdReplace.wdReplaceOne)
                ElseIf ss Like "sablpar*" Then
                    ss = ss.Split("_")(1)
                    Dim s2 As String = ss
                    If ss.Contains("<") Then s2 = ss.Split("<")(0)
                    ' Rows are added when the values from this row on need more than the table has.
                    ' Example: 5 values starting at row 2 need 6 rows; a 2-row table gets 4 more.
                    If table.Rows.Count < (dict2(s2).Count + row - 1) Then
                        table.Select()
                        wordApp.Selection.InsertRowsBelow(dict2(s2).Count + row - 1 - table.Rows.Count)
                    End If
                    ' Example for sum: values "2" and "3.5" write 5.5 into the current cell, and
                    ' values IsNumber rejects are skipped.
                    If ss.Contains("<") Then
                        Dim total As Decimal = 0
                        If GetStringsBetween({ss}, "<", ">")(0) = "sum" Then
                            For Each str As String In dict2(s2)
                                If IsNumber({str}) Then
                                    total += Convert.ToDecimal(str)
                                End If
                            Next
                            table.Cell(row, column).Range.Text = total.ToString
                        End If
                    Else
                        ' Example: at row 2, column 1 with three values, cells (2,1), (3,1) and
                        ' (4,1) are filled, then row returns to 2 and column becomes 2.
                        For Each str As String In dict2(s2)
                            table.Cell(row, column).Range.Text = str
                            row += 1
                        Next
                        row -= dict2(s2).Count
                    End If
                    Replace(ts, Word.WdReplace.wdReplaceOne)
                    column += 1
                Else
                    ' Any other marker is looked up by its original text, and every occurrence is
                    ' replaced with the result or with an empty string when it is null.
                    sql.Parameters("@p_kodas").Value = s
                    Replace(ts, Word.WdReplace.wdReplaceAll, Isnull(sql.ExecuteScalar))
                End If
                SetProgressBarValue(progressBarValue + k)
            Next
            ResMan.CompanyLanguage = s1
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "GenerateB")
        Finally
            ' Runs after success or failure: Word is shown when an instance exists and brought to
            ' the front on Windows NT platforms, and the bar is set to 100.
            If Not IsNothing(wordApp) Then
                wordApp.Visible = True
                If Environment.OSVersion.Platform = PlatformID.Win32NT Then SetForegroundWindow(wordDoc.ActiveWindow.Hwnd)
            End If
            SetProgressBarValue(100)
        End Try
    End Sub
    ''' <summary>
    ''' Worker completion handler for the scnId path: exits the application when the
    ''' close-when-finished parameter is set, otherwise re-enables the controls.
    ''' </summary>
    Private Sub GenerateObnedorContinuation()
        Try
            If GetProperBooleanValue(GetVelroroParameter(System.Environment.GetCommandLineArgs()(6) & "_" & Me.Name & "_CloseApplicationWhenFinished", "0")) = 1 Then
                Application.Exit()
            Else
                For Each ctrl As Control In Me.Controls
                    ctrl.Enabled = True
                Next
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "GenerateBContinuation")
        End Try
    End Sub
    ''' <summary>
    ''' Find-and-replace over the whole document body; wdReplaceOne changes only the first match,
    ''' wdReplaceAll every match, and without a replacement the text is removed.
    ''' </summary>
    Private Sub Replace(ByVal s As String, type As Word.WdReplace, Optional replacement As String = "")
        With wordDoc.Content.Find
            .Text = s
            .Replacement.Text = replacement
            .Execute(Replace:=type)
        End With
    End Sub
    ''' <summary>
    ''' First stage of the uzId path, on the UI thread: opens the template, fills wordList and
    ''' tableList from the database, then starts the worker, which shows FormPrintFromTemplate.
    ''' </summary>
    Private Sub GenerateGARRIZO()
        Try
            wordList = New Dictionary(Of String, String)
            tableList = New Dictionary(Of String, String)
            list = New List(Of OrderInfo)
            If Not IsNothing(wordDoc) Then
                Try
                    wordDoc.Close(True)
                Catch ex As Exception
                End Try
                wordDoc = Nothing
            End If
            If Not IsNothing(wordApp) Then
                Try
                    wordApp.Quit()
                Catch ex As Exception
                End Try
                wordApp = Nothing
            End If
            Dim _command As String = ""
            Dim sql As New MySql.Data.MySqlClient.MySqlCommand(_command, conn)
            Dim field As String = ""
            If uzId <= 0 Then
                MessageBox.Show("Nežinomas užsakymas / Unknown order", "Klaida / Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                For Each ctrl As Control In Me.Controls
                    ctrl.Enabled = True
                Next
                Exit Sub
            End If
            Try
                wordApp = New Word.Application
                wordDoc = wordApp.Documents.Add(TextBox1.Text)
            Catch ex As Exception
                If wordDoc IsNot Nothing Then
                    wordDoc.Close(False)
                    wordDoc = Nothing
                End If
                If wordApp IsNot Nothing Then
                    wordApp.Quit(False)
                    wordApp = Nothing
                End If
                MessageBox.Show("Failas atidarytas apsaugotame režime. Prašome atidaryti failą ir išjungti apsaugotą režimą arba pasikeisti apsaugoto režimo nustatymus Microsoft Word programoje.", "Klaida", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                For Each ctrl As Control In Me.Controls
                    ctrl.Enabled = True
                Next
                Exit Sub
            End Try
            Dim documentText As String = wordDoc.Content.Text
            Dim documentArray() As String = documentText.Split(vbCrLf)
            Dim wordFields As New List(Of String) From {}
            wordFields.AddRange(GetStringsBetween(documentArray, "//", "//"))
            ' Markers are lowercased here, while the wordList keys below keep their upper-case
            ' form.
            For i As Integer = 0 To (wordFields.Count - 1) Step 1
                wordFields(i) = wordFields(i).ToLower
            Next
            ' Unlike GenerateOBNEDOR, every language marker is read and the last one wins.
            For Each s In wordFields
                If s Like "kalba*" Then
                    docLang = s.Split("_")(1)
                End If
            Next
            If docLang = "" Then
                MessageBox.Show("Neaptiktas laukas / Field not found //kalba_//", "Klaida / Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                For Each ctrl As Control In Me.Controls
                    ctrl.Enabled = True
                Next
                Exit Sub
            End If
            If conn.State <> ConnectionState.Open Then conn.Open()
            ' The same command is reused for each scalar lookup; parameters accumulate, and
            ' @p_lang is available for the goods calls after it is added.
            sql.CommandText = "Select fnc_get_responsible_person(@p_uzid)"
            sql.Parameters.AddWithValue("@p_uzid", uzId)
            field = Isnull(sql.ExecuteScalar)
            wordList.Add("//SRITIS_ATS_ASM//", field)
            sql.Parameters.AddWithValue("@p_lang", docLang)
            sql.CommandText = "Select fnc_get_clients_name(@p_uzid)"
            field = Isnull(sql.ExecuteScalar)
            wordList.Add("//SRITIS_KL_PAV//", field)
            sql.CommandText = "Select fnc_get_clients_responsible_person(@p_uzid)"
            field = Isnull(sql.ExecuteScalar)
            wordList.Add("//SRITIS_KL_ATS//", field)
            sql.CommandText = "Select fnc_get_order_data(@p_uzid)"
            field = Isnull(sql.ExecuteScalar)
            wordList.Add("//SRITIS_DAT//", field)
            sql.CommandText = "Select fnc_order(@p_uzid, 0, 'num', 1, 0, 0, '', '', '')"
            field = Isnull(sql.ExecuteScalar)
            wordList.Add("//SRITIS_NR//", field)
            ' The language marker is mapped to an empty value so it is removed from the output.
            wordList.Add("//kalba_" & docLang & "//", "")
            sql.CommandText = "call prc_get_ordering_goods(@p_uzid,@p_lang)"
            Using reader As MySql.Data.MySqlClient.MySqlDataReader = sql.ExecuteReader
                While reader.Read
                    ' Values are passed in the constructor's parameter order, not the field order,
                    ' and converted implicitly from the reader's objects.
                    list.Add(New OrderInfo(reader.Item("prid"), reader.Item("tid"), reader.Item("Preke"), reader.Item("kaina_be_PVM"), reader.Item("Nuolaida"), reader.Item("procentas"), reader.Item("viso_kaina_BE_PVM"), reader.Item("kiekis"), reader.Item("viso_kaina_SU_PVM"), reader.Item("PVM"), reader.Item("Pvmsuma"), reader.Item("tipas")))
                End While
                reader.Close()
            End Using
            sql.CommandText = "call prc_get_ordering_goods_characteristics(@p_prid,@p_uzid,@p_tid,@p_lang);"
            sql.Parameters.Add("@p_prid", MySql.Data.MySqlClient.MySqlDbType.Int32)
            sql.Parameters.Add("@p_tid", MySql.Data.MySqlClient.MySqlDbType.Int32)
            ' Table layout per order: the name row, one row per characteristic, then a summary row
            ' recorded in tableRow. Example: starting at row 2 with two characteristics, rows are
            ' 2, 3, 4 and summary 5, and the next order starts at 6.
            Dim tableRow = 2
            Dim tbl = wordDoc.Tables(1)
            For Each ord In list
                sql.Parameters("@p_prid").Value = ord.prid
                sql.Parameters("@p_tid").Value = ord.tid
                tableList.Add("add;1;" & tableRow, "")
                tableList.Add("1;1;" & tableRow, ord.name)
                tableRow += 1
                Using reader As MySql.Data.MySqlClient.MySqlDataReader = sql.ExecuteReader
                    While reader.Read
                        tableList.Add("add;1;" & tableRow, "")
                        tableList.Add("1;1;" & tableRow, JalbeRa.Core.CharsConversions.Charc_swli(Isnull(reader.Item("Pavadinimas"))))
                        tableList.Add("1;2;" & tableRow, JalbeRa.Core.CharsConversions.Charc_swli(Isnull(reader.Item("Reiksme"))))
                        ' Templates whose first table has more than three columns get the short
                        ' name in column 3 and the price in column 4; otherwise the price goes in
                        ' column 3.
                        If tbl.Columns.Count > 3 Then
                            tableList.Add("1;3;" & tableRow, JalbeRa.Core.CharsConversions.Charc_swli(Isnull(reader.Item("trump_pavad"))))
                            tableList.Add("1;4;" & tableRow, Isnull(reader.Item("kaina")))
                        Else
                            tableList.Add("1;3;" & tableRow, Isnull(reader.Item("kaina")))
                        End If
                        tableRow += 1
                    End While
                    reader.Close()
                End Using
                tableList.Add("add;1;" & tableRow, "")
                ord.tableRow = tableRow
                tableRow += 1
            Next
            Dim nrOfColumns As Integer = tbl.Columns.Count
            ' Fixed widths keep later cell splits and merges from resizing the columns; the last
            ' cell of row 2 is centered both ways.
            tbl.AllowAutoFit = False
            tbl.Rows(2).Cells(nrOfColumns).Range.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphCenter
            tbl.Rows(2).Cells(nrOfColumns).VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
            ' The worker runs GenerateIntermediateFile, and GenerateGarrizo_continuation follows
            ' when it completes.
            BackgroundWorker1.RunWorkerAsync()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            st = New StackTrace(ex, True)
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message & vbCrLf & "Line: " & st.GetFrame(0).GetFileLineNumber().ToString(), "GenerateA")
            For Each ctrl As Control In Me.Controls
                ctrl.Enabled = True
            Next
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Opens the parameter form with only the fifth option flag set.
    ''' </summary>
    Private Sub SettingsButton_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim frm As New frmFormParameters(Nothing, Nothing, Nothing, New Boolean(5) {False, False, False, False, True, False})
        frm.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' Worker completion handler for the uzId path: shades the first table, writes each order's
    ''' summary row, appends three total rows and saves the document under Export.
    ''' </summary>
    Private Sub GenerateGarrizo_continuation(sender As Object, e As RunWorkerCompletedEventArgs)
        Try
            Dim ss As String = ResMan.CompanyLanguage
            Dim tbl = wordDoc.Tables(1)
            Dim columnCount As Integer = tbl.Columns.Count
            ' Closed after each order run; GenerateGARRIZO reopens it.
            If conn.State <> ConnectionState.Closed Then conn.Close()
            ' Shades every second row from row 3 onward; for 8 rows that is rows 3, 5 and 7.
            Parallel.ForEach(SteppedIterator(3, wordDoc.Tables(1).Rows.Count, 2), AddressOf Color_Table)  'Aptamsėja lentelė
            ' Totals multiply per-unit amounts by quantity. Example: totalCost 10 with quantity 2
            ' adds 20 to the net total; the quantity total counts only rows whose type is not 1.
            Dim totalCostPvm As Decimal = 0, total As Decimal = 0, quantity As Decimal = 0, totalPvmsum As Decimal = 0
            For Each ord In list
                totalCostPvm += (ord.totalCostPvm * ord.quantity)
                If ord.type <> 1 Then quantity += ord.quantity
                total += (ord.totalCost * ord.quantity)
                totalPvmsum += (ord.PvmSum * ord.quantity)
                ' With three or fewer columns the second cell of the summary row is split in two
                ' so the row has the four cells written below.
                If columnCount <= 3 Then 'jei 2 stulpeliai, sulyginu stulpelius
                    tbl.Cell(ord.tableRow, 2).Split(1, 2)
                End If
                For i As Integer = 2 To 4
                    tbl.Cell(ord.tableRow, i).Range.Bold = True
                Next
                Dim rng As Word.Range = tbl.Rows(ord.tableRow).Range
                ' For type 1 rows the border range starts one row higher, so the thick outline
                ' covers both rows.
                If ord.type = 1 Then rng.Start = tbl.Rows((ord.tableRow) - 1).Range.Start
                rng.Select()
                wordApp.Selection.Rows.Borders.OutsideLineWidth = Word.WdLineWidth.wdLineWidth225pt
                ResMan.CompanyLanguage = If(docLang.ToLower = "lt", "lt-LT", If(docLang.ToLower = "en", "en-US", If(docLang.ToLower = "ru", "ru-RU", "")))
                If ord.type = 1 Then
                    ' Decimal points in amounts are shown as commas.
                    tbl.Cell(ord.tableRow, 1).Range.Text = (ResMan.GetResourceString("Price", "") & ": " & ord.cost & "€").Replace(".", ",")
                Else
                    tbl.Cell(ord.tableRow, 1).Range.Text = (ResMan.GetResourceString("Cost without VAT", "") & ": " & ord.cost & "€" & vbNewLine & ResMan.GetResourceString("discount", "") & " (-" & ord.discountPerc & "%): " & ord.discount & "€" & vbNewLine & ResMan.GetResourceString("Cost with discount without VAT", "") & ": " & (ord.cost - ord.discount) & "€").Replace(".", ",")
                End If
                tbl.Cell(ord.tableRow, 2).Range.Text = (ResMan.GetResourceString("Amount", "") & ": " & ord.quantity.ToString.Replace(".", ",") & ResMan.GetResourceString("pieces", ""))
                tbl.Cell(ord.tableRow, 2).VerticalAlignment = Word.WdCellVerticalAlignment.wdCellAlignVerticalCenter
                tbl.Cell(ord.tableRow, 3).Range.Text = (ResMan.GetResourceString("Total cost without VAT", "") & ":").Replace(".", ",")
                tbl.Cell(ord.tableRow, 3).Range.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphRight
                tbl.Cell(ord.tableRow, 4).Range.Text = ((ord.totalCost * ord.quantity) & "€").Replace(".", ",")
            Next
            ' Three rows are appended at the end of the table for the net total, VAT and gross
            ' total; the row above them receives the total quantity.
            tbl.Select()
            wordApp.Selection.InsertRowsBelow(3)
            Dim rng2 As Word.Range = tbl.Rows(tbl.Rows.Count - 2).Range
            rng2.End = tbl.Rows(tbl.Rows.Count).Range.End
            rng2.Select()
            wordApp.Selection.Rows.Borders.OutsideLineWidth = Word.WdLineWidth.wdLineWidth100pt
            wordApp.Selection.Rows.Borders.InsideLineWidth = Word.WdLineWidth.wdLineWidth100pt
            Dim rownr As Integer = tbl.Rows.Count - 3
            ' Widths of the first three cells of the row above the totals are taken before any
            ' merge, so the merged label cells can match them.
            Dim l1 As Integer = CInt(tbl.Cell(rownr, 1).Width)
            Dim l2 As Integer = CInt(tbl.Cell(rownr, 2).Width)
            Dim l3 As Integer = CInt(tbl.Cell(rownr, 3).Width)
            Dim lt As Integer = l1 + l2 + l3
            If columnCount <= 3 Then tbl.Cell(rownr, 2).Split(1, 2)
            tbl.Cell(rownr, 2).Range.Text = (ResMan.GetResourceString("Total", "") & " " & quantity.ToString.Replace(".", ",") & ResMan.GetResourceString("pieces", ""))
            tbl.Cell(rownr, 2).Range.Font.Bold = True
            rownr += 1
            ' In each total row the label cells are merged: with more than three columns three
            ' cells are merged to the combined width, otherwise two cells to the width of the
            ' first two, and the amount goes in the cell after.
            tbl.Cell(rownr, 1).Merge(tbl.Cell(rownr, 2))
            If columnCount > 3 Then
                tbl.Cell(rownr, 1).Merge(tbl.Cell(rownr, 2))
                tbl.Cell(rownr, 1).SetWidth(lt, Word.WdRulerStyle.wdAdjustNone)
            Else
                tbl.Cell(rownr, 1).SetWidth(lt - l3, Word.WdRulerStyle.wdAdjustNone)
            End If
            tbl.Cell(rownr, 1).Range.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphRight
            tbl.Cell(rownr, 1).Range.Text = ResMan.GetResourceString("Offer total without VAT", "")
            tbl.Cell(rownr, 1).Range.Font.Bold = True
            tbl.Cell(rownr, 2).Range.Text = (total & " €").Replace(".", ",")
            tbl.Cell(rownr, 2).Range.Font.Bold = True
            rownr += 1
            tbl.Cell(rownr, 1).Merge(tbl.Cell(rownr, 2))
            If columnCount > 3 Then
                tbl.Cell(rownr, 1).Merge(tbl.Cell(rownr, 2))
                tbl.Cell(rownr, 1).SetWidth(lt, Word.WdRulerStyle.wdAdjustNone)
            Else
                tbl.Cell(rownr, 1).SetWidth(lt - l3, Word.WdRulerStyle.wdAdjustNone)
            End If
            tbl.Cell(rownr, 1).Range.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphRight
            ' The VAT rate shown is the first order row's rate, so an order without goods rows
            ' reaches the outer error handler here.
            tbl.Cell(rownr, 1).Range.Text = (ResMan.GetResourceString("VAT total", "") & " (" & list(0).PvmPerc & "%)").Replace(".", ",")
            tbl.Cell(rownr, 1).Range.Font.Bold = True
            tbl.Cell(rownr, 2).Range.Text = (totalPvmsum & " €").Replace(".", ",")
            tbl.Cell(rownr, 2).Range.Font.Bold = True
            rownr += 1
            tbl.Cell(rownr, 1).Merge(tbl.Cell(rownr, 2))
            If columnCount > 3 Then
                tbl.Cell(rownr, 1).Merge(tbl.Cell(rownr, 2))
                tbl.Cell(rownr, 1).SetWidth(lt, Word.WdRulerStyle.wdAdjustNone)
            Else
                tbl.Cell(rownr, 1).SetWidth(lt - l3, Word.WdRulerStyle.wdAdjustNone)
            End If
            tbl.Cell(rownr, 1).Range.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphRight
            tbl.Cell(rownr, 1).Range.Text = (ResMan.GetResourceString("Total with VAT", "")).Replace(".", ",")
            tbl.Cell(rownr, 1).Range.Font.Bold = True
            tbl.Cell(rownr, 2).Range.Text = (totalCostPvm & " €").Replace(".", ",")
            tbl.Cell(rownr, 2).Range.Font.Bold = True
            rownr += 1
            ResMan.CompanyLanguage = ss
            wordApp.Visible = True
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then SetForegroundWindow(wordDoc.ActiveWindow.Hwnd)
            Dim strPath As String = Application.StartupPath & Path.DirectorySeparatorChar & "Export"
            If Not Directory.Exists(strPath) Then CreateFullControlDirectory(strPath)
            strPath = strPath & Path.DirectorySeparatorChar & "Dokumentas"
            Try
                ' Only Dokumentas.docx is checked for the unnumbered name; once it exists, numbers
                ' from 2 are tried. Example: if Dokumentas.docx and Dokumentas2.docx exist, a
                ' .dotx template saves as Dokumentas3.docx.
                If File.Exists(strPath & ".docx") Then
                    For iter As Integer = 2 To Integer.MaxValue
                        If GetExtn((TextBox1.Text)) Like ".doc*" Or GetExtn((TextBox1.Text)) Like ".dot*" Then
                            If Not File.Exists(strPath & iter & ".docx") Then
                                wordDoc.SaveAs2(strPath & iter & ".docx", Word.WdSaveFormat.wdFormatDocumentDefault)
                                Exit For
                            End If
                        ElseIf GetExtn((TextBox1.Text)) = ".odt" Then
                            If Not File.Exists(strPath & iter & ".odt") Then
                                wordDoc.SaveAs2(strPath & iter & ".odt", Word.WdSaveFormat.wdFormatOpenDocumentText)
                                Exit For
                            End If
                        Else
                            If Not File.Exists(strPath & iter & GetExtn((TextBox1.Text))) Then
                                wordDoc.SaveAs2(strPath & iter & GetExtn((TextBox1.Text)))
                                Exit For
                            End If
                        End If
                    Next
                Else
                    If GetExtn((TextBox1.Text)) Like ".doc*" Or GetExtn((TextBox1.Text)) Like ".dot*" Then
                        wordDoc.SaveAs2(strPath & ".docx", Word.WdSaveFormat.wdFormatDocumentDefault)
                    ElseIf GetExtn((TextBox1.Text)) = ".odt" Then
                        wordDoc.SaveAs2(strPath & ".odt", Word.WdSaveFormat.wdFormatOpenDocumentText)
                    Else
                        wordDoc.SaveAs2(strPath & GetExtn((TextBox1.Text)))
                    End If
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim st As New StackTrace(True)
            st = New StackTrace(ex, True)
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message & vbCrLf & "Line: " & st.GetFrame(0).GetFileLineNumber().ToString(), "GenerateA_continuation")
        Finally
            ' Controls are enabled again and the close-when-finished parameter is honoured whether
            ' or not the run succeeded.
            For Each ctrl As Control In Me.Controls
                ctrl.Enabled = True
            Next
            If GetProperBooleanValue(GetVelroroParameter(System.Environment.GetCommandLineArgs()(6) & "_" & Me.Name & "_CloseApplicationWhenFinished", "0")) = 1 Then
                Application.Exit()
            End If
        End Try
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim r As DialogResult = Me.OpenFileDialog1.ShowDialog
        If r = Windows.Forms.DialogResult.OK Then
            Me.TextBox1.Text = Me.OpenFileDialog1.FileName
        End If
    End Sub
    ''' <summary>
    ''' Called in parallel by Parallel.ForEach with a row index of the first table.
    ''' </summary>
    Private Sub Color_Table(ByVal i As Integer)
        wordDoc.Tables(1).Rows(i).Shading.BackgroundPatternColor = Word.WdColor.wdColorGray05
    End Sub
    ''' <summary>
    ''' Turns Nothing and DBNull into an empty string and converts anything else to a string
    ''' implicitly.
    ''' </summary>
    Private Function Isnull(ByVal obj As Object) As String
        If IsNothing(obj) Then
            Isnull = ""
        ElseIf IsDBNull(obj) Then
            Isnull = ""
        Else
            Isnull = obj
        End If
    End Function
    ''' <summary>
    ''' Returns True when the template already exists locally; otherwise reads the FTP settings from
    ''' catalogue_login and downloads it. An empty templateName returns False after the folder is
    ''' created.
    ''' </summary>
    Private Function DownloadFile() As Boolean
        Dim ftpRemoteDir As String = ""
        Dim downloadSuccess As Boolean = False
        Try
            If Not Directory.Exists(fPath) Then CreateFullControlDirectory(fPath)
            If templateName = "" Then Return False
            If File.Exists(fPath & Path.DirectorySeparatorChar & templateName) Then Return True
            ' xftpserv_par is split at its first semicolon: the text before becomes the user name
            ' and the rest the password; without a semicolon the user name comes out empty.
            Dim sql As String = "select  ifnull(catalogue_login.xftpserv, '') as ftp_server, ifnull(catalogue_login.ximgdir, '') as ftp_remote_dir, " & 'ftp server, ftp remote dir
                      "trim(substring(ifnull(catalogue_login.xftpserv_par, ''), 1, locate(';', ifnull(catalogue_login.xftpserv_par, '')) - 1)) as ftp_user_name, " & 'ftp user name
                      "trim(substring(ifnull(catalogue_login.xftpserv_par, ''), locate(';', ifnull(catalogue_login.xftpserv_par, '')) + 1, length(ifnull(catalogue_login.xftpserv_par, '')))) as ftp_user_password " & 'ftp user password
                                "from catalogue_login limit 1"
            Using _command = New MySql.Data.MySqlClient.MySqlCommand(sql, conn)
                _command.CommandTimeout = JalbeRa.MySQL.ConnInfo.GetMySQLDataTimeout
                Using reader = _command.ExecuteReader
                    If reader.Read Then
                        ' Remote path is the remote directory followed by /charak_iv/k/ and the
                        ' template name; for example "img" and "a.docx" give
                        ' "img/charak_iv/k/a.docx".
                        ftpRemoteDir = (If(IsDBNull((reader!ftp_remote_dir)), "", reader!ftp_remote_dir) & String.Format("{0}charak_iv{1}k{2}{3}", Path.AltDirectorySeparatorChar, Path.AltDirectorySeparatorChar, Path.AltDirectorySeparatorChar, templateName))
                        downloadSuccess = JalbeRa.Core.FileRoutines.FTPDownloadFile(fPath & Path.AltDirectorySeparatorChar & templateName, reader!ftp_server & Path.AltDirectorySeparatorChar & ftpRemoteDir, reader!ftp_user_name, reader!ftp_user_password)
                    End If
                    reader.Close()
                End Using
            End Using
            Return downloadSuccess
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(String.Format("{0}{1}Nepavyko parsisiusti / Failed to download {2}.", ex.Message, vbCrLf, templateName), "DownloadFile")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Worker DoWork handler for the uzId path: shows FormPrintFromTemplate with the collected
    ''' lists and the open Word instance, then polls every 100 ms until that form's handle is gone,
    ''' so the completion handler runs only after it closes.
    ''' </summary>
    Public Sub GenerateIntermediateFile()
        Dim frm As New FormPrintFromTemplate(wordList, tableList, Nothing, uzId, True, False, False, "", "", Nothing, 1, True, False, "", 0, wordApp, True)
        frm.TopMost = True
        RunForm(frm)
        While frm.IsHandleCreated
            Threading.Thread.Sleep(100)
        End While
    End Sub
    Public Delegate Sub DelFormParamHelper(ByVal frm As Form)
    ''' <summary>
    ''' When called from the worker, re-invokes itself on the UI thread; there the form is shown
    ''' non-modally, owned by a new hidden FormTemplates whose Tag "n" makes its Load return at
    ''' once.
    ''' </summary>
    Public Sub RunForm(ByVal Frm As Form)
        If Me.InvokeRequired Then
            Dim d As New DelFormParamHelper(AddressOf RunForm)
            Me.Invoke(d, New Object() {Frm})
        Else
            Dim myForm As New FormTemplates With {.Tag = "n", .Visible = False}
            Frm.Show(myForm)
        End If
    End Sub
    Public Delegate Sub DelNoParamHelper()
    Private Sub Me_load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles cbGenerateAutomatically.CheckedChanged
        ' Stores the checkbox state under the same argument-6 prefix key that Me_load reads back.
        SetVelroroParameter(System.Environment.GetCommandLineArgs()(6) & "_" & Me.Name & "_GenerateAfterStart", GetProperBooleanValue(cbGenerateAutomatically.Checked))
    End Sub
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        ' Changing the path, by typing or through the file dialog, starts generation right away
        ' while automatic generation is on.
        If TextBox1.Text <> "" AndAlso cbGenerateAutomatically.Checked Then Button1_Click(Me, New EventArgs)
    End Sub
    Public Delegate Sub DelDecimalParamHelper(ByVal pbv As Decimal)
    ''' <summary>
    ''' Safe to call from the worker: it marshals itself onto the bar's thread. Values of 100 or
    ''' more clamp to 100, others round half away from zero, so 45.5 shows as 46 while
    ''' progressBarValue keeps 45.5.
    ''' </summary>
    Private Sub SetProgressBarValue(ByVal pbv As Decimal)
        Try
            If ProgressBar1.InvokeRequired Then
                Dim d As New DelDecimalParamHelper(AddressOf SetProgressBarValue)
                ProgressBar1.Invoke(d, New Object() {pbv})
            Else
                If pbv >= 100 Then
                    progressBarValue = 100
                    ProgressBar1.Value = 100
                Else
                    progressBarValue = pbv
                    ProgressBar1.Value = Convert.ToInt32(Math.Round(progressBarValue, 0, MidpointRounding.AwayFromZero))
                End If
            End If
        Catch ex As Exception
            JalbeRa.Core.Exception.ExceptionMessage(ex.Message, "SetProgressBarValue")
        End Try
    End Sub
    ''' <summary>
    ''' Yields startIndex, then every stepSize after it, up to and including endIndex; for (3, 8, 2)
    ''' that is 3, 5, 7, and nothing when startIndex exceeds endIndex.
    ''' </summary>
    Private Iterator Function SteppedIterator(startIndex As Integer, endIndex As Integer, stepSize As Integer) As IEnumerable(Of Integer)
        For currentPosition As Integer = startIndex To endIndex Step stepSize
            Yield currentPosition
        Next
    End Function
End Class
