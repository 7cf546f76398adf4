' Stand-in for the host program Microsoft Word (Microsoft.Office.Interop.Word): the work on the
' .docx package behind the Word objects (DocumentFormat.OpenXml): reading and writing files,
' counting text positions as Word does, find and replace across runs, cell text, table rows,
' columns, merges, splits, borders and shading.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing
Imports A = DocumentFormat.OpenXml.Drawing
Imports DW = DocumentFormat.OpenXml.Drawing.Wordprocessing
Imports PIC = DocumentFormat.OpenXml.Drawing.Pictures

' The LibreOffice stand-in works on the same documents (find, paste a picture, save).
<Assembly: InternalsVisibleTo("LibreOffice")>

Namespace Microsoft.Office.Interop.Word

    Friend Module Docx

        ''' <summary>Word takes "\" as well as "/" between folders; here the system's separator is used.</summary>
        Public Function LocalPath(file As String) As String
            If Path.DirectorySeparatorChar <> "\"c Then file = file.Replace("\"c, Path.DirectorySeparatorChar)
            Return file
        End Function

        ' ---- files ----

        ''' <summary>The file's bytes in a stream that can grow, so the copy can be changed and the file stays as it is.</summary>
        Public Function LoadCopy(file As String) As MemoryStream
            Dim bytes As Byte() = System.IO.File.ReadAllBytes(file)
            Dim ms As New MemoryStream()
            ms.Write(bytes, 0, bytes.Length)
            ms.Position = 0
            Return ms
        End Function

        Public Function NewPackage() As MemoryStream
            Dim ms As New MemoryStream()
            Using d As WordprocessingDocument = WordprocessingDocument.Create(ms, WordprocessingDocumentType.Document)
                Dim main As MainDocumentPart = d.AddMainDocumentPart()
                ' A new Word document takes its styles and page setup from the Normal template.
                ' This stub builds a package with one empty paragraph and a fixed page size and
                ' margins, and no styles part.
                main.Document = New W.Document(New W.Body(New W.Paragraph(),
                    New W.SectionProperties(New W.PageSize With {.Width = 11906UI, .Height = 16838UI},
                                            New W.PageMargin With {.Top = 1134, .Bottom = 1134, .Left = 1134UI, .Right = 1134UI, .Header = 567UI, .Footer = 567UI, .Gutter = 0UI})))
            End Using
            Dim copy As New MemoryStream()
            Dim bytes As Byte() = ms.ToArray()
            copy.Write(bytes, 0, bytes.Length)
            copy.Position = 0
            Return copy
        End Function

        Public Function FormatOf(file As String, fileFormat As Object) As WdSaveFormat
            If fileFormat IsNot Nothing AndAlso Not TypeOf fileFormat Is System.Reflection.Missing Then Return CType(CInt(fileFormat), WdSaveFormat)
            Select Case Path.GetExtension(file).ToLowerInvariant()
                Case ".txt" : Return WdSaveFormat.wdFormatText
                Case ".pdf" : Return WdSaveFormat.wdFormatPDF
                Case ".odt" : Return WdSaveFormat.wdFormatOpenDocumentText
                Case ".dotx" : Return WdSaveFormat.wdFormatXMLTemplate
                Case ".docm" : Return WdSaveFormat.wdFormatXMLDocumentMacroEnabled
            End Select
            Return WdSaveFormat.wdFormatDocumentDefault
        End Function

        Public Sub Write(package As WordprocessingDocument, file As String, format As WdSaveFormat, text As String)
            Dim dir As String = Path.GetDirectoryName(Path.GetFullPath(file))
            ' Word does not create a missing folder and fails the save instead, but this stub
            ' creates the whole folder path first. For PDF and ODT it has already done so by the
            ' time it raises the error.
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            Select Case format
                Case WdSaveFormat.wdFormatPDF, WdSaveFormat.wdFormatOpenDocumentText
                    Throw New COMException("Saving as " & format.ToString() & " is not possible here (no Word); save as .docx.")
                Case WdSaveFormat.wdFormatText
                    System.IO.File.WriteAllText(file, text.Replace(vbCr & ChrW(7), vbTab).Replace(ChrW(7), "").Replace(vbCr, vbCrLf), Encoding.UTF8)
                    Return
            End Select
            Using fs As New FileStream(file, FileMode.Create, FileAccess.ReadWrite)
                Using copy As WordprocessingDocument = package.Clone(fs, True)
                    Dim wanted As WordprocessingDocumentType = WordprocessingDocumentType.Document
                    If format = WdSaveFormat.wdFormatTemplate OrElse format = WdSaveFormat.wdFormatXMLTemplate Then wanted = WordprocessingDocumentType.Template
                    If format = WdSaveFormat.wdFormatXMLDocumentMacroEnabled Then wanted = WordprocessingDocumentType.MacroEnabledDocument
                    If copy.DocumentType <> wanted Then copy.ChangeDocumentType(wanted)
                End Using
            End Using
        End Sub

        ' ---- positions ----

        ''' <summary>The main text as Content.Text gives it, with where each paragraph, table, row and cell starts and ends.</summary>
        Friend Class Layout
            Public ReadOnly Text As New StringBuilder
            Public ReadOnly Spans As New Dictionary(Of OpenXmlElement, Integer())
            Public ReadOnly Tables As New List(Of W.Table)      ' tables of the main text (not those inside cells), in order
            Public ReadOnly Blocks As New List(Of OpenXmlElement) ' paragraphs and tables of the main text, in order

            Public Shared Function [Of](body As W.Body) As Layout
                Dim l As New Layout
                l.Walk(body, True)
                Return l
            End Function

            Private Sub Walk(container As OpenXmlElement, top As Boolean)
                For Each child As OpenXmlElement In container.ChildElements
                    If TypeOf child Is W.Paragraph Then
                        Dim s As Integer = Text.Length
                        Text.Append(ParagraphText(DirectCast(child, W.Paragraph))).Append(vbCr)
                        Spans(child) = {s, Text.Length}
                        If top Then Blocks.Add(child)
                    ElseIf TypeOf child Is W.Table Then
                        If top Then Tables.Add(DirectCast(child, W.Table)) : Blocks.Add(child)
                        Dim s As Integer = Text.Length
                        For Each row As W.TableRow In child.Elements(Of W.TableRow)()
                            Dim rs As Integer = Text.Length
                            For Each cell As W.TableCell In row.Elements(Of W.TableCell)()
                                Dim cs As Integer = Text.Length
                                Walk(cell, False)
                                Text.Append(ChrW(7))
                                Spans(cell) = {cs, Text.Length}
                            Next
                            Text.Append(vbCr).Append(ChrW(7))
                            Spans(row) = {rs, Text.Length}
                        Next
                        Spans(child) = {s, Text.Length}
                    ElseIf TypeOf child Is W.SdtBlock OrElse TypeOf child Is W.SdtContentBlock OrElse TypeOf child Is W.CustomXmlBlock Then
                        Walk(child, top)
                    End If
                Next
            End Sub
        End Class

        Private Function OwnParagraph(el As OpenXmlElement) As W.Paragraph
            Return el.Ancestors(Of W.Paragraph)().FirstOrDefault()
        End Function

        ''' <summary>A paragraph's text: tabs as vbTab, line breaks as Chr(11), as Word gives them.</summary>
        Public Function ParagraphText(p As W.Paragraph) As String
            Dim sb As New StringBuilder
            For Each el As OpenXmlElement In p.Descendants()
                If TypeOf el Is W.Text Then
                    If OwnParagraph(el) Is p Then sb.Append(DirectCast(el, W.Text).Text)
                ElseIf TypeOf el Is W.TabChar Then
                    If OwnParagraph(el) Is p Then sb.Append(vbTab)
                ElseIf TypeOf el Is W.Break OrElse TypeOf el Is W.CarriageReturn Then
                    If OwnParagraph(el) Is p Then sb.Append(ChrW(11))
                End If
            Next
            Return sb.ToString()
        End Function

        ''' <summary>The paragraphs inside an element, those of text boxes left out (Word searches them apart).</summary>
        Public Function OwnParagraphs(element As OpenXmlElement) As List(Of W.Paragraph)
            Return element.Descendants(Of W.Paragraph)().Where(Function(p) Not p.Ancestors(Of W.TextBoxContent)().Any()).ToList()
        End Function

        ' ---- find and replace ----

        Friend Class Piece
            Public Text As W.Text
            Public Start As Integer
        End Class

        Friend Class Match
            Public Paragraph As W.Paragraph
            Public Index, Length As Integer
            Public Pieces As List(Of Piece)
        End Class

        ''' <summary>The paragraph's text pieces (w:t) and their offsets; tabs and breaks stand as Chr(1), so a match never spans them.</summary>
        Private Function Pieces(p As W.Paragraph, ByRef text As String) As List(Of Piece)
            Dim list As New List(Of Piece)
            Dim sb As New StringBuilder
            For Each el As OpenXmlElement In p.Descendants()
                If TypeOf el Is W.Text Then
                    If OwnParagraph(el) Is p Then
                        list.Add(New Piece With {.Text = DirectCast(el, W.Text), .Start = sb.Length})
                        sb.Append(DirectCast(el, W.Text).Text)
                    End If
                ElseIf TypeOf el Is W.TabChar OrElse TypeOf el Is W.Break OrElse TypeOf el Is W.CarriageReturn Then
                    ' In Word, a tab or a manual line break in the search text can match the same
                    ' character in the document. Here these are stored as Chr(1), so a search for
                    ' a string that contains vbTab or Chr(11) never matches them.
                    If OwnParagraph(el) Is p Then sb.Append(ChrW(1))
                End If
            Next
            text = sb.ToString()
            Return list
        End Function

        Public Function FindIn(p As W.Paragraph, what As String, from As Integer, comparison As StringComparison) As Match
            Dim text As String = Nothing
            Dim list As List(Of Piece) = Pieces(p, text)
            If from > text.Length Then Return Nothing
            Dim i As Integer = text.IndexOf(what, from, comparison)
            If i < 0 Then Return Nothing
            Return New Match With {.Paragraph = p, .Index = i, .Length = what.Length, .Pieces = list}
        End Function

        Private ReadOnly NewLine As New Regex("\r\n|\r|\n|\v")

        ''' <summary>Puts the replacement where the match was: into the first run it touches, taking the matched
        ''' characters out of the others; line ends become line breaks. Answers where to look on.</summary>
        Public Function ReplaceAt(m As Match, replacement As String) As Integer
            Dim ms As Integer = m.Index, [me] As Integer = m.Index + m.Length
            Dim first As W.Text = Nothing
            For Each pc As Piece In m.Pieces
                Dim t As String = pc.Text.Text
                Dim ps As Integer = pc.Start, pe As Integer = pc.Start + t.Length
                If pe <= ms OrElse ps >= [me] Then Continue For
                Dim before As String = If(ms > ps, t.Substring(0, ms - ps), "")
                Dim after As String = If([me] < pe, t.Substring([me] - ps), "")
                If first Is Nothing Then
                    first = pc.Text
                    pc.Text.Text = before & replacement & after
                Else
                    pc.Text.Text = after
                End If
                pc.Text.Space = SpaceProcessingModeValues.Preserve
            Next
            ' In Word, a carriage return in the replacement text starts a new paragraph. Here
            ' every line end in the replacement, whether vbCrLf, vbCr, vbLf or Chr(11), becomes a
            ' w:br inside the same paragraph.
            If first IsNot Nothing AndAlso NewLine.IsMatch(first.Text) Then
                Dim lines As String() = NewLine.Split(first.Text)
                first.Text = lines(0)
                Dim prev As OpenXmlElement = first
                For i As Integer = 1 To lines.Length - 1
                    Dim br As New W.Break()
                    prev.InsertAfterSelf(br)
                    Dim t As New W.Text(lines(i)) With {.Space = SpaceProcessingModeValues.Preserve}
                    br.InsertAfterSelf(t)
                    prev = t
                Next
            End If
            Return ms + NewLine.Replace(replacement, ChrW(1)).Length
        End Function

        ''' <summary>Puts a PNG picture (size in EMU) where the match was, in place of its text.</summary>
        Public Function InsertPicture(main As MainDocumentPart, m As Match, png As Byte(), cx As Long, cy As Long) As W.Drawing
            ReplaceAt(m, "")
            Dim first As Piece = m.Pieces.FirstOrDefault(Function(pc) pc.Start <= m.Index AndAlso m.Index <= pc.Start + pc.Text.Text.Length)
            Dim image As ImagePart = main.AddImagePart(ImagePartType.Png)
            Using ms As New MemoryStream(png)
                image.FeedData(ms)
            End Using
            Dim id As UInteger = CUInt(main.Document.Descendants(Of DW.DocProperties)().Count() + 1)
            Dim drawing As New W.Drawing(New DW.Inline(
                New DW.Extent With {.Cx = cx, .Cy = cy},
                New DW.EffectExtent With {.LeftEdge = 0L, .TopEdge = 0L, .RightEdge = 0L, .BottomEdge = 0L},
                New DW.DocProperties With {.Id = id, .Name = "Picture " & id},
                New DW.NonVisualGraphicFrameDrawingProperties(New A.GraphicFrameLocks With {.NoChangeAspect = True}),
                New A.Graphic(New A.GraphicData(
                    New PIC.Picture(
                        New PIC.NonVisualPictureProperties(New PIC.NonVisualDrawingProperties With {.Id = 0UI, .Name = "image" & id & ".png"}, New PIC.NonVisualPictureDrawingProperties()),
                        New PIC.BlipFill(New A.Blip With {.Embed = main.GetIdOfPart(image)}, New A.Stretch(New A.FillRectangle())),
                        New PIC.ShapeProperties(New A.Transform2D(New A.Offset With {.X = 0L, .Y = 0L}, New A.Extents With {.Cx = cx, .Cy = cy}),
                                                New A.PresetGeometry(New A.AdjustValueList()) With {.Preset = A.ShapeTypeValues.Rectangle}))
                ) With {.Uri = "http://schemas.openxmlformats.org/drawingml/2006/picture"})
            ) With {.DistanceFromTop = 0UI, .DistanceFromBottom = 0UI, .DistanceFromLeft = 0UI, .DistanceFromRight = 0UI})
            Dim pictureRun As New W.Run(drawing)
            If first Is Nothing Then
                m.Paragraph.Append(pictureRun)
                Return drawing
            End If
            ' Split the run at the match: text before it, the picture, the rest.
            Dim t As W.Text = first.Text
            Dim run As W.Run = t.Ancestors(Of W.Run)().First()
            Dim cut As Integer = m.Index - first.Start
            Dim rest As New W.Run()
            If run.RunProperties IsNot Nothing Then rest.Append(run.RunProperties.CloneNode(True))
            If cut < t.Text.Length Then rest.Append(New W.Text(t.Text.Substring(cut)) With {.Space = SpaceProcessingModeValues.Preserve})
            For Each sibling As OpenXmlElement In t.ElementsAfter().ToList()
                sibling.Remove()
                rest.Append(sibling)
            Next
            t.Text = t.Text.Substring(0, cut)
            run.InsertAfterSelf(pictureRun)
            If rest.ChildElements.Any(Function(c) Not TypeOf c Is W.RunProperties) Then pictureRun.InsertAfterSelf(rest)
            Return drawing
        End Function

        ''' <summary>Sets the size (EMU) of a picture put in by InsertPicture.</summary>
        Public Sub SetPictureSize(drawing As W.Drawing, cx As Long, cy As Long)
            For Each e As DW.Extent In drawing.Descendants(Of DW.Extent)()
                e.Cx = cx : e.Cy = cy
            Next
            For Each e As A.Extents In drawing.Descendants(Of A.Extents)()
                e.Cx = cx : e.Cy = cy
            Next
        End Sub

        ' ---- cells and text ----

        Private Function RunPropertiesFrom(p As W.Paragraph) As W.RunProperties
            If p Is Nothing Then Return Nothing
            Dim r As W.Run = p.Descendants(Of W.Run)().FirstOrDefault(Function(x) x.RunProperties IsNot Nothing)
            If r IsNot Nothing Then Return DirectCast(r.RunProperties.CloneNode(True), W.RunProperties)
            Dim mark As W.ParagraphMarkRunProperties = p.ParagraphProperties?.ParagraphMarkRunProperties
            If mark Is Nothing Then Return Nothing
            Dim rp As New W.RunProperties()
            For Each c As OpenXmlElement In mark.ChildElements
                If TypeOf c Is W.Inserted OrElse TypeOf c Is W.Deleted OrElse TypeOf c Is W.MoveFrom OrElse TypeOf c Is W.MoveTo Then Continue For
                rp.Append(c.CloneNode(True))
            Next
            Return rp
        End Function

        Private Function NewParagraph(pPr As W.ParagraphProperties, rPr As W.RunProperties, line As String) As W.Paragraph
            Dim p As New W.Paragraph()
            If pPr IsNot Nothing Then p.Append(pPr.CloneNode(True))
            If line <> "" Then
                Dim run As New W.Run()
                If rPr IsNot Nothing Then run.Append(rPr.CloneNode(True))
                Dim parts As String() = line.Split(ChrW(11))
                For i As Integer = 0 To parts.Length - 1
                    If i > 0 Then run.Append(New W.Break())
                    Dim tabs As String() = parts(i).Split(ControlChars.Tab)
                    For j As Integer = 0 To tabs.Length - 1
                        If j > 0 Then run.Append(New W.TabChar())
                        If tabs(j) <> "" Then run.Append(New W.Text(tabs(j)) With {.Space = SpaceProcessingModeValues.Preserve})
                    Next
                Next
                p.Append(run)
            End If
            Return p
        End Function

        ''' <summary>Puts text into a cell as Word does for Cell.Range.Text: the end-of-cell mark (vbCr + Chr(7)) is not
        ''' text, each line is a paragraph, formatted like the cell's first text.</summary>
        Public Sub SetCellText(tc As W.TableCell, text As String)
            text = text.Replace(vbCr & ChrW(7), "").Replace(ChrW(7), "")
            Dim firstP As W.Paragraph = tc.Elements(Of W.Paragraph)().FirstOrDefault()
            Dim pPr As W.ParagraphProperties = firstP?.ParagraphProperties
            Dim rPr As W.RunProperties = RunPropertiesFrom(firstP)
            For Each el As OpenXmlElement In tc.ChildElements.ToList()
                If Not TypeOf el Is W.TableCellProperties Then el.Remove()
            Next
            For Each line As String In Regex.Split(text, "\r\n|\r|\n")
                tc.Append(NewParagraph(pPr, rPr, line))
            Next
        End Sub

        Public Sub SetBodyText(body As W.Body, text As String)
            Dim sect As W.SectionProperties = body.Elements(Of W.SectionProperties)().LastOrDefault()
            Dim firstP As W.Paragraph = body.Elements(Of W.Paragraph)().FirstOrDefault()
            Dim pPr As W.ParagraphProperties = firstP?.ParagraphProperties
            Dim rPr As W.RunProperties = RunPropertiesFrom(firstP)
            For Each el As OpenXmlElement In body.ChildElements.ToList()
                If el IsNot sect Then el.Remove()
            Next
            Dim lines As String() = Regex.Split(text.TrimEnd(ControlChars.Cr), "\r\n|\r|\n")
            For Each line As String In lines
                Dim p As W.Paragraph = NewParagraph(pPr, rPr, line)
                If sect IsNot Nothing Then sect.InsertBeforeSelf(p) Else body.Append(p)
            Next
        End Sub

        ''' <summary>Bold on or off for the paragraph's text and its mark (so text put there later follows).</summary>
        Public Sub SetBold(p As W.Paragraph, bold As Boolean)
            For Each r As W.Run In p.Descendants(Of W.Run)().Where(Function(x) OwnParagraph(x) Is p).ToList()
                If r.RunProperties Is Nothing Then r.PrependChild(New W.RunProperties())
                r.RunProperties.Bold = If(bold, New W.Bold(), New W.Bold With {.Val = OnOffValue.FromBoolean(False)})
            Next
            If p.ParagraphProperties Is Nothing Then p.PrependChild(New W.ParagraphProperties())
            Dim mark As W.ParagraphMarkRunProperties = p.ParagraphProperties.ParagraphMarkRunProperties
            If mark Is Nothing Then
                mark = New W.ParagraphMarkRunProperties()
                p.ParagraphProperties.ParagraphMarkRunProperties = mark
            End If
            For Each b As W.Bold In mark.Elements(Of W.Bold)().ToList()
                b.Remove()
            Next
            Dim newBold As W.Bold = If(bold, New W.Bold(), New W.Bold With {.Val = OnOffValue.FromBoolean(False)})
            Dim anchor As OpenXmlElement = mark.ChildElements.LastOrDefault(Function(c) TypeOf c Is W.Inserted OrElse TypeOf c Is W.Deleted OrElse TypeOf c Is W.MoveFrom OrElse TypeOf c Is W.MoveTo OrElse TypeOf c Is W.RunStyle OrElse TypeOf c Is W.RunFonts)
            If anchor Is Nothing Then mark.PrependChild(newBold) Else anchor.InsertAfterSelf(newBold)
        End Sub

        ' ---- tables ----

        Public Function CellProperties(tc As W.TableCell) As W.TableCellProperties
            If tc.TableCellProperties Is Nothing Then tc.PrependChild(New W.TableCellProperties())
            Return tc.TableCellProperties
        End Function

        ''' <summary>A cell emptied: its properties and its first paragraph's formatting kept, no text.</summary>
        Private Sub ClearCell(tc As W.TableCell)
            Dim firstP As W.Paragraph = tc.Elements(Of W.Paragraph)().FirstOrDefault()
            Dim pPr As W.ParagraphProperties = firstP?.ParagraphProperties
            For Each el As OpenXmlElement In tc.ChildElements.ToList()
                If Not TypeOf el Is W.TableCellProperties Then el.Remove()
            Next
            If tc.TableCellProperties IsNot Nothing Then tc.TableCellProperties.VerticalMerge = Nothing
            tc.Append(NewParagraph(pPr, Nothing, ""))
        End Sub

        ''' <summary>A copy of the row with empty cells, as Word adds one.</summary>
        Public Function EmptyCopy(row As W.TableRow) As W.TableRow
            Dim r As W.TableRow = DirectCast(row.CloneNode(True), W.TableRow)
            For Each tc As W.TableCell In r.Elements(Of W.TableCell)()
                ClearCell(tc)
            Next
            Return r
        End Function

        Private Function TextWidth(body As W.Body) As Integer
            Dim sect As W.SectionProperties = body.Elements(Of W.SectionProperties)().LastOrDefault()
            Dim size As W.PageSize = sect?.GetFirstChild(Of W.PageSize)()
            Dim margin As W.PageMargin = sect?.GetFirstChild(Of W.PageMargin)()
            If size Is Nothing OrElse size.Width Is Nothing OrElse margin Is Nothing OrElse margin.Left Is Nothing OrElse margin.Right Is Nothing Then Return 9638
            Return CInt(size.Width.Value) - CInt(margin.Left.Value) - CInt(margin.Right.Value)
        End Function

        Private Function Line(Of T As {W.BorderType, New})(size As UInteger) As T
            Return New T With {.Val = W.BorderValues.Single, .Size = size, .Space = 0UI, .Color = "auto"}
        End Function

        Public Function NewTable(body As W.Body, rows As Integer, columns As Integer) As W.Table
            Dim colWidth As Integer = TextWidth(body) \ System.Math.Max(1, columns)
            Dim t As New W.Table(
                New W.TableProperties(
                    New W.TableWidth With {.Width = "0", .Type = W.TableWidthUnitValues.Auto},
                    New W.TableBorders(Line(Of W.TopBorder)(4UI), Line(Of W.LeftBorder)(4UI), Line(Of W.BottomBorder)(4UI),
                                       Line(Of W.RightBorder)(4UI), Line(Of W.InsideHorizontalBorder)(4UI), Line(Of W.InsideVerticalBorder)(4UI))),
                New W.TableGrid(Enumerable.Range(0, columns).Select(Function(i) New W.GridColumn With {.Width = colWidth.ToString()})))
            For r As Integer = 1 To rows
                Dim row As New W.TableRow()
                For c As Integer = 1 To columns
                    row.Append(New W.TableCell(New W.TableCellProperties(New W.TableCellWidth With {.Width = colWidth.ToString(), .Type = W.TableWidthUnitValues.Dxa}), New W.Paragraph()))
                Next
                t.Append(row)
            Next
            Return t
        End Function

        ''' <summary>Puts a table in the main text at a Word position: before the paragraph or table that starts there or
        ''' after it, after the one it falls in; a paragraph keeps it apart from a table next to it.</summary>
        Public Sub InsertBlockAt(body As W.Body, position As Integer, block As W.Table)
            Dim l As Layout = Layout.Of(body)
            Dim before As OpenXmlElement = l.Blocks.FirstOrDefault(Function(b) l.Spans(b)(0) >= position)
            If before IsNot Nothing Then
                before.InsertBeforeSelf(block)
            Else
                Dim sect As W.SectionProperties = body.Elements(Of W.SectionProperties)().LastOrDefault()
                If sect IsNot Nothing Then sect.InsertBeforeSelf(block) Else body.Append(block)
            End If
            If TypeOf block.PreviousSibling() Is W.Table Then block.InsertBeforeSelf(New W.Paragraph())
            Dim nextOne As OpenXmlElement = block.NextSibling()
            If nextOne Is Nothing OrElse TypeOf nextOne Is W.Table OrElse TypeOf nextOne Is W.SectionProperties Then block.InsertAfterSelf(New W.Paragraph())
        End Sub

        Private Function Span(tc As W.TableCell) As Integer
            Dim g As W.GridSpan = tc.TableCellProperties?.GridSpan
            Return If(g Is Nothing OrElse g.Val Is Nothing, 1, g.Val.Value)
        End Function

        Private Function GridStart(tc As W.TableCell) As Integer
            Dim row As W.TableRow = TryCast(tc.Parent, W.TableRow)
            Dim g As Integer = 0
            Dim before As W.GridBefore = row?.TableRowProperties?.GetFirstChild(Of W.GridBefore)()
            If before IsNot Nothing AndAlso before.Val IsNot Nothing Then g = before.Val.Value
            For Each c As W.TableCell In tc.ElementsBefore().OfType(Of W.TableCell)()
                g += Span(c)
            Next
            Return g
        End Function

        Private Function Grid(t As W.Table) As List(Of W.GridColumn)
            Dim g As W.TableGrid = t.GetFirstChild(Of W.TableGrid)()
            If g Is Nothing Then Return New List(Of W.GridColumn)
            Return g.Elements(Of W.GridColumn)().ToList()
        End Function

        Private Function TableOf(tc As W.TableCell) As W.Table
            Return tc.Ancestors(Of W.Table)().First()
        End Function

        Private Function ColumnWidth(c As W.GridColumn) As Integer
            If c.Width Is Nothing Then Return 0
            Dim twips As Integer
            Integer.TryParse(c.Width.Value, twips)
            Return twips
        End Function

        ''' <summary>Width in twips: the cell's own when given in twips, else that of its grid columns.</summary>
        Public Function CellWidth(tc As W.TableCell) As Integer
            Dim tw As W.TableCellWidth = tc.TableCellProperties?.TableCellWidth
            Dim twips As Integer
            If tw IsNot Nothing AndAlso tw.Type IsNot Nothing AndAlso tw.Type.Value = W.TableWidthUnitValues.Dxa AndAlso Integer.TryParse(tw.Width?.Value, twips) Then Return twips
            Dim cols As List(Of W.GridColumn) = Grid(TableOf(tc))
            Dim g As Integer = GridStart(tc)
            Return cols.Skip(g).Take(Span(tc)).Sum(Function(c) ColumnWidth(c))
        End Function

        Private Sub SetSpan(tc As W.TableCell, n As Integer)
            CellProperties(tc).GridSpan = If(n > 1, New W.GridSpan With {.Val = n}, Nothing)
        End Sub

        Private Sub SetWidth(tc As W.TableCell, twips As Integer)
            CellProperties(tc).TableCellWidth = New W.TableCellWidth With {.Width = twips.ToString(), .Type = W.TableWidthUnitValues.Dxa}
        End Sub

        Public Sub AddColumn(t As W.Table)
            Dim cols As List(Of W.GridColumn) = Grid(t)
            Dim twips As Integer = If(cols.Count > 0, ColumnWidth(cols(cols.Count - 1)), 1000)
            Dim g As W.TableGrid = t.GetFirstChild(Of W.TableGrid)()
            If g IsNot Nothing Then g.Append(New W.GridColumn With {.Width = twips.ToString()})
            For Each row As W.TableRow In t.Elements(Of W.TableRow)()
                Dim last As W.TableCell = row.Elements(Of W.TableCell)().LastOrDefault()
                Dim tc As W.TableCell = If(last Is Nothing, New W.TableCell(New W.Paragraph()), DirectCast(last.CloneNode(True), W.TableCell))
                ClearCell(tc)
                SetSpan(tc, 1)
                SetWidth(tc, twips)
                row.Append(tc)
            Next
        End Sub

        ''' <summary>Splits a cell into n side by side; where it spans fewer grid columns than n, its last grid column
        ''' is divided and the cells of the other rows over it span the new ones too.</summary>
        Public Sub SplitCell(tc As W.TableCell, n As Integer)
            Dim t As W.Table = TableOf(tc)
            Dim s As Integer = Span(tc), g As Integer = GridStart(tc)
            Dim total As Integer = CellWidth(tc)
            Dim spans As New List(Of Integer)
            If s >= n Then
                Dim each1 As Integer = s \ n
                For i As Integer = 1 To n - 1
                    spans.Add(each1)
                Next
                spans.Add(s - each1 * (n - 1))
            Else
                Dim extra As Integer = n - s
                Dim cols As List(Of W.GridColumn) = Grid(t)
                Dim lastIndex As Integer = g + s - 1
                If lastIndex < cols.Count Then
                    Dim nw As Integer = ColumnWidth(cols(lastIndex)) \ (extra + 1)
                    cols(lastIndex).Width = nw.ToString()
                    For i As Integer = 1 To extra
                        cols(lastIndex).InsertAfterSelf(New W.GridColumn With {.Width = nw.ToString()})
                    Next
                End If
                For Each row As W.TableRow In t.Elements(Of W.TableRow)()
                    If row Is tc.Parent Then Continue For
                    For Each c As W.TableCell In row.Elements(Of W.TableCell)()
                        Dim cs As Integer = GridStart(c)
                        If cs <= lastIndex AndAlso lastIndex < cs + Span(c) Then
                            SetSpan(c, Span(c) + extra)
                            Exit For
                        End If
                    Next
                Next
                For i As Integer = 1 To n
                    spans.Add(1)
                Next
            End If
            Dim pPr As W.ParagraphProperties = tc.Elements(Of W.Paragraph)().FirstOrDefault()?.ParagraphProperties
            SetSpan(tc, spans(0))
            SetWidth(tc, total \ n)
            Dim prev As W.TableCell = tc
            For i As Integer = 1 To n - 1
                Dim nc As New W.TableCell(DirectCast(CellProperties(tc).CloneNode(True), W.TableCellProperties), NewParagraph(pPr, Nothing, ""))
                SetSpan(nc, spans(i))
                prev.InsertAfterSelf(nc)
                prev = nc
            Next
        End Sub

        ''' <summary>Merges the cells a to b of one row into the first: spans and widths added, their text kept as paragraphs.</summary>
        Public Sub MergeCells(a As W.TableCell, b As W.TableCell)
            Dim cells As List(Of W.TableCell) = a.Parent.Elements(Of W.TableCell)().ToList()
            Dim i1 As Integer = cells.IndexOf(a), i2 As Integer = cells.IndexOf(b)
            Dim lo As Integer = System.Math.Min(i1, i2), hi As Integer = System.Math.Max(i1, i2)
            If lo = hi Then Return
            Dim target As W.TableCell = cells(lo)
            Dim span1 As Integer = 0, width As Integer = 0
            For k As Integer = lo To hi
                span1 += Span(cells(k))
                width += CellWidth(cells(k))
            Next
            Dim targetEmpty As Boolean = target.InnerText = ""
            Dim moved As Boolean = False
            For k As Integer = lo + 1 To hi
                For Each p As W.Paragraph In cells(k).Elements(Of W.Paragraph)().ToList()
                    If p.InnerText <> "" Then
                        target.Append(p.CloneNode(True))
                        moved = True
                    End If
                Next
                cells(k).Remove()
            Next
            If targetEmpty AndAlso moved Then
                Dim firstMoved As Boolean = False
                For Each p As W.Paragraph In target.Elements(Of W.Paragraph)().ToList()
                    If p.InnerText = "" AndAlso Not firstMoved Then p.Remove() Else firstMoved = True
                Next
            End If
            SetSpan(target, span1)
            SetWidth(target, width)
        End Sub

        ''' <summary>Lines of the given width (eighths of a point) on the outside edges of the block of rows, or on the
        ''' edges between its cells.</summary>
        Public Sub SetRowBorders(rows As List(Of W.TableRow), size As UInteger, outside As Boolean)
            For ri As Integer = 0 To rows.Count - 1
                Dim cells As List(Of W.TableCell) = rows(ri).Elements(Of W.TableCell)().ToList()
                For ci As Integer = 0 To cells.Count - 1
                    Dim tcPr As W.TableCellProperties = CellProperties(cells(ci))
                    If tcPr.TableCellBorders Is Nothing Then tcPr.TableCellBorders = New W.TableCellBorders()
                    Dim b As W.TableCellBorders = tcPr.TableCellBorders
                    If (ri = 0) = outside Then b.TopBorder = Line(Of W.TopBorder)(size)
                    If (ri = rows.Count - 1) = outside Then b.BottomBorder = Line(Of W.BottomBorder)(size)
                    If (ci = 0) = outside Then
                        b.StartBorder = Nothing
                        b.LeftBorder = Line(Of W.LeftBorder)(size)
                    End If
                    If (ci = cells.Count - 1) = outside Then
                        b.EndBorder = Nothing
                        b.RightBorder = Line(Of W.RightBorder)(size)
                    End If
                Next
            Next
        End Sub

    End Module

End Namespace
