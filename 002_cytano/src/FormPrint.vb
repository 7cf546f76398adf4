Imports System.Drawing.Printing
Imports System.Text.RegularExpressions

''' <summary>
''' Shows an HTML table report as text, prints it or saves it as an HTML file.
''' </summary>
Public Class FormPrint
    Inherits Form

    Private ReadOnly sHtml As String
    ''' <summary>
    ''' A monospace font with no word wrap keeps the tab-separated columns aligned. PrintPage draws
    ''' the same lines in the same font.
    ''' </summary>
    Private ReadOnly rtbReport As New RichTextBox With {.Dock = DockStyle.Fill, .ReadOnly = True, .Font = New Font(FontFamily.GenericMonospace, 9), .WordWrap = False}
    ''' <summary>
    ''' Index of the next line to print. PrintPage advances it from page to page, and btnPrint_Click
    ''' resets it.
    ''' </summary>
    Private iLine As Integer

    Public Sub New(aHtml As String)
        sHtml = aHtml
        Text = "Spausdinimas"
        Size = New Size(900, 600)
        StartPosition = FormStartPosition.CenterParent
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 32}
        Dim btnPrint As New Button With {.Text = "Spausdinti", .AutoSize = True}
        Dim btnSave As New Button With {.Text = "Išsaugoti", .AutoSize = True}
        AddHandler btnPrint.Click, AddressOf btnPrint_Click
        AddHandler btnSave.Click, AddressOf btnSave_Click
        buttons.Controls.AddRange({btnPrint, btnSave})
        Controls.Add(rtbReport)
        Controls.Add(buttons)
        rtbReport.Text = HtmlToText(aHtml)
    End Sub

    ''' <summary>Rows on lines, cells separated by tabs, tags and the head (its style sheet) dropped.</summary>
    Private Shared Function HtmlToText(aHtml As String) As String
        ' Singleline lets "." match line breaks, so a head that spans several lines is removed
        ' whole. The lazy .*? stops at the first </head>.
        Dim text = Regex.Replace(aHtml, "<head>.*?</head>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        ' The ends of rows, headings and paragraphs, and any br, become line breaks before the
        ' tags are stripped, so their texts do not run together.
        text = Regex.Replace(text, "</tr>|<br\s*/?>|</h\d>|</p>", vbCrLf, RegexOptions.IgnoreCase)
        ' A cell end becomes a tab, so "<td>a</td><td>b</td>" gives "a", a tab, "b" and a tab.
        text = Regex.Replace(text, "</t[dh]>", vbTab, RegexOptions.IgnoreCase)
        text = Regex.Replace(text, "<[^>]*>", "")
        ' Entities are decoded only after the tags are removed, so a decoded "&lt;" is never taken
        ' for a tag.
        Return Net.WebUtility.HtmlDecode(text).Trim()
    End Function

    Private Sub btnPrint_Click(sender As Object, e As EventArgs)
        Using document As New PrintDocument With {.DocumentName = Text}, dialog As New PrintDialog With {.Document = document, .UseEXDialog = True}
            ' Reset so that each print job starts at the first line, even after an earlier job.
            iLine = 0
            AddHandler document.PrintPage, AddressOf PrintPage
            If dialog.ShowDialog() = DialogResult.OK Then document.Print()
        End Using
    End Sub

    Private Sub PrintPage(sender As Object, e As PrintPageEventArgs)
        Dim lineHeight = rtbReport.Font.GetHeight(e.Graphics)
        Dim y As Single = e.MarginBounds.Top
        ' A line is drawn only if its full height fits above the bottom margin. Otherwise it waits
        ' for the next page.
        While iLine < rtbReport.Lines.Length AndAlso y + lineHeight <= e.MarginBounds.Bottom
            e.Graphics.DrawString(rtbReport.Lines(iLine), rtbReport.Font, Brushes.Black, e.MarginBounds.Left, y)
            y += lineHeight
            iLine += 1
        End While
        ' Setting HasMorePages raises PrintPage again, and the next page continues from iLine.
        e.HasMorePages = iLine < rtbReport.Lines.Length
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs)
        Using dialog As New SaveFileDialog With {.Filter = "HTML (*.html)|*.html", .FileName = "ataskaita.html"}
            ' Writes the original HTML, not the text shown. It overwrites the chosen file.
            If dialog.ShowDialog() = DialogResult.OK Then IO.File.WriteAllText(dialog.FileName, sHtml)
        End Using
    End Sub
End Class
